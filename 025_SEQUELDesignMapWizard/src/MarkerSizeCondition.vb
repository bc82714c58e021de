' Pairs a case condition with a marker size held as text. Condition and Values only store the
' comparison; Result wraps the size in single quotes for a case statement.
Imports SEQUEL.Design.Builders

Public Class MarkerSizeCondition
    Implements ICaseCondition

    Private _condition As Condition
    Private _value As String

    Private _size As String

    Public Sub New()

    End Sub

    Public Property Condition() As Condition Implements ICaseCondition.Condition
        Get
            Return _condition
        End Get
        Set(ByVal value As Condition)
            _condition = value
        End Set
    End Property

    Public Property Values() As String Implements ICaseCondition.Values
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property

    Public Property Size() As String
        Get
            Return _size
        End Get
        Set(ByVal value As String)
            _size = value
        End Set
    End Property

    Public Property Result() As String Implements ICaseCondition.Result
        Get
            Return String.Format(My.Application.Culture, "'{0}'", _size)
        End Get
        Set(ByVal value As String)
            ' Every single quote is dropped and Nothing becomes an empty size. For example, '12'
            ' stores 12 and reads back as '12'; an unset size reads as ''.
            If value IsNot Nothing Then
                _size = value.Replace("'", "")
            Else
                _size = ""
            End If
        End Set
    End Property
End Class
