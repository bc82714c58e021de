''' <summary>
''' A colour with the name a colour list shows for it. Lists bind DisplayName as the shown text
''' and Color as the value.
''' </summary>
Public Class ColorWrapper

    Private ReadOnly _color As Color
    Private ReadOnly _displayName As String

    Public Sub New(ByVal setColor As Color, ByVal setDisplayName As String)
        _color = setColor
        _displayName = setDisplayName
    End Sub

    Public ReadOnly Property Color() As Color
        Get
            Return _color
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String
        Get
            Return _displayName
        End Get
    End Property

End Class
