' Pairs a case condition with a marker colour. Condition and Values only store the comparison;
' Result turns the colour into the quoted name a case statement uses. When Result is set, it
' resolves the text back to a colour through the shared MarkerColorCollection, so the value must
' be one that Find can match.
Imports SEQUEL.Common.Controls
Imports SEQUEL.Design.Builders

Public Class MarkerColorCondition
    Implements ICaseCondition

    Private _condition As Condition
    Private _value As String

    Private _color As Color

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

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As System.Drawing.Color)
            _color = Value
        End Set
    End Property

    Public Property Result() As String Implements ICaseCondition.Result
        Get
            ' Color.Red, for example, yields 'Red' including the single quotes.
            Return String.Format(My.Application.Culture, "'{0}'", _color.Name)
        End Get
        Set(ByVal value As String)
            Dim wrapper As ColorWrapper
            wrapper = MarkerColorCollection.GetObject.Find(value)
            _color = wrapper.Color
        End Set
    End Property
End Class
