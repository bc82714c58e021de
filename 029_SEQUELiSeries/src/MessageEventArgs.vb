''' <summary>
''' Carries one text message for the ShowMessage event; the constructor sets it and the property can
''' replace it.
''' </summary>
Public Class MessageEventArgs
    Inherits System.EventArgs

    Private _message As String
    Public Sub New(ByVal setMessage As String)
        _message = setMessage
    End Sub

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal Value As String)
            _message = Value
        End Set
    End Property
End Class
