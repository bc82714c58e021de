''' <summary>
''' Event data carrying a status message. The parameterless constructor leaves Status as
''' Nothing, so handlers must allow an unset message.
''' </summary>
Public Class StatusChangeEventArgs
    Inherits EventArgs
    ''' <summary>Holds the curren status message during instantiation or a method call.</summary>
    ''' <remarks>This string is formatted and displayed along side the meter in SystemInformation.</remarks>
    ''' <seealso cref="SystemAdaptor.MeterFormat"></seealso>
    Private _status As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal setStatus As String)
        _status = setStatus
    End Sub

    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            _status = Value
        End Set
    End Property
End Class
