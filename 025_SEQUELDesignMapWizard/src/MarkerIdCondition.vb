' Pairs a case condition with a marker id. Condition and Values only store the comparison; Result
' is the id in single quotes, ready for a case statement.
Imports SEQUEL.Design.Builders

Public Class MarkerIdCondition
    Implements ICaseCondition

    Private _condition As Condition
    Private _value As String

    Private _Id As String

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

    Public Property Id() As String
        Get
            Return _Id
        End Get
        Set(ByVal value As String)
            _Id = value
        End Set
    End Property

    Public Property Result() As String Implements ICaseCondition.Result
        Get
            Return String.Format(My.Application.Culture, "'{0}'", _Id)
        End Get
        Set(ByVal value As String)
            ' Quotes are removed rather than escaped, so a value its becomes its and reads back as
            ' 'its'. Nothing becomes an empty id, read back as ''.
            If value IsNot Nothing Then
                _Id = value.Replace("'", "")
            Else
                _Id = ""
            End If
        End Set
    End Property
End Class
