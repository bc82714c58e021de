' Collects a target file path, a PC document format and a job description, then sets up a
' SEQUELobject to write its output as a PC document on the host's IFS or into a repository, and
' either runs it or hands it to scheduling. Load gets a connection for the object's system. The
' first Activated fills the format list from the object's parallel description and name arrays,
' builds the browse filter and proposes a file name. Save checks the job description and path by
' running host commands, copies the settings into the object, runs it and remembers the chosen
' type and folder. In repository mode the real repository path is shown as "*REPOSITORY" and
' turned back into the real path wherever the name is used.
Option Explicit On
Imports SEQUEL.Data
Imports SEQUEL.TemplateWizard
Imports SEQUEL.Dashboard
Imports SEQUEL.WizardFramework
Imports SEQUEL.Common.Utilities
Friend Class frmPCdoc
	Inherits System.Windows.Forms.Form
	Implements IScheduleForm
	Dim savedFolderIconIndex As Integer
	''' <summary>
	''' When True, Save only copies the path and the selected format description into frmShortCut;
	''' nothing runs and nothing is remembered.
	''' </summary>
	Public bShortCut As Boolean
	
	''' <summary>
	''' Load reads ObjectSystem from it, so it must be set before the form loads; its
	''' RequestComplete event closes the form on success.
	''' </summary>
	Public WithEvents tmpViewObj As SEQUELobject
    ''' <summary>
    ''' Obtained in Load for the object's system; its GotAS400object events fill the job description
    ''' list.
    ''' </summary>
    Private WithEvents tmpConnection As SEQUELconnection
    ''' <summary>
    ''' Pipe-separated "description|name" pairs given to the IFS dialog as its filter; two formats
    ''' give "D1|N1|D2|N2", so each pair's position matches the combo entry at the same position.
    ''' </summary>
    Dim TypeFilter As String

    ''' <summary>
    ''' Detaches the GotAS400object handler so the connection stops calling into this closed form.
    ''' </summary>
    Private Sub frmPCdoc_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not tmpConnection Is Nothing Then
            RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
        End If
    End Sub

	Private Sub frmPCdoc_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If startupFormLoaded = True Then
            frmStart.Close()
		End If
        tmpConnection = Nothing
		' Any earlier connection reference is replaced by the one ActiveConnections returns for
		' this system and the *SEQUEL database.
		tmpConnection = ActiveConnections.Add(CStr(tmpViewObj.ObjectSystem), "", "", "*SEQUEL")
		me.WindowState = System.Windows.Forms.FormWindowState.Normal
		
		CursorWait()
		
		
		'populate fields

        cboJobD.Text = tmpViewObj.ASoutJobDescription
        If SchedulingAllowed() = True Then
            ' Plain string comparison of zero-padded version text; the button is enabled only for
            ' versions that sort after this one.
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"
            ' A SchedDate other than "*CURRENT" makes the comparison True, which CInt turns into
            ' -1 and Abs into 1 (Checked); "*CURRENT" gives 0 (Unchecked).
            chkSchedule.CheckState = System.Math.Abs(CInt(tmpViewObj.SchedDate <> "*CURRENT"))
            ' The checkbox is forced visible and enabled only for an object that is already
            ' scheduled; otherwise it keeps its designer state.
            If chkSchedule.CheckState = System.Windows.Forms.CheckState.Checked Then
                chkSchedule.Enabled = True
                chkSchedule.Visible = True
            End If
        Else
            btnSchedule.Enabled = False
            btnSchedule.Visible = False
        End If

	End Sub

	''' <summary>
	''' Shadows Form.Close so that Cancel, Save and a completed request also close the startup form
	''' when it is still loaded.
	''' </summary>
	Private Sub Close()
        MyBase.Close()
        If startupFormLoaded = True Then
            frmStart.Close()
        End If
	End Sub

    ''' <summary>
    ''' The Static flags are set together on the first activation, so the setup below runs only once
    ''' per form, not each time the form regains focus.
    ''' </summary>
    Private Sub frmPCdoc_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim tmpName As String
        Static bInitialized As Boolean
        If bInitialized = False Then
            bInitialized = True

            Static bAlreadyInit As Boolean
            If bAlreadyInit = False Then
                CursorWait()
                Dim FormatDesc() As String
                Dim formatName() As String
                Dim i As Short
                Dim lastType As String
                Dim lastSaveKey As String
                cboPCFmt.Items.Clear()
                ' Host reports and other objects keep their last used type under separate keys;
                ' Save writes back under the same key.
                If tmpViewObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.HostReport Then
                    lastSaveKey = "SaveAsType"
                Else
                    lastSaveKey = "SaveAsTypeRptAS400"
                End If
                lastType = GetLastSaveAsType(lastSaveKey)
                ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FormatDesc = CType(tmpViewObj.GetPCFormatDesc.Clone, String())
                ' UPGRADE_WARNING: Couldn't resolve default property of object formatName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                formatName = CType(tmpViewObj.GetPCFormatNames.Clone, String())
                TypeFilter = ""
                ' formatName is indexed with the same i, so it must have at least as many entries
                ' as FormatDesc.
                For i = 0 To CShort(UBound(FormatDesc))
                    ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If Len(Trim(FormatDesc(i))) > 0 Then
                        ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        cboPCFmt.Items.Add(FormatDesc(i))
                        ' A separator goes in only between pairs, so the filter has no leading or
                        ' trailing pipe.
                        If Len(TypeFilter) > 0 Then TypeFilter = TypeFilter & "|"
                        ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        TypeFilter = TypeFilter & FormatDesc(i) & "|" & formatName(i)
                        ' UPGRADE_WARNING: Couldn't resolve default property of object formatName(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If StrComp(formatName(i), tmpViewObj.ASoutFileTypeStr, CompareMethod.Text) = 0 Then
                            ' An entry whose internal name matches the object's current file type
                            ' becomes the selection.
                            cboPCFmt.SelectedIndex = cboPCFmt.Items.Count - 1
                        End If
                        ' UPGRADE_WARNING: Couldn't resolve default property of object FormatDesc(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If StrComp(FormatDesc(i), lastType, CompareMethod.Text) = 0 Then
                            ' The last used type only wins when nothing or the first entry is
                            ' selected, so a match on the object's type at index 0 can still be
                            ' replaced: type at entry 0 and last used type at entry 2 end with
                            ' entry 2 selected.
                            If cboPCFmt.SelectedIndex <= 0 Then cboPCFmt.SelectedIndex = cboPCFmt.Items.Count - 1
                        End If
                    End If
                Next
                If cboPCFmt.SelectedIndex <= 0 Then
                    cboPCFmt.SelectedIndex = 0
                End If
                bAlreadyInit = True
                ' The caption gets the system name appended once, since this block runs once.
                MyBase.Text = MyBase.Text & tmpViewObj.ObjectSystem
                Dim ifsFolder As String
                ifsFolder = getLastIFSfolder(tmpViewObj.ObjectSystem)
                If ifsFolder.Length > 0 Then
                    ' A remembered folder without a leading slash gets one and is uppercased
                    ' through Ucase400; an empty folder is left empty.
                    If ifsFolder.Substring(0, 1) <> "/" Then ifsFolder = Ucase400("/" & ifsFolder)
                End If

                Select Case tmpViewObj.ObjectName
                    ' In Visual Basic a string compared with Nothing also matches "", so a missing
                    ' or empty object name becomes "UNTITLED".
                    Case Nothing
                        tmpName = "UNTITLED"
                    Case Else
                        Select Case ActiveConnections.Mode
                            ' Host file names are cut to their first 8 characters before the
                            ' extension is added.
                            Case SEQUELconnections.enum_mode.host : tmpName = Microsoft.VisualBasic.Left(tmpViewObj.ObjectName, 8)
                            Case SEQUELconnections.enum_mode.Repository : tmpName = CStr(tmpViewObj.RepositoryFileNameNoExt)
                        End Select
                End Select
                Dim ext As String = GetTypeExt(CStr(cboPCFmt.Text))
                If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
                    tmpName = tmpViewObj.RepositoryFilePath & "/" & tmpName & ext
                    ' The real repository path is shown as "*REPOSITORY"; Save, the IFS browse and
                    ' ValidateIFSname put the real path back.
                    tmpName = Replace(tmpName, tmpViewObj.SEQUELconnection.SwsRepository.path, "*REPOSITORY", 1, -1, CompareMethod.Text)
                    txtFileName.Text = tmpName
                Else
                    ' With no remembered folder this yields "/NAME.EXT" at the root.
                    txtFileName.Text = ifsFolder & "/" & Ucase400(tmpName & ext)
                End If
            End If

            ' Reapplies the object's job description after the lists are filled.
            GetDft()

            CursorReset(True)
            ShowProcessing(False, 0, 0)
        End If

    End Sub
	
	

    Private Sub btnPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


    End Sub


    ''' <summary>
    ''' Scheduling needs both a valid job description and an existing target directory before
    ''' ScheduleIt receives this form through IScheduleForm.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
        If ValidateAllNames() = True Then
            If ValidateIFSname() = True Then
                ScheduleIt(Me, tmpViewObj, False, False)
            End If
        End If
    End Sub

    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJobD.SelectedIndexChanged
        ' The placeholder that DropDown adds when no job descriptions came back cannot stay
        ' selected.
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
        Else
            ValidateQualifiedName(cboJobD, "", False, False)
        End If
    End Sub

	Private Sub cboJobD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.TextChanged
		Dim holdStart As Short
		Dim holdLenght As Short
		
		' Uppercasing rewrites the text, so the caret and selection are saved first and restored
		' after.
		holdStart = CShort(cboJobD.SelectionStart)
		holdLenght = CShort(cboJobD.SelectionLength)
		cboJobD.Text = UCase(cboJobD.Text)
		cboJobD.SelectionStart = holdStart
		cboJobD.SelectionLength = holdLenght
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' The form's help keyword is converted with CInt, so it must be numeric text.
        Dim y As Integer = CInt(HelpProvider1.GetHelpKeyword(Me))
        ShowHelp(y)
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click


        On Error GoTo ErrorPtr


        ' The job description is checked before any host commands are sent to check the path.
        If ValidateAllNames() = False Then Exit Sub

        Dim lastKeyType As String
        Dim returnPath As String
        Dim returnFileName As String


        Dim ifsFilePath As String = txtFileName.Text
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
            ' Turns the shown "*REPOSITORY" back into the real path and collapses any doubled
            ' slash left by the substitution.
            ifsFilePath = Replace(ifsFilePath, "*REPOSITORY", tmpViewObj.SEQUELconnection.SwsRepository.path, 1, -1, CompareMethod.Text)
            ifsFilePath = Replace(ifsFilePath, "//", "/")
        End If
        ' Asks the host for the longest existing directory in the path; returnPath is later saved
        ' as the last used folder.
        getIFSpath(ifsFilePath, returnPath, returnFileName)
        ' The arguments are passed ByVal, so ValidateIFSname rechecks the text box on its own and
        ' nothing flows back here.
        If ValidateIFSname(returnPath, returnFileName) = False Then Exit Sub

        If bShortCut = True Then
            With frmShortCut
                .txtPCFile.Text = ifsFilePath
                .gsFileType = CStr(cboPCFmt.Items(cboPCFmt.SelectedIndex))
            End With
        Else
            Dim arrayOfNames() As String
            Dim arrayOfDesc() As String

            CursorWait()
            tmpViewObj.ASoutFolder = Nothing
            tmpViewObj.ASoutJobDescription = cboJobD.Text
            tmpViewObj.ASoutFileName = ifsFilePath
            arrayOfNames = CType(tmpViewObj.GetPCFormatNames.Clone, String())
            arrayOfDesc = CType(tmpViewObj.GetPCFormatDesc.Clone, String())
            ' The chosen description is mapped to its internal name by position: descriptions (A,
            ' B) with names (x, y) and B chosen give y.
            tmpViewObj.ASoutFileTypeStr = arrayOfNames(Array.IndexOf(arrayOfDesc, cboPCFmt.Text))
            tmpViewObj.ObjectAction = SEQUELobject.ObjectActionEnum.ASOutDoc
            tmpViewObj.ASoutReplaceRecords = True

            ' The recent entry is saved before the run, so it is kept even if Run fails.
            SaveRecent(tmpViewObj, 0, False)

            ' From here errors are only noted. A failing Run still saves the last type and folder,
            ' then falls through to ErrorPtr, which reports it.
            On Error Resume Next
            ' Completion arrives later through tmpViewObj_RequestComplete, which reports the
            ' result.
            tmpViewObj.Run(0, False)

            If tmpViewObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.HostReport Then
                lastKeyType = "SaveAsType"
            Else
                lastKeyType = "SaveAsTypeRptAS400"
            End If
            SaveLastSaveAsType(lastKeyType, cboPCFmt.Text)

            ' Only the directory part is remembered; Activated reads it back for this system next
            ' time.
            saveLastIFSfolder(tmpViewObj.ObjectSystem, returnPath)

        End If


