''' <summary>
''' Dialog that edits the print settings of a SEQUEL object on its host system, then runs the object
''' or passes it on to scheduling. The caller must set tmpViewObj before Load, which opens a
''' connection for the object's system and fills the controls through GetDft. The two combo boxes
''' fetch their name lists on first drop-down, and names arrive one at a time through the
''' connection's GotAS400object event. OK validates both names, copies every control back into
''' tmpViewObj, records it with SaveRecent and runs it. The numeric boxes share one pattern: select
''' all on entry, filter keys, then normalize with Val on leave.
''' </summary>
Friend Class frmASPrint
    Inherits System.Windows.Forms.Form
    Implements IScheduleForm
    Public isLoaded As Boolean
    Public parentForm_Renamed As System.Windows.Forms.Form

    ''' <summary>
    ''' Must be assigned by the opener before the form loads, because frmASPrint_Load reads
    ''' ObjectSystem and GetDft reads the print fields from it.
    ''' </summary>
    Public WithEvents tmpViewObj As SEQUEL.Data.SEQUELobject
    ''' <summary>
    ''' Declared WithEvents so that tmpConnection_GotAS400object is attached whenever a connection
    ''' is assigned, and detached again when it is set to Nothing.
    ''' </summary>
    Private WithEvents tmpConnection As SEQUEL.Data.SEQUELconnection

    ''' <summary>
    ''' Matches InnerGotAS400object's signature so the handler can pass itself through Me.Invoke.
    ''' Only library, name and type are forwarded.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)

    ''' <summary>
    ''' Copies the object's print settings and the connection's copy/hold/save defaults into the
    ''' controls. btnOK_Click performs the reverse mapping, so both methods must change together.
    ''' </summary>
    Private Sub GetDft()

        cboJobD.Text = tmpViewObj.ASoutJobDescription
        cboOutQ.Text = tmpViewObj.ASoutQueue
        txtLength.Text = CStr(tmpViewObj.ASprintPageLength)
        txtWidth.Text = CStr(tmpViewObj.ASprintPageWidth)
        txtOflow.Text = CStr(tmpViewObj.ASprintOverflowLine)
        txtLPI.Text = CStr(tmpViewObj.ASprintLinesPerInch)
        ' A stored value of 16 is shown as "16.7". On OK, Fix("16.7") truncates it back to 16, so
        ' the round trip keeps the stored value.
        If tmpViewObj.ASprintChrsPerInch = 16 Then
            txtCPI.Text = "16.7"
        Else
            txtCPI.Text = CStr(tmpViewObj.ASprintChrsPerInch)
        End If
        txtCopies.Text = CStr(tmpConnection.DftPrintCopies)
        ' A True Boolean converts to -1 with CShort, and Abs turns that into 1 (Checked). False
        ' gives 0 (Unchecked).
        chkHold.CheckState = System.Math.Abs(CShort(tmpConnection.DftPrintHold))
        chkSave.CheckState = System.Math.Abs(CShort(tmpConnection.DftPrintSave))
        chkSummary.CheckState = System.Math.Abs(CShort(tmpViewObj.ASprintSummary))
    End Sub

    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Leaving while unscheduled resets SchedDate, so a later load of this object starts with
        ' the schedule box unchecked.
        If Me.chkSchedule.CheckState <> System.Windows.Forms.CheckState.Checked Then tmpViewObj.SchedDate = "*CURRENT"
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' The name check comes first, so a rejected name leaves the object untouched and the form
        ' open.
        If Not ValidateAllNames() Then Exit Sub
        CursorWait()

        tmpViewObj.ASoutJobDescription = cboJobD.Text
        tmpViewObj.ASoutQueue = cboOutQ.Text
        tmpViewObj.ASprintPageLength = CShort(Val(txtLength.Text))
        tmpViewObj.ASprintPageWidth = CShort(Val(txtWidth.Text))
        tmpViewObj.ASprintOverflowLine = CShort(Val(txtOflow.Text))
        tmpViewObj.ASprintSummary = System.Math.Abs(CShort(chkSummary.CheckState))
        ' Unlike its neighbours, this applies CShort to the raw text rather than to Val, so it
        ' relies on txtLPI_Leave having already turned the text into a plain number.
        tmpViewObj.ASprintLinesPerInch = CShort(txtLPI.Text)
        tmpViewObj.ASprintChrsPerInch = Fix(txtCPI.Text)
        tmpViewObj.ASoutRptCopies = CShort(Val(txtCopies.Text))
        tmpViewObj.ASoutRptHoldOnOutQueue = System.Math.Abs(CShort(chkHold.CheckState))
        tmpViewObj.ASoutRptSaveAfterPrint = System.Math.Abs(CShort(chkSave.CheckState))

        ' The object is marked unscheduled before SaveRecent, so the recorded copy matches what
        ' Run executes.
        If Me.chkSchedule.CheckState <> System.Windows.Forms.CheckState.Checked Then tmpViewObj.SchedDate = "*CURRENT"
        SaveRecent(tmpViewObj, 0, False)

        ' If Run raises, the cursor is reset, the error is shown and the form stays open.
        Try
            tmpViewObj.Run(0, False)
        Catch ex As Exception
            CursorReset(False)
            ShowErrorMessage(ex.Message, tmpViewObj.ObjectSystem, Me, False)
            Exit Sub
        End Try
        CursorReset(False)
        Me.Close()

    End Sub

    Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
        ' Validation must pass before ScheduleIt receives the object. The control values are not
        ' copied into tmpViewObj here.
        If ValidateAllNames() Then ScheduleIt(Me, tmpViewObj, False, True)
    End Sub

    Private Sub cboJobD_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.DropDown
        ' The list is fetched only once. Inserting the special value first makes the count
        ' non-zero, so later drop-downs do not fetch again.
        If cboJobD.Items.Count = 0 Then
            StatusLabel1.Text = "Acquiring name list..."
            cboJobD.Items.Insert(0, "*USRPRF")
            ' The special value is preselected only when the user has neither chosen nor typed
            ' anything.
            If cboJobD.SelectedIndex = -1 AndAlso cboJobD.Text = "" Then cboJobD.SelectedIndex = 0
            CursorWait()
            ' The call only starts the fetch. Entries are added later by InnerGotAS400object,
            ' which also clears the status text and the wait cursor.
            tmpConnection.GetAS400objects("*AllUSR", "*ALL", "*JOBD", "", 0)
        End If
    End Sub

    Private Sub chkSchedule_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSchedule.CheckStateChanged
        ' The output queue stays editable when no schedule is set, or when the object runs by SQL
        ' with a statement longer than 290 characters. For example, a scheduled object with a
        ' 300-character statement keeps the box enabled. Or does not short-circuit, so tmpViewObj
        ' is always read.
        cboOutQ.Enabled = Me.chkSchedule.CheckState <> System.Windows.Forms.CheckState.Checked Or (tmpViewObj.RunUsingSQL And Len(tmpViewObj.sqlStmt) > 290)
    End Sub

    Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter runs the Leave validation. Below 21 characters, keys are screened by CheckNameChr
        ' unless the key is "/" or the text already holds a quote. At 21 or more, every key but
        ' Backspace is refused with a beep.
        If KeyAscii = Keys.Return Then
            cboJobD_Leave(cboJobD, New System.EventArgs())
        ElseIf Len(cboJobD.Text) < 21 OrElse KeyAscii = Keys.Back Then
            If Chr(KeyAscii) <> "/" Then
                If InStr(cboJobD.Text, """") = 0 Then CheckNameChr(KeyAscii)
            End If
        Else
            Beep()
            KeyAscii = 0
        End If

        ' The possibly changed key is written back, and a zero key is marked handled so that
        ' nothing is inserted.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub cboJobD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
        ' Focus moving to Cancel skips validation, so cancelling does not raise name errors.
        If Me.ActiveControl Is btnCancel Then Exit Sub
        ValidateQualifiedName(cboJobD, "", False, False)
    End Sub
    Private Sub cboOutQ_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboOutQ.DropDown
        If cboOutQ.Items.Count = 0 Then
            StatusLabel1.Text = "Acquiring name list..."
            cboOutQ.Items.Insert(0, "*JOB")
            If cboOutQ.SelectedIndex = -1 AndAlso cboOutQ.Text = "" Then cboOutQ.SelectedIndex = 0
            CursorWait()
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*OUTQ", "", 0)
        End If
    End Sub
    Private Sub cboOutQ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboOutQ.KeyPress
        ' Applies the same key rules as cboJobD_KeyPress to the output queue box.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = Keys.Return Then
            cboOutQ_Leave(cboOutQ, New System.EventArgs())
        ElseIf Len(cboOutQ.Text) < 21 OrElse KeyAscii = Keys.Back Then
            If Chr(KeyAscii) <> "/" Then
                If InStr(cboOutQ.Text, """") = 0 Then CheckNameChr(KeyAscii)
            End If
        Else
            Beep()
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub cboOutQ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboOutQ.Leave
        If Me.ActiveControl Is btnCancel Then Exit Sub
        ValidateQualifiedName(cboOutQ, "", False, False)
    End Sub
    ''' <summary>
    ''' Every Close() call in this class comes here rather than to the base form. It also closes
    ''' frmStart when the start form is still loaded.
    ''' </summary>
    Private Sub Close()
        MyBase.Close()
        If startupFormLoaded Then frmStart.Close()
    End Sub

    Private Sub frmASPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If startupFormLoaded Then frmStart.Close()
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        ' Assigning Nothing to the WithEvents field detaches any previous handler before the new
        ' connection is hooked.
        tmpConnection = Nothing
        tmpConnection = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")
        Me.Text &= tmpViewObj.ObjectSystem
        GetDft()
        If SchedulingAllowed() Then
            ' The version is compared as a string against the literal, so the button is enabled
            ' only when the connection's version text sorts after it.
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"
            ' A SchedDate other than "*CURRENT" gives True, then -1, then 1 through Abs, which
            ' checks the box.
            chkSchedule.CheckState = Math.Abs(CShort(tmpViewObj.SchedDate <> "*CURRENT"))
            ' The schedule box is shown and enabled only for an object that is already scheduled.
            ' Otherwise it keeps its designer state.
            If chkSchedule.CheckState = CheckState.Checked Then
                chkSchedule.Enabled = True
                chkSchedule.Visible = True
            End If
        Else
            btnSchedule.Enabled = False
            btnSchedule.Visible = False
        End If
        CursorReset(True)
        ShowProcessing(False, 0, 0)
    End Sub

    Private Sub frmASPrint_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The handler is removed before disposal, so the connection, which outlives this form, no
        ' longer calls into it.
        If Not tmpConnection Is Nothing Then RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
        MyBase.Dispose()
    End Sub

    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object
        ' The event may arrive on a non-UI thread. Invoke runs the update on the form's thread and
        ' waits for it to finish.
        If Me.InvokeRequired Then Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), library, objectName, ObjectType) Else InnerGotAS400object(library, objectName, ObjectType)
    End Sub
    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)
        ' A non-empty name adds "library/name" to the box that matches the object type. An empty
        ' name is treated as the end of the list.
        If objectName <> "" Then
            Select Case ObjectType
                Case "*JOBD" : cboJobD.Items.Add(library & "/" & objectName)
                Case "*OUTQ" : cboOutQ.Items.Add(library & "/" & objectName)
            End Select
        Else
            StatusLabel1.Text = vbNullString
            CursorReset(False)
            Select Case ObjectType
                ' If the fetch ended with nothing listed, a placeholder is added. The
                ' SelectedIndexChanged handlers refuse to let it be chosen.
                Case "*JOBD" : If cboJobD.Items.Count = 0 Then cboJobD.Items.Add("<No Data Returned>")
                Case "*OUTQ" : If cboOutQ.Items.Count = 0 Then cboOutQ.Items.Add("<No Data Returned>")
            End Select
        End If
    End Sub
    ''' <summary>
    ''' A normal completion closes the dialog through this class's Close. Any other code shows
    ''' returnData as the error, and the form stays open.
    ''' </summary>
    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete
        CursorReset(True)
        Select Case ReturnCode
            Case SEQUEL.Data.RequestReturnCodes.Normal : Close()
            Case Else : ShowErrorMessage(returnData, tmpViewObj.ObjectSystem, Me, False)
        End Select
    End Sub


    Private Sub txtCopies_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCopies.Enter
        ' Selecting the whole text on entry lets the next keystroke replace the value.
        txtCopies.SelectionStart = 0
        txtCopies.SelectionLength = Len(txtCopies.Text)
    End Sub
    Private Sub txtCopies_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCopies.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Control keys below 32, such as Backspace, pass through unchanged. Only the digits 48 to
        ' 57 are accepted among printable keys, so a letter is dropped with a beep.
        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtCopies_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCopies.Leave
        ' Val normalizes the text: "007" becomes "7", and an empty box becomes "0".
        txtCopies.Text = CStr(Val(txtCopies.Text))
    End Sub
    Private Sub txtCPI_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCPI.Enter
        txtCPI.SelectionStart = 0
        txtCPI.SelectionLength = Len(txtCPI.Text)
    End Sub
    Private Sub txtCPI_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCPI.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                ' Key 46, the period, is also allowed here so that fractional values such as
                ' "16.7" can be typed.
                If KeyAscii <> 46 Then
                    KeyAscii = 0
                    Beep()
                End If
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtCPI_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCPI.Leave
        ' Val stops at the first character it cannot use, so "1.2.3" becomes "1.2" and an empty
        ' box becomes "0".
        txtCPI.Text = CStr(Val(txtCPI.Text))
    End Sub

    Private Sub txtLength_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLength.Enter
        txtLength.SelectionStart = 0
        txtLength.SelectionLength = Len(txtLength.Text)
    End Sub
    Private Sub txtLength_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLength.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtLength_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLength.Leave
        txtLength.Text = CStr(Val(txtLength.Text))
    End Sub
    Private Sub txtLPI_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLPI.Enter
        txtLPI.SelectionStart = 0
        txtLPI.SelectionLength = Len(txtLPI.Text)
    End Sub

    Private Sub txtLPI_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLPI.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtLPI_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLPI.Leave
        txtLPI.Text = CStr(Val(txtLPI.Text))
    End Sub


    Private Sub txtOflow_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOflow.Enter
        txtOflow.SelectionStart = 0
        txtOflow.SelectionLength = Len(txtOflow.Text)
    End Sub
    Private Sub txtOflow_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOflow.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtOflow_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOflow.Leave
        txtOflow.Text = CStr(Val(txtOflow.Text))
    End Sub
    Private Sub txtWidth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWidth.Enter
        txtWidth.SelectionStart = 0
        txtWidth.SelectionLength = Len(txtWidth.Text)
    End Sub
    Private Sub txtWidth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtWidth.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii >= 32 Then
            If (KeyAscii < 48) Or (KeyAscii > 57) Then
                KeyAscii = 0
                Beep()
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub txtWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWidth.Leave
        txtWidth.Text = CStr(Val(txtWidth.Text))
    End Sub


    ''' <summary>
    ''' Exposes this form's controls to shared scheduling code through IScheduleForm.
    ''' </summary>
    Private ReadOnly Property IScheduleForm_chkSchedule() As System.Windows.Forms.CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return Me.chkSchedule
        End Get
    End Property

    Public ReadOnly Property _optRun_0() As System.Windows.Forms.RadioButton Implements IScheduleForm._optRun_0
        Get
            ' Reading this property always throws, so IScheduleForm callers must not use it with
            ' this form.
            Throw New NotImplementedException("optRun_0 is not part of frmASPrint")
        End Get
    End Property

    Public ReadOnly Property IScheduleForm_cboOutq() As System.Windows.Forms.ComboBox Implements IScheduleForm.cboOutq
        Get
            Return Me.cboOutQ
        End Get
    End Property

    Private Function ValidateAllNames() As Boolean
        ' Names beginning with "*", such as *USRPRF or *JOB, are not checked, and neither are
        ' disabled boxes.
        If cboJobD.Enabled AndAlso safeLeft(cboJobD.Text, 1) <> "*" Then
            ' Leaving with Exit Function returns the default False, which stops both OK and
            ' Schedule.
            If Not ValidateQualifiedName(cboJobD, "job description", True, False) Then Exit Function
        End If

        If cboOutQ.Enabled AndAlso safeLeft(cboOutQ.Text, 1) <> "*" Then
            If Not ValidateQualifiedName(cboOutQ, "output queue", True, False) Then Exit Function
        End If

        ' The function is reached only when every enabled, non-special name has passed.
        ValidateAllNames = True
    End Function

    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboJobD.SelectedIndexChanged
        ' Choosing the placeholder clears the selection instead of validating it.
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
            Exit Sub
        End If
        ValidateQualifiedName(cboJobD, "", False, False)
    End Sub

    Private Sub cboOutQ_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboOutQ.SelectedIndexChanged
        If cboOutQ.Text = "<No Data Returned>" Then
            cboOutQ.SelectedIndex = -1
            Exit Sub
        End If
        ValidateQualifiedName(cboOutQ, "", False, False)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = System.Windows.Forms.Keys.F1 Then
            ' F1 shows help for the focused control's keyword, falling back to the form's own
            ' keyword. Returning True stops the key from being processed any further.
            Dim szKeyword As String = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            ' If no ActiveControl help keyword is found then check if the keyword is set for this dialog overall.
            If szKeyword Is Nothing OrElse szKeyword.Trim.Length = 0 Then
                szKeyword = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(szKeyword)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function
End Class
