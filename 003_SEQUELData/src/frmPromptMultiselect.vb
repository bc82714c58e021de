''' <summary>
''' Passes each check change in the list to subscribers of itemCheck through modCommon.RaiseEvent_,
''' but only while the form is visible; on load the form takes the list's size.
''' </summary>
Public Class frmPromptMultiselect

Public ShowingIndex As Short

Private Sub lstValues_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstValues.ItemCheck
	' Checks set while the form is hidden, as when the list is first filled, reach no handler.
	If Me.Visible = False Then
		Exit Sub
	End If
	Try
		' Exceptions from handlers are logged here and the check is not applied.
		modCommon.RaiseEvent_(itemCheckEvent, New Object() {sender, e})
	Catch ex As Exception
		VPConnector.DebugPrint("frmPromptMultiselect_ItemCheck error: " & ex.Message, True)
		e.NewValue = e.CurrentValue
	End Try
End Sub

Private Sub frmPromptMultiselect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
	Me.Width = lstValues.Width
	Me.Height = lstValues.Height
End Sub

Public Event itemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

End Class
