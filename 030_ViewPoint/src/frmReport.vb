' Collects print options for a SEQUEL view object (job description, output queue, title, copies,
' hold and save flags), then runs it or hands it to scheduling. Load opens a connection for the
' object's system and fills the controls from the object. OK copies the controls back into the
' object before it runs. The two name combos fill their lists on first drop-down from
' GotAS400object events, which can arrive off the UI thread. The run's outcome arrives through
' RequestComplete.
Option Strict Off
Option Explicit On

Imports System.Math
Imports SEQUEL.Data
Friend Class frmReport
    Inherits System.Windows.Forms.Form
    Implements IScheduleForm
	''' <summary>
	''' Must be assigned before the form loads, because Load reads ObjectSystem and the defaults
	''' from it.
	''' </summary>
	Public WithEvents tmpViewObj As SEQUELobject
	''' <summary>
	''' Obtained in Load from ActiveConnections for the object's system; its GotAS400object events
	''' fill both name combos.
	''' </summary>
	Public WithEvents tmpConnection As SEQUELconnection
	
	Private Sub GetDft()

        'Returns default values

        cboJobD.Text = tmpViewObj.ASoutJobDescription
        cboOutQ.Text = tmpViewObj.ASoutQueue
        txtTitle.Text = tmpViewObj.ASoutRptTitle
        txtCopies.Text = tmpViewObj.ASoutRptCopies
        ' A True Boolean converts to -1 in VB, so Abs turns True into 1 (Checked) and False into 0
        ' (Unchecked).
        chkHold.CheckState = Abs(CInt(tmpViewObj.ASoutRptHoldOnOutQueue))
        chkSave.CheckState = Abs(CInt(tmpViewObj.ASoutRptSaveAfterPrint))

    End Sub
	
	Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		
		Close()
		
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        If Not ValidateAllNames() Then
            Exit Sub
        End If

		CursorWait()
		
		tmpViewObj.ASoutJobDescription = cboJobD.Text
		tmpViewObj.ASoutQueue = cboOutQ.Text
		tmpViewObj.ASoutRptTitle = txtTitle.Text
		' Val reads the leading number, so an empty box gives 0 copies.
		tmpViewObj.ASoutRptCopies = Val(txtCopies.Text)
		tmpViewObj.ASoutRptHoldOnOutQueue = Abs(chkHold.CheckState)
		tmpViewObj.ASoutRptSaveAfterPrint = Abs(chkSave.CheckState)
		
		' Saved before the run starts, so a failed run still leaves the settings recorded.
		SaveRecent(tmpViewObj, 0, False)
		
		' From here on, run errors are trapped so that the cursor is always reset. A run that
		' starts closes the form, and its outcome is reported later through RequestComplete.
		On Error Resume Next
		
		tmpViewObj.Run(0, False)
		
		CursorReset(False)
		
		If Err.Number <> 0 Then
			ShowErrorMessage(Err.Description, tmpViewObj.ObjectSystem, Me, False)
			Exit Sub
		End If
		
		Close()
		
	End Sub
	
	Private Sub btnSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSchedule.Click
		
		' ScheduleIt receives this form through IScheduleForm, which exposes chkSchedule and
		' cboOutQ.
		If ValidateAllNames() Then _
            ScheduleIt(Me, tmpViewObj, False, True)
		
	End Sub
	
	Private Sub cboJobD_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJobD.DropDown

        If cboJobD.Items.Count = 0 Then

            StatusLabel1.Text = "Acquiring name list..."
            ' The inserted special value makes Items.Count nonzero, so later drop-downs skip the
            ' request; real names are appended as events arrive.
            cboJobD.Items.Insert(0, "*USRPRF")
            If cboJobD.SelectedIndex = -1 AndAlso cboJobD.Text = "" Then cboJobD.SelectedIndex = 0
            CursorWait()

            ' Returns at once; each job description found is delivered through
            ' tmpConnection_GotAS400object, and an empty name ends the list.
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*JOBD", "", 0)

        End If

    End Sub

	Private Sub cboJobD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobD.KeyPress
		
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		If KeyAscii = Keys.Return Then
			cboJobD_Leave(cboJobD, New System.EventArgs())
		Else
			
			' Input stops at 21 characters, but Backspace is still allowed so the user can shorten
			' the text. For example, with 21 characters typed, an "A" beeps and is dropped.
			If Len(cboJobD.Text()) < 21 OrElse KeyAscii = Keys.Back Then
				' The slash that separates library from object, and any text already quoted, skip
				' the per-character name check.
				If Chr(KeyAscii) <> "/" Then
					If InStr(cboJobD.Text, ControlChars.Quote) = 0 Then
						Call CheckNameChr(KeyAscii)
					End If
				End If
			Else
				
				' too long
				Beep()
				KeyAscii = 0
				
			End If
			
		End If
		
		' Whatever KeyAscii ends up as is written back; zero marks the key as handled so nothing
		' is inserted.
		eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
		
	End Sub
	
	
	Private Sub cboJobD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboJobD.Leave
		
		' Validation is skipped when focus moves to Cancel, so the user can leave without fixing a
		' bad name.
		If Not Me.ActiveControl Is btnCancel Then _
            ValidateQualifiedName(cboJobD, "", False, False)
		
	End Sub
	
	
	Private Sub cboOutQ_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboOutQ.DropDown
		If cboOutQ.Items.Count = 0 Then
			StatusLabel1.Text = "Acquiring name list..."
			' Same one-time fill as the job description list, with "*JOB" as the special first
			' entry.
			cboOutQ.Items.Insert(0, "*JOB")
            If cboOutQ.SelectedIndex = -1 AndAlso cboOutQ.Text = "" Then cboOutQ.SelectedIndex = 0
            CursorWait()
			
            tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*OUTQ", "", 0)

        End If

    End Sub

	Private Sub cboOutQ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboOutQ.KeyPress
		
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = Keys.Return Then
			cboOutQ_Leave(cboOutQ, New System.EventArgs())
		Else
			
			' Same length and character rules as the job description combo.
			If Len(cboOutQ.Text()) < 21 OrElse KeyAscii = Keys.Back Then
				If Chr(KeyAscii) <> "/" Then
					If InStr(cboOutQ.Text, ControlChars.Quote) = 0 Then
						Call CheckNameChr(KeyAscii)
					End If
				End If
			Else
				
				' too long
				Beep()
				KeyAscii = 0
				
			End If
			
		End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub


    Private Sub cboOutQ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboOutQ.Leave

        If Not Me.ActiveControl Is btnCancel Then _
            ValidateQualifiedName(cboOutQ, "", False, False)

    End Sub

    Private Sub chkSchedule_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSchedule.CheckStateChanged

        ' The out queue is editable unless scheduling is checked. The one exception is an SQL run
        ' whose statement is over 290 characters: a 300-character statement keeps the queue
        ' editable even when scheduled.
        cboOutQ.Enabled = chkSchedule.CheckState <> CheckState.Checked Or (tmpViewObj.RunUsingSQL = True And Len(tmpViewObj.sqlStmt) > 290)

    End Sub


    Private Sub frmReport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Closes the startup form once this form is showing.
        If startupFormLoaded = True Then frmStart.Close()
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        tmpConnection = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")

        Me.Text = Me.Text & tmpViewObj.ObjectSystem
        GetDft()

        If SchedulingAllowed() = True Then

            ' Compares version strings as text, so this relies on both having the same zero-padded
            ' layout.
            btnSchedule.Enabled = tmpConnection.SEQUELVersion > "08.03.000232"
            ' Any scheduled date other than "*CURRENT" checks the box, using the same -1 to 1
            ' conversion as GetDft.
            chkSchedule.CheckState = Abs(CInt(tmpViewObj.SchedDate <> "*CURRENT"))

            If chkSchedule.CheckState = CheckState.Checked Then

                chkSchedule.Enabled = True
                chkSchedule.Visible = True

            End If

        Else

            btnSchedule.Enabled = False
            btnSchedule.Visible = False

        End If

        CursorReset(True)
        Call ShowProcessing(False, 0, 0)

    End Sub

    ''' <summary>
    ''' Every close from this form goes through here, so the startup form is closed along with it.
    ''' </summary>
    Private Overloads Sub Close()

        MyBase.Close()
        If startupFormLoaded Then frmStart.Close()

    End Sub

    Private Sub frmReport_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        eventArgs.Cancel = Cancel

    End Sub

    Private Sub frmReport_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The handler is removed before disposal so late name-list events do not reach disposed
        ' controls.
        If Not tmpConnection Is Nothing Then _
            RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
        ' Removes the view object from its connection's collection by ObjectID, ending this form's
        ' hold on it.
        ActiveConnections(tmpViewObj.ObjectSystem).SEQUELobjects.Remove(tmpViewObj.ObjectID)
        MyBase.Dispose()

    End Sub

    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)

    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object

        ' The connection may raise this event on another thread; Invoke runs the update on the UI
        ' thread and blocks until it finishes.
        If Me.InvokeRequired Then

            ' Only the three values the combos need are passed on; subtype, text and target are
            ' dropped.
            Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), New Object() {library, objectName, ObjectType})
            Exit Sub

        Else
            InnerGotAS400object(library, objectName, ObjectType)
        End If

    End Sub

    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)
        ' Each non-empty name is added as "library/object", and the type decides which combo
        ' receives it.
        If objectName <> "" Then

            If ObjectType = "*JOBD" Then
                cboJobD.Items.Add(library & "/" & objectName)
                Exit Sub
            End If

            If ObjectType = "*OUTQ" Then
                cboOutQ.Items.Add(library & "/" & objectName)
                Exit Sub
            End If

        Else
            ' nothing found
            StatusLabel1.Text = Nothing
            Call CursorReset(False)

            If ObjectType = "*JOBD" Then
                If cboJobD.Items.Count = 0 Then cboJobD.Items.Add("<No Data Returned>")
                Exit Sub
            End If

            If ObjectType = "*OUTQ" Then
                If cboOutQ.Items.Count = 0 Then cboOutQ.Items.Add("<No Data Returned>")
                Exit Sub
            End If
        End If
    End Sub
	
	Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete
		
		Call CursorReset(True)

        ' A normal completion closes the form. Any other code shows returnData as the error and
        ' keeps the form open so the user can retry.
        Select Case ReturnCode

            Case RequestReturnCodes.Normal

                Call Me.Close()

            Case Else
                ShowErrorMessage(returnData, tmpViewObj.ObjectSystem, Me, False)

        End Select

    End Sub
	
	Private Sub txtCopies_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCopies.Enter
		
		txtCopies.SelectionStart = 0 ' highlight contents
		txtCopies.SelectionLength = Len(txtCopies.Text)
		
	End Sub
	
	
	Private Sub txtCopies_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCopies.KeyPress
		
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Control characters below Space, such as Backspace, pass through unchanged; printable
		' keys outside "0" to "9" are beeped and suppressed.
		If KeyAscii >= System.Windows.Forms.Keys.Space Then
			If KeyAscii < System.Windows.Forms.Keys.D0 Or KeyAscii > System.Windows.Forms.Keys.D9 Then
				'Do not display any characters other than numerical characters
				KeyAscii = 0
				Beep()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
		
	End Sub
	
	
	Private Sub txtCopies_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCopies.Leave
		' Normalises the text through Val: "007" becomes "7" and an empty box becomes "0".
		txtCopies.Text = Val(txtCopies.Text)
	End Sub
	
	Private Sub txtTitle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTitle.Enter
		
		txtTitle.SelectionStart = 0 ' highlight contents
		txtTitle.SelectionLength = Len(txtTitle.Text)
		
	End Sub

    Private ReadOnly Property IScheduleForm_chkSchedule() As CheckBox Implements IScheduleForm.chkSchedule
        Get
            Return chkSchedule
        End Get
    End Property

    ''' <summary>
    ''' This form has no run-option radio button, so the interface member throws if called.
    ''' </summary>
    Public ReadOnly Property _optRun_0() As RadioButton Implements IScheduleForm._optRun_0
        Get
            Throw New NotImplementedException("optRun_01 is not part of frmASPrint")

        End Get
    End Property

    Private ReadOnly Property IScheduleForm_cboOutq() As ComboBox Implements IScheduleForm.cboOutq
        Get
            Return cboOutQ
        End Get
    End Property

    ''' <summary>
    ''' Checks only enabled combos and stops at the first failure, so a disabled out queue (while
    ''' scheduling) is never checked. Leave checks pass an empty label and False, while this check
    ''' passes a label and True.
    ''' </summary>
    Private Function ValidateAllNames() As Boolean

        If cboJobD.Enabled Then
            If Not ValidateQualifiedName(cboJobD, "job description", True, False) Then Return False
        End If

        If cboOutQ.Enabled Then
            If Not ValidateQualifiedName(cboOutQ, "out queue", True, False) Then Return False
        End If

        Return True

    End Function

    Private Sub cboJobD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJobD.SelectedIndexChanged
        ' The "<No Data Returned>" entry is not a real name, so choosing it clears the selection
        ' instead of validating.
        If cboJobD.Text = "<No Data Returned>" Then
            cboJobD.SelectedIndex = -1
        Else
            ValidateQualifiedName(cboJobD, "", False, False)
        End If
    End Sub

    Private Sub cboOutQ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutQ.SelectedIndexChanged
        If cboOutQ.Text = "<No Data Returned>" Then
            cboOutQ.SelectedIndex = -1
        Else
            ValidateQualifiedName(cboOutQ, "", False, False)
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim s As String
        ' F1 shows help for the focused control's keyword and falls back to the form's keyword
        ' when that is missing or blank.
        If keyData = Keys.F1 Then
            s = HelpProvider1.GetHelpKeyword(ActiveControl)
            If s Is Nothing OrElse s.Trim.Length = 0 Then s = HelpProvider1.GetHelpKeyword(Me)
            Call ShowHelp(s)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
End Class
