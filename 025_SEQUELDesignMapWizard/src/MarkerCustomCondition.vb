' Pairs a case condition with the text of a custom marker image. Condition and Values only store
' the comparison; Result is the image text wrapped in single quotes for a case statement.
Imports SEQUEL.Design.Builders

Public Class MarkerCustomCondition
    Implements ICaseCondition

    Private _condition As Condition
    Private _value As String

    Private _customImage As String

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

    Public Property CustomImage() As String
        Get
            Return _customImage
        End Get
        Set(ByVal value As String)
            _customImage = value
        End Set
    End Property

    Public Property Result() As String Implements ICaseCondition.Result
        Get
            Return String.Format(My.Application.Culture, "'{0}'", _customImage)
        End Get
        Set(ByVal value As String)
            ' Every single quote is stripped before storing, and Nothing becomes an empty string.
            ' Setting 'pin' stores pin and the getter returns 'pin' again; if it is never set, the
            ' getter yields ''.
            If value IsNot Nothing Then
                _customImage = value.Replace("'", "")
            Else
                _customImage = ""
            End If
        End Set
    End Property
End Class
