''' <summary>
''' Lets the user build a per-system custom library list by moving names from a list of all
''' libraries on the right (_lstLibl_1) into an ordered list on the left (_lstLibl_0), then stores
''' it as one comma-separated registry value. ShowCustomLibl opens or reuses a connection, fills the
''' left list from the stored value and shows the form modally. The Load handler then asks the
''' connection for every library, and the names arrive one by one through GotLibrary. Add, Remove,
''' double-click and drag-and-drop all edit the left list, with curList recording which list a drag
''' started from. OK joins the left list, writes or deletes the value, and tells the explorer form
''' about the change.
''' </summary>
Friend Class frmCustomLibl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set in MouseDown to 0 for the left list or 1 for the right one, before the drag starts, so
    ''' DragDrop can tell which list the dragged index belongs to.
    ''' </summary>
    Private curList As Int16

    ''' <summary>
    ''' Declared WithEvents so GotLibrary is handled; FormClosing sets it to Nothing.
    ''' </summary>
    Public WithEvents ActiveConnection As SEQUEL.Data.SEQUELconnection

    ''' <summary>
    ''' An empty SystemName keeps an existing connection, or opens one to the default system when
    ''' there is none; any error restores the cursor and returns without showing the dialog.
    ''' </summary>
    Public Sub ShowCustomLibl(Optional ByRef SystemName As String = "")

        On Error GoTo ErrorHandler

        Dim CustomLibl As String
        Dim tmp As Object
        Dim ctr As Int16

        _lstLibl_0.Items.Clear()
        _lstLibl_1.Items.Clear()

        ' A supplied system name always replaces the current connection, even when one is already
        ' set.
        If ActiveConnection Is Nothing Or SystemName <> "" Then

            CursorWait()
            ActiveConnection = Nothing
            If SystemName = "" Then
                ActiveConnection = ActiveConnections.Add(GetDefaultSystem, "", "", "*SEQUEL")
            Else
                ActiveConnection = ActiveConnections.Add(SystemName, "", "", "*SEQUEL")
            End If

        End If

        'open the appropriate file, read in the custom libl, and
        'add the list of custom libraries to the listbox
        With ActiveConnection
            CustomLibl = GetCustomLibl(.SystemName).ToString
        End With

        ' An empty stored list leaves the left list empty; for example "LIB1,LIB2" splits into two
        ' entries with upper bound 1, added in stored order.
        If CustomLibl.Length > 0 Then
            tmp = Split(CustomLibl, ",")
            For ctr = 0 To UBound(tmp)
                _lstLibl_0.Items.Add(tmp(ctr).ToString)
            Next ctr
        End If
        ' Blocks until the form closes; Load runs here and starts the library fetch.
        ShowDialog()

        Exit Sub

ErrorHandler:
        Call CursorReset(True)
        Exit Sub

    End Sub

    ''' <summary>
    ''' The form's handle was passed to GetLibraries in Load, so events tagged for any other target
    ''' are ignored; events raised off the UI thread are marshalled with Invoke before the list is
    ''' touched.
    ''' </summary>
    Private Sub ActiveConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles ActiveConnection.GotLibrary

        If EventTarget <> Me.Handle.ToInt32 Then Exit Sub
        If Me.InvokeRequired Then
            Dim d As New GotLibraryDelegate(AddressOf InnerGotLibrary)
            Me.Invoke(d, New Object() {LibraryName, EventTarget})
        Else
            InnerGotLibrary(LibraryName, EventTarget)
        End If

    End Sub

    ''' <summary>
    ''' A non-empty name is appended to the right list; an empty name marks the end of the list, at
    ''' which point QTEMP is added if it was not received and the wait cursor set in Load is reset.
    ''' </summary>
    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)

        If EventTarget <> Me.Handle.ToInt32 Then Exit Sub

        ' Static keeps its value between calls for this form instance, so a QTEMP seen earlier in
        ' the stream is still known when the end marker arrives.
        Static FoundQTEMP As Boolean

        If LibraryName <> "" Then
            _lstLibl_1.Items.Add(LibraryName)
            ' Text comparison ignores case, so "qtemp" also counts.
            If StrComp(LibraryName, "QTEMP", CompareMethod.Text) = 0 Then FoundQTEMP = True
        Else
            If FoundQTEMP = False Then
                _lstLibl_1.Items.Add("QTEMP")
            End If
            CursorReset(True)
        End If

    End Sub

    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Joins the left list in display order with commas between entries and none at the end, so A,
    ''' B, C becomes "A,B,C".
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        Dim ctr As Int16
        Dim NewLibl As String = ""

        StatusLabel1.Text = "Changing library list . . ."

        'build the custom library list to be stored
        For ctr = 0 To _lstLibl_0.Items.Count - 1

            NewLibl = NewLibl & _lstLibl_0.Items(ctr)

            If ctr <> _lstLibl_0.Items.Count - 1 Then
                'add a comma between libraries
                NewLibl = NewLibl & ","
            End If

        Next ctr

        ' Any exception is swallowed and the form still closes: OpenSubKey returns Nothing for a
        ' missing key, and DeleteValue throws when the value is absent; in both cases the explorer
        ' is not notified.
        Try

            If Len(NewLibl) > 0 Then
                ' Stored under the current user, in a subkey named after the connection's system,
                ' which is opened writable.
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" + ActiveConnection.SystemName, True).SetValue("CustomLibl", NewLibl)
            Else
                ' An empty list removes the value instead of storing an empty string.
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" + ActiveConnection.SystemName, True).DeleteValue("CustomLibl")
            End If

            'rebuild trees
            If frmExplorer.isLoaded = True Then
                ' Wrapping SystemName in parentheses passes a copy of the value, so the call
                ' cannot change the connection's property through a ByRef parameter.
                frmExplorer.customLibraryListChanged((ActiveConnection.SystemName), NewLibl)
            End If

        Catch
            'key does not exist - nothing to delete
        End Try

        Me.Close()

    End Sub

    Private Sub frmCustomLibl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If Not ActiveConnection Is Nothing Then
            RemoveHandler ActiveConnection.GotLibrary, AddressOf ActiveConnection_GotLibrary
        End If

    End Sub

    Private Sub frmCustomLibl_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CursorWait()
        ' The libraries are requested with this form's handle as the event target; they arrive
        ' through GotLibrary, and the wait cursor stays until the empty end marker.
        Me.Text = "Custom Library List (" + ActiveConnection.SystemName + ")"

        'get the list of system libraries
        ActiveConnection.GetLibraries("*ALL", Me.Handle.ToInt32)

    End Sub

    Private Sub frmCustomLibl_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As CloseReason = eventArgs.CloseReason

        ' Assigning Nothing to a WithEvents field detaches its Handles-bound GotLibrary handler,
        ' so later library events no longer reach this form.
        ActiveConnection = Nothing

        eventArgs.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' A drop on the left list inserts the dragged name at the row under the pointer; a drop on the
    ''' right list that started in the left list removes the selected left entries.
    ''' </summary>
    Private Sub lstLibl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _lstLibl_0.DragDrop, _lstLibl_1.DragDrop

        Dim DropData As Int16
        Dim ItemIndex As Int16
        Dim lstSource As System.Windows.Forms.ListBox
        Dim lstDest As System.Windows.Forms.ListBox
        Dim NewIndex As Int16
        Dim text1 As String

        lstDest = CType(sender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstDest.Name.EndsWith("1") = True Then listNum = 1

        ' Drops on the left list are always processed; a drop on the right list is processed only
        ' when the drag began in the left list, so drags within the right list do nothing.
        If listNum <> curList OrElse listNum = 0 Then

            If listNum = 1 Then
                removeLibraries()
                Exit Sub
            End If

            'put the code for the drop here
            DropData = CType(e.Data.GetData(DataFormats.Text).ToString, Int16)

            If curList = 0 Then
                lstSource = _lstLibl_0
            Else
                lstSource = _lstLibl_1
            End If

            'determine which item to insert before
            ItemIndex = CType(lstDest.IndexFromPoint(lstDest.PointToClient(New System.Drawing.Point(e.X, e.Y))), Int16)

            picPlaceHolder.Visible = False

            ' When the pointer is below the last item, the index after the visible rows is used
            ' and clamped to the item count; with Height 100, ItemHeight 13, TopIndex 0 and 3
            ' items, RowCount is 7, clamped to 3, so the name is appended.
            If ItemIndex = -1 Then
                Dim RowCount As Int16 = CShort(lstDest.Height \ lstDest.ItemHeight)
                ItemIndex = CType(lstDest.TopIndex + RowCount, Int16)
                If ItemIndex > lstDest.Items.Count Then ItemIndex = CType(lstDest.Items.Count, Int16)
            End If

            text1 = CType(lstSource.SelectedItem, String)

            ' Dragging a right-hand name that is already in the left list turns into a move of the
            ' existing entry, so no duplicate is created.
            If Not lstSource Is lstDest Then
                NewIndex = CType(lstDest.FindStringExact(text1), Int16)
                If NewIndex <> -1 Then
                    lstSource = lstDest
                    lstDest.SelectedIndex = NewIndex
                    DropData = NewIndex
                End If
            End If

            'insert the item
            lstDest.Items.Insert(ItemIndex, text1)

            'remove the source item
            If lstSource Is lstDest Then
                ' The insert shifts every entry at or after ItemIndex down by one. For A,B,C,
                ' dragging C (2) to 0 gives C,A,B,C, and index 3 is removed to leave C,A,B.
                ' Dragging A (0) to 2 gives A,B,A,C, and index 0 is removed to leave B,A,C.
                If ItemIndex > DropData Then
                    lstSource.Items.RemoveAt(DropData)
                Else
                    lstSource.Items.RemoveAt(DropData + 1)
                End If
            End If

            'Check if the item index exceeds the item count.
            'If so, put it back in range of existing items.
            If ItemIndex >= lstDest.Items.Count Then
                ' Keeps SelectedIndex within range when the drop was at the end of the list.
                ItemIndex = CType(lstDest.Items.Count - 1, Int16)
            End If

            lstDest.SelectedIndex = ItemIndex

        End If

    End Sub

    Private Sub lstLibl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _lstLibl_0.DragEnter, _lstLibl_1.DragEnter

        'Determine whether the data is text. If data is text,
        'the effect is Move; otherwise, it is None.  Use the
        'DragEventArgs to get the data format and to set the effect.
        If e.Data.GetDataPresent(DataFormats.Text) Then

            e.Effect = DragDropEffects.Move

        Else

            e.Effect = DragDropEffects.None

        End If

    End Sub

    ''' <summary>
    ''' Selecting in one list clears the other list's selection and sets the Enter-key button: Add
    ''' for the right list, Remove for the left. The text box is updated only when the right list
    ''' has focus, so selections made by LookAhead while typing do not overwrite the typed text; the
    ''' empty Catch covers a cleared selection.
    ''' </summary>
    Private Sub lstLibl_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _lstLibl_0.SelectedIndexChanged, _lstLibl_1.SelectedIndexChanged

        Dim lstList As System.Windows.Forms.ListBox
        Dim Index As Int16

        lstList = CType(eventSender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstList.Name.EndsWith("1") = True Then listNum = 1

        Index = listNum

        If Index = 1 Then
            If Me.ActiveControl.Name = "_lstLibl_1" Then
                Try
                    txtLibrary.Text = _lstLibl_1.SelectedItem.ToString
                Catch
                End Try
            End If
        End If

        If Index = 1 Then
            'defines the default button
            Me.AcceptButton = cmdAdd
            _lstLibl_0.SelectedIndex = -1
        Else
            Me.AcceptButton = cmdRmv
            _lstLibl_1.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the right list adds its selection; double-clicking the left list removes the
    ''' selected entries.
    ''' </summary>
    Private Sub lstLibl_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _lstLibl_0.DoubleClick, _lstLibl_1.DoubleClick

        Dim lstList As System.Windows.Forms.ListBox
        Dim Index As Int16

        lstList = CType(eventSender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstList.Name.EndsWith("1") = True Then listNum = 1
        Index = listNum

        If Index = 1 Then
            addLibraries()
        Else
            removeLibraries()
        End If

    End Sub

    Private Sub lstLibl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _lstLibl_0.Enter, _lstLibl_1.Enter

        Dim lstList As System.Windows.Forms.ListBox
        Dim Index As Int16

        lstList = CType(eventSender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstList.Name.EndsWith("1") = True Then listNum = 1
        Index = listNum

        If Index = 1 Then
            _lstLibl_0.SelectedIndex = -1
        Else
            _lstLibl_1.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' DoDragDrop runs only on a single left click with a non-empty list, and it blocks until the
    ''' drop completes; the data is the selected index as text, which DragDrop reads back.
    ''' </summary>
    Private Sub lstLibl_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _lstLibl_0.MouseDown, _lstLibl_1.MouseDown

        Dim lstList As System.Windows.Forms.ListBox
        Dim Index As Int16

        lstList = CType(eventSender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstList.Name.EndsWith("1") = True Then listNum = 1
        Index = listNum

        curList = Index

        If Index = 1 Then
            If Not _lstLibl_1.SelectedItem Is Nothing Then
                txtLibrary.Text = _lstLibl_1.SelectedItem.ToString
            End If
        End If

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left And _
            eventArgs.Clicks = 1 Then

            If lstList.Items.Count > 0 Then
                ' Start the drag-and-drop operation with a DataObject as the data
                ' container
                Dim DragDataObj As New DataObject(DataFormats.Text, lstList.SelectedIndex.ToString)
                lstList.DoDragDrop(DragDataObj, DragDropEffects.Move)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Typing in the box makes Enter trigger Add.
    ''' </summary>
    Private Sub txtLibrary_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLibrary.TextChanged

        FormatObjectName(Me.txtLibrary, 0)

        Me.AcceptButton = cmdAdd

    End Sub

    Private Sub txtLibrary_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLibrary.KeyPress

        Dim KeyAscii As Int16

        ' After FormatObjectName, KeyAscii is written back as the typed character, and a value of
        ' 0 marks the keystroke handled so it is discarded.
        KeyAscii = CShort(Asc(eventArgs.KeyChar))
        FormatObjectName(Me.txtLibrary, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub txtLibrary_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLibrary.KeyUp

        Dim KeyCode As Int16 = CShort(eventArgs.KeyCode)
        ' Runs after each key so type-ahead matches the full current text against the right list.
        Call LookAhead(Me._lstLibl_1, Me.txtLibrary, KeyCode)

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        addLibraries()

    End Sub

    ''' <summary>
    ''' Copies the right-hand selection into the left list unless FindStringExact, which ignores
    ''' case, already finds it, then clears the right-hand selection.
    ''' </summary>
    Private Sub addLibraries()

        If _lstLibl_1.SelectedItem Is Nothing Then
            StatusLabel1.Text = "Select a library to be added, then push the Add button."
        Else
            If _lstLibl_0.FindStringExact(_lstLibl_1.SelectedItem.ToString) = -1 Then
                _lstLibl_0.Items.Add(_lstLibl_1.SelectedItem.ToString)
            End If
            StatusLabel1.Text = Nothing
        End If
        _lstLibl_1.SelectedIndex = -1

    End Sub

    Private Sub cmdRmv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRmv.Click

        removeLibraries()

    End Sub

    Private Sub removeLibraries()

        If _lstLibl_0.SelectedIndex = -1 Then 'if no item is selected then exit the procedure
            StatusLabel1.Text = "Select a library to be removed, then push the Remove button."
            Exit Sub
        Else
            StatusLabel1.Text = Nothing
        End If

        'if a library is selected and item is found then it deletes all the selected libraries.

        _lstLibl_0.BeginUpdate()

        ' Always removes the first selected index, because removing an entry shifts the later
        ' selected indices down by one.
        While _lstLibl_0.SelectedIndices.Count > 0
            _lstLibl_0.Items.RemoveAt(_lstLibl_0.SelectedIndices(0))
        End While

        _lstLibl_0.EndUpdate()

    End Sub

    ''' <summary>
    ''' Only the left list shows the insertion marker. It is drawn at the row boundary under the
    ''' pointer; with Top 40, TopIndex 2, ItemIndex 5 and ItemHeight 13, it is placed at 40 + 3 × 13
    ''' + 1 = 80.
    ''' </summary>
    Private Sub lstLibl_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _lstLibl_0.DragOver, _lstLibl_1.DragOver

        Dim EmptyLine As Int16
        Dim ItemIndex As Int16
        Dim lstDest As System.Windows.Forms.ListBox

        lstDest = CType(sender, System.Windows.Forms.ListBox)

        Dim listNum As Int16 = 0
        If lstDest.Name.EndsWith("1") = True Then listNum = 1

        If listNum <> 1 Then

            EmptyLine = CType(lstDest.ItemHeight, Int16)

            'determine which item is at the top
            ItemIndex = CType(lstDest.IndexFromPoint(lstDest.PointToClient(New System.Drawing.Point(e.X, e.Y))), Int16)

            If ItemIndex = -1 Then
                Dim RowCount As Int16 = CShort(lstDest.Height \ lstDest.ItemHeight)
                ItemIndex = CType(lstDest.TopIndex + RowCount, Int16)
                If ItemIndex > lstDest.Items.Count Then ItemIndex = CType(lstDest.Items.Count, Int16)
            End If

            picPlaceHolder.Top = lstDest.Top + (ItemIndex - lstDest.TopIndex) * EmptyLine + 1
            picPlaceHolder.Visible = True

        End If

    End Sub

    Private Sub lstLibl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _lstLibl_0.Leave, _lstLibl_1.Leave

        picPlaceHolder.Visible = False

    End Sub

    Private Sub lstLibl_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _lstLibl_0.DragLeave, _lstLibl_1.DragLeave

        picPlaceHolder.Visible = False

    End Sub

    ''' <summary>
    ''' For key codes from "0" to "Z", the first item starting with the typed text is selected and
    ''' scrolled to the top, and the text is completed with the untyped remainder selected; typing
    ''' "QG" with SelStart 2 against "QGPL" leaves "PL" selected. Up and Down move the list
    ''' selection and give the list focus.
    ''' </summary>
    Sub LookAhead(ByRef ctlList As ListBox, ByRef ctlText As TextBox, ByRef KeyCode As Int16)

        Dim SelStart As Int16
        Dim lItem As Integer

        'search for hits
        If (KeyCode >= Asc("0")) And (KeyCode <= Asc("Z")) Then
            SelStart = CType(ctlText.SelectionStart, Int16)
            lItem = ctlList.FindString(ctlText.Text)
            If lItem <> -1 Then
                ctlList.SelectedIndex = lItem
                ctlList.TopIndex = lItem
                ctlText.Text = ctlList.SelectedItem.ToString
                ctlText.SelectionStart = SelStart
                ctlText.SelectionLength = Len(ctlText.Text) - SelStart
            End If
        End If

        'handles up key
        If KeyCode = System.Windows.Forms.Keys.Up Then
            ' From index 1, 0 or -1, Up goes to index 0.
            If ctlList.SelectedIndex <= 1 Then
                ctlList.SelectedIndex = 0
            Else
                ctlList.SelectedIndex = ctlList.SelectedIndex - 1
            End If
            ctlList.Focus()
        End If

        'handles down key
        If KeyCode = System.Windows.Forms.Keys.Down Then
            ' At or past the last item, Down stays on the last item.
            If ctlList.SelectedIndex >= ctlList.Items.Count - 1 Then
                ctlList.SelectedIndex = ctlList.Items.Count - 1
            Else
                ctlList.SelectedIndex = ctlList.SelectedIndex + 1
            End If
            ctlList.Focus()
        End If

    End Sub

    ''' <summary>
    ''' F1 uses the active control's help keyword, or the form's when that keyword is blank,
    ''' converts it to a numeric help id, and returns True so the key is not processed further.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim helpString As String
        Dim helpId As Integer

        If keyData = Keys.F1 Then
            helpString = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If helpString Is Nothing OrElse helpString.Trim.Length = 0 Then
                helpString = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            helpId = CType(helpString, Integer)
            ShowHelp(helpId)
            helpString = CType(helpId, String)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Matches the GotLibrary handler's signature so Invoke can call InnerGotLibrary on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)

End Class
