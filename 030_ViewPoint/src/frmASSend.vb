' Emails one of three things, chosen by formMode: a SEQUEL object's results, the current host
' job's log, or a spooled file. Load fills the controls for the chosen mode. btnOK_Click reads
' them back and either stores them on tmpViewObj and runs it, or builds an ESNDFILE command that
' ActiveConnection runs on the host. The caller must set formMode and tmpViewObj before the form
' loads; ActiveConnection is also needed in the JobLog and SpoolFile modes, and splFile in the
' SpoolFile mode. The parallel format arrays are filled in Load and read again in btnOK_Click.
Imports SEQUEL.Data

Friend Class frmASSend
	Implements IScheduleForm
    ''' <summary>
    ''' Object being emailed. In SEQUELobject mode, OK overwrites its email and output-file
    ''' properties and then runs it; Close reads its type only when it is not Nothing.
    ''' </summary>
    Public tmpViewObj As SEQUELobject
    ''' <summary>
    ''' Host connection used to run the joblog and spool-file commands.
    ''' </summary>
    Public ActiveConnection As SEQUELconnection
	''' <summary>
	''' Starts True, so any close other than through OK reports a cancel. OK sets it False before
	''' dispatching, so a later failed send still reads as not cancelled.
	''' </summary>
	Dim mvarCancelled As Boolean = True
	
	
    Public Enum emailModes
        SEQUELobject
        JobLog
        SpoolFile
    End Enum
    Public emailMode As New emailModes

	Public ReadOnly Property cancelled() As Boolean
		Get
			cancelled = mvarCancelled
		End Get
	End Property
	
    ''' <summary>
    ''' Filled together in Load from tmpViewObj. The same index holds a format's display text here
    ''' and its internal name in arrFormatName, so the two arrays must stay the same length and
    ''' order.
    ''' </summary>
    Dim arrFormatDesc() As String
    Dim arrFormatName() As String
    ''' <summary>
    ''' Picks the branch taken in Load, btnOK_Click and checkFormat; left unset it is SEQUELobject,
    ''' the enum's first member (0).
    ''' </summary>
    Public formMode As emailModes

    ''' <summary>
    ''' Fixed-column spool-file key. btnOK_Click drops its first 10 characters, then reads job name
    ''' (1-10), user (11-20), job number (21-26), file name (27-36) and spool number (37-40) from
    ''' the rest.
    ''' </summary>
    Public splFile As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Set True on construction and cleared only at the end of btnOK_Click.
        gbCancel = True
    End Sub

Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim cmdTmp As String
        Dim newRecipient As String = ""
        Dim selectedFileType2Save As String
        mvarCancelled = False                            'They didn't cancel the send
        Select Case formMode
            Case emailModes.JobLog
                emailJoblog()

            Case emailModes.SEQUELobject
                ' The locked box shows only when checkFormat has fixed the name, so copying it
                ' over lets the code below read txtFileName alone.
                If txtFileNameLocked.Visible Then txtFileName.Text = txtFileNameLocked.Text
                CursorWait()
                ' Unchecked means send now; when checked, SchedDate keeps whatever it already
                ' holds.
                If chkSchedule.CheckState <> System.Windows.Forms.CheckState.Checked Then
                    tmpViewObj.SchedDate = "*CURRENT"
                End If
                With tmpViewObj
                    .EmailAddress = txtTo.Text
                    .EmailCC = txtCc.Text
                    .EmailBCC = txtBcc.Text
                    .EmailSubject = txtSubject.Text
                    ' A blank or all-space subject falls back to a fixed one.
                    If Len(Trim(.EmailSubject)) = 0 Then .EmailSubject = "SEQUEL Results"
                    .EmailMessage = txtMsg.Text

                    .ASoutFileName = txtFileName.Text
                    ' The combo text is looked up in the description array, since Load skips
                    ' blank entries and the combo index need not match the array index.
                    .ASoutFileTypeStr = arrFormatName(Array.IndexOf(arrFormatDesc, cboFileType.Text))
                End With
                CursorWait()

                ' The recent entry is saved from the updated object before it runs.
                SaveRecent(tmpViewObj, 0, False)
                'Can't run Queries, Stored Procs or Reports (reports get
                'ran when the EmailJoblog routine is called.
                If tmpViewObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.ClientReport And _
                   tmpViewObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.Application Then
                    tmpViewObj.Run(0, False)
                End If
                ' This key must match the one Load reads, so the description saved here preselects
                ' the same type the next time the form opens.
                If Not tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.HostReport Then
                    selectedFileType2Save = "EmailAsType"
                Else
                    selectedFileType2Save = "EmailAsTypeRptAS400"
                End If

                SaveLastSaveAsType(selectedFileType2Save, cboFileType.Text)
                CursorReset(False)
                Me.Close()

            Case emailModes.SpoolFile
                CursorWait()
                newRecipient = Me.txtTo.Text
                If Len(txtCc.Text) > 0 Then
                    newRecipient = newRecipient & ";" & "(cc)" & txtCc.Text
                End If
                If Len(txtBcc.Text) > 0 Then
                    newRecipient = newRecipient & ";" & "(bcc)" & txtBcc.Text
                End If

                ' The library prefix and slash are added even when EmailLibrary is empty; the
                ' joblog path checks for that case.
                cmdTmp = tmpViewObj.SEQUELconnection.EmailLibrary & "/"
                ' Single quotes are doubled so typed text stays inside the quoted command
                ' parameter.
                cmdTmp = cmdTmp & "ESNDFILE RECIPIENT('" & newRecipient.Replace("'", "''") & "') "
                cmdTmp = cmdTmp & "MSG('" & Me.txtMsg.Text.Replace("'", "''") & "') "

                Dim tmpType As String = ""
                ' The index maps to the fixed order of the four items Load adds in SpoolFile mode,
                ' so both lists must change together. With no selection, tmpType stays "" and the
                ' command gets TYPE().
                Select Case Me.cboFileType.SelectedIndex
                    Case 0
                        tmpType = "*SPLRTF"
                    Case 1
                        tmpType = "*SPLTXT"
                    Case 2
                        tmpType = "*SPLHTM"
                    Case 3
                        tmpType = "*SPLPDF"
                End Select

                cmdTmp = cmdTmp & "TYPE(" & tmpType & ") "
                cmdTmp = cmdTmp & "ATTFILE('" & Me.txtFileName.Text.Replace("'", "''") & "') "

                Dim parsedSplFile As String
                ' Mid is 1-based, so this keeps everything from character 11 on.
                parsedSplFile = Mid(splFile, 11)
                ' Forms number/user/name. For example, number "123456", user "USER1" and job
                ' "QPADEV0001" give 123456/USER1/QPADEV0001; trailing pad spaces are trimmed from
                ' the name fields only.
                Dim splJob As String = Mid(parsedSplFile, 21, 6) & "/" & Trim$(Mid(parsedSplFile, 11, 10)) & "/" & Trim$(Mid(parsedSplFile, 1, 10))
                Dim SPLF As String = Trim$(Mid(parsedSplFile, 27, 10))
                Dim spn As String = Mid(parsedSplFile, 37, 4)

                cmdTmp = cmdTmp & "SPLF(" & SPLF & ") "
                cmdTmp = cmdTmp & "JOB(" & splJob & ") "
                cmdTmp = cmdTmp & "SPLNBR(" & spn & ") "
                ' Any nonzero return code counts as failure. The form then stays open, so the user
                ' can change the fields and retry.
                If ActiveConnection.RunAS400Command(cmdTmp, False) <> 0 Then
                    CursorReset(False)
                    ShowJobLogMessage("An error was encountered trying to email the spoolfile", ActiveConnection.SystemName, Nothing, Me)
                Else
                    CursorReset(False)
                    Me.Close()
                End If

        End Select
        ' Reached after every OK click, including a failed spool send.
        gbCancel = False
    End Sub

	Private Sub btnPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

	End Sub

Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
        ScheduleIt(Me, tmpViewObj, False, False)
	End Sub

''' <summary>
''' Replaces everything from the first dot with the new type's extension, e.g. "REPORT.OLD.TXT"
''' becomes "REPORT" plus the extension. A blank name is left alone, and checkFormat then gets "".
''' </summary>
Private Sub cboFileType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileType.SelectedIndexChanged
        Dim tmpExt As String = ""

		If Trim(txtFileName.Text) <> "" Then
            tmpExt = GetTypeExt(cboFileType.Text)
            If InStr(txtFileName.Text, ".") = 0 Then
                txtFileName.Text = Trim$(txtFileName.Text) & tmpExt
            Else
                txtFileName.Text = Strings.Left(txtFileName.Text, InStr(txtFileName.Text, ".") - 1) & tmpExt
            End If
        End If

        checkFormat(tmpExt)
	End Sub

Private Sub frmASSend_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' A Static local persists across calls, so the form is brought forward on its first
        ' activation only.
        Static sizeSet As Boolean = False
        If Not sizeSet Then
            Me.BringToFront()
            sizeSet = True
        End If
    End Sub

	
Private Sub frmASSend_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim rptChk As Boolean = False

        If tmpViewObj IsNot Nothing Then
            rptChk = (tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.ClientReport)
        End If
        ' The startup form is closed unless the object is a client report.
        If startupFormLoaded And Not rptChk Then frmStart.Close()
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        Dim idx As Int16
        Dim targetFileType As String  '<- last type of save
        Select Case Me.formMode
            Case emailModes.JobLog
                InitializeForJoblog()
            Case emailModes.SEQUELobject
                ' An unnamed object takes its object name as the output file name.
                If tmpViewObj.ASoutFileName = vbNullString Then
                    tmpViewObj.ASoutFileName = tmpViewObj.ObjectName
                End If

                cboFileType.Items.Clear()

                ' Client reports and applications hide Schedule, and applications also hide CC and
                ' BCC.
                Select Case tmpViewObj.ObjectReturnType
                    Case SEQUELobject.ObjectTypeEnum.ClientReport
                        Me.Label2.Visible = True
                        Me.Label3.Visible = True
                        Me.txtCc.Visible = True
                        Me.txtBcc.Visible = True
                        Me.btnSchedule.Visible = False
                    Case SEQUELobject.ObjectTypeEnum.Application
                        Me.Label2.Visible = False
                        Me.Label3.Visible = False
                        Me.txtCc.Visible = False
                        Me.txtBcc.Visible = False
                        Me.btnSchedule.Visible = False
                    Case Else
                        Me.Label2.Visible = True
                        Me.Label3.Visible = True
                        Me.txtCc.Visible = True
                        Me.txtBcc.Visible = True
                        Me.btnSchedule.Visible = True
                End Select


                'Set the targetFileType registry var
                If tmpViewObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.HostReport Then
                    targetFileType = "EmailAsType"
                Else
                    targetFileType = "EmailAsTypeRptAS400"
                End If

                'Now get the last settings used for that object type...
                Dim lastTargetFileStype As String
                'And determine last file type chosen
                lastTargetFileStype = GetLastSaveAsType(targetFileType)

                'Set format types
                With tmpViewObj
                    ' Clones are kept, so the form holds its own copies of the arrays.
                    arrFormatDesc = .GetPCFormatDesc.Clone
                    arrFormatName = .GetPCFormatNames.Clone
                End With

                ' Picks the default type. A match on the object's stored format name always wins,
                ' and a later match replaces an earlier one. The last-used description applies
                ' only while nothing is selected yet, and the first entry is the final fallback.
                For idx = 0 To UBound(arrFormatDesc)
                    If Len(Trim$(arrFormatDesc(idx))) > 0 Then
                        Me.cboFileType.Items.Add(arrFormatDesc(idx))
                        'If this is recent then set it as the default
                        If StrComp(arrFormatName(idx), tmpViewObj.ASoutFileTypeStr, CompareMethod.Text) = 0 Then
                            cboFileType.SelectedIndex = cboFileType.Items.Count - 1
                        End If
                        'if this is the last target file type image selected
                        'then set that as the default (unless one is already
                        'marked recent)
                        If StrComp(arrFormatDesc(idx), lastTargetFileStype, CompareMethod.Text) = 0 Then
                            If cboFileType.SelectedIndex = -1 Then
                                cboFileType.SelectedIndex = cboFileType.Items.Count - 1
                            End If
                        End If
                    End If
                Next

                If cboFileType.SelectedIndex = -1 Then
                    cboFileType.SelectedIndex = 0
                End If

                'What we really need to do is pick up all the recipients for this object
                'and fill them into the TO, CC and BCC sections of this form.
                'However, that data is stored at another level of this app and exposed
                'through another routine.  To actually GET the info, we'd need another event
                'fired.  For now, we can still used the older routine for TO and call it good
                'CC and BCC will have to wait for a later time
                'Get the data
                'Set the values in the form
                'Set the selection knowing that no changes should occur to it.

                Me.txtTo.Text = tmpViewObj.EmailAddress
                ' With no stored address, the To box falls back to GetMessageEmail.
                If tmpViewObj.EmailAddress = vbNullString Then
                    Me.txtTo.Text = GetMessageEmail()
                End If
                Me.txtTo.SelectionStart = 0
                Me.txtTo.SelectionLength = Len(Me.txtTo.Text)
                Me.txtCc.Text = tmpViewObj.EmailCC
                Me.txtBcc.Text = tmpViewObj.EmailBCC

                ' An empty stored subject falls back to the object's text.
                If Len(tmpViewObj.EmailSubject) > 0 Then
                    Me.txtSubject.Text = tmpViewObj.EmailSubject
                Else
                    Me.txtSubject.Text = tmpViewObj.ObjectText
                End If

                Me.txtMsg.Text = tmpViewObj.EmailMessage

                If tmpViewObj.ASoutFileName = vbNullString Then
                    Me.txtFileName.Text = "Untitled"
                Else
                    Me.txtFileName.Text = tmpViewObj.ASoutFileName
                End If
                Dim tmpExt As String
                tmpExt = GetTypeExt(cboFileType.Text)
                If InStr(Me.txtFileName.Text, ".") > 0 Then Me.txtFileName.Text = Strings.Left(Me.txtFileName.Text, InStr(Me.txtFileName.Text, ".") - 1)
                ' The stored name, less any extension, gets the type's extension appended and is
                ' upper-cased, so "Sales" plus ".pdf" becomes "SALES.PDF".
                Me.txtFileName.Text = UCase(Me.txtFileName.Text & tmpExt)
                ' Decides whether the locked, fixed file name box replaces the editable one for
                ' the chosen type.
                checkFormat(tmpExt)

                CursorReset(True)
                ShowProcessing(False, 0, 0)

            Case emailModes.SpoolFile
                ' Clearing the items resets SelectedIndex to -1, so the check below always selects
                ' the first item, RTF.
                cboFileType.Items.Clear()
                Me.cboFileType.Items.Add("Rich text (*.rtf)")
                Me.cboFileType.Items.Add("Text only (*.txt)")
                Me.cboFileType.Items.Add("HTML (*.htm)")
                Me.cboFileType.Items.Add("Adobe PDF (*.pdf)")

                If Me.cboFileType.SelectedIndex = -1 Then
                    Me.cboFileType.SelectedIndex = 0
                End If
                Me.txtTo.Text = GetMessageEmail()
                Me.txtTo.SelectionStart = 0
                Me.txtTo.SelectionLength = Len(Me.txtTo.Text)
                Me.txtMsg.Text = tmpViewObj.EmailMessage

                If tmpViewObj.ASoutFileName = vbNullString Then
                    Me.txtFileName.Text = "Untitled"
                Else
                    Me.txtFileName.Text = tmpViewObj.ASoutFileName
                End If
                Dim tmpExt As String
                tmpExt = GetTypeExt(cboFileType.Text)
                ' Unlike SEQUELobject mode, an existing extension is not stripped first, so the
                ' new extension is appended after it.
                Me.txtFileName.Text = UCase(Me.txtFileName.Text & tmpExt)
        End Select
        ' Applied last, so it overrides the Schedule visibility set for the object type above.
        If Not SchedulingAllowed() Then
            btnSchedule.Enabled = False
            btnSchedule.Visible = False
        End If
	End Sub
	''' <summary>
	''' Shadows Form.Close for calls made through this class, such as Me.Close. After closing, it
	''' also closes the startup form unless the object is a client report, matching Load.
	''' </summary>
	Private Shadows Sub Close()
        MyBase.Close()
        Dim chk As Boolean = False
        If tmpViewObj IsNot Nothing Then
            chk = (tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.ClientReport)
        End If
        If startupFormLoaded And Not chk Then frmStart.Close()
    End Sub
	Private Sub frmASSend_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub txtFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFileName.TextChanged

	End Sub

	Private Sub txtFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress

	End Sub

	Private Sub txtTo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTo.TextChanged
		' Any edit to To enables OK, including clearing it.
		btnOK.Enabled = True
	End Sub

	Public Sub InitializeForJoblog()
		If WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
			' Sets the height to the non-client size plus the client area down to fraAttachment's
			' top, hiding the frame and everything below it. For example, height 400, client
			' height 370 and frame top 250 give 280.
			Me.Height = (fraAttachment.Top + Me.Height) - Me.ClientRectangle.Height
		End If
		Me.Text = "Email ViewPoint Joblog"
		Me.txtTo.Text = GetMessageEmail
		Me.txtTo.SelectionStart = 0
		Me.txtTo.SelectionLength = Len(Me.txtTo.Text)
	End Sub
	''' <summary>
	''' Sends the job log in five host steps: override QPJOBLOG to be held, print the log, send it
	''' with ESNDFILE, delete the spooled copy, and remove the override. overrideSet and logHeld
	''' record which cleanups the error handler still owes.
	''' </summary>
	Public Sub emailJoblog()
        Dim cmd As String
        Dim tmpSystem As String
		Dim tmpTo As String
		Dim overrideSet As Boolean = False
		Dim logHeld As Boolean = False
		
		'***************************************************
		'** Send joblog
		'***************************************************
		CursorWait()
		
        ' Return codes from RunAS400Command are ignored below, so only a raised error reaches the
        ' handler.
        On Error GoTo err_Renamed
        tmpSystem = ActiveConnection.SystemName
		' Unlike the spool path, parts join with "; " and no separator is added while the list is
		' still empty.
		tmpTo = Trim(txtTo.Text)
		If Len(Trim(txtCc.Text)) > 0 Then
			If Len(tmpTo) > 0 Then tmpTo = tmpTo & "; "
			tmpTo = tmpTo & "(cc)" & txtCc.Text
		End If
		If Len(Trim(txtBcc.Text)) > 0 Then
			If Len(tmpTo) > 0 Then tmpTo = tmpTo & "; "
			tmpTo = tmpTo & "(bcc)" & txtBcc.Text
		End If
		
		' Holding the printed log under the current user keeps it on the queue, so ESNDFILE can
		' attach it and the log can be deleted afterward.
		cmd = "OVRPRTF FILE(QPJOBLOG) SPLFOWN(*CURUSRPRF) HOLD(*YES) OVRSCOPE(*JOB)"
        ActiveConnection.RunAS400Command(cmd, False)
        overrideSet = True

        cmd = "DSPJOBLOG OUTPUT(*PRINT) JOB(*)"
        ActiveConnection.RunAS400Command(cmd, False)
        logHeld = True

        cmd = ActiveConnection.EmailLibrary
        ' The slash is added only when a library is set, so an empty library leaves ESNDFILE
        ' unqualified.
        If cmd <> "" Then cmd = cmd & "/"
		
		cmd = cmd & "ESNDFILE RECIPIENT('" & tmpTo.Replace("'", "''") & "') "
		' The escaped text is kept apart from the message box, which still shows what was typed.
		Dim escMsg As String = txtMsg.Text.Replace("'", "''").Replace("{", "{{").Replace("}", "}}")
		cmd = cmd & "MSG('" & escMsg & " ') "
		cmd = cmd & "SUBJECT('" & ActiveConnection.SystemName
		' {0}, {1} and {2} are filled by String.Format below, so braces in the message are
		' doubled; a brace in the system name is still read as a format item.
		cmd = cmd & " ViewPoint JobLog') ATTFILE('Viewpoint_JobLog_{0}_QZRCSRVS_{1}_{2}') TYPE(*SPL) SPLF(QPJOBLOG) JOB(*)"

        ' Fills {0}-{2} in the attachment name with system, user and job number, and collapses the
        ' doubled braces in the message back to single ones.
        cmd = String.Format(cmd, ActiveConnection.SystemName, ActiveConnection.UserID, ActiveConnection.JobNumber.ToString)
        ActiveConnection.RunAS400Command(cmd, False)

        cmd = "DLTSPLF FILE(QPJOBLOG) SPLNBR(*LAST) JOB(*N/" & getSpecialVal(ActiveConnection.SystemName, "*USER") & "/QPRTJOB)"
        ActiveConnection.RunAS400Command(cmd, False)
        logHeld = False


        cmd = "DLTOVR FILE(QPJOBLOG) LVL(*JOB)"
        ActiveConnection.RunAS400Command(cmd, False)
        overrideSet = False

		CursorReset(False)
		Me.Close()
		
                Exit Sub
        
