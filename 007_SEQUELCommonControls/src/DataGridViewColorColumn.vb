''' <summary>
''' Grid combo column whose items are ColorWrapper objects; its cells show the chosen colour as a
''' swatch before the colour's name.
''' </summary>
Public Class DataGridViewColorColumn
    Inherits DataGridViewComboBoxColumn

    Public Sub New()
        MyBase.New()
        CellTemplate = New DataGridViewColorCell()
    End Sub

End Class

''' <summary>
''' Combo cell that paints a swatch of the colour it holds before the item's text.
''' </summary>
Public Class DataGridViewColorCell
    Inherits DataGridViewComboBoxCell

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        ' The base draws background, border and drop-down button; the swatch and name replace
        ' its text.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, Nothing, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)
        If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 Then
            Dim item As ColorWrapper = Nothing
            If TypeOf value Is Color Then
                item = New ColorWrapper(DirectCast(value, Color), Convert.ToString(formattedValue))
            End If
            Dim textBounds As New Rectangle(cellBounds.Left, cellBounds.Top, Math.Max(0, cellBounds.Width - SystemInformation.VerticalScrollBarWidth), cellBounds.Height)
            ColorSwatch.Draw(graphics, textBounds, item, Convert.ToString(formattedValue), cellStyle.Font, cellStyle.ForeColor)
        End If
    End Sub

End Class
