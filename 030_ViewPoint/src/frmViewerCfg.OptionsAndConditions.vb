' Applies the settings chosen on this configuration form to the viewer's grid
' (myFrmViewer.grdView): row colouring, grid lines, merged and frozen columns, the group-by box,
' group totals, styles and conditional cell formatting. Conditional formats are not written to the
' grid straight away. ColCondCache queues each edit as a pipe-delimited string in cColCache, keyed
' by a validKey of column, operator and values. ColCondApply or ColCondClean later replays those
' strings into grid styles and CellStyleConditions and then empties the cache. ColCondDelete
' queues a "D" entry that ColCondApply turns into a removal.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Drawing.Color
Imports System.Collections.Specialized

Partial Friend Class frmViewerCfg
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Appends the name to the end of the list; Index plays no part in where it goes.
	''' </summary>
	Public Sub Addcbo(ByRef cbo As System.Windows.Forms.ComboBox, ByRef Name_Renamed As String, ByRef Index As Short)
		cbo.Items.Add(Name_Renamed)
	End Sub

	Private Sub ApplyOptions()
		' Any failing step, such as CShort on a non-numeric combo text, is skipped and the rest of
		' the options are still applied.
		On Error Resume Next
		Dim iCol, iFrom, iTo, iStep, iTopRow As Short
		Dim sCol As String
		Dim iFrozen As Short
		With myFrmViewer.grdView
			.SuspendLayout()
			' Saved so the rebuild can restore the user's scroll position near the end.
			iTopRow = .TopRow
			If chkEvenOdd.CheckState = System.Windows.Forms.CheckState.Checked Then
				.EvenOddStyle = MidaVan.sgEvenOddStyle.sgEvenOddSolid
				.ColorEven = clrEven.BackColor
				.ColorOdd = clrOdd.BackColor
			Else
				.EvenOddStyle = MidaVan.sgEvenOddStyle.sgEvenOddNone
			End If
			.GridLines = CType(cboGridLines.SelectedIndex, MidaVan.sgGridLineStyle)
			.GridLinesColor = clrGridlines.BackColor
			If chkFitLastColumn.CheckState = System.Windows.Forms.CheckState.Checked Then
				.FitLastColumn = True
			Else
				.FitLastColumn = False
			End If
			If Not bFromOptions Then
				' Columns 1 to N are merged, where N is the combo value; for example "2" gives iTo
				' = 3, so columns 1 and 2 merge and all later columns do not. Column 0 is never
				' touched.
				iTo = CShort(cboMergeCells.Text) + 1
				For iCol = 1 To .Columns.Count - 1
					If iCol < iTo Then
						If chkMergeCells.CheckState = System.Windows.Forms.CheckState.Checked Then
							.Columns(iCol).MergeCells = MidaVan.sgCellMerge.sgCMMerge
						Else
							.Columns(iCol).MergeCells = CType(0, MidaVan.sgCellMerge)
						End If
					Else
						.Columns(iCol).MergeCells = CType(0, MidaVan.sgCellMerge)
					End If
				Next
				iFrozen = CShort(cboFrozenCols.Text)
				' Tag holds the frozen count from the previous call. When fewer columns are now
				' frozen, the loop runs from the last column down to 1; otherwise it runs from 1
				' up.
				If iFrozen < CShort(cboFrozenCols.Tag) Then
					iFrom = .Columns.Count - 1
					iTo = 1
					iStep = -1
				Else
					iFrom = 1
					iTo = .Columns.Count - 1
					iStep = 1
				End If
				cboFrozenCols.Tag = iFrozen
				For iCol = iFrom To iTo Step iStep
					If iCol <= iFrozen Then
						.Columns(iCol).Frozen = True
						.Columns(iCol).Style.SetDefinition(.Styles("Frozen").GetDefinition())
					Else
						.Columns(iCol).Frozen = False
						.Columns(iCol).Style.SetDefinition(.Styles("Normal").GetDefinition())
					End If
					If Not bFromOptions Then
						myFrmViewer.ApplyColAttributes(iCol, True)
					End If
				Next
			End If
			.GroupByBoxVisible = (chkGroupByVisible.CheckState = System.Windows.Forms.CheckState.Checked)
			.GroupByBoxText = txtGroupByText.Text
			If Not .GroupByBoxVisible Then
				.UserDragging = MidaVan.sgUserRowColDrag.sgDragNone
			Else
				.UserDragging = MidaVan.sgUserRowColDrag.sgBoth
			End If
			.BkgPictureAlignment = chkHideGroupCol.CheckState
			If Not bFromOptions Then
				' Index 0 means no numeric field is chosen, so the group-total column is cleared.
				If cboNumericFields.SelectedIndex > 0 Then
					' With no calculation chosen the total defaults to Sum; otherwise the Tag
					' holds the combo position plus one as the calculation type.
					If cboCalculations.SelectedIndex = -1 Then
						myFrmViewer.lblGrpCalc.Text = "Sum"
						myFrmViewer.lblGrpCalc.Tag = MidaVan.sgCalculationType.sgSUM
					Else
						myFrmViewer.lblGrpCalc.Text = cboCalculations.Text
						myFrmViewer.lblGrpCalc.Tag = cboCalculations.SelectedIndex + 1
					End If
					sCol = CStr(cboNumericFields.Items(cboNumericFields.SelectedIndex))
					' Keeps the text that starts two characters after the last "|"; for example
					' "Sales | Amount" has its pipe at 7, so Mid from 9 gives "Amount".
					sCol = Mid(sCol, InStrRev(sCol, "|") + 2)
					myFrmViewer.lblGrpCol.Text = sCol
					myFrmViewer.lblGrpCol.Tag = txtMask.Text
					myFrmViewer.lblGrpText.Text = txtFooter.Text
				Else
					myFrmViewer.lblGrpCol.Text = Nothing
				End If
				myFrmViewer.ApplyGroupTotal()
			End If
			StyleChangeApply()
			' Runs after StyleChangeApply so that tooltips pick up the updated Normal font.
			.Styles("Tip").Font = .Styles("Normal").Font
			If Not bFromOptions Then
				ColCondApply()
			End If
			' Val yields 0 for non-numeric text, so the scroll step below still runs.
			iFrozen = CShort(Val(cboFrozenCols.Text))
			' Scrolls to the first unfrozen column only when one exists past the frozen ones; with
			' nothing frozen it goes to column 1.
			If iFrozen > 0 Then
				If iFrozen < .Columns.Count - 1 Then
					.LeftCol = iFrozen + 1
				End If
			Else
				.LeftCol = .Columns(1).ColIndex
			End If
			modViewPoint.FormatSubtotalCells(myFrmViewer.grdView)
			.TopRow = iTopRow
			.AutoResizeHeadings = True
			myFrmViewer.ResizeRows()
			.RedrawEnabled = True
			.Redraw()
			.ResumeLayout()
		End With
		GridPrinterSettings("Apply")
	End Sub

	''' <summary>
	''' Returns True only when the user presses OK and picks a different colour; the new colour is
	''' passed back through the ByRef argument.
	''' </summary>
	Private Function ChangeColor(ByRef someColor As System.Drawing.Color, ByVal dialogTitle As String) As Boolean
		Dim dlgColor As New System.Windows.Forms.ColorDialog
		ChangeColor = False
		dlgColor.Color = someColor
		If dlgColor.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso dlgColor.Color <> someColor Then
			someColor = dlgColor.Color
			ChangeColor = True
		End If
	End Function

	Public Sub ChangeFont(ByRef lblFont As System.Windows.Forms.Label)
		Dim dlgFont As New System.Windows.Forms.FontDialog
		dlgFont.Font = lblFont.Font
		dlgFont.ScriptsOnly = True
		dlgFont.ShowColor = False
		dlgFont.ShowApply = False
		dlgFont.FontMustExist = True
		dlgFont.ShowEffects = False
		dlgFont.ShowDialog()
		' A cancelled dialog keeps the label's font, so nothing changes; the label's Tag keeps the
		' point size.
		If Not dlgFont.Font.Equals(lblFont.Font) Then
			lblFont.Font = dlgFont.Font
			lblFont.Text = dlgFont.Font.Name & ", " & CStr(dlgFont.Font.Size)
			lblFont.Tag = dlgFont.Font.Size
		End If
	End Sub

	Private Sub ClearViewMarkerForm()
		txtCondVal1.Text = Nothing
		txtCondVal2.Text = Nothing
		' Restores the marker editor's default back colour (given as an OLE colour) and a black
		' fore colour.
		cmdDMBackColor.BackColor = System.Drawing.ColorTranslator.FromOle(13160660)
		cmdDMForeColor.BackColor = System.Drawing.Color.Black
	End Sub

	Public Sub ColCondApply()
		On Error Resume Next
		If cColCache Is Nothing Then
			Exit Sub
		End If
		Dim sAction As String
		Dim bFound As Boolean
		Dim sStyle As String
		Dim aParts() As String
		Dim vItem As Object
		Dim iCond As Integer
		For Each vItem In cColCache
			' Fields: 0 column key, 1 operator, 2-3 values, 4-5 back/fore colour, 6-10 font name,
			' size, bold, italic and underline, 11 alignment, 12 action.
			aParts = Split(CStr(vItem), "|")
			With myFrmViewer.grdView
				' The style name is built exactly like the cache key in ColCondCache, so one
				' condition maps to one style.
				sStyle = CStr(modCommon.validKey(aParts(0) & Trim(aParts(1)) & Trim(aParts(2)) & Trim(aParts(3))))
				If Not .Styles.Contains(sStyle) Then
					.Styles.Add(sStyle)
				End If
				' Copies the column's own style first, so any attribute not set below is inherited
				' from the column.
				.Styles(sStyle).CopyFrom(.Columns(aParts(0)).Style)
				.Styles(sStyle).BackColor = CUInt(aParts(4))
				.Styles(sStyle).ForeColor = CUInt(aParts(5))
				.Styles(sStyle).Font.Name = aParts(6)
				.Styles(sStyle).Font.Size = CDec(aParts(7))
				.Styles(sStyle).Font.Bold = CBool(aParts(8))
				.Styles(sStyle).Font.Italic = CBool(aParts(9))
				.Styles(sStyle).Font.Underline = CBool(aParts(10))
				.Styles(sStyle).TextAlignment = CInt(aParts(11))
				.Columns(aParts(0)).StyleConditions.RemoveAll()
				sAction = aParts(12)
				bFound = False
				' Looks for an existing condition that already uses this style, so a repeat edit
				' updates it instead of adding a duplicate.
				For iCond = 1 To .CellStyleConditions.Count
					If .CellStyleConditions(iCond).StyleName = sStyle Then
						bFound = True
						Exit For
					End If
				Next
				If sAction <> "D" Then
					If Not bFound Then
						.CellStyleConditions.Add(sStyle, CType(0, MidaVan.sgConditionValueSource), CInt(aParts(1)), 0, 0, aParts(0))
					End If
					For iCond = 1 To .CellStyleConditions.Count
						If .CellStyleConditions(iCond).StyleName = sStyle Then
							.CellStyleConditions(iCond).Condition.Operator = CInt(aParts(1))
							.CellStyleConditions(iCond).Condition.Value1 = aParts(2)
							.CellStyleConditions(iCond).Condition.Value2 = aParts(3)
							Exit For
						End If
					Next
				ElseIf bFound Then
					' After Exit For, iCond is the 1-based match; the removal passes one less, as
					' ColCondClean does too.
					.CellStyleConditions.Remove(iCond - 1)
					.Styles.Remove(sStyle)
				End If
			End With
		Next
		' Emptied so that each queued change is applied only once.
		cColCache = New StringCollection
	End Sub

	Public Sub ColCondCache(Optional ByVal sAction As String = "A")
		' mbInitColCond blocks caching while the editor controls are being filled in.
		If Not mbInitColCond Then
			Dim sItem As String
			' The operator is stored as combo position plus 2. Re-editing the same column,
			' operator and values gives the same key, which replaces the earlier entry.
			Dim sKey As String = CStr(modCommon.validKey(mCurField & Trim(CStr(cboCondOp.SelectedIndex + 2)) & Trim(txtCondVal1.Text) & Trim(txtCondVal2.Text)))
			sItem = mCurField & "|" & CStr(cboCondOp.SelectedIndex + 2) & "|" & txtCondVal1.Text & "|" & txtCondVal2.Text & "|" & CStr(UpgradeSupport.ColorToUInt(cmdDMBackColor.BackColor)) & "|" & CStr(UpgradeSupport.ColorToUInt(cmdDMForeColor.BackColor)) & "|" & lblCondFont.Font.Name & "|" & CStr(lblCondFont.Font.SizeInPoints) & "|" & CStr(lblCondFont.Font.Bold) & "|" & CStr(lblCondFont.Font.Italic) & "|" & CStr(lblCondFont.Font.Underline) & "|" & CStr(cboAlignment.SelectedIndex + 1) & "|" & sAction
			If cColCache.Exists(sKey) Then
				cColCache.Remove(sKey)
			End If
			cColCache.Add(sItem, sKey)
		End If
	End Sub

	Public Sub ColCondChange()
		' Save is only enabled once a first condition value has been entered.
		If Not mbInitColCond AndAlso Len(txtCondVal1.Text) > 0 Then
			cmdSave.Enabled = True
		End If
	End Sub

	Public Sub ColCondClean()
		cColCache = New StringCollection
		Dim sColKey, sNewStyle As String
		Dim iCond As Short
		Dim sStyle As String
		Dim oCond As MidaVan.SGCondition
		Dim aParts() As String
		Dim vItem As Object
		Dim sItem As String
		With myFrmViewer.grdView
			If .CellStyleConditions.Count > 0 Then
				For iCond = 1 To .CellStyleConditions.Count
					sColKey = .CellStyleConditions(iCond).ConditionColKey
					oCond = .CellStyleConditions(iCond).Condition
					sStyle = .CellStyleConditions(iCond).StyleName
					' Any condition whose style name differs from FormatCondStyleKey has its style
					' copied to the new name, and the old style is removed.
					sNewStyle = FormatCondStyleKey(sColKey, oCond)
					If sNewStyle <> sStyle Then
						If Not .Styles.Contains(sNewStyle) Then
							.Styles.Add(sNewStyle)
						End If
						.Styles(sNewStyle).CopyFrom(.Styles(sStyle))
						.Styles.Remove(sStyle)
						sNewStyle = CStr(modCommon.validKey(sColKey & Trim(CStr(oCond.Operator)) & Trim(CStr(oCond.Value1)) & Trim(CStr(oCond.Value2))))
						' Formatting fields are placeholders, and there is no action field; the
						' second pass below only reads fields 0-3.
						sItem = sColKey & "|" & CStr(oCond.Operator) & "|" & oCond.Value1 & "|" & oCond.Value2 & "|0|0| | |False|False|False|0"
						If cColCache.Exists(sNewStyle) Then
							cColCache.Remove(sNewStyle)
						End If
						cColCache.Add(sItem, sNewStyle)
					End If
				Next
			End If
			' Only the replay pass ignores errors; the renaming pass above does not.
			On Error Resume Next
			For Each vItem In cColCache
				aParts = Split(CStr(vItem), "|")
				sStyle = CStr(modCommon.validKey(aParts(0) & Trim(aParts(1)) & Trim(aParts(2)) & Trim(aParts(3))))
				.Columns(aParts(0)).StyleConditions.RemoveAll()
				For iCond = 1 To .CellStyleConditions.Count
					' Removes at most one other condition on the same column before the fresh
					' condition for this style is added.
					If .CellStyleConditions(iCond).ConditionColKey = aParts(0) And sStyle <> .CellStyleConditions(iCond).StyleName Then
						.CellStyleConditions.Remove(iCond - 1)
						Exit For
					End If
				Next
				.CellStyleConditions.Add(sStyle, CType(0, MidaVan.sgConditionValueSource), CInt(aParts(1)), 0, 0, aParts(0))
				For iCond = 1 To .CellStyleConditions.Count
					If .CellStyleConditions(iCond).StyleName = sStyle Then
						.CellStyleConditions(iCond).Condition.Operator = CInt(aParts(1))
						.CellStyleConditions(iCond).Condition.Value1 = aParts(2)
						.CellStyleConditions(iCond).Condition.Value2 = aParts(3)
						Exit For
					End If
				Next
			Next
			cColCache = New StringCollection
		End With
	End Sub

	Public Sub ColCondDelete()
		On Error Resume Next
		Dim iCond As Short
		Dim oNode As System.Windows.Forms.TreeNode = tvMarkers.SelectedNode
		If oNode IsNot Nothing Then
			Dim oMarker As cViewMarker
			With oNode
				' Only child nodes are markers; their Tag is the key into m_ViewMarkers.
				If .Parent IsNot Nothing Then
					oMarker = m_ViewMarkers(oNode.Tag)
					tvMarkers.SelectedNode = .Parent
					oNode.Remove()
					With myFrmViewer.grdView
						For iCond = 1 To .CellStyleConditions.Count
							If oMarker.CondStyle = .CellStyleConditions(iCond).StyleName Then
								' ColCondCache builds the "D" entry from the editor fields, so
								' they must show this marker's condition.
								ColCondCache("D")
								m_ViewMarkers.Remove(oNode.Tag)
								Exit For
							End If
						Next
					End With
				End If
			End With
		End If
		oNode = Nothing
		' Refreshes the marker tree; with no selection left, Delete is disabled.
		ColCondDisplay()
		cmdDelete.Enabled = False
	End Sub

End Class
