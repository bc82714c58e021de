' Collects the settings for writing a SEQUEL view object's results to an IBM i output file and
' then runs or schedules that view. Load opens a connection for the view's system and fills the
' controls from the view object's ASout* properties. Each dropdown sends an asynchronous list
' request tagged with this form's window handle. It then waits on a Getting*Flag until the
' matching Inner* handler receives an empty item and clears the flag. CheckIfExistingFile switches
' the form between options for an existing file and attributes for a new file. OK copies the
' controls back into the view object and runs it, and RequestComplete reports the result and
' closes the form.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data
Friend Class frmOutFile
    Inherits System.Windows.Forms.Form
    Implements IScheduleForm

    ''' <summary>
    ''' The view being configured. It must be assigned before Load, because Load reads ObjectSystem
    ''' and the ASout* values from it. Its RequestComplete event delivers the outcome of Run.
    ''' </summary>
    Public WithEvents tmpViewObj As SEQUELobject
    ''' <summary>
    ''' Created in Load for the view's system. Its Got* events fill the dropdowns, and
    ''' RunAS400Command runs the CHKOBJ and DLTF commands.
    ''' </summary>
    Private WithEvents tmpConnection As SEQUELconnection
    ''' <summary>
    ''' Reset to 0 when the form closes; nothing else in this class reads it.
    ''' </summary>
    Public iShowForm As Short

    ''' <summary>
    ''' Each Getting*Flag is set True before an asynchronous request and cleared by the matching
    ''' Inner* handler when the empty end-of-list item arrives. The file and job description lookups
    ''' share GettingObjectsFlag.
    ''' </summary>
    Dim GettingFormatsFlag As Boolean
    Dim GettingMembersFlag As Boolean
    Dim GettingObjectsFlag As Boolean
    Dim GettingLibrariesFlag As Boolean

    ''' <summary>
    ''' Only indexes 0 and 1 are filled, by LoadControlArrays.
    ''' </summary>
    Dim cmdBrowse(2) As Button
    Dim optResultOptions(2) As RadioButton
    Dim optRun(2) As RadioButton

    ''' <summary>
    ''' Rebuilds the indexed control groups from the designer's numbered controls and wires the
    ''' shared handlers. Load calls it first, because the handlers and btnOK index into these
    ''' arrays. The optResultOptions buttons get no handler; only their Checked state is read.
    ''' </summary>
    Private Sub LoadControlArrays()
        cmdBrowse(0) = _cmdBrowse_0
        cmdBrowse(1) = _cmdBrowse_1
        Dim i As Integer
        For i = 0 To 1
            AddHandler cmdBrowse(i).Click, AddressOf Me.cmdBrowse_Click
        Next i
        optResultOptions(0) = _optResultOptions_0
        optResultOptions(1) = _optResultOptions_1

        optRun(0) = _optRun_0
        optRun(1) = _optRun_1
        For i = 0 To 1
            AddHandler optRun(i).CheckedChanged, AddressOf Me.optRun_CheckedChanged
        Next i
    End Sub

    ''' <summary>
    ''' Takes the digits after the last underscore in the control name, so "_optRun_1" yields "1".
    ''' That string is converted implicitly to Short under Option Strict Off.
    ''' </summary>
    Private Function GetControlArrayIndex(ByVal control As Control) As Short
        Return System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value
    End Function

    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Validates the names first and, if asked, deletes the existing file. It then copies every
    ''' setting into tmpViewObj, saves it to the recent list and runs it. The outcome arrives later
    ''' through tmpViewObj_RequestComplete.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim newFile As String

        ' Any runtime error jumps to PROC_ERR, which resets the cursor and shows Err.Description.
        On Error GoTo PROC_ERR

        If Not ValidateAllNames() Then Exit Sub ' cant run- error msg shown by validateName

        CursorWait()
        ' Replacing means dropping the file with DLTF before the run creates it again. A nonzero
        ' return code stops the whole OK action and shows the job log.
        If chkReplaceExisting.CheckState = CheckState.Checked Then ' you are replacing the existing file.
            newFile = cboVlib.Text & "/" & cboFileName.Text
            If tmpConnection.RunAS400Command("DLTF " & newFile, False) <> 0 Then
                CursorReset(False)
                ShowJobLogMessage("Failed to remove existing file " & newFile, tmpConnection.SystemName, Nothing, Nothing)
                Exit Sub
            End If
        End If
        'Apply any attributes selected on this form
        If optRun(1).Checked Then
            ' optRun(1) is the run-immediately choice; its handler puts the text "Run Immediately"
            ' into cboJobD, so "*NONE" is sent instead of that text.
            tmpViewObj.ASoutJobDescription = "*NONE"
        Else : tmpViewObj.ASoutJobDescription = cboJobD.Text
        End If

        tmpViewObj.ASoutFileName = cboFileName.Text
        tmpViewObj.ASoutLibraryName = cboVlib.Text
        tmpViewObj.ASoutMemberName = cboMbrName.Text
        tmpViewObj.ASoutFormatName = cboFmtName.Text


        ' GetDft maps this back: True checks optResultOptions(1), False checks
        ' optResultOptions(0).
        tmpViewObj.ASoutReplaceRecords = optResultOptions(1).Checked
        ' When the attributes frame is showing, the file is being created, so the null setting
        ' comes from chkAlwNull; otherwise it comes from chkAlwNullExisting. The CheckState is
        ' assigned as its numeric value, where Checked is 1.
        If fraAttributes.Visible Then
            tmpViewObj.ASoutAllowNullFields = chkAlwNull.CheckState
        Else
            tmpViewObj.ASoutAllowNullFields = chkAlwNullExisting.CheckState
        End If
        tmpViewObj.ASoutFileDescription = txtVText.Text
        tmpViewObj.ASoutKeyCount = cboKeyCnt.Text

        ' Uses the same 9999 cap that Load applies to the connection default.
        tmpViewObj.MaxRecords = limitMax(cboMaxRecords.Text, 9999)

        SaveRecent(tmpViewObj, 0, False)

        ' Run returns before the request finishes. The form stays open until RequestComplete
        ' decides to close it.
        tmpViewObj.Run(0, False)

