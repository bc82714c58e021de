''' <summary>
''' Drop-down list of ColorWrapper items, each drawn as a swatch of its colour before its text.
''' </summary>
Public Class ComboBoxColor
    Inherits ComboBox

    Public Sub New()
        MyBase.New()
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 AndAlso e.Index < Items.Count Then
            Dim item As Object = Items(e.Index)
            ColorSwatch.Draw(e.Graphics, e.Bounds, TryCast(item, ColorWrapper), GetItemText(item), e.Font, e.ForeColor)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

End Class

''' <summary>
''' Draws a colour swatch at the left of a bounds rectangle and the text after it; the colour
''' controls share it.
''' </summary>
Friend NotInheritable Class ColorSwatch

    Private Sub New()
    End Sub

    Friend Shared Sub Draw(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal item As ColorWrapper, ByVal text As String, ByVal font As Font, ByVal foreColor As Color)
        Dim swatch As New Rectangle(bounds.Left + 2, bounds.Top + 2, bounds.Height * 2, bounds.Height - 5)
        If item IsNot Nothing Then
            Using brush As New SolidBrush(item.Color)
                g.FillRectangle(brush, swatch)
            End Using
            g.DrawRectangle(SystemPens.ControlText, swatch)
        End If
        TextRenderer.DrawText(g, text, font, New Rectangle(swatch.Right + 4, bounds.Top, Math.Max(0, bounds.Right - swatch.Right - 4), bounds.Height), foreColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

End Class
