' Writes the attribute form's edits back to the shared atrViewObj for remarks, reports, scripts,
' dashboards, tables and views. In explorer mode (mbExplorerAttributes set) most routines build a
' host command and run it through atrConnection.RunAS400Command; otherwise they update the
' in-memory object and raise change flags on objDesigner for the designer to act on. A failed
' command resets the cursor, then IsAuthorityError, called straight after the failure, picks the
' message to show. Properties are written only when the form value differs, so untouched fields
' raise no change flag.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SEQUEL.Data

Partial Friend Class frmObjAtr
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Errors raised while saving are suppressed. A non-empty txtRemarks.Tag is the only trigger
	''' for a save.
	''' </summary>
	Private Sub saveRemarks()
		On Error Resume Next
		' The Else belongs to the inner If. With a tag set, explorer mode sends the remarks to the
		' host, and otherwise they go straight onto the object.
		If txtRemarks.Tag <> "" Then If mbExplorerAttributes Then SaveObjectInfo() Else atrViewObj.ObjectRemarks = txtRemarks.Text
	End Sub
	''' <summary>
	''' Sends the trailing-trimmed remarks to the host. ObjectRemarks is updated only when the
	''' command returns 0, so a failed change leaves the object as it was.
	''' </summary>
	Sub SaveObjectInfo()
		Dim sCommand, sErrorMessage As String

		Dim sRemarks As String
		sRemarks = VB.RTrim(txtRemarks.Text)

		With atrViewObj
			sErrorMessage = .ObjectLibrary & "/" & .ObjectName
			' The version check is a plain string comparison, character by character. Newer
			' connections get the keyword form OBJINF((*REMARKS '...')), and older ones get the
			' bare quoted form.
			If atrConnection.SEQUELVersion > "08.04.000043" Then
				sCommand = "CHGSQLOBJI OBJ(" & sErrorMessage & ") OBJINF((*REMARKS '" & z_FixQuotes(sRemarks) & "'))"
			Else
				sCommand = "CHGSQLOBJI OBJ(" & sErrorMessage & ") OBJINF('" & z_FixQuotes(sRemarks) & "')"
			End If
			If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
				Call CursorReset(False)
				If IsAuthorityError() Then
					ShowJobLogMessage("You are not authorized to change " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
				Else
					ShowJobLogMessage("Failed to change " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
				End If
			Else
				.ObjectRemarks = sRemarks
			End If
		End With
	End Sub
	''' <summary>
	''' Embedded views map to SQLEXEC in QTEMP, and linked views use the upper-cased, trimmed name
	''' and library boxes. In designer mode the routine edits the object field by field. In explorer
	''' mode it sends a single CHGRPTD built from the raw form text.
	''' </summary>
	Sub SaveReportAttributes()
		Dim bfoundDesignerViewObj, bReportDetailChanged As Boolean
		Dim sTableName, sTableLibrary As String
		If chkEmbeddedView(3).CheckState = CheckState.Checked Then
			sTableName = "SQLEXEC"
			sTableLibrary = "QTEMP"
			' RunUsingSQL is set for an embedded view in both modes and is never cleared here.
			atrViewObj.RunUsingSQL = True
		Else
			sTableName = UCase(VB.Trim(txtLinkedName(3).Text))
			sTableLibrary = UCase(VB.Trim(txtLinkedLibrary(3).Text))
		End If
		With atrViewObj
			' Designer values are pushed to objDesigner only when its open view object is the same
			' report, matched by ReportName.
			If Not mbExplorerAttributes Then
				If Not objDesigner Is Nothing Then
					If Not objDesigner.dsnViewObj Is Nothing Then
						If .ReportName = objDesigner.dsnViewObj.ReportName Then
							bfoundDesignerViewObj = True
						End If
					End If
				End If
				If .ReportText <> txtText(3).Text Then
					.ReportText = txtText(3).Text
					bReportDetailChanged = True
					If bfoundDesignerViewObj Then objDesigner.rptTitle = .ReportText
				End If
				' A non-empty TableName sends the linked name to the table fields; otherwise it
				' goes to the view fields. A library of *LIBL never overwrites the stored one.
				If .TableName <> "" Then
					If .TableName <> sTableName Then
						.TableName = sTableName
						bReportDetailChanged = True
					End If
					If .TableLibrary <> sTableLibrary And sTableLibrary <> "*LIBL" Then
						.TableLibrary = sTableLibrary
						bReportDetailChanged = True
					End If
				Else
					If .viewName <> sTableName Then
						.viewName = sTableName
						bReportDetailChanged = True
					End If
					If .ViewLibrary <> sTableLibrary And sTableLibrary <> "*LIBL" Then
						.ViewLibrary = sTableLibrary
						bReportDetailChanged = True
					End If
				End If
				If .ReportFooting <> txtReportFooting.Text Then
					.ReportFooting = txtReportFooting.Text
					bReportDetailChanged = True
				End If
				' Out-of-range numbers are ignored silently and the stored value stays. Copies
				' must be 0 to 999. A blank box gives Val 0, which is accepted.
				If .ReportCopies <> Val(txtCopies.Text) Then
					If Val(txtCopies.Text) >= 0 And Val(txtCopies.Text) <= 999 Then
						.ReportCopies = CShort(Val(txtCopies.Text))
						bReportDetailChanged = True
					End If
				End If
				' Form length must be 1 to 255. For example, 300 is skipped, and so is the
				' designer's rptLength update.
				If .ReportFormLength <> Val(txtFormLength.Text) Then
					If Val(txtFormLength.Text) >= 1 And Val(txtFormLength.Text) <= 255 Then
						.ReportFormLength = CShort(Val(txtFormLength.Text))
						bReportDetailChanged = True
						If bfoundDesignerViewObj Then objDesigner.rptLength = .ReportFormLength
					End If
				End If
				' Width must be 1 to 378. Only a width change makes the designer redraw through
				' showReport.
				If .ReportFormWidth <> Val(txtFormWidth.Text) Then
					If Val(txtFormWidth.Text) >= 1 And Val(txtFormWidth.Text) <= 378 Then
						.ReportFormWidth = CShort(Val(txtFormWidth.Text))
						bReportDetailChanged = True
						If bfoundDesignerViewObj Then
							objDesigner.rptWidth = .ReportFormWidth
							objDesigner.showReport()
						End If
					End If
				End If
				If .ReportFormOverflow <> Val(txtFormOverflow.Text) Then
					' The upper bound is .ReportFormLength, which the length step above may
					' already have changed. Length 66 with overflow 70 is rejected, and 60 is
					' accepted.
					If Val(txtFormOverflow.Text) >= 0 And Val(txtFormOverflow.Text) <= .ReportFormLength Then
						.ReportFormOverflow = CShort(Val(txtFormOverflow.Text))
						bReportDetailChanged = True
					End If
				End If
				' LPI takes no range check. Non-numeric text gives Val 0.
				If .ReportLPI <> Val(cboFormLPI.Text) Then
					.ReportLPI = CShort(Val(cboFormLPI.Text))
					bReportDetailChanged = True
					If bfoundDesignerViewObj Then objDesigner.rptLPI = .ReportLPI
				End If
				' Fix drops the fraction before comparing, so "16.7" is stored as 16.
				If .ReportCPI <> Fix(Val(cboFormCPI.Text)) Then
					.ReportCPI = CShort(Fix(Val(cboFormCPI.Text)))
					bReportDetailChanged = True
					If bfoundDesignerViewObj Then objDesigner.rptCPI = .ReportCPI
				End If
				If .ReportFormType <> txtFormType.Text Then
					.ReportFormType = txtFormType.Text
					bReportDetailChanged = True
				End If
				' The stored flag changes only when it disagrees with a checked or unchecked box.
				' An indeterminate box never counts as a change.
				If (.ReportHoldOnOutQueue = True And chkHold.CheckState = CheckState.Unchecked) Or (.ReportHoldOnOutQueue = False And chkHold.CheckState = CheckState.Checked) Then
					.ReportHoldOnOutQueue = (chkHold.CheckState = CheckState.Checked)
					bReportDetailChanged = True
				End If
				If (.ReportSaveAfterPrint = True And chkSave.CheckState = CheckState.Unchecked) Or (.ReportSaveAfterPrint = False And chkSave.CheckState = CheckState.Checked) Then
					.ReportSaveAfterPrint = (chkSave.CheckState = CheckState.Checked)
					bReportDetailChanged = True
				End If
				' The designer is flagged only for its own report and only if something differed.
				If bfoundDesignerViewObj And bReportDetailChanged Then
					objDesigner.reportChanged = True
				End If
			Else
				Dim sErrorMessage, sCommand As String
				' In this branch the variable holds the trimmed report title, not an error
				' message.
				sErrorMessage = VB.Trim(txtText(3).Text)
				sCommand = "CHGRPTD " & "REPORT(" & .ReportLibrary & "/" & .ReportName & ") "
				' The VIEW parameter is left out for an embedded view or a blank name, so the
				' report keeps its current view.
				If sTableName <> "SQLEXEC" And Len(sTableName) > 0 Then
					sCommand = sCommand & "VIEW(" & sTableLibrary & "/" & sTableName & ") "
				End If
				sCommand = sCommand & "TITLE('" & z_FixQuotes(sErrorMessage) & "') "
				sCommand = sCommand & "FOOTING('" & z_FixQuotes(txtReportFooting.Text) & "') "
				sCommand = sCommand & "FORMTYPE('" & z_FixQuotes(txtFormType.Text) & "') "
				' Page size, overflow, LPI and copies are copied from the boxes as typed. The host
				' command does any validation, unlike the range checks in the designer path.
				sCommand = sCommand & "PAGESIZE(" & txtFormLength.Text & " " & txtFormWidth.Text & ") "
				sCommand = sCommand & "OVRFLW(" & txtFormOverflow.Text & ") "
				sCommand = sCommand & "LPI(" & cboFormLPI.Text & ") "
				' This is a string comparison. "10" is below "16", so it passes as CPI(10). "5"
				' sorts above "17", so it passes as CPI(5). Anything from "16" to "17", such as
				' "16.7" or "17", becomes CPI(16.7).
				If cboFormCPI.Text < "16" Or cboFormCPI.Text > "17" Then
					sCommand = sCommand & "CPI(" & cboFormCPI.Text & ") "
				Else
					sCommand = sCommand & "CPI(16.7) "
				End If
				sCommand = sCommand & "COPIES(" & txtCopies.Text & ") "
				If chkHold.CheckState = CheckState.Checked Then
					sCommand = sCommand & "HOLD(*YES) "
				Else
					sCommand = sCommand & "HOLD(*NO) "
				End If
				If chkSave.CheckState = CheckState.Checked Then
					sCommand = sCommand & "SAVE(*YES) "
				Else
					sCommand = sCommand & "SAVE(*NO) "
				End If
				' On a non-authority failure the host's last exit message is shown with this form
				' as owner.
				If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
					Call CursorReset(False)
					If IsAuthorityError() Then
						ShowJobLogMessage("You are not authorized to change report " & .ReportLibrary & "/" & .ReportName & ".", atrConnection.SystemName, Nothing, Nothing)
					Else
						ShowErrorMessage(atrConnection.GetExitMsg("*LAST", ""), atrConnection.SystemName, Me, False)
					End If
				Else
					' Only the title is mirrored onto the object after success. The other report
					' fields are left for the host copy to hold.
					If .ReportText <> txtText(3).Text Then
						.ReportText = txtText(3).Text
					End If
					SaveRecent(atrViewObj, 0, False)
				End If
			End If
		End With
	End Sub

	''' <summary>
	''' The object description gets at most the first 50 characters of the trimmed text. The full
	''' text goes through SaveExtendedText, and ScriptText changes only after the command succeeds.
	''' </summary>
	Sub SaveScriptAttributes()
		Dim sCommand, sErrorMessage As String
		Dim sText As String
		sText = VB.Trim(txtText(5).Text)
		With atrViewObj
			sErrorMessage = .ScriptLibrary & "/" & .ScriptName
			sCommand = "CHGOBJD OBJ(" & sErrorMessage & ") OBJTYPE(*USRSPC) TEXT('" & z_FixQuotes(VB.Left(sText, 50)) & "') USECOUNT(*NORESET)"
			If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
				Call CursorReset(False)
				If IsAuthorityError() Then
					ShowJobLogMessage("You are not authorized to change script " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
				Else
					ShowJobLogMessage("Failed to change script " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
				End If
			Else
				.SaveExtendedText(sText, .ScriptLibrary, .ScriptName)
				.ScriptText = sText
			End If
		End With
	End Sub

	Sub SaveDashboardAttributes()
		' Nothing is saved when the connection's SEQUELconnections.Mode equals 1.
		If atrConnection.SEQUELconnections.Mode <> 1 Then
			Dim sCommand, sErrorMessage As String
			Dim sText As String
			Try
				sText = VB.Trim(txtDashboardTitle.Text)
				Dim viewObjRef As SEQUELobject = atrViewObj
				With viewObjRef
					sErrorMessage = .ObjectLibrary & "/" & .ObjectName
					sCommand = "CHGOBJD OBJ(" & sErrorMessage & ") OBJTYPE(*USRSPC) TEXT('" & z_FixQuotes(VB.Left(sText, 50)) & "') USECOUNT(*NORESET)"
					If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
						Call CursorReset(False)
						If IsAuthorityError() Then
							ShowJobLogMessage("You are not authorized to change dashboard " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
						Else
							ShowJobLogMessage("Failed to change dashboard " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
						End If
					Else
						' The dashboard title is kept in ScriptText once the description change
						' succeeds.
						.ScriptText = sText
						Dim changeFlag As Boolean = False
						Dim dashObjList As String = ""
						' txtDashObj holds three rows per column, so Length / 3 is the column
						' count. For example, 9 boxes give columns 0 to 2.
						For colDash As Integer = 0 To (txtDashObj.Length / 3) - 1
							For rowDash As Integer = 0 To 2
								' Each box is compared with its Tag, ignoring case. At the first
								' mismatch the whole column is rewritten, and Exit For leaves only
								' the row loop.
								If String.Compare(txtDashObj(rowDash, colDash).text, txtDashObj(rowDash, colDash).tag, True) <> 0 Then
									changeFlag = True
									dashObjList = ""
									' The path is built as row2/row1/row0, with row 2 dropped when
									' empty. "A","B","C" gives "A/B/C", and an empty row 2 gives
									' "B/C".
									If txtDashObj(2, colDash).text.length > 0 Then
										dashObjList = (txtDashObj(2, colDash).text & "/")
									End If
									dashObjList += (txtDashObj(1, colDash).text & "/")
									dashObjList += txtDashObj(0, colDash).text
									' Column 0 writes the View key to section "Data", and column n
									' writes it to "Data" followed by n, for example "Data2".
									WritePrivateProfileString("Data" & If(colDash > 0, colDash.ToString, ""), "View", dashObjList, dashboardGALRINOR)
									Exit For
								End If
							Next
						Next
						' The profile file is converted back into the dashboard object only when
						' some column changed. Its result decides between SaveRecent and a failure
						' message.
						If changeFlag Then
							Dim errorMessage As String = ""
							If atrViewObj.CreateGALRINOR(dashboardGALRINOR, atrViewObj.ObjectLibrary, atrViewObj.ObjectName, errorMessage) Then
								DebugPrint("Dashboard object attributes saved for " & sErrorMessage)
								SaveRecent(atrViewObj, 0, False)
							Else
								DebugPrint("Dashboard object attributes NOT saved for " & sErrorMessage)
								Call ShowJobLogMessage("Failed to change dashboard " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
							End If
						End If
					End If
				End With
			Catch ex As Exception
				DebugPrint("Error in SaveDashboardAttributes")
				DebugPrint(ex.Message)
				Call ShowJobLogMessage("Failed to change dashboard " & sErrorMessage & ".", atrConnection.SystemName, Nothing, Nothing)
			End Try
		End If
	End Sub

	''' <summary>
	''' In explorer mode, a linked view is saved with CHGTBLD, which carries the view and the text.
	''' Otherwise only changed text goes out with CHGOBJD, plus SaveExtendedText. Either failure
	''' exits before the object is touched.
	''' </summary>
	Sub SaveTableAttributes()
		Dim sTableLibrary As String
		Dim sTableName As String
		Dim sTableText As String

		sTableText = VB.Trim(txtText(2).Text)
		If chkEmbeddedView(2).CheckState = CheckState.Checked Then
			sTableName = "SQLEXEC"
			sTableLibrary = "QTEMP"
		Else
			sTableName = UCase(VB.Trim(txtLinkedName(2).Text))
			sTableLibrary = UCase(VB.Trim(txtLinkedLibrary(2).Text))
		End If

		With atrViewObj
			If mbExplorerAttributes Then
				Dim sCommand As String
				If sTableName <> "SQLEXEC" And Len(sTableName) > 0 Then
					sCommand = "CHGTBLD " & "TABLE(" & .TableLibrary & "/" & .TableName & ") "
					sCommand = sCommand & "VIEW(" & sTableLibrary & "/" & sTableName & ") "
					sCommand = sCommand & "TEXT('" & z_FixQuotes(sTableText) & "')"
					If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
						Call CursorReset(False)
						If IsAuthorityError() Then
							ShowJobLogMessage("You are not authorized to change table " & .TableLibrary & "/" & .TableName & ".", atrConnection.SystemName, Nothing, Nothing)
						Else
							ShowJobLogMessage("Failed to change table " & .TableLibrary & "/" & .TableName & ".", atrConnection.SystemName, Nothing, Nothing)
						End If
						Exit Sub
					End If
				ElseIf .TableText <> sTableText Then
					sCommand = "CHGOBJD " & "OBJ(" & .TableLibrary & "/" & .TableName & ") OBJTYPE(*USRSPC) "
					sCommand = sCommand & "TEXT('" & z_FixQuotes(sTableText) & "') USECOUNT(*NORESET)"
					If atrConnection.RunAS400Command(sCommand, False) <> 0 Then
						Call CursorReset(False)
						If IsAuthorityError() Then
							ShowJobLogMessage("You are not authorized to change table " & .TableLibrary & "/" & .TableName & ".", atrConnection.SystemName, Nothing, Nothing)
						Else
							ShowJobLogMessage("Failed to change table " & .TableLibrary & "/" & .TableName & ".", atrConnection.SystemName, Nothing, Nothing)
						End If
						Exit Sub
					Else
						.SaveExtendedText(sTableText, .TableLibrary, .TableName)
					End If
				End If
				' The object keeps the untrimmed box text, although the host received the trimmed
				' form.
				If .TableText <> txtText(2).Text Then
					.TableText = txtText(2).Text
				End If
				SaveRecent(atrViewObj, 0, False)
			Else
				' Designer mode changes only the in-memory object and sets tableChanged. An
				' embedded view stores SQLEXEC as viewName.
				If .TableText <> sTableText Then
					.TableText = sTableText
					objDesigner.tableChanged = True
				End If
				If .viewName <> sTableName Then
					.viewName = sTableName
					objDesigner.tableChanged = True
				End If
				If .ViewLibrary <> sTableLibrary And sTableLibrary <> "*LIBL" Then
					.ViewLibrary = sTableLibrary
					objDesigner.tableChanged = True
				End If
			End If
		End With
	End Sub

	''' <summary>
	''' Each combo index is turned into the stored code, and any difference sets bDetailChanged.
	''' iremTempExecOptimize is reused for every combo, so an index outside the listed cases keeps
	''' the previous combo's code.
	''' </summary>
	Sub SaveViewAttributes()
		Dim varText As Short
		Dim bDetailChanged As Boolean

		If atrViewObj.ViewText <> txtText(0).Text Then
			atrViewObj.ViewText = txtText(0).Text
			bDetailChanged = True
		End If

		Dim bremTempIGDECERR As Boolean
		Dim iremTempExecOptimize As Short
		Select Case cboOpt.SelectedIndex
			Case 0
				iremTempExecOptimize = 0
			Case 1
				iremTempExecOptimize = 1
			Case 2
				iremTempExecOptimize = 2
			Case 3
				iremTempExecOptimize = 3
		End Select
		If atrViewObj.ExecOptimize <> iremTempExecOptimize Then
			atrViewObj.ExecOptimize = iremTempExecOptimize
			bDetailChanged = True
		End If

		' The order here is not the identity: index 0 stores 2, 1 stores 0 and 2 stores 1.
		Select Case cboALWCPY.SelectedIndex
			Case 0
				iremTempExecOptimize = 2
			Case 1
				iremTempExecOptimize = 0
			Case 2
				iremTempExecOptimize = 1
		End Select
		If atrViewObj.ExecAllowCopy <> iremTempExecOptimize Then
			atrViewObj.ExecAllowCopy = iremTempExecOptimize
			bDetailChanged = True
		End If

		' Index 1 stores -1, and from index 2 up the code is the index minus one, so index 4
		' stores 3.
		Select Case cboUNIQUE.SelectedIndex
			Case 0
				iremTempExecOptimize = 0
			Case 1
				iremTempExecOptimize = -1
			Case Else
				iremTempExecOptimize = cboUNIQUE.SelectedIndex - 1
		End Select
		If atrViewObj.ExecUniqueKey <> iremTempExecOptimize Then
			atrViewObj.ExecUniqueKey = iremTempExecOptimize
			bDetailChanged = True
		End If

		' Join type codes run from 1 to 3. The designer receives varText - 1, which gives the
		' index back.
		Select Case cboJTYPE.SelectedIndex
			Case 0
				varText = 1
			Case 1
				varText = 2
			Case 2
				varText = 3
		End Select
		If atrViewObj.ExecJoinType <> varText Then
			atrViewObj.ExecJoinType = varText
			If Not mbExplorerAttributes Then
				objDesigner.updateSQLfromObjAtr(atrViewObj, varText - 1)
			End If
			bDetailChanged = True
		End If

		Select Case cboJORDER.SelectedIndex
			Case 0
				iremTempExecOptimize = 0
			Case 1
				iremTempExecOptimize = 1
		End Select
		If atrViewObj.ExecJoinOrder <> iremTempExecOptimize Then
			atrViewObj.ExecJoinOrder = iremTempExecOptimize
			bDetailChanged = True
		End If
		Select Case cboDATFMT.SelectedIndex
			Case 0
				iremTempExecOptimize = 0
			Case 1
				iremTempExecOptimize = 1
			Case 2
				iremTempExecOptimize = 2
			Case 3
				iremTempExecOptimize = 3
			Case 4
				iremTempExecOptimize = 4
			Case 5
				iremTempExecOptimize = 5
			Case 6
				iremTempExecOptimize = 6
			Case 7
				iremTempExecOptimize = 7
			Case 8
				iremTempExecOptimize = 8
			Case 9
				iremTempExecOptimize = 9
			Case 10
				iremTempExecOptimize = 10
		End Select
		If atrViewObj.ExecDateFmt <> iremTempExecOptimize Then
			atrViewObj.ExecDateFmt = iremTempExecOptimize
			bDetailChanged = True
		End If
		If cboDATSEP.Enabled Then
			' Indexes 3 and 4 are swapped, so index 3 stores 4 and index 4 stores 3. The separator
			' is read only while its combo is enabled.
			Select Case cboDATSEP.SelectedIndex
				Case 0
					iremTempExecOptimize = 0
				Case 1
					iremTempExecOptimize = 1
				Case 2
					iremTempExecOptimize = 2
				Case 3
					iremTempExecOptimize = 4
				Case 4
					iremTempExecOptimize = 3
				Case 5
					iremTempExecOptimize = 5
				Case 6
					iremTempExecOptimize = 6
			End Select
			If atrViewObj.ExecDateSep <> iremTempExecOptimize Then
				atrViewObj.ExecDateSep = iremTempExecOptimize
				bDetailChanged = True
			End If
		End If
		Select Case cboTIMFMT.SelectedIndex
			Case 0
				iremTempExecOptimize = 0
			Case 1
				iremTempExecOptimize = 1
			Case 2
				iremTempExecOptimize = 2
			Case 3
				iremTempExecOptimize = 3
			Case 4
				iremTempExecOptimize = 4
			Case 5
				iremTempExecOptimize = 5
			Case 6
				iremTempExecOptimize = 6
		End Select
		If atrViewObj.ExecTimeFmt <> iremTempExecOptimize Then
			atrViewObj.ExecTimeFmt = iremTempExecOptimize
			bDetailChanged = True
		End If

		If cboTIMSEP.Enabled Then
			Select Case cboTIMSEP.SelectedIndex
				Case 0
					iremTempExecOptimize = 0
				Case 1
					iremTempExecOptimize = 1
				Case 2
					iremTempExecOptimize = 2
				Case 3
					iremTempExecOptimize = 3
				Case 4
					iremTempExecOptimize = 4
				Case 5
					iremTempExecOptimize = 5
			End Select
			If atrViewObj.ExecTimeSep <> iremTempExecOptimize Then
				atrViewObj.ExecTimeSep = iremTempExecOptimize
				bDetailChanged = True
			End If

		End If

		' A CheckState of 1 is Checked. Indeterminate counts as unchecked.
		Select Case chkIGNDEC.CheckState
			Case 1
				bremTempIGDECERR = True
			Case Else
				bremTempIGDECERR = False
		End Select
		If atrViewObj.ExecIgnDecErr <> bremTempIGDECERR Then
			atrViewObj.ExecIgnDecErr = bremTempIGDECERR
			bDetailChanged = True
		End If
		Dim sNewName As String = ""
		Dim db2DbName As String
		' The new database name marks a change. It is stored on the object for an explorer save
		' and passed to the designer otherwise.
		If atrViewObj.DataBase <> cboDatabase.Text Then
			sNewName = cboDatabase.Text
			bDetailChanged = True
		End If
		db2DbName = ""
		' With syntax enabled, db2DbName takes the combo text even when it is unchanged. Any
		' detail change then passes it on.
		If atrConnection.SyntaxEnabled Then
			db2DbName = cboSyntax.Text
			If atrViewObj.Syntax <> cboSyntax.Text Then
				bDetailChanged = True
			End If
		End If
		' A Tag of "Changed" on the remarks forces a save even when no attribute differs.
		If txtRemarks.Tag = "Changed" Then bDetailChanged = True
		If bDetailChanged Then
			If mbExplorerAttributes Then
				If sNewName.Length > 0 Then atrViewObj.DataBase = sNewName
				If db2DbName.Length > 0 Then atrViewObj.Syntax = db2DbName
				' The view is rebuilt on the host under its current library and name. Database and
				' syntax are assigned just before, so the rebuild uses them.
				atrViewObj.CrtView((atrViewObj.ViewLibrary), (atrViewObj.viewName), False)
				SaveRecent(atrViewObj, 0, False)
			Else
				If sNewName.Length > 0 Or db2DbName.Length > 0 Then
					' The designer always receives a database name, and it falls back to the
					' current one when only the syntax is set.
					If sNewName.Length = 0 Then sNewName = atrViewObj.DataBase
					objDesigner.changeServerSyntax(sNewName, db2DbName)
				End If
				objDesigner.changeFlagViewAttr = True
			End If
		End If
	End Sub
End Class
