Imports SEQUEL.Data.vbAccelerator.Components.Controls
Imports SEQUEL.Common.Utilities

Partial Friend Class frmPromptVALVAVIA
	Inherits System.Windows.Forms.Form

#Region " Variable Declarations "

	' Multiselect variables

	' Used for multiselect prompting

	' Typematic buffer.

#End Region

#Region " Multiselect "
	''' <summary>
	''' Identifies one checked entry by variable index and list position. List(Of T).Contains and
	''' Remove call this Equals, so a new instance with the same pair finds or removes the stored
	''' one.
	''' </summary>
	Private Class Multiselect
		Implements IEquatable(Of Multiselect)

		Public Property ControlIndex As Integer
		Public Property ControlValue As Integer

		Public Sub New(ByVal i As Integer, ByVal v As Integer)
			ControlIndex = i
			ControlValue = v
		End Sub


		Public Overloads Function Equals(ByVal ms As Multiselect) As Boolean Implements IEquatable(Of Multiselect).Equals
			If ControlIndex = ms.ControlIndex And ControlValue = ms.ControlValue Then
				Return True
			Else
				Return False
			End If
		End Function
	End Class

	''' <summary>
	''' Data is parallel to the dropdown items: Data(v) belongs to list item v, which is why lookups
	''' check v against UBound first.
	''' </summary>
	Private Structure varTypeStruct
		Dim VarName As String
		Dim curVal As String
		Dim DBlistFlag As Boolean		' Flag for DB file query handling
		Dim DBlistCurrent As Boolean	' Indicates that the current contents of the dropdown are derived from DB file query
		Dim DBlistFilter As String		' The DB query filter expression
		Dim DBlistFilterMerged As String	' The Raw DB query expression merged with system variables and other prompt variables
		Dim Data() As String			' The query results go here
		Dim ExtendedHelp As String
	End Structure


	Private Function setupMultiselectList(ByRef Index As Short) As Boolean

		If cboValue(Index).Items.Count = 0 Then
			Exit Function
		End If

		setupMultiselectListFlag = True

		' Load a Multiselect ListBox into PopupControl
		popupForm = New frmPromptMultiselect
		With popupForm.lstValues
			.Items.Clear()
			Dim i As Short
			For i = 0 To cboValue(Index).Items.Count - 1
				Dim v As String = Trim(cboValue(Index).Items(i).ToString)
				If lenb(v) > 0 Then
					.Items.Add(Trim(cboValue(Index).Items(i).ToString))
					' Restores checks made earlier for this variable from tmpChecked, keyed by
					' variable index and item position.
					If tmpChecked.Contains(New Multiselect(Index, i)) Then
						.SetItemChecked(i, True)
					End If
				Else
					.Items.Add("(blank)")
				End If
			Next
		End With

		Dim v2 As Short

		Dim dataArray As Object
		Dim sTemp As String
		Dim sTemp3 As String
		Dim dFound As Boolean = False

		Try
			sTemp = txtValue(Index).Text
			Dim sTemp2 As String
			sTemp3 = ""
			sTemp2 = modCommon.ClearQuotedStrings(sTemp, sTemp3)
			If sTemp2 Is Nothing = False Then
				dataArray = Split(sTemp2, ",")
			End If
			Dim myData As String

			v2 = 1
			For i As Short = 0 To modCommon.safeUbound(dataArray) - 1

				' Offsets come from the split of sTemp2 but are applied to the original sTemp, so
				' quoted text keeps its quotes and commas. This relies on both strings having the
				' same length. For pieces of length 3 and 4, v2 runs 1, 5, 10; the +1 skips each
				' comma.
				myData = Mid(sTemp, v2, Len(dataArray(i)))

				' Values are joined with ", ", so every value after the first starts with a space.
				' That space is dropped before a quote so stripQuotesIfNeeded sees the quote
				' first.
				If Strings.Left(myData, 2) = " """ Or Strings.Left(myData, 2) = " '" Then
					myData = Mid(myData, 2)
				End If

				sTemp3 = RTrim(myData)
				myData = stripQuotesIfNeeded(sTemp3, Index)

				v2 = v2 + Len(dataArray(i)) + 1

				' If myData contains "(blank)", then change it to be equal to null so that it can be matched below
				sTemp3 = Trim(myData)
				' A blank entry becomes empty so it can match "(blank)" items below.
				If lenb(sTemp3) = 0 Then
					myData = ""
				End If

				' Search through array
				For v As Short = 0 To popupForm.lstValues.Items.Count - 1
					Dim s As Object
					s = popupForm.lstValues.Items(v)

					' DB-backed lists compare against the raw Data value, ignoring case. Other
					' lists compare the shown text, case-sensitively.
					If varData(Index).DBlistFlag Then
						If v <= UBound(varData(Index).Data) Then

							sTemp3 = RTrim(Me.varData(Index).Data(v))
							Dim dbData As String = stripQuotesIfNeeded(sTemp3, Index)

							If StrComp(Trim(myData), Trim(dbData), CompareMethod.Text) = 0 Then
								popupForm.lstValues.SetItemChecked(v, True)
								dFound = True
								Exit For
							Else
								If Trim(Me.varData(Index).Data(v)) = "(blank)" And lenb(myData) = 0 Then
									popupForm.lstValues.SetItemChecked(v, True)
									dFound = True
									Exit For
								End If
							End If
						End If
					Else
						If StrComp(Trim(myData), Trim(s.ToString), CompareMethod.Binary) = 0 Then
							popupForm.lstValues.SetItemChecked(v, True)
							dFound = True
							Exit For
						End If
					End If

				Next

			Next
		Catch ex As Exception
			sTemp3 = String.Format("frmPromptVALVAVIA_setupMultiSelectList error: {0}", ex.Message)
			VPConnector.DebugPrint(sTemp3, True)
		End Try

		' True when at least one typed value matched a list item.
		setupMultiselectList = dFound

		setupMultiselectListFlag = False

	End Function

	Private Sub popupForm_itemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles popupForm.itemCheck
		' SetItemChecked inside this handler raises ItemCheck again, and this flag stops that
		' nesting.
		Static processing As Boolean

		If setupMultiselectListFlag Then Exit Sub
		If processing Then Exit Sub
		processing = True

		With popupForm.lstValues
			' Capture the associated variable
			Dim cboval As Short = popupForm.ShowingIndex

			' Add or remove from tmpChecked since listbox may have scrolled.
			.SetItemChecked(e.Index, e.NewValue)
			Dim t As String = .Items(e.Index).ToString

			If .GetItemChecked(e.Index) Then
				tmpChecked.Add(New Multiselect(cboval, e.Index))

				' If something is checked, then clear out(uncheck) *OMIT or *ALL (if they were previously checked)
				If StrComp(t, "*OMIT", CompareMethod.Text) = 0 Or StrComp(t, "*ALL", CompareMethod.Text) = 0 Then
					Dim b As Integer
					For b = 0 To .Items.Count - 1
						If b <> e.Index Then
							.SetItemChecked(b, False)
							tmpChecked.Remove(New Multiselect(cboval, b))
						End If
					Next
				Else
					Dim a As Integer
					For a = 0 To .Items.Count - 1
						If .GetItemChecked(a) Then
							If StrComp(.Items(a).ToString, "*OMIT", CompareMethod.Text) = 0 Or StrComp(.Items(a).ToString, "*ALL", CompareMethod.Text) = 0 Then
								.SetItemChecked(a, False)
								tmpChecked.Remove(New Multiselect(cboval, a))
							End If
						End If
					Next
				End If
			Else
				tmpChecked.Remove(New Multiselect(cboval, e.Index))
			End If

			Dim i As Integer
			Dim cboVal2 As String
			Dim tmp3 As String
			' Build the text and put it into cboValue(cboVal)
			For i = 0 To .Items.Count - 1
				If .GetItemChecked(i) Then
					If lenb(cboVal2) > 0 Then
						cboVal2 = cboVal2 & ", "
					End If
					If varData(cboval).DBlistFlag Then
						tmp3 = varData(cboval).Data(i)
					Else
						tmp3 = .Items(i).ToString
					End If

					tmp3 = RTrim(tmp3)
					' A blank choice becomes a single space so it still counts as a value.
					If lenb(tmp3) = 0 Or StrComp(tmp3, "(blank)", CompareMethod.Text) = 0 Then
						tmp3 = " "
					End If

					If listDataQuoted(cboval) Then
						' Special values, *OMIT and *ALL are left unquoted.
						If tmpViewObj.SEQUELvariables.Item(Val(txtValue(cboval).Tag)).isSpecialValue(tmp3) = False Then
							If StrComp(tmp3, "*OMIT", CompareMethod.Text) <> 0 And StrComp(tmp3, "*ALL", CompareMethod.Text) <> 0 Then
								tmp3 = goodQ & tmp3 & goodQ
							End If
						End If
					End If

					cboVal2 = cboVal2 & tmp3
				End If
			Next
			' Now put values back into the cbo box and the edit boxes

			If txtValue(cboval).MaxLength = 0 Then
				MsgBox("This variable may be defined incorrectly.  You cannot use a numeric variable type in a multiselect.", MsgBoxStyle.Exclamation, "ViewPoint")
			ElseIf Len(cboVal2) > txtValue(cboval).MaxLength Then
				.SetItemChecked(e.Index, False)
				tmpChecked.Remove(New Multiselect(cboval, e.Index))
				MsgBox("Reached the max length for this variable.", MsgBoxStyle.OkOnly, "ViewPoint")
				e.NewValue = CheckState.Unchecked
			Else
				cboValue(cboval).Text = cboVal2
				txtValue(cboval).Text = cboVal2
			End If
		End With

		processing = False
	End Sub

	Private Sub popupForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles popupForm.KeyDown
		' When ESC is hit close the popup.
		' When TAB is hit close popup and move to next text/combo
		If e.KeyCode = Keys.Escape Then
			popupHelper.ClosePopup()
		ElseIf e.KeyCode = Keys.Tab Then
			' The popup has KeyPreview on, so Tab arrives here and is re-sent to move focus on.
			SendKeys.Send("{TAB}")
		End If
	End Sub

	Private Sub popupHelper_PopupClosed(ByVal sender As Object, ByVal e As SEQUEL.Data.vbAccelerator.Components.Controls.PopupClosedEventArgs) Handles popupHelper.PopupClosed
		' Set focus on just one text box to see it highlighted.
		If cboValue(popupForm.ShowingIndex).Focus Then
			txtValue(popupForm.ShowingIndex).Focus()
		End If
	End Sub

	Private Sub popupHelper_PopupCancel(ByVal sender As Object, ByVal e As SEQUEL.Data.vbAccelerator.Components.Controls.PopupCancelEventArgs) Handles popupHelper.PopupCancel
		Try
			' A click on the text box lets the popup close. A click on the combo cancels the
			' close, so the DropDown handler can toggle it instead. Errors here are ignored and
			' the close goes ahead.
			If txtValue(popupForm.ShowingIndex).Bounds.Contains(picPrompt.PointToClient(e.CursorLocation)) Then
			ElseIf cboValue(popupForm.ShowingIndex).Bounds.Contains(picPrompt.PointToClient(e.CursorLocation)) Then
				e.Cancel = True
			End If
		Catch ex As Exception
		End Try

		If e.Cancel = False Then
			' Set focus on just one text box to see it highlighted.
			If cboValue(popupForm.ShowingIndex).Focus Then
				txtValue(popupForm.ShowingIndex).Focus()
			End If
		End If

	End Sub

	' Multiselect Code    ---------   End of Multiselect code.
#End Region

#Region " cboValue_ box handlers "

	' When the cboValue_ box has been clicked, get the current value for the cboValue_ box.
	' Capture the current Value of the control.
	Private Sub cboValue_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue.DropDown
		Dim Index As Short = cboValue.GetIndex(sender)
		' Setting DroppedDown below can raise DropDown again, and this flag ignores that nested
		' call.
		Static roProcessing As Boolean
		If roProcessing Then Exit Sub
		' Keeps the value as it was before the popup changes it.
		CurrentVarValue = txtValue(Index).Text
		roProcessing = True

		If getListFromViewFlag Then
			' Do nothing
		End If
		If checkMulti(Index) Then
			If cboValue(Index).Items.Count = 0 Then
				roProcessing = False
				Exit Sub
			End If
			If popupForm IsNot Nothing Then
				' A second drop-down on the variable already showing the popup closes it.
				If popupForm.ShowingIndex = Index Then
					If popupForm.Visible Then
						cboValue(Index).DroppedDown = False
						popupHelper.ClosePopup()
						roProcessing = False
						Exit Sub
					End If
				End If
			End If
			showMultiSelectList(Index)
		Else

		End If
		roProcessing = False
	End Sub

	Private Sub cboValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboValue.KeyPress
		Dim Index As Short = cboValue.GetIndex(sender)
		Dim buffer As Object
		' Multiselect combos get no type-ahead.
		If checkMulti(Index) = True Then
			Exit Sub
		Else
			buffer = DateTime.Now - cboValuebufferTimestamp
			' A pause of more than one second starts a new prefix. Because the timestamp starts at
			' MinValue, the first key also starts fresh.
			If buffer.TotalMilliseconds > 1000 Then
				cboValueinputBuffer = String.Empty
			End If

			' Upper-casing both sides makes the prefix match case-insensitive. Typing c then a
			' within a second selects the first item starting with CA.
			cboValueinputBuffer += Char.ToUpper(e.KeyChar)
			cboValuebufferTimestamp = DateTime.Now

			For i As Integer = 0 To cboValue(Index).Items.Count - 1
				If cboValue(Index).Items(i).ToString.ToUpper.StartsWith(cboValueinputBuffer) Then
					cboValue(Index).SelectedIndex = i
					e.Handled = True
					Exit Sub
				End If
			Next

			' With no match the buffer is cleared and the key is left to the default handling.
			cboValueinputBuffer = String.Empty
		End If
	End Sub

#End Region

#Region " Form Interface "

	Private Sub frmPromptVALVAVIA_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		' The width grows by one pixel on every show and every hide.
		Me.Width = Me.Width + 1
	End Sub


#End Region

End Class