' Reached by falling through as well as by an error; the message shows only when Err is set, and
' the form is closed and disposed either way.
ErrorPtr:
        CursorReset(False)
        If Err.Number <> 0 Then ShowErrorMessage(Err.Description, tmpViewObj.ObjectSystem, Me, False)
        Close()
        MyBase.Dispose()

    End Sub

    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete
        Select Case ReturnCode

            Case RequestReturnCodes.Normal

                CursorResetAll()
                ' The message is shown from its 22nd character on, dropping the first 21
                ' characters of the returned text.
                Dim temp As String = Mid(returnData, 22)
                safeMsgBox(temp, MsgBoxStyle.Information, My.Application.Info.Title, Nothing, Nothing, Enum_msgType.StatusMsg)
                Close()


            ' Any other return code shows the error and leaves the form open so the user can
            ' change the settings.
            Case Else
                CursorResetAll()
                ShowErrorMessage(returnData, tmpViewObj.ObjectSystem, Me, False)
        End Select

    End Sub


    Private Sub txtFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFileName.TextChanged

    End Sub
	
    Private Sub txtFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
    End Sub

    Private Sub cboJobD_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.DropDown
        ' The list is loaded only once, on the first drop-down, and is seeded with "*USRPRF" so it
        ' is never empty.
        If cboJobD.Items.Count = 0 Then
            cboJobD.Items.Insert(0, "*USRPRF")
            ' The seed is selected only when the user has not typed anything.
            If cboJobD.SelectedIndex = -1 AndAlso cboJobD.Text = "" Then cboJobD.SelectedIndex = 0
            CursorWait()
            GettingObjectsFlag = True
            ' UPGRADE_WARNING: Couldn't resolve default property of object tmpConnection.GetAS400objects(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", Me.Handle.ToInt32)
            ' Messages are pumped while waiting; the loop ends only when InnerGotAS400object gets
            ' the empty-name end marker and clears the flag.
            Do While GettingObjectsFlag = True
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop
            ' Only the seed entry is present, so no job descriptions came back and the placeholder
            ' is added.
            If cboJobD.Items.Count = 1 Then
                cboJobD.Items.Add("<No Data Returned>")
            End If
        End If

    End Sub

	Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = Keys.Return Then
			' Enter validates the name the same way as leaving the box.
			cboJobD_Leave(cboJobD, New System.EventArgs())
		Else
            ' At 21 characters or more, every key except Enter and Backspace is refused with a beep.
            If Len(cboJobD.Text) >= 21 AndAlso KeyAscii <> Keys.Back Then
                Call Beep()
                KeyAscii = 0
            Else
                ' "/" is always allowed as the library separator, and once the text holds a double
                ' quote the character check is skipped for a quoted name.
                If Chr(KeyAscii) <> "/" AndAlso InStr(cboJobD.Text, """") = 0 Then
                    Call CheckNameChr(KeyAscii)
                End If
            End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zeroed key is marked handled so it is not typed.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub cboJobD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
		' Validation is skipped when focus moved to Cancel, so an invalid entry cannot block
		' cancelling.
		If Not Me.ActiveControl Is cmdCancel Then
            ValidateQualifiedName(cboJobD, "", False, False)
		End If
		
	End Sub

    Private Sub cboPCFmt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPCFmt.SelectedIndexChanged
        If Trim(txtFileName.Text) <> "" Then
            Dim ext As String = GetTypeExt(CStr(cboPCFmt.Text))
            ' Everything from the last dot in the file name is replaced, and the result is
            ' uppercased; "/DIR/REPORT.TXT" keeps "/DIR/REPORT".
            Dim dotPos As Integer = InStrRev(txtFileName.Text, ".")
            ' A dot at or before the last slash belongs to a folder, or there is no dot at all, so
            ' the extension is appended: "/A.B/REPORT" with ".TXT" becomes "/A.B/REPORT.TXT".
            If dotPos <= InStrRev(txtFileName.Text, "/") Then
                txtFileName.Text = UCase(Trim(txtFileName.Text) & ext)
            Else
                txtFileName.Text = UCase(Microsoft.VisualBasic.Left(txtFileName.Text, dotPos - 1) & ext)
            End If
        End If
    End Sub

    Private Sub frmPCdoc_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' The close is never cancelled: Cancel is passed back unchanged after the form is
        ' disposed.
        MyBase.Dispose()
        eventArgs.Cancel = Cancel

    End Sub

    Overloads Sub GetDft()
        cboJobD.Text = tmpViewObj.ASoutJobDescription
    End Sub

    ''' <summary>
    ''' Carries only the three values InnerGotAS400object uses; type, subtype and text are dropped.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef ObjectName As String, ByRef EventTarget As Integer)
    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object

        ' Events may arrive on another thread, and combo items must be changed on the UI thread,
        ' so the call is marshalled with Invoke.
        If Me.InvokeRequired Then
            Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), New Object() {library, ObjectName, EventTarget})
        Else
            InnerGotAS400object(library, ObjectName, EventTarget)
        End If
    End Sub

    Private Sub InnerGotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef EventTarget As Integer)
        ' Results for other windows are ignored; a non-empty name adds "LIBRARY/NAME", and an
        ' empty name ends the wait started in cboJobD_DropDown.
        If EventTarget = Me.Handle.ToInt32 Then
            If Len(ObjectName) > 0 Then
                cboJobD.Items.Add(library & "/" & ObjectName)
            Else
                CursorReset(True)
                GettingObjectsFlag = False
            End If
        End If


    End Sub

    Private Sub cmdBrowseJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseJob.Click
        With tmpConnection.SEQUELdialog
            .HelpContextID = CInt(HelpProvider1.GetHelpKeyword(Me))
            ' With CancelError set, cancelling the dialog raises an error that jumps to ErrHand
            ' and leaves the job description unchanged.
            On Error GoTo ErrHand
            .CancelError = True
            .flags = SEQUELdialog.dlgFlags.dlgCenterDialog
            .CallingFormHwnd = Me.Handle.ToInt32
            .objectMustExist = True
            .DialogTitle = "Select job description"
            .objType = "*JOBD"
            .objSubtype = "*ALL"
            .objDatabase = "*SEQUEL"
            Dim strng As Short
            strng = InStr(cboJobD.Text, "/")
            ' A qualified "LIB/NAME" entry opens the dialog on that library and object; an
            ' unqualified one gives no starting object.
            If strng > 0 Then
                .objLibrary = Microsoft.VisualBasic.Left(cboJobD.Text, strng - 1)
                .objName = Mid(cboJobD.Text, strng + 1)
            End If
            .NameLabel = "Job description:"

            .ShowOpen(0)

            cboJobD.Text = .objLibrary & "/" & .objName
        End With
ErrHand:

    End Sub

    Private Sub cmdBrowseIFS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseIFS.Click
        On Error GoTo errPtr
        Dim fName As String
        Dim dummy As String

        With tmpConnection.SEQUELdialogIFS
            .ResetDialog()

            .HelpContextID = CInt(HelpProvider1.GetHelpKeyword(Me))
            .CancelError = True
            .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
            .CallingFormHwnd = CInt(Me.Handle)


            fName = txtFileName.Text
            dummy = ""
            ' In repository mode the real path is restored and reduced to its longest existing
            ' directory, which getIFSpath writes back into fName, with the last path part going to
            ' dummy, and the dialog is limited to the repository.
            If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
                fName = Replace(fName, "*REPOSITORY", tmpViewObj.SEQUELconnection.SwsRepository.path, 1, -1, CompareMethod.Text)
                fName = Replace(fName, "//", "/")
                getIFSpath(fName, fName, dummy)
                If Not fName.StartsWith("/") Then fName = "/" & fName
                .DialogTitle = "Save to Repository"
                .OKbuttonText = "Save"
                .RepositoryOnly = True
            Else
                .DialogTitle = "IFS Dialog"
            End If

            .FilePath = fName
            .FileName = dummy

            .filter = TypeFilter
            ' Filter indexes count from 1, combo indexes from 0.
            .FilterIndex = cboPCFmt.SelectedIndex + 1
            .ShowSave(CInt(Me.Handle), True)

            ' Cancelling the dialog raises an error that jumps to errPtr, so the text box is only
            ' rewritten after a real choice.
            txtFileName.Text = .FilePath & "/" & .FileName
            If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
                txtFileName.Text = Replace(txtFileName.Text, tmpViewObj.SEQUELconnection.SwsRepository.path, "*REPOSITORY", 1, -1, CompareMethod.Text)
            End If

            ' A filter index chosen in the dialog picks the format; without one the format is
            ' inferred from the file extension.
            If .FilterIndex > 0 AndAlso cboPCFmt.Items.Count >= .FilterIndex Then
                cboPCFmt.SelectedIndex = .FilterIndex - 1
            Else
                setExtType(.FileName)
            End If
            .ResetDialog()
        End With

        Exit Sub
errPtr:
        tmpConnection.SEQUELdialogIFS.ResetDialog()

    End Sub

    ''' <summary>
    ''' Selects the format whose extension matches the text after the last dot; when several formats
    ''' share an extension, the last match in the list is kept.
    ''' </summary>
    Private Sub setExtType(ByVal fName As String)

        Dim type As String
        If InStr(fName, ".") <> 0 Then
            type = Mid(fName, InStrRev(fName, ".")) 'ext
        End If
        Dim i As Integer
        For i = 0 To cboPCFmt.Items.Count - 1
            If StrComp(GetTypeExt(cboPCFmt.Items(i).ToString), type, CompareMethod.Text) = 0 Then cboPCFmt.SelectedIndex = i
        Next
    End Sub

    ''' <summary>
    ''' Gives the scheduling code access to this form's schedule checkbox.
    ''' </summary>
    Private ReadOnly Property IScheduleForm_chkSchedule() As CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return Me.chkSchedule
        End Get
    End Property


    ReadOnly Property _optRun_0() As RadioButton Implements IScheduleForm._optRun_0
        Get
            ' This form has no such control; reading the property throws.
            Throw New NotImplementedException("optRun_0 is not part of frmPCdoc")
        End Get
    End Property

    ReadOnly Property cboOutq() As ComboBox Implements IScheduleForm.cboOutq
        Get
            Throw New NotImplementedException("cboOutQ is not part of frmPCdoc")
        End Get
    End Property

    Private Function ValidateAllNames() As Boolean
        If cboJobD.Enabled = True Then
            ' A disabled job description box skips the check; a failed check leaves the function's
            ' default False.
            If Not ValidateQualifiedName(cboJobD, "job description", True, False) Then Exit Function
        End If
        ValidateAllNames = True
    End Function

    ''' <summary>
    ''' Example "/HOME/A.TXT": the last slash is at 6, so the path is "/HOME" and the file "A.TXT";
    ''' "/A.TXT" gives an empty path, which is accepted without a host check.
    ''' </summary>
    Private Function ValidateIFSname(Optional ByVal rtnPath As String = "", Optional ByVal rtnFileName As String = "") As Boolean
        Dim tmpBuf As String = ""
        Dim fName As String
        Dim i As Integer
        fName = txtFileName.Text

        If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
            fName = Replace(fName, "*REPOSITORY", tmpViewObj.SEQUELconnection.SwsRepository.path, 1, -1, CompareMethod.Text)
            fName = Replace(fName, "//", "/")
        End If

        If fName.Length = 0 Then
            tmpBuf = "No filename"
        Else

            ' Backslashes are turned into slashes and a leading slash is added, so the split below
            ' always finds a slash.
            fName = Replace(fName, "\", "/")

            If fName.Substring(0, 1) <> "/" Then
                fName = "/" & fName
            End If

            'get file part
            i = InStrRev(fName, "/")
            rtnPath = fName.Substring(0, i - 1)
            rtnFileName = fName.Substring(i)
            'check ifs path
            If rtnPath.Length > 0 AndAlso Not chkIFSobjectIsDir(rtnPath) Then
                tmpBuf = "Invalid path"
            Else
                Return True
            End If
        End If


        ' Reached only on failure, showing which check failed.
        MessageBox.Show(tmpBuf)
        Return False

    End Function

    Private Function chkIFSobjectExists(ByRef objName As String) As Boolean
        Dim cmd As String
        ' Single quotes are doubled so the name stays inside the quoted command parameter.
        Dim quotedName As String = Replace(objName, "'", "''")
        cmd = "cpy OBJ('" & quotedName & "') toobj('" & quotedName & "')"
        ' A return code of 0 from copying the object onto itself is taken to mean the object
        ' exists.
        If tmpConnection.RunAS400Command(cmd, False) = 0 Then
            Return True
        End If
        Return False

    End Function

    Private Function chkIFSobjectIsDir(ByRef objName As String) As Boolean
        Dim cmd As String
        ' Changing the current directory succeeds only for an existing directory; it also leaves
        ' the host job in that directory.
        cmd = "chgcurdir dir('" & Replace(objName, "'", "''") & "') "
        If tmpConnection.RunAS400Command(cmd, False) = 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Example "/HOME/USER/NEW.PDF" splits into "", "HOME", "USER", "NEW.PDF"; "/HOME/USER/NEW.PDF"
    ''' is tried first and is no directory, then "/HOME/USER" is, giving path "/HOME/USER" and name
    ''' "NEW.PDF".
    ''' </summary>
    Private Sub getIFSpath(ByVal objName As String, ByRef rtnPath As String, ByRef rtnName As String)
        ' split name, start with no name go down to path
        Dim arParts As Object
        Dim tmPath As String = ""
        Dim tmNewpath As String = ""
        Dim tmFname As String = ""
        Dim x As Integer, y As Integer, z As Integer
        arParts = Split(objName, "/")
        y = UBound(arParts)
        For z = y To 0 Step -1
            tmPath = ""
            ' Part 0 is the empty text before the leading slash, so rebuilding starts at part 1.
            For x = 1 To z
                tmPath = tmPath & "/" & arParts(x)
            Next
            If chkIFSobjectExists(tmPath) Then
                If chkIFSobjectIsDir(tmPath) Then
                    tmNewpath = tmPath
                    ' The name is always the last part, even when several trailing parts are
                    ' missing; when the whole path is a directory the name stays empty.
                    If Not y = z Then  'not all parts existed
                        tmFname = arParts(y)
                    End If
                    Exit For
                End If
            End If
        Next
        If tmPath = "" Then tmPath = "/"
        ' When no prefix is a directory, both the path and the name come back empty.
        rtnPath = tmNewpath
        rtnName = tmFname

    End Sub

    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            ' F1 opens the focused control's help topic, falling back to the form's topic when the
            ' control has none; returning True stops further processing of the key.
            Dim strHelpTopic As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If strHelpTopic Is Nothing OrElse strHelpTopic.Trim.Length = 0 Then
                strHelpTopic = HelpProvider1.GetHelpKeyword(Me)
            End If
            Dim value As Integer = CInt(strHelpTopic)
            ShowHelp(value)
            strHelpTopic = CStr(value)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
End Class