' The normal path also falls through to this label, so the cursor is always reset. Err.Number is 0
' in that case, so no message appears.
PROC_ERR:
        CursorReset(False)
        If Err.Number <> 0 Then
            safeMsgBox(Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Me.Text, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If
    End Sub
    ''' <summary>
    ''' Passes this form to ScheduleIt. Through IScheduleForm the form exposes chkSchedule and
    ''' optRun(0).
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
        If ValidateAllNames() Then ScheduleIt(Me, tmpViewObj, True, False)
    End Sub

    ''' <summary>
    ''' The static guard stops re-entry, because FormatObjectName and setting SelectedIndex can
    ''' raise TextChanged again. Every change resets the member to *FIRST and runs a CHKOBJ through
    ''' CheckIfExistingFile.
    ''' </summary>
    Private Sub cboFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.TextChanged
        Static inTextChanged As Boolean = False
        Dim i As Short, curSelStart As Short, curSelLength As Short

        If inTextChanged Then Exit Sub
        inTextChanged = True

        ' The caret is saved because changing the text or the selected index can move it.
        curSelStart = cboFileName.SelectionStart
        curSelLength = cboFileName.SelectionLength

        cboMbrName.Text = "*FIRST"

        CheckIfExistingFile()
        FormatObjectName(cboFileName, 0)

        ' When the typed text exactly matches a list item, that item is selected so
        ' SelectedIndexChanged runs, and the caret is put back. For example, typing "SALES" with
        ' "SALES" in the list selects that entry.
        For i = 0 To cboFileName.Items.Count - 1
            If cboFileName.Text = cboFileName.Items.Item(i) Then
                cboFileName.SelectedIndex = i
                cboFileName.SelectionStart = curSelStart
                cboFileName.SelectionLength = curSelLength
            End If
        Next i

        inTextChanged = False
    End Sub

    ''' <summary>
    ''' The "&lt;No Data Returned&gt;" placeholder is deselected rather than accepted. A real choice
    ''' resets the member and format to *FIRST and *ONLY and checks again whether the file exists.
    ''' </summary>
    Private Sub cboFileName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.SelectedIndexChanged
        If cboFileName.Text = "<No Data Returned>" Then
            cboFileName.SelectedIndex = -1
        Else
            ValidateName(cboFileName, "", False, False)
            cboMbrName.Text = "*FIRST"
            cboFmtName.Text = "*ONLY"

            CheckIfExistingFile()
        End If
    End Sub

    Private Sub cboFileName_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.DropDown
        ' Refetches only when the library has changed since the last listing; see FillCboFileName.
        FillCboFileName(cboFileName)

        If cboFileName.Items.Count = 0 Then
            cboFileName.Items.Add("<No Data Returned>")
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the same validation as leaving the field. Any other key goes to FormatObjectName,
    ''' which receives KeyAscii by reference and may change it.
    ''' </summary>
    Private Sub cboFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboFileName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            cboFileName_Leave(cboFileName, New System.EventArgs())
        Else
            FormatObjectName(cboFileName, KeyAscii)
        End If
        ' Writes back the key code, which may have been changed. A code of 0 marks the key
        ' handled, so it is dropped.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboFileName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.Leave
        ' Validation is skipped when focus is moving to Cancel, so the form can be closed while a
        ' name is invalid.
        If Not ActiveControl Is btnCancel Then
            ValidateName(cboFileName, "", False, False)
        End If
    End Sub

    Private Sub cboFmtName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFmtName.SelectedIndexChanged
        If cboFmtName.Text = "<No Data Returned>" Then
            cboFmtName.SelectedIndex = -1
        Else
            ValidateName(cboFmtName, "", False, False)
        End If
    End Sub

    Private Sub cboFmtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFmtName.TextChanged
        FormatObjectName(cboFmtName, 0)
    End Sub

    ''' <summary>
    ''' Clears the list but keeps the typed text. It then asks for the formats of the current
    ''' library and file and waits until InnerGotFileFormat clears GettingFormatsFlag.
    ''' </summary>
    Private Sub cboFmtName_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFmtName.DropDown
        Dim tmpString As String

        tmpString = cboFmtName.Text
        Call cboFmtName.Items.Clear()

        cboFmtName.Text = tmpString

        CursorWait()

        GettingFormatsFlag = True

        ' The window handle is the EventTarget, so the Got* handlers ignore list items meant for
        ' other forms.
        tmpConnection.GetFileFormats(cboVlib.Text, cboFileName.Text, Handle.ToInt32)

        ' DoEvents keeps the message loop running while waiting. This lets callbacks marshalled
        ' with Invoke reach the UI thread and clear the flag.
        Do While GettingFormatsFlag
            Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Let's make sure we have some items.
        If cboFmtName.Items.Count = 0 Then
            cboFmtName.Items.Add("<No Data Returned>")
        End If
    End Sub

    Private Sub cboFmtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboFmtName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            cboFmtName_Leave(cboFmtName, New System.EventArgs())
        Else
            FormatObjectName(cboFmtName, KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboFmtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFmtName.Leave
        ' The default "*ONLY" is not validated.
        If Not ActiveControl Is btnCancel And cboFmtName.Text <> "*ONLY" Then ValidateName(cboFmtName, "", False, False)
    End Sub

    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJobD.SelectedIndexChanged
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
        Else
            ' Job descriptions are checked as qualified names, library/name, rather than as simple
            ' names.
            ValidateQualifiedName(cboJobD, "", False, False)
        End If
    End Sub

    Private Sub cboJobD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.TextChanged
        ' Forces upper case. The selection is saved and restored because assigning Text moves the
        ' caret.
        Dim curSelStart As Short, curSelLength As Short
        curSelStart = cboJobD.SelectionStart
        curSelLength = cboJobD.SelectionLength

        cboJobD.Text = UCase(cboJobD.Text)
        cboJobD.SelectionStart = curSelStart
        cboJobD.SelectionLength = curSelLength
    End Sub

    Private Sub cboJobD_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.DropDown
        ' The list is loaded only when it is empty or holds the placeholder at index 1. For
        ' example, ["*USRPRF", "<No Data Returned>"] has the placeholder removed and the request
        ' tried again.
        If cboJobD.Items.Count = 0 OrElse (cboJobD.Items.Count > 1 AndAlso CStr(cboJobD.Items(1)) = "<No Data Returned>") Then

            ' On the first load "*USRPRF" is put at index 0, and fetched job descriptions follow
            ' it.
            If cboJobD.Items.Count > 1 Then cboJobD.Items.RemoveAt(1) Else cboJobD.Items.Insert(0, "*USRPRF")

            ' Defaults to *USRPRF when nothing is selected or typed.
            If cboJobD.SelectedIndex = -1 AndAlso cboJobD.Text = "" Then cboJobD.SelectedIndex = 0

            CursorWait()

            GettingObjectsFlag = True

            ' Asks for every *JOBD object in *ALLUSR. InnerGotAS400object adds each one as
            ' "library/name".
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", Handle.ToInt32)

            Do While GettingObjectsFlag
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop

            'Let's make sure we have some items.
            If cboJobD.Items.Count = 1 Then
                cboJobD.Items.Add("<No Data Returned>")
            End If
        End If

    End Sub

    Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = Keys.Return Then
            cboJobD_Leave(cboJobD, New System.EventArgs())
        Else
            ' Once the text is 21 characters long, only Backspace is accepted; any other key beeps
            ' and is dropped. "/" is never passed to CheckNameChr, and no key is checked once the
            ' text contains a quote.
            If Len(cboJobD.Text) < 21 OrElse KeyAscii = Keys.Back Then
                If CStr(Chr(KeyAscii)) <> "/" AndAlso InStr(cboJobD.Text, """") = 0 Then CheckNameChr(KeyAscii)
            Else
                Beep()
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboJobD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
        If Not ActiveControl Is btnCancel Then
            ValidateQualifiedName(cboJobD, "", False, False)
        End If
    End Sub
    ''' <summary>
    ''' Filters only while this control has focus, so text set from code, as in Load, is not
    ''' filtered. The static flag stops re-entry when Text is rewritten.
    ''' </summary>
    Private Sub cboMaxRecords_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMaxRecords.TextChanged
        Static inCboMRNumericTextChanged As Boolean
        Dim numTxt As String
        Dim curSelStart As Short

        curSelStart = cboMaxRecords.SelectionStart
        If ActiveControl Is Nothing Then Exit Sub
        If Not ActiveControl.Name = "cboMaxRecords" Then Exit Sub
        If inCboMRNumericTextChanged Then Exit Sub
        inCboMRNumericTextChanged = True

        numTxt = cboMaxRecords.Text

        ' The empty string, "0" and numeric text pass unchanged. A lone "*" becomes "*ALL", and
        ' text starting with "*A" in any case becomes "*ALL". Anything else is cleared, so "*a"
        ' gives "*ALL" and "12x" gives "".
        Select Case numTxt
            Case "" ' empty string is ok
            Case "0"
            Case Else ' force number or *all for any other selection case.
                If Not IsNumeric(numTxt) Then
                    If Len(numTxt) = 1 Then 'special chars are only allowed on the first char
                        ' only allow ASTERISK
                        If numTxt <> "*" Then
                            cboMaxRecords.Text = ""
                        Else : cboMaxRecords.Text = "*ALL"
                        End If
                    ElseIf StrComp(Strings.Left(numTxt, 2), "*A", 1) = 0 Then
                        cboMaxRecords.Text = "*ALL"
                        cboMaxRecords.SelectionStart = Len(cboMaxRecords.Text)
                    Else
                        'illegal text
                        cboMaxRecords.Text = ""
                    End If
                End If
        End Select

        ' Keeps at most 4 characters, which still fits "*ALL". For example, "12345" becomes "1234"
        ' and the caret is clamped to 4.
        If Len(cboMaxRecords.Text) > 4 Then
            cboMaxRecords.Text = Strings.Left(cboMaxRecords.Text, 4)
            If curSelStart > 4 Then
                cboMaxRecords.SelectionStart = 4
            Else : cboMaxRecords.SelectionStart = curSelStart
            End If
        End If

        inCboMRNumericTextChanged = False
    End Sub


    Private Sub cboMaxRecords_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboMaxRecords.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Backspace clears the whole field when it starts with "*", so "*ALL" is removed with one
        ' key.
        If KeyAscii = Keys.Back Then
            If Strings.Left(cboMaxRecords.Text & " ", 1) = "*" Then cboMaxRecords.Text = ""
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboMbrName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMbrName.SelectedIndexChanged
        If cboMbrName.Text = "<No Data Returned>" Then
            cboMbrName.SelectedIndex = -1
        Else
            ValidateName(cboMbrName, "", False, False)
        End If
    End Sub

    Private Sub cboMbrName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMbrName.TextChanged
        FormatObjectName(cboMbrName, 0)
    End Sub

    ''' <summary>
    ''' Keeps the typed text and starts the list with *FIRST and *LAST. Members from GetFileMembers
    ''' follow, added until InnerGotFileMember clears GettingMembersFlag.
    ''' </summary>
    Private Sub cboMbrName_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMbrName.DropDown
        Dim tmpString As String

        tmpString = cboMbrName.Text
        cboMbrName.Items.Clear()
        cboMbrName.Text = tmpString

        cboMbrName.Items.Add("*FIRST")
        cboMbrName.Items.Add("*LAST")

        CursorWait()

        GettingMembersFlag = True

        tmpConnection.GetFileMembers(cboVlib.Text, cboFileName.Text, Handle.ToInt32)

        Do While GettingMembersFlag
            Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        Loop

        'Let's make sure we have some items.
        If cboMbrName.Items.Count = 0 Then
            cboMbrName.Items.Add("<No Data Returned>")
        End If

    End Sub

    Private Sub cboMbrName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboMbrName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            cboMbrName_Leave(cboMbrName, New System.EventArgs())
        Else
            FormatObjectName(cboMbrName, KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub cboMbrName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMbrName.Leave
        ' The default "*FIRST" is not validated.
        If Not ActiveControl Is btnCancel And cboMbrName.Text <> "*FIRST" Then ValidateName(cboMbrName, "", False, False)
    End Sub

    Private Sub cboVlib_HandleCreated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVlib.HandleCreated
    End Sub

    ''' <summary>
    ''' Any change to the library can change whether the target file exists, so the check runs
    ''' again.
    ''' </summary>
    Private Sub cboVlib_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.TextChanged
        FormatObjectName(cboVlib, 0)
        CheckIfExistingFile()
    End Sub

    Private Sub cboVlib_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.SelectedIndexChanged
        If cboVlib.Text = "<No Data Returned>" Then
            cboVlib.SelectedIndex = -1
        Else
            ValidateName(cboVlib, "", False, False)
            CheckIfExistingFile()
        End If
    End Sub

    Private Sub cboVlib_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.DropDown
        ' FillLibList caches the last list type, so repeated dropdowns with "*LIBL" do not ask the
        ' connection again.
        FillLibList("*LIBL")
        'Let's make sure we have some items.
        If cboVlib.Items.Count = 0 Then
            cboVlib.Items.Add("<No Data Returned>")
        End If

    End Sub

    Private Sub cboVlib_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboVlib.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            cboVlib_Leave(cboVlib, New System.EventArgs())
        Else
            CheckNameChr(KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A name that was typed rather than picked is validated. If it contains "*", such as "PROD*",
    ''' it is passed to FillLibList as the list type. The cursor is reset in every case.
    ''' </summary>
    Private Sub cboVlib_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.Leave
        Dim strLibs As String
        If Not ActiveControl Is btnCancel Then
            If cboVlib.SelectedIndex = -1 Then
                If ValidateName(cboVlib, "", False, False) Then
                    CursorWait()
                    strLibs = cboVlib.Text
                    If InStr(strLibs, "*") > 0 Then FillLibList(strLibs)
                End If
            End If
        End If
        CursorReset(False)
    End Sub
    ''' <summary>
    ''' Replacing an existing file shows the new-file attributes and hides the add-or-replace
    ''' records options; unchecking restores the reverse.
    ''' </summary>
    Private Sub chkReplaceExisting_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReplaceExisting.CheckStateChanged
        If chkReplaceExisting.CheckState = CheckState.Checked Then
            EnableFileAttributes(True)
            fraResultOptions.Visible = False
            fraAttributes.Visible = True
        Else
            EnableFileAttributes(False)
            fraResultOptions.Visible = True
            fraAttributes.Visible = False
        End If
    End Sub
    Private Sub chkSchedule_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSchedule.CheckStateChanged
        ' Reacts only to a user click. Checking it selects optRun(0), because the run-immediately
        ' option sends "*NONE" as the job description.
        If ActiveControl Is chkSchedule Then If chkSchedule.CheckState = CheckState.Checked Then optRun(0).Checked = True
    End Sub

    ''' <summary>
    ''' Index 0 browses for a physical file and index 1 for a job description. With CancelError
    ''' True, a cancelled dialog raises an error that jumps to PROC_ERR, which leaves the combo
    ''' boxes unchanged.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        Dim DotPos As Short
        Dim dlg As SEQUELdialog
        dlg = tmpConnection.SEQUELdialog
        dlg.HelpContextID = HelpProvider1.GetHelpKeyword(Me)
        On Error GoTo PROC_ERR
        dlg.CancelError = True
        dlg.Flags = 4
        dlg.CallingFormHwnd = Me.Handle.ToInt32
        Select Case Index
            Case 0
                dlg.DialogTitle = "Select file"
                dlg.objType = "*DBF"
                dlg.objSubtype = "*PF"
                dlg.objDatabase = "*SEQUEL"
                dlg.objLibrary = Me.cboVlib.Text
                dlg.objName = Me.cboFileName.Text
                dlg.objMember = Me.cboMbrName.Text
                dlg.objFormat = Me.cboFmtName.Text
                dlg.NameLabel = "File:"
                dlg.Flags = dlg.Flags + 1 + 256 + 2 + 512 + 64 + 16

                dlg.ShowOpen(0)
                Me.cboVlib.Text = dlg.objLibrary
                Me.cboFileName.Text = dlg.objName
                Me.cboMbrName.Text = dlg.objMember
                Me.cboFmtName.Text = dlg.objFormat
            Case 1
                dlg.objectMustExist = True
                dlg.DialogTitle = "Select job description"
                dlg.objType = "*JOBD"
                dlg.objSubtype = "*ALL"
                dlg.objDatabase = "*SEQUEL"

                ' Splits at the first "/", so "MYLIB/MYJOBD" gives library "MYLIB" and name
                ' "MYJOBD". Text without "/" leaves the dialog's library and name unset.
                DotPos = InStr(cboJobD.Text, "/")
                If DotPos > 0 Then
                    dlg.objLibrary = Strings.Left(cboJobD.Text, DotPos - 1)
                    dlg.objName = Mid(cboJobD.Text, DotPos + 1)
                End If
                dlg.NameLabel = "Job description:"

                dlg.ShowOpen(0)
                ' The choice is written back in the same library/name form that
                ' ValidateQualifiedName checks.
                Me.cboJobD.Text = dlg.objLibrary & "/" & dlg.objName

        End Select
        dlg = Nothing

PROC_ERR:
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ShowHelp(HelpProvider1.GetHelpKeyword(Me))
    End Sub

    Private Sub frmOutFile_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Despite its name, isFirst becomes True after the first activation, so the body runs only
        ' once.
        Static isFirst As Boolean

        If isFirst Then Exit Sub
        isFirst = True

        ' GetDft runs after Load has finished, so the job description and the result option choice
        ' are applied last.
        GetDft()
        System.Windows.Forms.Application.DoEvents()  'DoEvents
        CursorReset(True)
        ShowProcessing(False, 0, 0)
    End Sub


    Private Sub frmOutFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The control arrays must exist before any handler or later code indexes them.
        LoadControlArrays()
        If startupFormLoaded Then frmStart.Close()

        WindowState = System.Windows.Forms.FormWindowState.Normal
        tmpConnection = Nothing ' this causes the initialization of the variables

        ' Opens or reuses a connection to the view's system for the *SEQUEL database. Every later
        ' lookup and command goes through it.
        tmpConnection = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")
        tmpConnection.GetUserDft()
        Text = Text & tmpViewObj.ObjectSystem

        'Job description
        cboJobD.Text = tmpViewObj.ASoutJobDescription

        cboKeyCnt.Text = tmpViewObj.ASoutKeyCount


        cboMaxRecords.Items.Clear()
        cboMaxRecords.Items.Add("*ALL")

        ' Set default but limit to 9999
        cboMaxRecords.Text = limitMax(tmpConnection.DftNbrRcds, 9999)
        ' A limit of 0 is shown as "*ALL", so a default of 0 records displays "*ALL".
        If cboMaxRecords.Text = "0" Then cboMaxRecords.Text = "*ALL"

        'File name
        cboFileName.Text = tmpViewObj.ASoutFileName
        ' With no saved output file, the view's own name is used unless it is still "Untitled".
        If cboFileName.Text = vbNullString And tmpViewObj.ObjectName <> "Untitled" Then cboFileName.Text = tmpViewObj.ObjectName

        'Out file library
        If tmpConnection.DftChgDft = False Then
            ' When the user may not change defaults, the library is fixed to the default and
            ' cannot be picked or browsed.
            cboVlib.Text = tmpConnection.DftOutFileCrtLib
            cboVlib.Enabled = False
            _cmdBrowse_0.Enabled = False
        Else
            ' A library saved on the view takes priority over the connection default.
            If tmpViewObj.ASoutLibraryName <> "" Then
                cboVlib.Text = tmpViewObj.ASoutLibraryName
            Else : cboVlib.Text = tmpConnection.DftOutFileCrtLib
            End If
        End If


        txtVText.Text = tmpViewObj.ViewText

        'Member name and format
        If Len(tmpViewObj.ASoutMemberName) > 0 Then cboMbrName.Text = tmpViewObj.ASoutMemberName
        If Len(tmpViewObj.ASoutFormatName) > 0 Then cboFmtName.Text = tmpViewObj.ASoutFormatName
        If SchedulingAllowed() Then
            ' Enabled only when the connection's version string compares greater than this
            ' literal.
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"
            ' CInt(True) is -1 and Abs gives 1, which is Checked. So the box is checked whenever
            ' SchedDate is not "*CURRENT".
            chkSchedule.CheckState = System.Math.Abs(CInt(tmpViewObj.SchedDate <> "*CURRENT"))
            If chkSchedule.CheckState = CheckState.Checked Then
                chkSchedule.Enabled = True
                chkSchedule.Visible = True
            End If
        Else
            btnSchedule.Enabled = False
            btnSchedule.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Hides Form.Close for calls inside this class, so those closes also close the startup form
    ''' when it is loaded.
    ''' </summary>
    Private Sub Close()
        MyBase.Close()
        If startupFormLoaded Then frmStart.Close()
    End Sub
    ''' <summary>
    ''' Disposes the form while it closes. Cancel is read and written back unchanged, so this
    ''' handler never blocks closing.
    ''' </summary>
    Private Sub frmOutFile_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        MyBase.Dispose()
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub frmOutFile_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the list handlers so the connection no longer calls into this closed form.
        If Not tmpConnection Is Nothing Then
            RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
            RemoveHandler tmpConnection.GotFileFormat, AddressOf tmpConnection_GotFileFormat
            RemoveHandler tmpConnection.GotFileMember, AddressOf tmpConnection_GotFileMember
            RemoveHandler tmpConnection.GotLibrary, AddressOf tmpConnection_GotLibrary
        End If
        iShowForm = 0
    End Sub


    ''' <summary>
    ''' The static strLast remembers the last list type. StrComp in text mode returns nonzero when
    ''' the new type differs regardless of case, and only then is the list cleared and refetched.
    ''' For example, calling with "*LIBL" twice sends one request, and the second call returns
    ''' False.
    ''' </summary>
    Public Function FillLibList(ByVal strLstTyp As String) As Boolean

        On Error GoTo PROC_ERR

        Static strLast As String

        If StrComp(strLast, strLstTyp, 1) Then

            strLast = strLstTyp

            If cboVlib.Items.Count > 0 Then
                Call cboVlib.Items.Clear()
            End If

            CursorWait()

            GettingLibrariesFlag = True

            tmpConnection.GetLibraries(strLstTyp, Me.Handle.ToInt32)

            ' The return value is set before the wait, so it shows that a request was sent, not
            ' that items came back.
            FillLibList = True

            Do While GettingLibrariesFlag
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop

        End If

PROC_ERR:
    End Function

    Private Sub optRun_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Acts only for the button that became checked, ignoring the one that was unchecked.
        If eventSender.Checked Then
            Select Case GetControlArrayIndex(eventSender)
                Case 0
                    'job description
                    cboJobD.Enabled = True
                    cmdBrowse(1).Enabled = True

                    ' Restores the job description and schedule state saved in the Tags when
                    ' run-immediately was chosen.
                    cboJobD.Text = cboJobD.Tag

                    ' Tag holds the CheckState saved by the other branch. If it was never set,
                    ' CShort(Nothing) is 0, so the box is unchecked.
                    chkSchedule.CheckState = CShort(chkSchedule.Tag)

                Case Else
                    ' The current text and schedule state are saved in the Tags before being
                    ' overwritten, so choosing optRun(0) again can bring them back.
                    cboJobD.Tag = cboJobD.Text

                    cboJobD.Text = "Run Immediately"
                    cboJobD.Enabled = False

                    cmdBrowse(1).Enabled = False


                    chkSchedule.Tag = chkSchedule.CheckState
                    chkSchedule.CheckState = CheckState.Unchecked
            End Select
        End If

    End Sub
    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object
        ' Ignores events meant for other windows. Calls from another thread are marshalled with
        ' Invoke, and the subtype and text arguments are dropped.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), _
                    New Object() {library, objectName, ObjectType, EventTarget})
            Else
                InnerGotAS400object(library, objectName, ObjectType, EventTarget)
            End If
        End If
    End Sub
    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, _
        ByRef ObjectType As String, ByRef EventTarget As Integer)

        ' An empty object name marks the end of the list. It resets the cursor, rechecks the file
        ' and clears GettingObjectsFlag to end the wait loop. *JOBD items go in as "library/name",
        ' *FILE items as the bare name, and other types are ignored.
        If Not Me.IsDisposed Then
            If Len(objectName) > 0 Then
                Select Case ObjectType
                    Case "*JOBD"
                        cboJobD.Items.Add(library & "/" & objectName)
                    Case "*FILE"
                        cboFileName.Items.Add(objectName)
                End Select
            Else
                CursorReset(True)
                CheckIfExistingFile()
                GettingObjectsFlag = False
            End If
        End If
    End Sub

    Private Sub tmpConnection_GotFileFormat(ByRef Format_Renamed As String, ByRef EventTarget As Integer) Handles tmpConnection.GotFileFormat
        ' Same filter-and-marshal pattern as the object handler, for format names.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotFileFormatDelegate(AddressOf InnerGotFileFormat), _
                    New Object() {Format_Renamed, EventTarget})
            Else
                InnerGotFileFormat(Format_Renamed, EventTarget)
            End If
        End If
    End Sub
    Private Sub InnerGotFileFormat(ByRef Format_Renamed As String, ByRef EventTarget As Integer)
        ' Formats are added until the empty terminator clears GettingFormatsFlag.
        If Len(Format_Renamed) > 0 Then
            cboFmtName.Items.Add((Format_Renamed))
        Else
            CursorReset(True)
            GettingFormatsFlag = False
        End If
    End Sub
    Private Sub tmpConnection_GotFileMember(ByRef library As String, ByRef file As String, ByRef member As String, ByRef MemberText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotFileMember
        ' Only the member name is passed on; the library, file and member text are dropped.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotFileMemberDelegate(AddressOf InnerGotFileMember), _
                    New Object() {member, EventTarget})
            Else
                InnerGotFileMember(member, EventTarget)
            End If
        End If
    End Sub
    Private Sub InnerGotFileMember(ByRef member As String, ByRef EventTarget As Integer)
        ' Members are added after *FIRST and *LAST until an empty name clears GettingMembersFlag.
        If member <> "" Then
            cboMbrName.Items.Add((member))
        Else
            CursorReset(True)
            GettingMembersFlag = False
        End If
    End Sub
    Private Sub tmpConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles tmpConnection.GotLibrary
        ' Same filter-and-marshal pattern, for library names.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), _
                    New Object() {LibraryName, EventTarget})
            Else
                InnerGotLibrary(LibraryName, EventTarget)
            End If
        End If
    End Sub
    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)
        ' Libraries are added until an empty name clears GettingLibrariesFlag.
        If LibraryName <> "" Then
            cboVlib.Items.Add((LibraryName))
        Else
            CursorReset(True)
            GettingLibrariesFlag = False
        End If
    End Sub

    ''' <summary>
    ''' The static strLibNam holds the upper-cased library last listed. The list is refetched only
    ''' when the library differs regardless of case, so "mylib" followed by "MYLIB" sends no second
    ''' request.
    ''' </summary>
    Private Sub FillCboFileName(ByVal cboCtrl As Control)

        Static strLibNam As String
        Dim tmpString As String

        If StrComp(strLibNam, UCase(cboVlib.Text), 1) Then

            tmpString = cboFileName.Text
            Call cboFileName.Items.Clear()
            cboFileName.Text = tmpString

            CursorWait()

            CursorWait()

            GettingObjectsFlag = True

            ' Asks for database files of every subtype in the chosen library. InnerGotAS400object
            ' fills the list.
            tmpConnection.GetAS400objects(cboVlib.Text, "", "*DBF", "*ALL", Handle.ToInt32)

            strLibNam = UCase(cboVlib.Text)

            Do While GettingObjectsFlag
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop

        End If

    End Sub

    ''' <summary>
    ''' Runs CHKOBJ for library/file and the current member. A nonzero code means the file or member
    ''' is missing, so new-file mode applies: format VIEWFMT, attributes enabled and shown, the
    ''' replace box hidden. A zero code resets member and format, shows the add-or-replace records
    ''' options, and enables the replace-records option and the replace box. CreateFile holds True
    ''' when the check succeeded.
    ''' </summary>
    Public Sub CheckIfExistingFile()
        Dim CreateFile As Boolean

        ' With no library or file there is nothing to check, and the current layout is kept.
        If cboVlib.Text = "" Or cboFileName.Text = "" Then Exit Sub

        ' CHKOBJ /MyLib/MyFile *FILE MBR(*ALL)
        ' if the file doesn't exist, then chkobj will return an error, and you dont have to check the async log

        If tmpConnection.RunAS400Command("CHKOBJ " + cboVlib.Text + "/" + cboFileName.Text + " *FILE MBR(" + cboMbrName.Text + ")", False) <> 0 Then
            cboFmtName.Text = "VIEWFMT"
            CreateFile = False
            EnableFileAttributes(True)
        Else
            cboMbrName.Text = "*FIRST"
            cboFmtName.Text = "*ONLY"

            CreateFile = True
            EnableFileAttributes(False)
        End If
        optResultOptions(1).Enabled = CreateFile

        fraResultOptions.Visible = CreateFile
        fraAttributes.Visible = Not CreateFile
        ' When the file is found while the replace box was hidden, the box is unchecked so a stale
        ' check does not carry over. Visible must be read before the next line sets it.
        If CreateFile AndAlso Not chkReplaceExisting.Visible Then chkReplaceExisting.CheckState = CheckState.Unchecked
        chkReplaceExisting.Visible = CreateFile


    End Sub

    ''' <summary>
    ''' Restores the job description and the add-or-replace records choice from the view object. It
    ''' runs once, from the first activation.
    ''' </summary>
    Private Sub GetDft()
        'Job description
        cboJobD.Text = tmpViewObj.ASoutJobDescription
        If tmpViewObj.ASoutReplaceRecords Then
            optResultOptions(1).Checked = True
        Else : optResultOptions(0).Checked = True
        End If

    End Sub


    ''' <summary>
    ''' The first 21 characters of returnData are a prefix, and the text shown starts at position
    ''' 22. If "inserted" appears there in any case, a summary line goes after the prefix. For
    ''' example, appending to SALES gives prefix + "Results added to file SALES" + CR + rest.
    ''' </summary>
    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete
        Dim outTxt As String
        CursorReset(True)
        If InStr(22, returnData, "inserted", CompareMethod.Text) Then
            If fraResultOptions.Visible Then
                If optResultOptions(0).Checked Then
                    outTxt = "Results added to file " & cboFileName.Text
                Else : outTxt = "Records replaced in file " & cboFileName.Text
                End If
            Else : outTxt = cboFileName.Text & " created in " & cboVlib.Text
            End If
            returnData = Strings.Left(returnData, 21) & outTxt & vbCr & Mid(returnData, 22)
        End If

        ' A code of 0 shows an information box; any other code goes to ShowErrorMessage with the
        ' full returnData.
        Select Case ReturnCode
            Case 0
                safeMsgBox(Mid(returnData, 22), MsgBoxStyle.Information, My.Application.Info.Title, Nothing, Nothing, Enum_msgType.StatusMsg)
            Case Else
                ShowErrorMessage(returnData, tmpViewObj.ObjectSystem, Me, False)
        End Select

        ' The form closes on success. It also closes on a nonzero code when rows were reported
        ' inserted, since the rewritten text still contains "inserted".
        If ReturnCode = 0 Or InStr(22, returnData, "inserted", CompareMethod.Text) Then Close()
    End Sub

    ''' <summary>
    ''' Turns the new-file attribute controls on or off. chkAlwNullExisting is not changed here.
    ''' </summary>
    Private Sub EnableFileAttributes(ByRef AttrEnabled As Boolean)

        txtVText.Enabled = AttrEnabled
        cboKeyCnt.Enabled = AttrEnabled
        chkAlwNull.Enabled = AttrEnabled
        lblVText.Enabled = AttrEnabled
        lblKeyCnt.Enabled = AttrEnabled
        fraAttributes.Enabled = AttrEnabled
    End Sub

    ''' <summary>
    ''' Exposes chkSchedule and optRun(0) under the names IScheduleForm uses, so ScheduleIt can work
    ''' with this form.
    ''' </summary>
    Private ReadOnly Property ScheduleForm_chkSchedule As System.Windows.Forms.CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return chkSchedule
        End Get
    End Property

    Private ReadOnly Property ScheduleForm_optRunImmed As System.Windows.Forms.RadioButton Implements IScheduleForm._optRun_0
        Get
            Return optRun(0)
        End Get
    End Property

    Public ReadOnly Property cboOutq As System.Windows.Forms.ComboBox Implements IScheduleForm.cboOutq
        Get
            Throw New System.NotImplementedException("cboOutQ is not part of frmPCdoc")
        End Get
    End Property
    ''' <summary>
    ''' Validates file, library, member and format in that order and stops at the first failure. The
    ''' job description is checked only while its box is enabled, which is not the case when
    ''' run-immediately is chosen. Any failure leaves the default return value, False.
    ''' </summary>
    Private Function ValidateAllNames() As Boolean
        If ValidateName(Me.cboFileName, "file", True, True) _
            AndAlso ValidateName(Me.cboVlib, "library", True, True) _
            AndAlso ValidateName(Me.cboMbrName, "member", True, True) _
            AndAlso ValidateName(Me.cboFmtName, "format", True, True) Then
            If Me.cboJobD.Enabled = False OrElse ValidateQualifiedName(Me.cboJobD, "job description", True, False) Then Return True
        End If
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' F1 opens help for the focused control, falling back to the form's keyword. Returning
        ' True consumes the key.
        If keyData = Keys.F1 Then
            Dim sHelpKey As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If sHelpKey Is Nothing OrElse sHelpKey.Trim.Length = 0 Then
                sHelpKey = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(sHelpKey)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' These delegate signatures match the Inner* handlers so Invoke can call them, with the
    ''' arguments passed as an object array.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotFileFormatDelegate(ByRef Format_Renamed As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotFileMemberDelegate(ByRef member As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)

End Class
