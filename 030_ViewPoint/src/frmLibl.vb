' Lets the user edit a connected system's library lists in a modal dialog with four list boxes:
' system library list, current library, user library list, and all other libraries. Loading
' requests the system list, and each GotLibrary event reaches InnerGotLibrary, which buffers
' names, fills the list being loaded and, at each end-of-list signal, requests the next list. Add,
' Remove and drag move names between the last list and the others, using the selection a list
' records when it loses focus. OK runs the queued CHGSYSLIBL commands, then one CHGLIBL, and can
' save the result in the registry.
Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports SEQUEL.Data

Friend Class frmLibl
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the list box a drag started from, set in LstLibl_MouseDown.
    ''' </summary>
    Private DragList As Short
    ''' <summary>
    ''' Index (0 to 3) of the list box currently being filled while libraries arrive; it ends at 3
    ''' once loading is finished.
    ''' </summary>
    Private CurList As Short
    ''' <summary>
    ''' Number of names buffered in Libraries, which uses slots 1 to 40; slot 0 is unused.
    ''' </summary>
    Private LibraryCnt As Short
    Private Libraries(40) As String
    ''' <summary>
    ''' CHGSYSLIBL commands queued by edits to list 0, in edit order; the Collection is 1-based, so
    ''' item 1 is always the oldest.
    ''' </summary>
    Private colChgSysLibl As New Collection
    Private vnt As Object
    ''' <summary>
    ''' Selection captured by LstLibl_Leave, because clicking a button takes focus and the list box
    ''' clears its own selection; -1 means nothing is selected.
    ''' </summary>
    Private SelectedIndex As Short
    Private SelectedList As Short
    Private SecurityFlag As Boolean

    Public WithEvents ActiveConnection As SEQUELconnection

    Private btnAdd(3) As Button
    Private btnRmv(3) As Button
    Private lstLibl(4) As ListBox

    ''' <summary>
    ''' Maps the designer controls into indexable arrays. Removing each handler before adding it
    ''' means repeated calls, such as the one in FormClosing, never attach a handler twice.
    ''' </summary>
    Private Sub LoadControlArrays()
        btnAdd(0) = _btnAdd_0
        btnAdd(1) = _btnAdd_1
        btnAdd(2) = _btnAdd_2
        For i As Integer = 0 To 2
            RemoveHandler btnAdd(i).Click, AddressOf BtnAdd_Click
            AddHandler btnAdd(i).Click, AddressOf BtnAdd_Click
        Next

        btnRmv(0) = _btnRmv_0
        btnRmv(1) = _btnRmv_1
        btnRmv(2) = _btnRmv_2
        For i As Integer = 0 To 2
            RemoveHandler btnRmv(i).Click, AddressOf BtnRmv_Click
            AddHandler btnRmv(i).Click, AddressOf BtnRmv_Click
        Next

        lstLibl(0) = _lstLibl_0
        lstLibl(1) = _lstLibl_1
        lstLibl(2) = _lstLibl_2
        lstLibl(3) = _lstLibl_3
        For i As Integer = 0 To 3
            RemoveHandler lstLibl(i).MouseDown, AddressOf LstLibl_MouseDown
            RemoveHandler lstLibl(i).DragEnter, AddressOf LstLibl_DragEnter
            RemoveHandler lstLibl(i).Leave, AddressOf LstLibl_Leave
            AddHandler lstLibl(i).MouseDown, AddressOf LstLibl_MouseDown
            AddHandler lstLibl(i).DragEnter, AddressOf LstLibl_DragEnter
            AddHandler lstLibl(i).Leave, AddressOf LstLibl_Leave
        Next

    End Sub

    Private Function GetControlArrayIndex(ByVal control As Control) As Short
        ' Takes the trailing digits of the control name, so "_lstLibl_3" gives 3; under Option
        ' Strict Off the string converts implicitly to Short.
        Return Regex.Match(control.Name, "_(\d*)$").Groups(1).Value
    End Function

    Private Sub frmLibl_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadControlArrays()

        CursorWait()

        Me.Text = "Edit Library List (" & ActiveConnection.SystemName & ")"

        ' Only the system-list and current-library buttons are disabled here; the user-list
        ' buttons stay enabled, and drags and OK check SecurityFlag themselves.
        SecurityFlag = Not ActiveConnection.DftAllowCmd
        If SecurityFlag Then
            btnAdd(0).Enabled = False
            btnAdd(1).Enabled = False
            btnRmv(0).Enabled = False
            btnRmv(1).Enabled = False
            StatusLabel1.Text = "User not authorized to modify library list"
        End If

        lstLibl(CurList).Items.Clear()
        ' Starts the load chain: InnerGotLibrary receives each name and requests the *CURLIB,
        ' *USRLIBL and *ALL lists in turn.
        ActiveConnection.GetLibraries("*SYSLIBL", -Me.Handle.ToInt32)

    End Sub

	Public Sub ShowLibl()
        On Error GoTo ShowLibl_Error

        If ActiveConnection Is Nothing Then
            ActiveConnection = ActiveConnections.Add(GetDefaultSystem, "", "", "*SEQUEL")
        End If

        If Not ActiveConnection.DftAllowCmd Then
            safeMessageBox("You are not authorized to modify the library list on " & ActiveConnection.SystemName & ".", MessageBoxButtons.OK, "", Nothing, Nothing, MessageBoxIcon.Hand)
            Exit Sub
        End If

		' Resets the load and edit state before the dialog opens, so commands queued during an
		' earlier session are discarded.
		CurList = 0
		LibraryCnt = 0
		ReDim Libraries(40)
		colChgSysLibl.Clear()
        SelectedIndex = -1

        CursorReset(False)

        ' Modal, so the code below runs only after the form closes.
        Me.ShowDialog(ActiveConnections.COMFormWindow)
        If ActiveConnections.COMFormHwnd <> 0 Then
            ' Sends WM_NCACTIVATE with a true wParam so the owning host window redraws its frame
            ' as active after the dialog closes.
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If

        ' Clearing the WithEvents field also detaches the GotLibrary handler.
        ActiveConnection = Nothing

        Exit Sub

