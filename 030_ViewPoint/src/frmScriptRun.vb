Option Strict Off
Option Explicit On
Imports SEQUEL.Data
Imports SEQUEL.WizardFramework
''' <summary>
''' Lets the user run a script in one of two ways: immediately in the designer, or as a job under a
''' chosen job description. It can also hand the run to scheduling. On load it opens a connection
''' for the object's system and sets up scheduling; on first activation GetDft fills the job
''' description and picks a run option from RunInBatch. An immediate run calls RunScriptDesignMode,
''' and a one-second timer polls gbScriptRunning until the run ends. A job run calls tmpObject.Run,
''' and the outcome arrives through tmpObject_RequestComplete. Both paths record elapsed time,
''' notify tmpDashboard when the object index is "-1", and close the form, whose FormClosed handler
''' removes tmpObject from its connection.
''' </summary>
Friend Class frmScriptRun
    Inherits System.Windows.Forms.Form
    Implements IScheduleForm

    ''' <summary>
    ''' Read by GetDft on first activation: True selects the job-description option, False selects
    ''' the run-immediately option.
    ''' </summary>
    Public RunInBatch As Boolean
    ''' <summary>
    ''' Seconds since midnight from DateAndTime.Timer, captured when OK is pressed; run times are
    ''' computed as Timer minus this value.
    ''' </summary>
    Private scriptRunStartTime As Single
    ''' <summary>
    ''' Set only when the designer reports a successful run; the timer tick checks it to decide
    ''' whether to show the completion message.
    ''' </summary>
    Private ScriptSuccessful As Boolean
    ''' <summary>
    ''' When set, it is told the script name at completion, but only if the object's VPTobjectIndex
    ''' is "-1".
    ''' </summary>
    Public tmpDashboard As cDashboard

    ''' <summary>
    ''' Index 0 selects a job run under the job description in cboJobD, index 1 an immediate run in
    ''' the designer; LoadControlArrays fills both slots.
    ''' </summary>
    Private optRun(2) As RadioButton


    ''' <summary>
    ''' Must be assigned before the form loads, because Load reads its ObjectSystem to open the
    ''' connection; its RequestComplete event drives the job-run path.
    ''' </summary>
    Public WithEvents tmpObject As SEQUELobject
    ''' <summary>
    ''' Created in Load; its GotAS400object event fills the job-description list.
    ''' </summary>
    Public WithEvents tmpConnection As SEQUELconnection


    ''' <summary>
    ''' Must run before anything reads optRun, which is why Load calls it first; both buttons share
    ''' one CheckedChanged handler.
    ''' </summary>
    Private Sub LoadControlArrays()
        ' Get all of the controls into the ccontrol arrays.
        optRun(0) = _optRun_0
        optRun(1) = _optRun_1
        For i As Integer = 0 To 1
            AddHandler optRun(i).CheckedChanged, AddressOf optRun_CheckedChanged
        Next i
    End Sub

    ''' <summary>
    ''' The index comes from the digits after the last underscore, so "_optRun_1" gives 1; a name
    ''' without trailing digits yields an empty string, which CShort cannot convert.
    ''' </summary>
    Private Function GetControlArrayIndex(ByVal control As Control) As Short
        Return CShort(System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value)
    End Function


    ''' <summary>
    ''' Gives scheduling code access to the schedule check box through IScheduleForm.
    ''' </summary>
    Private ReadOnly Property ScheduleForm_chkSchedule() As CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return Me.chkSchedule
        End Get
    End Property

    ''' <summary>
    ''' Clears the processing indicator and wait cursors before closing so they do not outlive the
    ''' form.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        NoLongerActive()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing runs unless the job description validates. On exception the indicator is cleared,
    ''' the message shown and the form closed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        Dim Cancel As Boolean
        Dim KeyCode As Integer

        If Not ValidateAllNames() Then
            Return
        End If

        Try
            ' Captured before either branch so both completion paths, the timer tick and
            ' RequestComplete, can compute elapsed time.
            scriptRunStartTime = CSng(DateAndTime.Timer)
            If optRun(1).Checked Then
                Me.Hide()
                Cancel = True
                KeyCode = 0
                ShowProcessing(Cancel, KeyCode, 0)
                System.Windows.Forms.Application.UseWaitCursor = True
                CursorWait()
                ' Passes tmpObject itself so the designer works on the same object this form
                ' reports on.
                RunScriptDesignMode(tmpObject.ObjectSystem, tmpObject.ScriptLibrary, tmpObject.ScriptName, tmpObject)
            Else
                Me.Hide()
                CursorWait()
                ' The chosen job description and the script action are set on the object before
                ' Run, so the submitted job uses them; the reply arrives in
                ' tmpObject_RequestComplete.
                tmpObject.ASoutJobDescription = cboJobD.Text
                tmpObject.ObjectAction = SEQUELobject.ObjectActionEnum.ASScript
                tmpObject.Run(0, False)
            End If
        Catch ex As Exception
            Cancel = False
            KeyCode = 0
            ShowProcessing(Cancel, KeyCode, 0)
            DebugPrint("frmScriptRun_btnOK error: " & ex.ToString)
            NoLongerActive()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same job-description validation as OK before passing this form and the object to
    ''' ScheduleIt.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
        If Not ValidateAllNames() Then
            Return
        End If
        ScheduleIt(Me, tmpObject, True, False)
    End Sub

    Private Sub cboJobD_BeforeDropDown(ByRef Cancel As Boolean)
        If cboJobD.Items.Count = 0 Then
            cboJobD.Items.Insert(0, "*USRPRF")
            If cboJobD.SelectedIndex = 0 Then
                cboJobD.SelectedIndex = 1
            End If
            CursorWait()
            Cancel = True
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", Me.Handle.ToInt32)
        End If

        Return
    End Sub

    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJobD.SelectedIndexChanged
        ' "<No Data Returned>" is the placeholder InnerGotAS400object adds when no job
        ' descriptions came back; selecting it clears the selection instead of validating it as a
        ' name.
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
            Return
        End If
        ValidateQualifiedName(cboJobD, "", False, False)
    End Sub

    Private Sub cboJobD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.TextChanged
        Dim SelStart As Short
        Dim SelLength As Short

        ' Assigning Text moves the caret, so the selection is saved and restored around the
        ' uppercase conversion.
        SelStart = cboJobD.SelectionStart
        SelLength = cboJobD.SelectionLength
        cboJobD.Text = UCase(cboJobD.Text)
        cboJobD.SelectionStart = SelStart
        cboJobD.SelectionLength = SelLength
    End Sub

    Private Sub cboJobD_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.DropDown
        ' The list loads lazily, only when it is still empty. "*USRPRF" goes first and is
        ' preselected if nothing is typed. The request carries this form's handle so
        ' tmpConnection_GotAS400object can ignore results meant for other windows.
        If cboJobD.Items.Count = 0 Then
            cboJobD.Items.Insert(0, "*USRPRF")
            If cboJobD.SelectedIndex = -1 AndAlso cboJobD.Text = "" Then
                cboJobD.SelectedIndex = 0
            End If

            CursorWait()
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", Me.Handle.ToInt32)
        End If

        Return
    End Sub

    Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter validates as if focus had left. At 21 characters any key but Backspace is refused
        ' with a beep. "/" passes as the library separator, and other characters go to
        ' CheckNameChr unless the text holds a quote. A KeyAscii of 0 marks the key handled so it
        ' is dropped.
        If KeyAscii = Keys.Return Then
            cboJobD_Leave(cboJobD, New System.EventArgs())
        ElseIf Len(cboJobD.Text) > 20 AndAlso KeyAscii <> Keys.Back Then '21 chars is the max allowed
            Beep()
            KeyAscii = 0
        ElseIf Chr(KeyAscii) <> "/" Then
            If InStr(cboJobD.Text, ControlChars.Quote) = 0 Then
                CheckNameChr(KeyAscii)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboJobD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
        ' Validation is skipped when focus moves to Cancel, so the user can close without
        ' correcting an invalid name.
        If Me.ActiveControl Is btnCancel Then Exit Sub

        ValidateQualifiedName(cboJobD, "", False, False)

    End Sub

    Private Sub chkSchedule_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSchedule.CheckStateChanged
        ' The ActiveControl test limits this to user clicks, ignoring changes made in code by Load
        ' and optRun_CheckedChanged; checking the box forces the job option, because the immediate
        ' option clears the box.
        If Not Me.ActiveControl Is Me.chkSchedule Then Exit Sub
        If Me.chkSchedule.CheckState = CheckState.Checked Then Me.optRun(0).Checked = True
    End Sub

    ''' <summary>
    ''' Seeds the browse dialog from the current text and writes the result back as library/name.
    ''' Any error after the On Error line jumps to err_cmdBrowse_1, skipping the assignment to
    ''' cboJobD.Text.
    ''' </summary>
    Private Sub _cmdBrowse_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdBrowse_1.Click
        Dim idx As Short

        With tmpConnection.SEQUELdialog
            .HelpContextID = CInt(HelpProvider1.GetHelpKeyword(Me))
            On Error GoTo err_cmdBrowse_1
            .CancelError = True
            .flags = SEQUELdialog.dlgFlags.dlgCenterDialog
            .CallingFormHwnd = Me.Handle.ToInt32
            .objectMustExist = True
            .DialogTitle = "Select job description"
            .objType = "*JOBD"
            .objSubtype = "*ALL"
            .objDatabase = "*SEQUEL"
            ' "MYLIB/MYJOBD" gives idx 6, library "MYLIB" and name "MYJOBD"; with no "/" the
            ' dialog keeps its previous library and name.
            idx = InStr(cboJobD.Text, "/")
            If idx > 0 Then
                .objLibrary = Strings.Left(cboJobD.Text, idx - 1)
                .objName = Mid(cboJobD.Text, idx + 1)
            End If
            .NameLabel = "Job description:"
            .ShowOpen(0)
            cboJobD.Text = .objLibrary & "/" & .objName
        End With