err_Renamed: 
		CursorReset(False)
		Dim errText As String = Err.Description
		' GoTo -1 clears the active error so Resume Next can take effect; a failure in the cleanup
		' commands is then skipped instead of raised.
		On Error GoTo -1
		On Error Resume Next
		If logHeld Then ActiveConnection.RunAS400Command("DLTSPLF FILE(QPJOBLOG) SPLNBR(*LAST) JOB(*N/" & getSpecialVal(ActiveConnection.SystemName, "*USER") & "/QPRTJOB)", False)
		If overrideSet Then ActiveConnection.RunAS400Command("DLTOVR FILE(QPJOBLOG) LVL(*JOB)", False)
		safeMsgBox("An error was encountered trying to email the joblog" & vbCrLf & errText, MsgBoxStyle.Exclamation, "Email Joblog", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
		
	End Sub

	
	
	Private Function checkASoutFileName(ByRef filename As String) As Boolean
		
        Dim strStem As String
        Dim worktmpFullIFS As String
        Dim i As Short


		If Len(filename) = 0 Then
            checkASoutFileName = True
            Exit Function
        End If

		i = InStr(filename, ".")
		If i > 0 Then
			strStem = Strings.Left(filename, i)
		Else
			strStem = filename
		End If
		If strStem = tmpViewObj.ASoutFileName Then
			checkASoutFileName = True
		Else
            worktmpFullIFS = "/TMP/" & filename

            ActiveConnection = ActiveConnections.Item(tmpViewObj.ObjectSystem)
            If ActiveConnection.RunAS400Command(ActiveConnection.EmailLibrary & "/CHKSTMF STMF('" & worktmpFullIFS.Replace("'", "''") & "')", False) = 0 Then
                Select Case safeMsgBox("Work file " & worktmpFullIFS & " already exists. Do you want to replace it?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "File Exists in IFS", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                    Case MsgBoxResult.No, MsgBoxResult.Cancel
                        checkASoutFileName = False
                    Case Else
                        checkASoutFileName = True
                End Select
            Else
                checkASoutFileName = True
            End If
        End If

	End Function
	
	''' <summary>
	''' Only SEQUELobject mode does anything. For an object that is not a client report, an ".rtf"
	''' extension (case-insensitive) swaps in the locked box holding ObjectName plus the extension,
	''' so the name cannot be edited.
	''' </summary>
	Private Sub checkFormat(ByRef tmpExt As String)
		Select Case formMode
			Case emailModes.JobLog
				
			Case emailModes.SEQUELobject
				If tmpViewObj.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
					txtFileName.Visible = True
					txtFileNameLocked.Visible = False
				Else
					If StrComp(tmpExt, ".rtf", CompareMethod.Text) = 0 Then
						txtFileNameLocked.Visible = True
						txtFileName.Visible = False
						txtFileNameLocked.Text = tmpViewObj.ObjectName & tmpExt
					Else
						txtFileName.Visible = True
						txtFileNameLocked.Visible = False
					End If
				End If
		End Select
		
	End Sub

    ''' <summary>
    ''' Private, so the schedule checkbox is reachable only through IScheduleForm, e.g. by
    ''' ScheduleIt.
    ''' </summary>
    Private ReadOnly Property chkSchedule1() As System.Windows.Forms.CheckBox Implements IScheduleForm.chkSchedule
        Get
            chkSchedule1 = chkSchedule
        End Get
    End Property

    Public ReadOnly Property _optRun_0() As System.Windows.Forms.RadioButton Implements IScheduleForm._optRun_0
        Get
            Throw New NotImplementedException("optRun_0 is not part of frmPCdoc")
        End Get
    End Property

    Public ReadOnly Property cboOutq() As System.Windows.Forms.ComboBox Implements IScheduleForm.cboOutq
        Get
            Throw New NotImplementedException("cboOutQ is not part of frmPCdoc")
        End Get
    End Property

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' F1 opens help for the focused control, falling back to the form's own keyword when
            ' the control has none. Returning True stops further handling of the key.
            Dim topicID As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If topicID Is Nothing OrElse topicID.Trim.Length = 0 Then topicID = HelpProvider1.GetHelpKeyword(Me)
            ShowHelp(topicID)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
End Class