ShowLibl_Error:
        DebugPrint("An error occurred in frmLibl.ShowLibl")
        CursorReset(True)
        Me.Close()
	End Sub


	Private Function UpdateLibl() As Boolean
		Dim cmd As String
		Dim i As Short

		UpdateLibl = True

        ' Queued CHGSYSLIBL commands run in the order they were made. A True result is treated as
        ' failure. The first failure stops the update and leaves it and later commands queued.
        Do While colChgSysLibl.Count > 0
            vnt = colChgSysLibl(1)
            cmd = vnt
            If ActiveConnection.RunAS400Command(cmd, False) Then
                Beep()
                cmd = vnt & vbCr
                cmd = cmd & "Change library list function failed."
                ShowJobLogMessage(cmd, ActiveConnection.SystemName, Nothing, Nothing)
                UpdateLibl = False
                Exit Function
            End If
            colChgSysLibl.Remove(1)
        Loop

        colChgSysLibl.Clear()

        ' The current library comes from the first item of list 1, unless the list box reports
        ' *CRTDFT. For example, if list 1 holds MYLIB and list 2 holds A and B, the command is
        ' "CHGLIBL CURLIB(MYLIB) LIBL(A B )".
        If lstLibl(1).Text <> "*CRTDFT" Then
            cmd = "CHGLIBL CURLIB(" & lstLibl(1).Items(0) & ") LIBL("
        Else
            cmd = "CHGLIBL CURLIB(*CRTDFT) LIBL("
        End If
        For i = 0 To lstLibl(2).Items.Count - 1
            cmd = cmd & lstLibl(2).Items(i) & " "
        Next i
        cmd = cmd & ")"

        ' A True result is treated as failure here too; the dialog then stays open.
        If ActiveConnection.RunAS400Command(cmd, False) Then
            Beep()
            cmd = cmd & vbCr
            cmd = cmd & "Change library list function failed."
            ShowJobLogMessage(cmd, ActiveConnection.SystemName, Nothing, Nothing)
            UpdateLibl = False
        ElseIf chkSaveDftLibl.CheckState Then
            Try
                ' Mid from position 9 drops the leading "CHGLIBL ", so "CURLIB(MYLIB) LIBL(A B )"
                ' is stored. OpenSubKey returns Nothing for a missing key, and the resulting
                ' exception is handled by the Catch.
                Dim libraryList As String = Mid(cmd, 9)
                Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & ActiveConnection.SystemName, True).SetValue("LibraryList", libraryList)
            Catch e As Exception
                DebugPrint("UpdateLibl failed")
                safeMsgBox("Unable to save default library list.", MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, Enum_msgType.ErrorMsg)
                UpdateLibl = False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Same signature as InnerGotLibrary, so library events raised off the UI thread can be
    ''' marshaled onto it.
    ''' </summary>
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String)

    ''' <summary>
    ''' EventTarget is ignored; only the current value of CurList decides which list a name belongs
    ''' to.
    ''' </summary>
    Private Sub ActiveConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles ActiveConnection.GotLibrary
        If Me.InvokeRequired Then
            Me.Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), LibraryName)
        Else
            Call InnerGotLibrary(LibraryName)
        End If
    End Sub

    Private Sub InnerGotLibrary(ByRef LibraryName As String)

        Dim DupFlag As Boolean
        Dim libIndex As Short
        Dim itemIndex As Short

        ' In the *ALL list, real QTEMP entries are skipped, and the empty end-of-list name is
        ' replaced by QTEMP. That QTEMP is then added and also acts as the end marker below.
        If CurList = 3 Then
            Select Case LibraryName
                Case "QTEMP"
                    Exit Sub
                Case vbNullString
                    LibraryName = "QTEMP"
                Case Else
                    'Do nothing
            End Select
        End If

        If LibraryName <> "" Then
            ' Only the *ALL list is checked for duplicates, so a library already shown in lists 0
            ' to 2 is not offered again for adding.
            If CurList = 3 Then
                For libIndex = 0 To 2
                    For itemIndex = 0 To lstLibl(libIndex).Items.Count - 1
                        If lstLibl(libIndex).Items(itemIndex) = LibraryName Then
                            DupFlag = True
                        End If
                    Next itemIndex
                Next libIndex
            End If
            If Not DupFlag Then
                LibraryCnt = LibraryCnt + 1
                Libraries(LibraryCnt) = LibraryName
            End If
        End If

        ' The buffer is flushed into the list box when it holds 40 names or the list ends. After a
        ' flush the count restarts at 0, so a long list arrives in batches of 40.
        If LibraryCnt = 40 Or LibraryName = vbNullString Or (LibraryName = "QTEMP" And CurList = 3) Then
            If LibraryCnt = 0 And CurList = 1 Then
                'Ensure at least one library is displayed in the current library box
                Libraries(1) = "*CRTDFT"
                LibraryCnt = 1
            End If
            For libIndex = 1 To LibraryCnt
                lstLibl(CurList).Items.Add(Libraries(libIndex))
            Next libIndex
            LibraryCnt = 0
        End If

        If LibraryName = vbNullString Or (LibraryName = "QTEMP" And CurList = 3) Then
            ' Advances to the next list and requests it. Past list 3, CurList is pinned back to 3
            ' and the wait cursor ends, which finishes loading.
            CurList = CurList + 1
            Select Case CurList
                Case 1
                    lstLibl(CurList).Items.Clear()
                    ActiveConnection.GetLibraries("*CURLIB", -Me.Handle.ToInt32 + 1)
                Case 2
                    lstLibl(CurList).Items.Clear()
                    ActiveConnection.GetLibraries("*USRLIBL", -Me.Handle.ToInt32 + 2)
                Case 3
                    lstLibl(CurList).Items.Clear()
                    ActiveConnection.GetLibraries("*ALL", -Me.Handle.ToInt32 + 2)
                Case Else
                    CurList = 3
                    CursorReset(False)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The button's name suffix selects the target list: 0 is the system list, 1 the current
    ''' library and 2 the user list.
    ''' </summary>
    Private Sub BtnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        addLibrary(GetControlArrayIndex(eventSender))
    End Sub

    Private Sub BtnRmv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        removeLibrary(GetControlArrayIndex(eventSender))
    End Sub

    Private Sub addLibrary(ByVal index As Integer)
        Dim LibToBeAdded As String
        Dim CRTDFT As String = ""
        Dim aListBox As System.Windows.Forms.ListBox

        aListBox = lstLibl(3)

        ' Adding needs an item chosen in list 3, the library pool, as recorded on its Leave.
        If SelectedList <> 3 Or SelectedIndex = -1 Then
            StatusLabel1.Text = "Select a library to be added, then push the Add button."
        Else
            ' The current library holds a single entry, so the old one is saved, put back into the
            ' pool after the insert if it is a real library, and replaced.
            If index = 1 Then
                CRTDFT = lstLibl(1).Items(0)
                lstLibl(1).Items.Clear()
            End If

            LibToBeAdded = aListBox.Items(SelectedIndex)
            lstLibl(index).Items.Insert(0, LibToBeAdded)
            lstLibl(index).SelectedIndex = 0
            aListBox.Items.RemoveAt(SelectedIndex)
            lstLibl(index).Focus()

            If lstLibl(1).Items.Count = 0 Then
                lstLibl(1).Items.Add("*CRTDFT")
            End If

            StatusLabel1.Text = vbNullString

            ' Only system-list changes need a queued command; current-library and user-list
            ' changes are carried by the final CHGLIBL.
            If index = 0 Then
                colChgSysLibl.Add("CHGSYSLIBL " & LibToBeAdded & " OPTION(*ADD)")
            End If
        End If

        SelectedIndex = -1

        If CRTDFT <> "" And CRTDFT <> "*CRTDFT" Then
            lstLibl(3).Items.Add(CRTDFT)
        End If

    End Sub

    Private Sub removeLibrary(ByVal index As Integer)

        Dim LibToBeAdded As String = ""

        Dim aListBox As System.Windows.Forms.ListBox
        Dim SelectionError As Boolean = False
        Dim SelectedIndexToRemove As Integer = SelectedIndex

        ' Lists 0 and 2 need a selection made in that same list. The current library always
        ' removes its single item 0, so it needs no selection.
        If index = 0 Then
            aListBox = lstLibl(0)
            If SelectedList <> 0 Then
                SelectionError = True
            End If
        ElseIf index = 1 Then
            aListBox = lstLibl(1)
            SelectedIndexToRemove = 0
        Else
            aListBox = lstLibl(2)
            If SelectedList <> 2 Then
                SelectionError = True
            End If
        End If

        If SelectionError Or SelectedIndexToRemove = -1 Then
            StatusLabel1.Text = "Select a library to be removed, then push the Remove button."
        ElseIf lstLibl(index).Items(SelectedIndexToRemove).ToString = "QSYS" Then
            StatusLabel1.Text = "You cannot remove QSYS from your library list."
        Else
            LibToBeAdded = lstLibl(index).Items(SelectedIndexToRemove).ToString
            ' The removed name returns to the pool and is selected there; the *CRTDFT placeholder
            ' is not added, and list 1 gets it back below if it becomes empty.
            If LibToBeAdded <> "" And LibToBeAdded <> "*CRTDFT" Then
                lstLibl(3).SelectedIndex = lstLibl(3).Items.Add(LibToBeAdded)
            End If
            aListBox.Items.RemoveAt(SelectedIndexToRemove)
            lstLibl(3).Focus()

            If lstLibl(1).Items.Count = 0 Then
                lstLibl(1).Items.Add("*CRTDFT")
            End If

            StatusLabel1.Text = vbNullString

            If index = 0 Then
                colChgSysLibl.Add("CHGSYSLIBL " & LibToBeAdded & " OPTION(*REMOVE)")
            End If
        End If

        ' For list 1 the selection is kept because removal ignored it.
        If index <> 1 Then
            SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Closing without OK runs nothing. Queued commands stay in the collection until ShowLibl
    ''' clears it on the next open.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        CursorReset(False)
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        CursorReset(False)
        If Not SecurityFlag Then
            StatusLabel1.Text = "Changing library list . . ."
            If UpdateLibl() Then
                Me.Close()
            Else
                StatusLabel1.Text = "Error changing library list!"
            End If
        End If
    End Sub

    Private Sub ChkSaveDftLibl_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSaveDftLibl.CheckStateChanged
        ' Toggling the checkbox takes focus, so any selection recorded from a list is dropped, and
        ' Add or Remove then needs a fresh selection.
        SelectedIndex = -1
    End Sub

    Private Sub FrmLibl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub FrmLibl_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ActiveConnection = Nothing

        Try
            CursorReset(False)
            eventArgs.Cancel = Cancel
        Catch
        End Try

        If Not ActiveConnection Is Nothing Then
            RemoveHandler ActiveConnection.GotLibrary, AddressOf ActiveConnection_GotLibrary
        End If

        ' Rebinds the control arrays; the remove-then-add pattern keeps the handler count at one.
        LoadControlArrays()

    End Sub

    Private Sub LstLibl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only text payloads, which MouseDown creates from the selected index, are accepted as a
        ' move.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub LstLibl_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)
        SelectedIndex = lstLibl(Index).SelectedIndex
        SelectedList = Index
        ' Clears the visible highlight once the selection is stored, so only the stored
        ' SelectedIndex and SelectedList represent it.
        lstLibl(Index).SelectedIndex = -1
    End Sub

    Private Sub LstLibl_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        Dim Index As Short = GetControlArrayIndex(eventSender)
        If lstLibl(Index).SelectedIndex < 0 Then Exit Sub
        ' No drag starts from the *CRTDFT placeholder, from QSYS, or for a user without authority.
        If Not (Index = 1 And lstLibl(Index).Items(0) = "*CRTDFT") Then
            If lstLibl(Index).Items(lstLibl(Index).SelectedIndex) <> "QSYS" Then
                If Not SecurityFlag Then
                    If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                        DragList = Index
                        Dim dragDataObject As New DataObject(DataFormats.Text, lstLibl(Index).SelectedIndex.ToString)
                        lstLibl(Index).DoDragDrop(dragDataObject, DragDropEffects.Move)

                    End If
                End If
            End If
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean

        Dim ctrlHelp As String
        Dim HelpString As Integer

        If keyData = Keys.F1 Then

            ' Uses the active control's help keyword, falling back to the form's. The keyword is
            ' converted to an integer help ID, and returning True consumes F1.
            ctrlHelp = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If ctrlHelp Is Nothing OrElse ctrlHelp.Trim.Length = 0 Then
                ctrlHelp = HelpProvider1.GetHelpKeyword(Me)
            End If
            HelpString = CInt(ctrlHelp)
            ShowHelp(HelpString)
            ctrlHelp = CStr(HelpString)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

	Private Sub btnUp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp2.Click
		moveItemUp(2)
	End Sub

	Private Sub moveItemUp(ByVal Index As Integer)
		Dim currSelection As Integer
		Dim ItemText As String

		' Only allow moves within the selected list and when an item is selected
		If (SelectedList <> Index) Or (SelectedIndex < 0) Then Exit Sub

		' Don't move up when the selected item is the first item in the list
		currSelection = SelectedIndex - 1
		If currSelection = -1 Then Exit Sub

		' Remove item from list and re-insert one above
		With lstLibl(Index)
			' Example: with items A, B, C and C selected at 2, C is removed and inserted at 1,
			' giving A, C, B.
			ItemText = .Items.Item(SelectedIndex).ToString
			.Items.Remove(ItemText)
			.Items.Insert(currSelection, ItemText)
			.SelectedIndex = currSelection
			' Updates the stored selection because focus stays on the button, so no Leave fires to
			' record it; repeated clicks keep moving the same item.
			SelectedIndex = currSelection
		End With
	End Sub

	Private Sub btnDown2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown2.Click
		moveItemDown(2)
	End Sub

	Private Sub moveItemDown(ByVal Index As Integer)
		Dim currSelection As Integer
		Dim ItemText As String

		' Only allow moves within the selected list and when an item is selected
		If (SelectedList <> Index) Or (SelectedIndex < 0) Then Exit Sub

		' Don't move down when the selected item is the last item in the list
		currSelection = SelectedIndex + 1
		With lstLibl(Index)
			' Example: with items A, B, C and A selected at 0, A is removed and inserted at 1,
			' giving B, A, C; with C selected, 3 is not below the count of 3 and nothing happens.
			If currSelection >= .Items.Count Then Exit Sub

			' Remove item from list and re-insert one below
			ItemText = .Items.Item(SelectedIndex).ToString
			.Items.Remove(ItemText)
			.Items.Insert(currSelection, ItemText)
			.SelectedIndex = currSelection
			' Kept in step with the list box so repeated Down clicks keep moving the same item
			' without a new Leave.
			SelectedIndex = currSelection
		End With
	End Sub

End Class
