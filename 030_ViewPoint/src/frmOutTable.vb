' Collects where a view's results should go: a remote database, schema and table, plus an
' intermediate file and library when the view's database is "*SEQUEL". It also takes the job
' description, the replace options and a record limit, writes them onto tmpViewObj, and then runs
' the view or passes the form to scheduling. The lists are filled asynchronously: each fill
' routine sends a request on tmpConnection tagged with the form handle or the handle + 1, and the
' GotLibrary/GotAS400object handlers route each result to a combo box by that tag. An empty name
' marks the end of a list. sPrevDB, sPrevLib, FillcbotablenameCompleteFlag and some Static locals
' remember the last request so that repeated drop-downs don't fetch again. tmpViewObj must be set
' before Load, because Load opens the connection from its ObjectSystem and reads its defaults.
Imports SEQUEL.Data
Friend Class frmOutTable
    Inherits System.Windows.Forms.Form
    Implements IScheduleForm

    ''' <summary>
    ''' The view being configured; it must be assigned before the form loads, and its
    ''' RequestComplete event reports the run result and closes the form.
    ''' </summary>
    Public WithEvents tmpViewObj As SEQUELobject
    ''' <summary>
    ''' Opened in Load from ActiveConnections for the view's system; declared WithEvents so the
    ''' GotLibrary and GotAS400object handlers receive list results.
    ''' </summary>
    Private WithEvents tmpConnection As SEQUELconnection
    Public iShowForm As Short 'TRUE if the form is to be shown, FALSE otherwise

    ''' <summary>
    ''' Set only when the end-of-list notice for a table request tagged with Me.Handle arrives, and
    ''' cleared when the database or table request changes, so FillTableList fetches again even if
    ''' database and schema match.
    ''' </summary>
    Dim FillcbotablenameCompleteFlag As Boolean

    ''' <summary>
    ''' Last database and schema used for a list request; FillSchemaList and FillTableList compare
    ''' them without regard to case to skip repeat requests.
    ''' </summary>
    Dim sPrevDB As String
    Dim sPrevLib As String
    ''' <summary>
    ''' Set by cboDatabase_Validating and by Load; the schema and table drop-downs and
    ''' ValidateAllNames refuse to proceed while it is False.
    ''' </summary>
    Dim connectedToDB As Boolean = False
    Dim GettingFormatsFlag As Boolean
    Dim GettingMembersFlag As Boolean
    ''' <summary>
    ''' GettingObjectsFlag and GettingLibrariesFlag are busy flags: set just before a request and
    ''' cleared by the end-of-list notice, while FillCboFileName and FillLibList spin until they
    ''' clear.
    ''' </summary>
    Dim GettingObjectsFlag As Boolean
    Dim GettingLibrariesFlag As Boolean

    ''' <summary>
    ''' LoadControlArrays fills only elements 0 and 1 of each array.
    ''' </summary>
    Dim optResultOptions(2) As System.Windows.Forms.RadioButton
    Dim optRun(2) As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Maps the designer radio buttons into indexable arrays; it must run before GetDft, which
    ''' indexes optResultOptions, and only the optRun buttons share a CheckedChanged handler.
    ''' </summary>
    Private Sub LoadControlArrays()
        Me.optResultOptions(0) = Me._optResultOptions_0
        Me.optResultOptions(1) = Me._optResultOptions_1
        Me.optRun(0) = Me._optRun_0
        Me.optRun(1) = Me._optRun_1
        Dim I As Integer
        For I = 0 To 1
            AddHandler optRun(I).CheckedChanged, AddressOf Me.optRun_CheckedChanged
        Next I
    End Sub
    ''' <summary>
    ''' Takes the digits after the last underscore of the control name, e.g. "_optRun_1" gives "1"
    ''' and then 1; a name without trailing digits yields "" and CShort raises an error.
    ''' </summary>
    Private Function GetControlArrayIndex(ByVal control As System.Windows.Forms.Control) As Short
        Dim I As String = System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value
        GetControlArrayIndex = CShort(I)
    End Function

    Private Sub cboDatabase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDatabase.SelectedIndexChanged

        ' The placeholder added by fillRemoteDBlist is not a real database, so its selection is
        ' cleared.
        If cboDatabase.Text = "<No Databases>" Then
            cboDatabase.SelectedIndex = -1
            Exit Sub
        End If
        ' A different database makes the schema list stale and forces the next FillTableList to
        ' fetch; sPrevDB itself is only updated by the fill routines.
        If cboDatabase.Text <> sPrevDB Then
            cboSchema.Items.Clear()
            FillcbotablenameCompleteFlag = False
        End If

    End Sub

    Private Sub cboDatabase_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDatabase.DropDown

        ' Runs on every drop-down, but fillRemoteDBlist returns early once the list already holds
        ' more than one entry.
        Call fillRemoteDBlist()

    End Sub

    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        Call Close()

    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Any runtime error jumps to the label, which the normal path also falls into, so the
        ' cursor is always reset and a message appears only when Err.Number is set.
        On Error GoTo OldError_Renamed

        If Not ValidateAllNames() Then
            Exit Sub
        End If

        ' An intermediate file is only asked for when the view's database is "*SEQUEL", the same
        ' case in which Load shows fraPhysical.
        If tmpViewObj.DataBase.ToString = "*SEQUEL" AndAlso Trim(cboFileName.Text) = vbNullString Then
            safeMsgBox("You must enter a valid intermediate file name.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            cboFileName.Focus()
            Exit Sub
        End If

        CursorWait()

        ' optRun(1) means run immediately, which is stored as a job description of "*NONE".
        If Me.optRun(1).Checked Then
            tmpViewObj.ASoutJobDescription = "*NONE"
        Else
            tmpViewObj.ASoutJobDescription = cboJobD.Text
        End If

        If tmpViewObj.DataBase.ToString = "*SEQUEL" Then
            tmpViewObj.ASoutFileName = cboFileName.Text
            tmpViewObj.ASoutLibraryName = cboVlib.Text
        Else
            tmpViewObj.ASoutFileName = ""
            tmpViewObj.ASoutLibraryName = ""
        End If
        tmpViewObj.ASoutTableName = cboTableName.Text
        tmpViewObj.ASoutSchemaName = cboSchema.Text
        tmpViewObj.ASoutDatabase = cboDatabase.Text
        tmpViewObj.ASoutReplaceRecords = Me.optResultOptions(1).Checked
        ' The CheckState value converts to its number (Unchecked 0, Checked 1).
        tmpViewObj.ASoutReplaceTable = Me.chkReplaceExisting.CheckState

        ' The limit of 9999 matches the four-character cap that cboMaxRecords_TextChanged applies
        ' while typing.
        tmpViewObj.MaxRecords = limitMax((cboMaxRecords.Text), 9999)
        SaveRecent(tmpViewObj, 0, False)

        ' Run only starts the request; tmpViewObj_RequestComplete later shows the outcome and
        ' closes the form, so this handler does not close it.
        tmpViewObj.Run(0, False)

OldError_Renamed:
        CursorReset(False)
        If Err.Number <> 0 Then
            safeMsgBox(Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Me.Text, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' ScheduleIt receives the form itself, which implements IScheduleForm, along with the view
    ''' object.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click

        If Not ValidateAllNames() Then
            Exit Sub
        End If
        ScheduleIt(Me, tmpViewObj, True, False)

    End Sub

    Private Sub cboFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.TextChanged
        ' The Static guard stops re-entry, since FormatObjectName and setting SelectedIndex both
        ' change Text and raise this event again.
        Static InvalidSelection As Boolean = False
        Dim I As Short
        Dim SelStart As Short, SelLength As Short

        If Not InvalidSelection Then
            InvalidSelection = True
            SelStart = cboFileName.SelectionStart
            SelLength = cboFileName.SelectionLength
            Call FormatObjectName(cboFileName, 0)
            ' When the text exactly matches a list item, that item is selected and the caret and
            ' selection are put back, because selecting an item replaces them.
            For I = 0 To cboFileName.Items.Count - 1
                If cboFileName.Text = cboFileName.Items.Item(I) Then
                    cboFileName.SelectedIndex = I
                    cboFileName.SelectionStart = SelStart
                    cboFileName.SelectionLength = SelLength
                End If
            Next I
            InvalidSelection = False
        End If
    End Sub

    Private Sub cboFileName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.SelectedIndexChanged
        ' "<No Data Returned>" is only a placeholder added by the drop-down, so it is not accepted
        ' as a value.
        If cboFileName.Text = "<No Data Returned>" Then
            cboFileName.SelectedIndex = -1
            Exit Sub
        End If
        ValidateName(cboFileName, "", False, False)
    End Sub

    Private Sub cboFileName_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.DropDown
        'retrieve the list of DBF members in the selected library
        Call FillCboFileName(cboFileName)
        ' An empty fetch leaves a placeholder so the list does not drop down empty; choosing it is
        ' undone by SelectedIndexChanged.
        If cboFileName.Items.Count = 0 Then
            cboFileName.Items.Add("<No Data Returned>")
        End If
    End Sub

    Private Sub cboFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboFileName.KeyPress
        ' Return runs the same validation as leaving the box; other keys go through
        ' FormatObjectName, and a KeyAscii of 0 afterwards marks the key handled so it is not
        ' typed.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            cboFileName_Leave(cboFileName, New System.EventArgs())
        Else
            Call FormatObjectName(cboFileName, KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validation is skipped when focus moved to Cancel, so the user can close the form without
    ''' error prompts.
    ''' </summary>
    Private Sub cboFileName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboFileName.Leave
        If Me.ActiveControl IsNot btnCancel Then
            Call ValidateName(cboFileName, "", False, False)
        End If
    End Sub

    Private Sub cboVlib_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.TextChanged
        Call FormatObjectName(cboVlib, 0)
    End Sub

    Private Sub cboVlib_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.SelectedIndexChanged
        If cboVlib.Text = "<No Data Returned>" Then
            cboVlib.SelectedIndex = -1
            Exit Sub
        End If
        Call ValidateName(cboVlib, "", False, False)
    End Sub

    Private Sub cboVlib_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.DropDown
        ' Always asks for "*LIBL"; FillLibList does nothing when the type equals the one it last
        ' fetched.
        Call FillLibList("*LIBL")
        If cboVlib.Items.Count = 0 Then
            cboVlib.Items.Add("<No Data Returned>")
        End If
    End Sub

    Private Sub cboVlib_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboVlib.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            cboVlib_Leave(cboVlib, New System.EventArgs())
        Else
            ' If KeyAscii is 0 after the check, the key is suppressed below.
            Call CheckNameChr(KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboVlib_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboVlib.Leave
        Dim strLstTyp As String
        If Me.ActiveControl IsNot btnCancel Then
            ' Only typed text, with no list item chosen, is checked; a valid value containing "*"
            ' is taken as a library list type and used to refill the list.
            If cboVlib.SelectedIndex = -1 Then
                If ValidateName(cboVlib, "", False, False) Then
                    CursorWait()
                    strLstTyp = cboVlib.Text
                    If InStr(strLstTyp, "*") > 0 Then Call FillLibList(strLstTyp)
                End If
            End If
        End If
        ' Runs on every path, including those where CursorWait was never called.
        CursorReset(False)
    End Sub

    Private Sub cboVlib_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboVlib.Validating

    End Sub

    Private Sub cboDatabase_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboDatabase.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim msg As String
        ' The flag is cleared before the attempt, so a failed connect leaves the schema and table
        ' lists blocked; setting Cancel keeps focus in the database box.
        connectedToDB = False

        ' An empty database text leaves connectedToDB False without any message.
        If cboDatabase.Text <> "" Then
            If Not tmpConnection.dbconnect(cboDatabase.Text, Nothing, False) Then
                msg = "Unable to connect to " + cboDatabase.Text
                safeMsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                eventArgs.Cancel = True
                Exit Sub
            Else
                connectedToDB = True
                ' FillSchemaList only sends the request; schemas arrive later through GotLibrary
                ' with the Me.Handle tag.
                FillSchemaList()
            End If
        End If

    End Sub

    Private Sub cboSchema_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSchema.DropDown
        ' Schemas are only filled by FillSchemaList after a connect, so this drop-down only warns
        ' when not connected.
        If Not connectedToDB Then
            Me.cboSchema.Items.Clear()
            Me.cboSchema.Text = ""
            Me.cboSchema.Items.Add("<No Data>")
            System.Windows.Forms.MessageBox.Show("Not connected to a remote database. Select a database from the database drop down list.", "Remote table", System.Windows.Forms.MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cboSchema_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboSchema.TextChanged

        ' Any schema change makes the table list stale; it is refilled on validating or on the
        ' table drop-down.
        Me.cboTableName.Items.Clear()

    End Sub

    Private Sub cboSchema_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboSchema.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        ' FillTableList runs only when the schema differs from the last one requested;
        ' FillTableList repeats that check and adds the completion flag.
        If cboSchema.Text <> sPrevLib Then
            FillTableList()
        End If
        ' Puts back the incoming Cancel value, so schema validation never holds focus.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboTableName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTableName.SelectedIndexChanged
        If Me.cboTableName.Text = "<No Data>" Then
            Me.cboTableName.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' When the typed text equals a list item exactly, that item is selected and the caret and
    ''' selection are put back.
    ''' </summary>
    Private Sub cbotablename_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboTableName.TextChanged
        Dim SelStart As Short, SelLength As Short
        Dim Index As Short
        SelStart = cboTableName.SelectionStart
        SelLength = cboTableName.SelectionLength

        For Index = 0 To cboTableName.Items.Count - 1
            If cboTableName.Text = cboTableName.Items.Item(Index) Then
                cboTableName.SelectedIndex = Index
                cboTableName.SelectionStart = SelStart
                cboTableName.SelectionLength = SelLength
            End If
        Next Index

    End Sub

    Private Sub cboTableName_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboTableName.DropDown

        ' A table list needs both a connection and a schema; otherwise a "<No Data>" placeholder
        ' is shown, which SelectedIndexChanged refuses.
        If Not connectedToDB Then
            cboTableName.Items.Clear()
            cboTableName.Text = ""
            cboTableName.Items.Add("<No Data>")
            System.Windows.Forms.MessageBox.Show("Not connected to a remote database. Select a database from the database drop down list.", "Remote table", System.Windows.Forms.MessageBoxButtons.OK)
            Exit Sub
        End If
        If cboSchema.Text = "" Then
            cboTableName.Items.Clear()
            cboTableName.Text = ""
            cboTableName.Items.Add("<No Data>")
            Exit Sub
        End If
        Call FillTableList()

    End Sub


    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJobD.SelectedIndexChanged
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
            Exit Sub
        End If
        ' The job description is validated as a qualified library/name value.
        Call ValidateQualifiedName(cboJobD, "", False, False)
    End Sub

    Private Sub cboJobD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.TextChanged
        Dim SelStart As Short, SelLength As Short

        SelStart = cboJobD.SelectionStart
        SelLength = cboJobD.SelectionLength

        ' Setting Text moves the caret, so the saved start and length are put back after
        ' upper-casing.
        cboJobD.Text = UCase(cboJobD.Text)
        cboJobD.SelectionStart = SelStart
        cboJobD.SelectionLength = SelLength

    End Sub

    Private Sub cboJobD_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.DropDown
        'retrieve the list of job descriptions
        If cboJobD.Items.Count = 0 Then
            cboJobD.Items.Insert(0, "*USRPRF")
            If cboJobD.SelectedIndex = -1 AndAlso Trim(cboJobD.Text) = vbNullString Then cboJobD.SelectedIndex = 0
            CursorWait()
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", Me.Handle.ToInt32)
            System.Windows.Forms.Application.DoEvents()

            If cboJobD.Items.Count = 0 Then
                cboJobD.Items.Add("<No Data Returned>")
            End If
        End If
    End Sub

    Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            cboJobD_Leave(cboJobD, New System.EventArgs())
        ElseIf Len(cboJobD.Text) < 21 Then
            If Chr(KeyAscii) <> "/" Then
                If InStr(cboJobD.Text, """") = 0 Then CheckNameChr(KeyAscii)
            End If
        ElseIf KeyAscii <> System.Windows.Forms.Keys.Back Then
            Beep()
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cboJobD_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
        If Me.ActiveControl IsNot btnCancel Then
            Call ValidateQualifiedName(cboJobD, "", False, False)
        End If
    End Sub

    Private Sub cboMaxRecords_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMaxRecords.TextChanged
        Static InvalidSelection As Boolean
        Dim strLstTyp As String
        Dim SelStart As Short
        SelStart = cboMaxRecords.SelectionStart
        If Not Me.ActiveControl Is Nothing Then
            ' Filters only while this combo has focus, so values set from code, such as in Load,
            ' pass through unchanged.
            If Me.ActiveControl.Name = "cboMaxRecords" Then

                If Not InvalidSelection Then
                    InvalidSelection = True
                    strLstTyp = cboMaxRecords.Text
                    ' Select Case False runs the first Case whose expression is False. Empty text
                    ' matches the first case and is left alone. Numeric text matches neither case
                    ' and is kept. Otherwise, a single "*" becomes "*ALL" and any other single
                    ' character is cleared, text starting with "*A" in any case (e.g. "*a")
                    ' becomes "*ALL" with the caret at the end, and anything else is cleared.
                    Select Case False
                        Case (strLstTyp <> "")
                        Case IsNumeric(strLstTyp)
                            If Len(strLstTyp) = 1 Then 'AS Number typed
                                If strLstTyp <> "*" Then
                                    cboMaxRecords.Text = ""
                                Else
                                    cboMaxRecords.Text = "*ALL"
                                End If
                            ElseIf StrComp(Strings.Left(strLstTyp, 2), "*A", CompareMethod.Text) = 0 Then
                                cboMaxRecords.Text = "*ALL"
                                cboMaxRecords.SelectionStart = Len(cboMaxRecords.Text)
                            Else
                                cboMaxRecords.Text = ""
                            End If

                    End Select
                    'iterate to only 0000-9999 is allowed by SEQUEL
                    If Len(cboMaxRecords.Text) > 4 Then
                        ' E.g. "12345" becomes "1234", with the caret moved back to 4 if it was
                        ' past it; "*ALL" is exactly four characters and passes.
                        cboMaxRecords.Text = Strings.Left(cboMaxRecords.Text, 4)
                        If SelStart > 4 Then
                            cboMaxRecords.SelectionStart = 4
                        Else
                            cboMaxRecords.SelectionStart = SelStart
                        End If
                    End If
                    InvalidSelection = False
                End If

            End If
        End If
    End Sub

    Private Sub cboMaxRecords_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboMaxRecords.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Back Then
            ' Backspace on a "*" value such as "*ALL" clears the whole text instead of one
            ' character; the appended space gives empty text a character to compare.
            If Strings.Left(cboMaxRecords.Text & " ", 1) = "*" Then cboMaxRecords.Text = ""
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub chkSchedule_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSchedule.CheckStateChanged
        ' Reacts only to the user's own clicks; checking Schedule selects optRun(0), because
        ' run-immediately clears the schedule box.
        If Me.ActiveControl Is chkSchedule Then
            If chkSchedule.CheckState = System.Windows.Forms.CheckState.Checked Then Me.optRun(0).Checked = True
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' The form's help keyword must be numeric, or CInt raises an error.
        Dim i As Integer = CInt(Me.HelpProvider1.GetHelpKeyword(Me))
        ShowHelp(i)
    End Sub

    Private Sub frmOutTable_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated


        CursorReset(True)
        'hide status
        Call ShowProcessing(False, 0, 0)

    End Sub

    Private Sub frmOutTable_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Must come before GetDft, which uses optResultOptions.
        LoadControlArrays()

        'unload the start form
        If startupFormLoaded Then
            frmStart.Close()
        End If

        Me.WindowState = Windows.Forms.FormWindowState.Normal

        tmpConnection = Nothing
        ' Every list request and dialog in this form goes through this connection.
        tmpConnection = ActiveConnections.Add((tmpViewObj.ObjectSystem), "", "", "*SEQUEL")

        Call GetDft()

        'good idea to populate the Database combo box with the configured database so that
        'the user will know what database this table or file will come from (this is
        'very important to final PC documents).
        If tmpViewObj.DataBase.ToString.Substring(0, 1) <> "*" Then
            Me.cboDatabase.Items.Add(tmpViewObj.DataBase)
            Me.cboDatabase.SelectedIndex = 0
            connectedToDB = tmpConnection.dbconnect(Me.cboDatabase.Text, Nothing, False)
            FillSchemaList()
        End If

        ' The physical file frame only applies to "*SEQUEL" databases, and the form height changes
        ' to fit it.
        If tmpViewObj.DataBase.ToString = "*SEQUEL" Then
            Me.fraPhysical.Visible = True
            Me.Height = 420
        Else
            Me.fraPhysical.Visible = False
            Me.Height = 330
        End If

        Me.cboMaxRecords.Items.Clear()
        Me.cboMaxRecords.Items.Add("*ALL")
        ' The connection's default record count is capped like typed input, and a default of "0"
        ' is shown as "*ALL".
        cboMaxRecords.Text = limitMax(tmpConnection.DftNbrRcds, 9999)
        If cboMaxRecords.Text = "0" Then cboMaxRecords.Text = "*ALL"

        '-----
        '03/06/2012 Now we set it here, because the object hasn't already been created
        '-----
        cboTableName.Text = tmpViewObj.ASoutFileName

        If SchedulingAllowed() Then
            ' The version strings are compared as text, character by character, so both must keep
            ' the same zero-padded layout.
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"

            'if we open a table output form, the options frame needs to check
            'if the object is scheduled.   This needs to be done first thing!
            chkSchedule.CheckState = Math.Abs(CInt(tmpViewObj.SchedDate <> "*CURRENT")) 'Scheduled means the checkbox is checked and greyed

            ' The line above maps True to Abs(CInt(True)) = Abs(-1) = 1, which is Checked, so any
            ' SchedDate other than "*CURRENT" starts with the box checked.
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
    ''' Calls to Close from this form's own code come here, closing the form and then the start form
    ''' if it is still loaded.
    ''' </summary>
    Private Sub Close()
        MyBase.Close()
        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

    ''' <summary>
    ''' The incoming Cancel value is put back unchanged, so closing is never cancelled here.
    ''' </summary>
    Private Sub frmOutTable_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        MyBase.Dispose()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmOutTable_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the list handlers so results that arrive late no longer reach the closed form.
        If Not tmpConnection Is Nothing Then 'just in case UnloadMode is changed above
            RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object 'added 12-20-06
            RemoveHandler tmpConnection.GotLibrary, AddressOf tmpConnection_GotLibrary
        End If
        ' 0 is FALSE in the iShowForm convention.
        iShowForm = 0
    End Sub

    Private Sub optRun_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        ' Both buttons raise CheckedChanged, so only the newly checked one acts. Index 0 restores
        ' the job description and schedule state saved in the Tags. Index 1 saves them into the
        ' Tags before replacing them. A Tag that was never set restores an empty job description,
        ' and CShort(Nothing) gives 0, which is Unchecked.
        If eventSender.Checked Then
            Dim Index As Short = GetControlArrayIndex(eventSender)
            If Index = 0 Then
                cboJobD.Enabled = True
                cmdBrowseJobD.Enabled = True
                cboJobD.Text = cboJobD.Tag
                chkSchedule.CheckState = CShort(chkSchedule.Tag)
            Else
                cboJobD.Tag = cboJobD.Text
                cboJobD.Text = "Run Immediately"
                cboJobD.Enabled = False
                cmdBrowseJobD.Enabled = False
                chkSchedule.Tag = chkSchedule.CheckState
                chkSchedule.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the view's saved job description and replace option onto the form;
    ''' optResultOptions(1) means replace records.
    ''' </summary>
    Private Sub GetDft()

        Me.cboJobD.Text = tmpViewObj.ASoutJobDescription

        If tmpViewObj.ASoutReplaceRecords Then
            Me.optResultOptions(1).Checked = True
        Else
            Me.optResultOptions(0).Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Text from character 22 onwards is the message shown, with the first 21 characters kept as a
    ''' prefix. When "inserted" appears from position 22, a summary is placed after the prefix: e.g.
    ''' prefix + "5 rows inserted" becomes prefix + "Results added to file T1" + CR + "5 rows
    ''' inserted". The summary wording depends on whether fraResultOptions is visible and which
    ''' option is checked.
    ''' </summary>
    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete

        Dim msg As String
        CursorReset(True)
        'creation of new physical file
        If InStr(22, returnData, "inserted", CompareMethod.Text) Then
            'add results
            If Me.fraResultOptions.Visible Then
                If Me.optResultOptions(0).Checked = True Then
                    msg = "Results added to file " & cboTableName.Text
                Else
                    msg = "Records replaced in file " & cboTableName.Text
                End If
            Else
                msg = cboTableName.Text & " created "
            End If

            returnData = Strings.Left(returnData, 21) & msg & vbCr & Mid(returnData, 22)
        End If


        Select Case ReturnCode
            Case SEQUEL.Data.RequestReturnCodes.Normal
                safeMsgBox(Mid(returnData, 22), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Case Else
                ShowErrorMessage(returnData, tmpViewObj.ObjectSystem, Me, False)
        End Select

        'close the form
        If ReturnCode = SEQUEL.Data.RequestReturnCodes.Normal Or (InStr(22, returnData, "inserted", CompareMethod.Text)) Then
            Call Close()
        End If

    End Sub


    ''' <summary>
    ''' Lists distinct servers from the host table in QTEMP through the view object's own ADO
    ''' connection, leaving out *SEQUEL, *LOCAL and any name starting with "*". With On Error Resume
    ''' Next, a failed query leaves the list empty, which shows the "&lt;No Databases&gt;"
    ''' placeholder and a message. The previously typed database is selected again, and added if it
    ''' is missing.
    ''' </summary>
    Private Sub fillRemoteDBlist()
        Dim Index As Short
        Dim StorageStr As String, strSQL As String
        Dim rstRows As SEQUEL.Data.Ado.Recordset
        On Error Resume Next 'If there are no databases, an error will be generated

        ' Fetches only when the list holds at most one entry, such as the configured database
        ' added in Load or the placeholder.
        If cboDatabase.Items.Count() > 1 Then
            If cboDatabase.GetItemText(0) <> "<No Databases>" Then
                Exit Sub
            End If
        End If

        CursorWait()

        StorageStr = Trim(cboDatabase.Text)

        strSQL = "SELECT distinct SERVER FROM QTEMP.SEQUELHOST where server <> '*SEQUEL' and server <> '*LOCAL' order by server"
        rstRows = tmpViewObj.SEQUELconnection.ADOConnection2.Execute(strSQL)
        cboDatabase.Items.Clear()

        Do While rstRows IsNot Nothing AndAlso rstRows.EOF = False
            strSQL = rstRows.Fields("SERVER")
            If Strings.Left(strSQL, 1) <> "*" Then cboDatabase.Items.Add(strSQL)
            rstRows.MoveNext()
        Loop
        rstRows.Close()

        If cboDatabase.Items.Count() > 0 Then
            If StorageStr <> "" Then
                Index = cboDatabase.FindStringExact(StorageStr)
                ' Items.Add returns the index of the new entry, so a typed name missing from the
                ' results is kept and selected.
                If Index < 0 Then Index = cboDatabase.Items.Add(StorageStr)
                cboDatabase.SelectedIndex = Index
            End If
        Else
            cboDatabase.Items.Add("<No Databases>")
            System.Windows.Forms.MessageBox.Show("There appear to be no remote databases configured on this system.", "Remote table", System.Windows.Forms.MessageBoxButtons.OK)
        End If
        CursorReset(False)
    End Sub

    ''' <summary>
    ''' The request is a fixed-width string: "SCHEMAS   ", then 11 spaces, then the database padded
    ''' or cut to 18 characters, then the schema pattern and 192 spaces. "*" in the schema becomes
    ''' the wildcard "%", and any pattern starting with a wildcard collapses to "%". E.g. database
    ''' "PAYDB" becomes "PAYDB" followed by 13 spaces. Results tagged Me.Handle fill cboSchema, and
    ''' the first schema is selected at the end of the list.
    ''' </summary>
    Private Sub FillSchemaList()

        If cboDatabase.Text <> "" Then


            Dim db As String
            Dim sqlstmt As String
            db = Replace(cboSchema.Text, "*", "%") & ""

            If Strings.Left(db, 1) = "%" Then db = "%"

            ' sPrevDB is compared with the upper-cased database text using a case-insensitive
            ' compare, so changing only the letter case does not trigger a new request.
            If StrComp(sPrevDB, UCase(cboDatabase.Text), CompareMethod.Text) <> 0 Or StrComp(sPrevLib, cboSchema.Text, CompareMethod.Text) <> 0 Then 'SQL Server is not case-sensitive
                Me.cboSchema.Items.Clear()
                sPrevDB = cboDatabase.Text
                sqlstmt = "SCHEMAS   " & Space(11) & Strings.Left(cboDatabase.Text & Space(18), 18) & db & Space(192)
                tmpConnection.GetSchemas(sqlstmt, Me.Handle.ToInt32(), False, False)

            End If
        End If


    End Sub

    Private Sub FillTableList()
        Dim ObjectDescriptor As String
        Dim StorageStr As String, strOBJ As String
        Dim LibraryString As String
        Dim TableString As String

        If cboDatabase.Text <> "" Then
            If cboSchema.Text <> "" Then

                ' Also fetches when the last table list never finished, even if the database and
                ' schema are unchanged.
                If StrComp(sPrevDB, UCase(cboDatabase.Text), CompareMethod.Text) <> 0 Or StrComp(sPrevLib, cboSchema.Text, CompareMethod.Text) <> 0 Or FillcbotablenameCompleteFlag = False Then
                    ' Clearing Items also clears the text, so the typed table name is saved and
                    ' put back.
                    StorageStr = cboTableName.Text
                    Me.cboTableName.Items.Clear()
                    cboTableName.Text = StorageStr
                    FillcbotablenameCompleteFlag = False
                    sPrevDB = cboDatabase.Text
                    sPrevLib = cboSchema.Text

                    ' Buid the object descriptor based on the object descriptor.

                    LibraryString = Replace(sPrevLib, "*", "%")
                    TableString = Replace(cboTableName.Text, "*", "%")

                    ' Schema and table patterns are each padded or cut to 64 characters, followed
                    ' by 64 spaces; a typed partial name such as "ORD*" becomes "ORD%", so the
                    ' list is filtered by what the user entered.
                    ObjectDescriptor = Strings.Left(LibraryString & Space(64), 64) & Strings.Left(TableString & Space(64), 64) & Space(64)
                    strOBJ = "TABLES    " & Space(11) & Strings.Left(cboDatabase.Text & Space(18), 18) & ObjectDescriptor

                    ' Tagged Me.Handle, so *FILE results go into cboTableName and the end notice
                    ' sets FillcbotablenameCompleteFlag.
                    tmpConnection.GetTables(strOBJ, Me.Handle.ToInt32(), False)

                End If
            End If
        End If

    End Sub

    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object
        ' The event may arrive off the UI thread, so it is marshalled with Invoke; only library,
        ' name, type and target are passed on, and the subtype and text are dropped.
        If Me.InvokeRequired Then
            Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), New Object() {library, objectName, ObjectType, EventTarget})
        Else
            InnerGotAS400object(library, objectName, ObjectType, EventTarget)
        End If
    End Sub
    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef EventTarget As Integer)
        ' The tag selects the target: handle + 1 sends files to cboFileName (FillCboFileName), and
        ' the handle sends files to cboTableName (FillTableList). Job descriptions go to cboJobD
        ' in both cases.
        If EventTarget = Me.Handle.ToInt32() + 1 Then 'result table
            If Not Me.IsDisposed Then
                If Len(objectName) > 0 Then
                    Select Case ObjectType
                        Case "*JOBD" 'job descriptions
                            Me.cboJobD.Items.Add(library & "/" & objectName)
                        Case "*FILE"
                            Me.cboFileName.Items.Add(objectName)
                    End Select
                Else 'final notice always has a null object name
                    ' Clearing the flag releases the wait loop in FillCboFileName.
                    Call CursorReset(True)
                    GettingObjectsFlag = False
                End If
            End If
        ElseIf EventTarget = Me.Handle.ToInt32() Then
            If Len(objectName) > 0 Then
                Select Case ObjectType
                    Case "*JOBD" 'job descriptions
                        Me.cboJobD.Items.Add(library & "/" & objectName)
                    Case "*FILE"
                        Me.cboTableName.Items.Add(objectName)
                End Select
            Else 'final notice always has a null object name
                Call CursorReset(True)
                ' Marks the table list complete so FillTableList skips refetching for the same
                ' database and schema.
                FillcbotablenameCompleteFlag = True
            End If
        End If
    End Sub
    Private Sub tmpConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles tmpConnection.GotLibrary
        If Me.InvokeRequired Then
            Me.Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), New Object() {LibraryName, EventTarget})
        Else
            InnerGotLibrary(LibraryName, EventTarget)
        End If
    End Sub
    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)
        ' Handle + 1 is the library list for cboVlib, whose end notice releases FillLibList's wait
        ' loop. The plain handle is the schema list; at its end the first schema is selected and
        ' recorded in sPrevLib, so cboSchema_Validating does not request tables for it again.
        If EventTarget = Me.Handle.ToInt32() + 1 Then 'remote cbo list
            If LibraryName <> "" Then
                cboVlib.Items.Add(LibraryName)
            Else 'final notice always has a null library name
                Call CursorReset(True)
                GettingLibrariesFlag = False
            End If
        ElseIf EventTarget = Me.Handle.ToInt32() Then
            If LibraryName <> "" Then
                Me.cboSchema.Items.Add(LibraryName)
            Else 'final notice always has a null library name
                Call CursorReset(True)
                If Me.cboSchema.Items.Count > 0 Then
                    Me.cboSchema.SelectedIndex = 0
                    sPrevLib = Me.cboSchema.Text

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Static PrevLib persists across calls, and a fetch happens only when the library differs,
    ''' ignoring case. On the first call PrevLib is Nothing, which compares equal to an empty
    ''' library text, so a blank library fetches nothing. The call blocks until the end-of-list
    ''' notice clears GettingObjectsFlag.
    ''' </summary>
    Private Sub FillCboFileName(ByVal cboCtrl As System.Windows.Forms.Control)
        Static PrevLib As String
        Dim StorageStr As String

        If StrComp(PrevLib, UCase(cboVlib.Text), CompareMethod.Text) <> 0 Then
            'if this method called us again with the same library name then don't refill
            'the combo.  Instead, use the existing contents in the combo box.
            'clear the contents of the list.  Must store and reload the contents
            'of the cboDataset because clearing the list clears the current selection.
            StorageStr = cboFileName.Text
            cboFileName.Items.Clear()
            cboFileName.Text = StorageStr

            'Retrieve the objects from AS400 only if the library name has changed.
            CursorWait()
            CursorWait()
            GettingObjectsFlag = True
            ' The handle + 1 tag sends the *FILE results into cboFileName.
            tmpConnection.GetAS400objects((cboVlib.Text), "", "*DBF", "*ALL", Me.Handle.ToInt32() + 1)
            PrevLib = UCase(cboVlib.Text)
            ' DoEvents lets the Invoke-marshalled result handlers run, as well as user input,
            ' while waiting.
            Do While GettingObjectsFlag = True
                Sleep(1)
                Application.DoEvents()
            Loop
        End If
    End Sub
    ''' <summary>
    ''' These delegates match the Inner handlers' signatures for Control.Invoke.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)

    ''' <summary>
    ''' ScheduleIt reaches the schedule checkbox and the first run option through the IScheduleForm
    ''' interface.
    ''' </summary>
    Private ReadOnly Property IScheduleForm_chkSchedule() As System.Windows.Forms.CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return chkSchedule
        End Get
    End Property

    Private ReadOnly Property ScheduleForm_optRun_0() As System.Windows.Forms.RadioButton Implements IScheduleForm._optRun_0
        Get
            Return optRun(0)
        End Get
    End Property

    ''' <summary>
    ''' The form has no output queue combo, so this member raises an error when read.
    ''' </summary>
    Public ReadOnly Property cboOutq() As System.Windows.Forms.ComboBox Implements IScheduleForm.cboOutq
        Get
            Throw New System.NotImplementedException("cboOutQ is not part of frmPCdoc")
        End Get
    End Property

    ''' <summary>
    ''' File and library are checked only when the physical frame is shown, and the job description
    ''' only when it is enabled (not run immediately). A connection is always required, and a table
    ''' name only when a schema is given, e.g. connected with a blank schema and blank table returns
    ''' True.
    ''' </summary>
    Private Function ValidateAllNames() As Boolean
        If Me.fraPhysical.Visible Then
            If Not (ValidateName(Me.cboFileName, "file", True, True) AndAlso ValidateName(Me.cboVlib, "library", True, True)) Then Return False
        End If
        If Me.cboJobD.Enabled Then
            If Not ValidateQualifiedName(Me.cboJobD, "job description", True, False) Then Return False
        End If

        ValidateAllNames = True
        If Not connectedToDB Then
            System.Windows.Forms.MessageBox.Show("Not connected to a remote database.  Select a database from the database drop down list.", "Remote table", System.Windows.Forms.MessageBoxButtons.OK)
            ValidateAllNames = False
        ElseIf cboSchema.Text.Length <> 0 Then
            If cboTableName.Text.Length = 0 Then
                System.Windows.Forms.MessageBox.Show("The table name cannot be blank.", "Remote table", System.Windows.Forms.MessageBoxButtons.OK)
                ValidateAllNames = False
            End If
        End If

    End Function


    Private Sub cboSchema_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSchema.SelectedIndexChanged
        ' "<No Data>" is a placeholder from the drop-downs and cannot be selected.
        If cboSchema.Text = "<No Data>" Then
            cboSchema.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' F1 uses the focused control's help keyword, falling back to the form's; returning True stops
    ''' further processing of the key.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim helpKeyword As String =
                Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)

            If helpKeyword Is Nothing OrElse helpKeyword.Trim().Length = 0 Then
                helpKeyword = Me.HelpProvider1.GetHelpKeyword(Me)
            End If

            ShowHelp(helpKeyword)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
    ''' <summary>
    ''' With CancelError set, cancelling the dialog raises an error that jumps to the label, leaving
    ''' the text unchanged. A value like "LIBA/JOBX" is split at the first "/" to preset library
    ''' "LIBA" and name "JOBX".
    ''' </summary>
    Private Sub cmdBrowseJobD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseJobD.Click
        Dim stmp As Short
        With tmpConnection.SEQUELdialog


            ' This runs before On Error, so a non-numeric help keyword raises an error that this
            ' handler does not catch.
            .HelpContextID = CInt(Me.HelpProvider1.GetHelpKeyword(Me))

            On Error GoTo OldError_Renamed

            .CancelError = True
            .flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog
            .CallingFormHwnd = Me.Handle.ToInt32()
            .objectMustExist = True
            .DialogTitle = "Select job description"
            .objType = "*JOBD"
            .objSubtype = "*ALL"
            .objDatabase = "*SEQUEL"
            stmp = InStr(Me.cboJobD.Text, "/")
            If stmp > 0 Then
                .objLibrary = Strings.Left(Me.cboJobD.Text, stmp - 1)
                .objName = Mid(Me.cboJobD.Text, stmp + 1)
            End If
            .NameLabel = "Job description:"
            .ShowOpen(0)
            ' Reached only when the dialog returns normally; the choice is written back as
            ' library/name.
            Me.cboJobD.Text = .objLibrary & "/" & .objName
        End With

OldError_Renamed:


    End Sub
    ''' <summary>
    ''' Opens the file dialog preset with the current library and file; a cancel raises an error
    ''' that jumps past the write-back.
    ''' </summary>
    Private Sub cmdBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseFile.Click
        With tmpConnection.SEQUELdialog
            .HelpContextID = CInt(Me.HelpProvider1.GetHelpKeyword(Me))

            On Error GoTo OldError_Renamed

            .CancelError = True
            .flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog
            .CallingFormHwnd = Me.Handle.ToInt32()
            .DialogTitle = "Select file"
            .objType = "*DBF"
            .objSubtype = "*PF"
            .objDatabase = "*SEQUEL"
            .objLibrary = Me.cboVlib.Text
            .objName = Me.cboFileName.Text

            .NameLabel = "File:"
            ' The physical-only and data-only flags are added on top of the centering flag set
            ' above.
            .flags = .flags + SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowPhysicalFilesOnly + SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowDataFilesOnly
            .ShowOpen(0)
            Me.cboVlib.Text = .objLibrary
            Me.cboFileName.Text = .objName

        End With
OldError_Renamed:
    End Sub

    ''' <summary>
    ''' The Static PrevLstTyp holds the last list type. A repeat of the same type, ignoring case,
    ''' does nothing and returns False. A new type clears cboVlib, requests libraries tagged handle
    ''' + 1, and waits until the end-of-list notice clears GettingLibrariesFlag.
    ''' </summary>
    Public Function FillLibList(ByVal strLstTyp As String) As Boolean
        Static PrevLstTyp As String

        On Error GoTo OldError_Renamed

        'Note: The Options form has an Library List Type property which should always be set
        'to either a Library List or User Profile Library List.  Therefore, the Library List Type
        'will always be passed to this form and the call returns unuseful information.
        'The following code checks if this form was called by something other than
        'the intended object.

        If StrComp(PrevLstTyp, strLstTyp, CompareMethod.Text) <> 0 Then
            PrevLstTyp = strLstTyp

            If cboVlib.Items.Count() > 0 Then
                cboVlib.Items.Clear()
            End If

            CursorWait()
            GettingLibrariesFlag = True
            tmpConnection.GetLibraries(strLstTyp, Me.Handle.ToInt32() + 1)
            ' Set before waiting, so the function returns True whenever a fetch was started, even
            ' if an error ends the wait.
            FillLibList = True
            Do While GettingLibrariesFlag = True
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop
        End If

OldError_Renamed:

    End Function
End Class