err_cmdBrowse_1:
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim topicid As Integer
        topicid = CInt(HelpProvider1.GetHelpKeyword(Me))
        ShowHelp(topicid)
    End Sub


    Private Sub frmScriptRun_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' The static flag limits this body to the first activation, so defaults are not reapplied
        ' each time the form regains focus; DoEvents lets the form paint before the indicator is
        ' cleared.
        Static AlreadyHere As Boolean
        Dim Cancel As Boolean
        Dim KeyCode As Integer

        If AlreadyHere Then Exit Sub
        AlreadyHere = True

        GetDft()

        System.Windows.Forms.Application.DoEvents()

        CursorReset(True)
        Cancel = False
        KeyCode = 0
        ShowProcessing(Cancel, KeyCode, 0)

    End Sub

    Private Sub frmScriptRun_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadControlArrays()

        If startupFormLoaded Then frmStart.Close()

        ' The connection is registered for the object's system before user defaults are read; the
        ' version check is a string comparison.
        tmpConnection = ActiveConnections.Add(tmpObject.ObjectSystem, "", "", "*SEQUEL")
        tmpConnection.GetUserDft()

        If SchedulingAllowed() Then
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"
            ' CInt(True) is -1, so Abs gives 1, Checked, when the object has a schedule date other
            ' than "*CURRENT"; otherwise 0, Unchecked.
            chkSchedule.CheckState = System.Math.Abs(CInt(tmpObject.SchedDate <> "*CURRENT"))
            If chkSchedule.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' The Tag remembers the checked state so optRun_CheckedChanged can restore it
                ' after the user switches to the immediate option and back.
                chkSchedule.Tag = chkSchedule.CheckState
                chkSchedule.Enabled = True
                chkSchedule.Visible = True
                optRun(0).Checked = True
            End If
        Else
            btnSchedule.Enabled = False
            btnSchedule.Visible = False
        End If

    End Sub

    Private Sub frmScriptRun_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub frmScriptRun_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        DebugPrint("frmScriptRun_FormClosed: 1")
        If Not (tmpConnection Is Nothing) Then
            ' The handler is unhooked before the object is removed from its connection's
            ' collection by ObjectID and the reference dropped.
            RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
        End If

        ShowProcessing(False, 0, 0)

        ActiveConnections(tmpObject.ObjectSystem).SEQUELobjects.Remove(tmpObject.ObjectID)
        tmpObject = Nothing

    End Sub

    Private Sub optRun_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Only the newly checked button acts. Switching to the immediate option saves the job
        ' description and schedule state into the Tags and shows a disabled "Run Immediately".
        ' Switching back restores both.
        If CBool(eventSender.Checked) Then
            If GetControlArrayIndex(eventSender) = 0 Then
                cboJobD.Enabled = True
                _cmdBrowse_1.Enabled = True
                cboJobD.Text = cboJobD.Tag
                chkSchedule.CheckState = CType(Val(chkSchedule.Tag), CheckState)
            Else
                cboJobD.Tag = cboJobD.Text
                cboJobD.Text = "Run Immediately"
                cboJobD.Enabled = False
                _cmdBrowse_1.Enabled = False
                chkSchedule.Tag = chkSchedule.CheckState
                chkSchedule.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries only library, name and type, the parameters InnerGotAS400object needs.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)

    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object

        ' Ignores results for requests made by other windows, matched by the handle passed to
        ' GetAS400objects.
        If EventTarget <> Me.Handle.ToInt32 Then
            Return
        End If

        ' The combo must be updated on the thread that created it, so calls from other threads are
        ' marshalled with Invoke.
        If Me.InvokeRequired Then
            ' Called from a different thread than the one that created the control
            Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), New Object() {library, objectName, ObjectType})
        Else
            ' Called from the same thread as the control was created on; invoke isn't necessary
            InnerGotAS400object(library, objectName, ObjectType)
        End If

        Return
    End Sub


    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)
        ' Each job description is added as "library/name". An empty name ends the list: the cursor
        ' is reset, and if only "*USRPRF" is present (count 1) the placeholder is added.
        If Len(objectName) > 0 Then
            Select Case ObjectType
                Case "*JOBD"
                    cboJobD.Items.Add(library & "/" & objectName)
            End Select
        Else
            CursorReset(True)
            If cboJobD.Items.Count = 1 Then
                cboJobD.Items.Add("<No Data Returned>")
            End If
        End If

        Return
    End Sub

    ''' <summary>
    ''' Handles every server reply for the object. ScriptStep replies start with a seven-character
    ''' command code, and each recognised step returns without closing the form. Normal, EndOfList
    ''' and any other code close the form after notifying the dashboard; other codes also show the
    ''' error text.
    ''' </summary>
    Private Sub tmpObject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpObject.RequestComplete
        ' Static, so once a view or spool step has run, later completions leave the start form
        ' open.
        Static IsViewSQLcmdRunning As Boolean
        Dim UserID As String
        Dim ScriptCmd As String
        Dim ShellRc As Integer
        Dim Spool As String
        Dim JobNo As String
        Dim jobname As String
        Dim JobNumber As String

        JobNumber = Mid(returnData, 8, 9)

        CursorReset(True)

        Select Case ReturnCode
            Case SEQUEL.Data.RequestReturnCodes.ScriptStep
                ScriptCmd = Strings.Left(returnData, 7)
                Select Case ScriptCmd
                    Case "RUNSCRI" ' Script was run
                        'do nothing, just continue
                    Case "RUNVIEW"
                        IsViewSQLcmdRunning = True
                        ParseParameters.ParseParms(tmpObject.ObjectSystem & "/" & Trim(Mid(returnData, 11)), False, Nothing, False, 0, Nothing, Nothing)
                        Exit Sub

                    Case "DSPSPLF"
                        'display spool file
                        'extract required values from run request
                        'before overwriting returnData value

                        IsViewSQLcmdRunning = True
                        Dim splFileForm As New frmSplFile
                        splFileForm.tmpViewObj = CreateSEQUELobject(tmpObject.ObjectSystem, tmpObject.ObjectLibrary, tmpObject.ObjectName, tmpObject, "", "", "")
                        splFileForm.loadform()

                        ' After the first ten characters are dropped, fields sit at fixed
                        ' positions: spool name 1-10, job number 11-20, job name 26-51, user
                        ' 52-55. They are joined as spool, job name, job number, user.
                        returnData = Mid(returnData, 11)
                        Spool = returnData.Substring(0, 10)
                        JobNo = Mid(returnData, 11, 10)
                        jobname = Mid(returnData, 26, 26)
                        UserID = Mid(returnData, 52, 4)

                        splFileForm.DisplaySpoolFile(Trim(Spool & jobname & JobNo & UserID), False, frmSplFile.enumSpoolType.sqlDSPSPLF)
                        Exit Sub

                    Case "VPSHELL"
                        ' The command text starts at character nine; a return code of 32 or less
                        ' is reported through ShowShellError.
                        ShellRc = modDesignCommon.RunAppRequest(Me.Handle.ToInt32, Mid(returnData, 9), 1)
                        If ShellRc <= 32 Then
                            ShowShellError(ShellRc, Mid(returnData, 9))
                        End If
                        Exit Sub

                    Case Else
                        Exit Sub
                End Select
            Case SEQUEL.Data.RequestReturnCodes.Normal
                If Not IsViewSQLcmdRunning Then
                    If startupFormLoaded Then frmStart.Close()
                End If

                If tmpDashboard IsNot Nothing AndAlso tmpObject.VPTobjectIndex = "-1" Then
                    tmpDashboard.scriptCompleted(tmpObject.ScriptName)
                End If
                Me.Close()
            Case SEQUEL.Data.RequestReturnCodes.EndOfList
                If Not IsViewSQLcmdRunning Then
                    showCompletionMsg()

                    If startupFormLoaded Then frmStart.Close()
                End If

                ' Both run-time fields receive the same elapsed seconds since OK was pressed.
                tmpObject.ObjectRunTime_First = DateAndTime.Timer - scriptRunStartTime
                tmpObject.ObjectRunTime_Finish = DateAndTime.Timer - scriptRunStartTime

                If tmpDashboard IsNot Nothing AndAlso tmpObject.VPTobjectIndex = "-1" Then
                    tmpDashboard.scriptCompleted(tmpObject.ScriptName)
                End If
                Me.Close()
            Case Else
                ShowErrorMessage(returnData, tmpObject.ObjectSystem, Me, False)
                If Not IsViewSQLcmdRunning Then
                    If startupFormLoaded Then frmStart.Close()
                End If

                If tmpDashboard IsNot Nothing AndAlso tmpObject.VPTobjectIndex = "-1" Then
                    tmpDashboard.scriptCompleted(tmpObject.ScriptName)
                End If
                Me.Close()
        End Select

    End Sub

    Private Sub showCompletionMsg()
        ' The completion step consists only of clearing the processing indicator.
        ShowProcessing(False, 0, 0)
    End Sub

    Private Sub GetDft()
        cboJobD.Text = tmpObject.ASoutJobDescription
        ' The Tag keeps the original description; checking optRun(1) fires CheckedChanged, which
        ' saves the text and shows "Run Immediately".
        cboJobD.Tag = cboJobD.Text
        If RunInBatch Then
            optRun(0).Checked = True
        Else
            optRun(1).Checked = True
            optRun(1).Focus()
        End If
    End Sub

    Private ReadOnly Property ScheduleForm_optRun_0() As RadioButton Implements IScheduleForm._optRun_0
        Get
            Return optRun(0)
        End Get
    End Property

    Public ReadOnly Property cboOutq() As System.Windows.Forms.ComboBox Implements IScheduleForm.cboOutq
        Get
            Throw New System.NotImplementedException("CboOutQ is not part of frmScriptRun")
        End Get
    End Property


    Private Sub NoLongerActive()
        ' Clears the indicator and both cursor mechanisms; used on cancel, on OK failure and when
        ' the timer sees the script finish.
        ShowProcessing(False, 0, 0)
        System.Windows.Forms.Application.UseWaitCursor = False
        CursorReset(True)
    End Sub

    Public Sub RunScriptDesignMode(ByVal sSys As String, ByVal sLib As String, ByVal sObj As String, ByRef scriptObj As SEQUELobject)
        Try
            ' The designer object is created once and reused. The flag is set and the timer
            ' started before the call. A failed result or exception clears the flag, so the next
            ' tick closes the form; on success the flag is left as is and the timer keeps polling.
            If objDesigner Is Nothing Then objDesigner = New cDesigner

            gbScriptRunning = True
            tmrScript.Interval = 1000
            tmrScript.Enabled = True

            Dim ret As Boolean = objDesigner.RunSequelScript(sSys, sLib, sObj, scriptObj, True)
            If ret Then ScriptSuccessful = True Else gbScriptRunning = False
        Catch ex As Exception
            gbScriptRunning = False
            Dim errMsg As String = "modViewPoint_RunScriptDesignMode error: " & ex.ToString
            DebugPrint(errMsg)
        End Try
    End Sub

    Private Function ValidateAllNames() As Boolean
        ' Only validates while the combo is enabled, so the "Run Immediately" text shown for the
        ' immediate option is never checked.
        If cboJobD.Enabled Then
            If Not ValidateQualifiedName(cboJobD, "job description", True, False) Then
                Return False
            End If
        End If

        Return True
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim retVal As Boolean
        ' F1 shows help for the focused control, falling back to the form's keyword; returning
        ' True stops further handling of the key.
        If keyData = System.Windows.Forms.Keys.F1 Then
            Dim topicid As String = Me.HelpProvider1.GetHelpKeyword(ActiveControl)
            If topicid Is Nothing OrElse topicid.Trim.Length = 0 Then topicid = Me.HelpProvider1.GetHelpKeyword(Me)
            ShowHelp(topicid)
            retVal = True
        Else
            retVal = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return retVal
    End Function

    Private Sub tmrScript_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScript.Tick
        'If the Xclass program has completed
        ' then stop the timer
        If Not gbScriptRunning Then
            tmrScript.Enabled = False
            NoLongerActive()

            If ScriptSuccessful Then
                showCompletionMsg()
            End If

            If startupFormLoaded Then frmStart.Close()

            tmpObject.ObjectRunTime_First = DateAndTime.Timer - scriptRunStartTime
            tmpObject.ObjectRunTime_Finish = DateAndTime.Timer - scriptRunStartTime

            If tmpDashboard IsNot Nothing AndAlso tmpObject.VPTobjectIndex = "-1" Then
                tmpDashboard.scriptCompleted(tmpObject.ScriptName)
            End If
            Me.Close()
        Else
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
End Class
