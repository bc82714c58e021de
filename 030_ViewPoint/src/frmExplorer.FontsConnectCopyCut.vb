' Manages the explorer window's connection, font, custom library list and clipboard behaviour.
' ConnectTo400 wraps ConnectTo400inner with a busy cursor and the NoCloseFlag guard, then stores
' the result in ActiveConnection. CopySelectedObjects and CutSelectedObjects use that connection
' to check authority on each selected object. They fill the shared cutCopyFromList array: slot 0
' holds the source library, and cutCopySystem holds the source system. CutFlag tells the later
' paste step whether the items were cut or copied. GetExtendedObjectInfoLevel must run before
' CheckExtendedObjectInfo reads ExtendedObjectInfoLevel, unless the caller passes skipLevelCheck.
Imports SEQUEL.Data
Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Public WithEvents ActiveSEQUELobject As SEQUELobject

    Public Property NoCloseFlag() As Boolean
        Get
            Return mvar_NoCloseFlag
        End Get
        Set(value As Boolean)
            ' Setting the flag also switches the cursor, so callers such as ConnectTo400 get the
            ' busy cursor just by setting it to True and the normal cursor by setting it back to
            ' False.
            mvar_NoCloseFlag = value
            If value Then
                Cursor = Cursors.WaitCursor
            Else
                Cursor = Cursors.Default
            End If
        End Set
    End Property

    Public ReadOnly Property MyHandle() As Integer
        Get
            ' A zero value means the handle has not been read yet, so the window handle is
            ' converted once and cached for later calls.
            If _myHandle = 0 Then
                _myHandle = Handle.ToInt32()
            End If
            Return _myHandle
        End Get
    End Property

    Public Sub customLibraryListChanged(ByRef sys As String, ByRef libl As String)
        'looks at all system nodes in the tree
        'if custom list, drop items in list and re-add
        'if custom list is current then put ver or primary at top
        '10-06-2009
        If StrComp(existingSystems.Item(selExistingSystem), sys, CompareMethod.Text) = 0 Then
            ' This only runs when the changed system is the one currently selected in the
            ' explorer. Its tree node is keyed as "@" plus the system name.
            Dim sysNode As TreeNode = tvwAS400.Nodes.Item("@" & sys)
            If StrComp(sysNode.Tag, "*CUSTOM", CompareMethod.Text) = 0 Then
                Dim libName As String = cboLibrary.Text
                ' "*CUSTOM" in the library box is a marker rather than a real library, so it is
                ' cleared. With libName empty, no entry in the new list can match it.
                If StrComp(libName, "*CUSTOM", CompareMethod.Text) = 0 Then libName = "" 'may have been set to something else but want any lib in list
                Dim libl_array As Object = Split(libl, ",")
                Dim libNode As TreeNode
                Dim cnt As Int16 = sysNode.GetNodeCount(False)
                Dim i As Short
                For i = 1 To cnt
                    ' The node count is taken before the loop, and the first child is removed on
                    ' each pass, so every old library node goes even though indexes shift after
                    ' each removal.
                    libNode = sysNode.FirstNode 'always first node to be removed because collection adjusts as item removed
                    sysNode.Nodes.RemoveAt(libNode.Index)
                Next
                Dim libFound As Boolean
                For i = 0 To safeUbound(libl_array) - 1
                    libNode = tvwAS400.Nodes.Find("@" & sys, True)(0).Nodes.Add(libl_array(i))
                    libNode.Name = sys & libl_array(i)
                    ' For example, if cboLibrary shows "B" and the list contains "B", that node
                    ' gets the open-folder icon and becomes the selected node. Every other entry
                    ' gets the closed-folder icon.
                    If StrComp(libl_array(i), libName, CompareMethod.Text) <> 0 Then
                        libNode.ImageIndex = imgIcons.icoclosedfolder
                    Else
                        libNode.ImageIndex = imgIcons.icoopenfolder
                        libFound = True
                        tvwAS400.SelectedNode = libNode
                    End If
                Next
                ' If the library shown in the box is not in the new list, it is added at the end
                ' and selected, so the current library stays visible in the tree.
                If libFound = False Then
                    If libName <> "" Then
                        libNode = tvwAS400.Nodes.Find("@" & sys, True)(0).Nodes.Add(libName)
                        libNode.Name = sys & libName
                        libNode.ImageIndex = imgIcons.icoopenfolder
                        tvwAS400.SelectedNode = libNode
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub AddlvwNewItems()
        ' The first argument is the item key and the last is the image index, so keys and icons
        ' must stay in step with whatever handles a chosen "new" item.
        lvwNew.Items.Add("View", "SEQUEL View", 0)
        lvwNew.Items.Add("Table", "SEQUEL Table", 2)
        lvwNew.Items.Add("PCTable", "SEQUEL Client Table", 7)
        lvwNew.Items.Add("Report", "SEQUEL Report", 1)
        lvwNew.Items.Add("PCReport", "SEQUEL Client Report", 3)
        lvwNew.Items.Add("Script", "SEQUEL Script", 4)
        lvwNew.Items.Add("Dashboard", "SEQUEL Dashboard", 5)
        lvwNew.Items.Add("Application", "SEQUEL Application", 6)
        lvwNew.Items.Add("ScriptView", "SEQUEL Script View", 8)
        lvwNew.Items.Add("WarehouseWizard", "Warehouse Builder Definition", 9)
        lvwNew.Items.Add("ScriptSet", "Warehouse Builder Set", 10)
    End Sub

    Public Sub ChangeFont()
        Dim f As New FontDialog()
        f.Font = lvwObjects.Font
        f.ShowColor = False
        f.ShowApply = False
        f.FontMustExist = True
        f.ShowEffects = False
        ' Sizes are limited to 8 through 24 points, and effects and colour are hidden, because
        ' only the face and size are applied across the form.
        f.MinSize = 8
        f.MaxSize = 24
        f.ShowDialog(ActiveConnections.COMFormWindow)
        If ActiveConnections.COMFormHwnd <> 0 Then
            ' After the modal dialog closes, WM_NCACTIVATE with a true value is sent to the host
            ' window so its title bar is drawn as active again.
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If
        Dim fontChoice As Font = f.Font
        Dim oldFont As Font = lvwObjects.Font
        ' If the dialog is cancelled, f.Font still holds the font assigned above, so Equals is
        ' true and nothing is applied or saved.
        If fontChoice.Equals(oldFont) = False Then
            ChangeFormFont(fontChoice)
            SaveFont("ExplorerFont", Me.lvwObjects)
        End If
    End Sub

    Private Sub ChangeFormFont(newFont As Font)
        ' The same font object is set on every list, label, combo, menu, strip and context menu so
        ' the whole window stays the same size.
        lvwObjects.Font = newFont
        tvwAS400.Font = newFont
        lvwRecent.Font = newFont
        lvwNew.Font = newFont
        lblFile.Font = newFont
        lblLib.Font = newFont
        lblType.Font = newFont
        cboLibrary.Font = newFont
        txtView.Font = newFont
        cboType.Font = newFont
        _Label1_4.Font = newFont
        cboRecentHost.Font = newFont
        MenuStrip1.Font = newFont
        Font = newFont
        tabExplorer.Font = newFont
        lvwRecentRepo.Font = newFont
        ToolStripExplorer.Font = newFont
        cmsObjectPopup.Font = newFont
        cmsNoObjectPopup.Font = newFont
        cmsLibraryFilter.Font = newFont
        cmsLibraryPopup.Font = newFont
        cmsObjDescPopup.Font = newFont
        cmsNonGalrinorFilePopup.Font = newFont
        cmdSwsLogin.Font = newFont
        MenuStrip1.Font = newFont
        StatusStrip1.Font = newFont
        lblRepoType.Font = newFont
        lblRepositoryRepo.Font = newFont
        cboRecentRepository.Font = newFont
    End Sub

    Public Sub GetExtendedObjectInfoLevel()
        'sets the ExtendedObjectInfoLevel variable based on the listview fields displayed
        'no sql fields = 0 = view info
        'column = 1 = sql object info
        'column = 3 = sql data info
        'ddu = 4 = SEQUEL v4+ tables
        Dim lvwColumn As ColumnHeader
        Dim sort As Short = 0
        ' ExtendedObjectInfo is cleared here, while the level is built from the visible columns.
        ExtendedObjectInfo = False
        For Each lvwColumn In lvwObjects.Columns
            ' Only columns with a width above zero count as displayed.
            If lvwColumn.Width > 0 Then
                ' The letter after the first 11 characters of the column name picks the level, and
                ' the highest level wins. For example, visible columns ending in "c" and "k" give
                ' 1 and then 4, so the result is 4.
                Select Case lvwColumn.Name.Substring(11)
                    Case "a", "e", "f"
                        'view info columns
                    Case "c", "d"
                        If sort < 1 Then sort = 1
                    Case "i", "g", "h", "j"
                        If sort < 3 Then sort = 3
                    Case "m", "k", "l"
                        If sort < 4 Then sort = 4
                End Select
            End If
        Next lvwColumn
        ExtendedObjectInfoLevel = sort
    End Sub

    Public Sub CheckExtendedObjectInfo(Optional ByRef skipLevelCheck As Boolean = False, Optional ByRef GetAll As Boolean = False)
        'checks what columns are displayed that would require extended object info
        'if none then exits function
        'requires that the object info item and the node.tag for the library are set
        'set skipLevelCheck if the extendedObjectInfoLevel has been already determined
        'sets GetAll to include some info that not displayed but needed for functions (e.g. warehouse name in table info for ETL)
        'calls getExtendedObjectInfo sub if required
        'resets cursor
        If skipLevelCheck = False Then
            Call GetExtendedObjectInfoLevel()
        End If
        Dim li As ListViewItem
        ' A level of 0 means only view-info columns are shown, so no extended lookup is made and
        ' the cursor is left as it is.
        If ExtendedObjectInfoLevel > 0 Then
            For Each li In lvwObjects.Items
                ' Each row is looked up under the library named by LibraryNode, so that node must
                ' be set before this is called.
                getExtendedObjectInfo(li, LibraryNode.Text, li.Text, GetAll, True, False)
            Next
            CursorReset(True)
        End If
    End Sub

    Public Function ConnectTo400(ByRef sysName As String) As SEQUELconnection
        ' Errors in the connect path are ignored so the busy cursor and NoCloseFlag are always
        ' restored. ActiveConnection is set even when the inner call returns Nothing.
        On Error Resume Next
        NoCloseFlag = True
        Cursor = Cursors.WaitCursor
        Refresh()
        ConnectTo400 = ConnectTo400inner(sysName)
        ActiveConnection = ConnectTo400
        CursorReset(True)
        NoCloseFlag = False
    End Function

    Private Function ConnectTo400inner(ByRef sysName As String) As SEQUELconnection
        ConnectTo400inner = Nothing
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        UpdateStatus(String.Format("Connecting to {0}", sysName))
        ' Switching to a different system clears LastLibraryName so a library from the previous
        ' system is not reused.
        If Not ActiveConnection Is Nothing Then
            If ActiveConnection.SystemName <> sysName Then
                LastLibraryName = vbNullString
            End If
        End If
        ' An existing connection whose system name matches, ignoring case, is returned at once,
        ' without adding a new one or updating the tree icon.
        For Each c As SEQUELconnection In ActiveConnections
            If Not c Is Nothing Then
                If StrComp(c.SystemName, sysName, CompareMethod.Text) = 0 Then
                    ConnectTo400inner = c
                    Exit Function
                End If
            End If
        Next
        Dim aSysNode As TreeNode
        Dim conn = ActiveConnections.Add(sysName, "", "", "*SEQUEL")
        'Need to check if add completed
        'Test Case: Exit AS400 from Connect thread. ActiveConnections.add aborted w/ Exit Code 1
        If conn Is Nothing OrElse Not conn.SystemName.Equals(sysName, StringComparison.CurrentCultureIgnoreCase) Then
            UpdateStatus(String.Format("Failed to connect to {0}", sysName))
            Exit Function
        Else
            ConnectTo400inner = conn
            DebugPrint(String.Format("frmExplorer_ConnectTo400 - connected to {0}", sysName))
            UpdateStatus(String.Format("Connected to {0}", sysName))

            For Each aSysNode In tvwAS400.Nodes
                With aSysNode
                    ' The tree node is matched case-sensitively here, unlike the case-insensitive
                    ' lookup above. Only the first matching system node gets the enabled icon.
                    If StrComp(.Text, sysName, CompareMethod.Binary) = 0 Then
                        aSysNode.ImageIndex = imgIcons.icoas400enabled
                        aSysNode.SelectedImageIndex = aSysNode.ImageIndex
                        Exit For
                    End If
                End With
            Next
            SetAllowed()
        End If
    End Function

    Public Sub CopySelectedObjects()
        'copies any seqObjects selected in the lvwObjects into the cutCopyFromList array
        Dim lvwObject As ListViewItem
        Dim ItemCB As Short
        Dim msg As String = ""
        ' The array is reset to a single slot before the connection check, so an earlier cut or
        ' copy list is dropped even when there is no connection.
        ReDim cutCopyFromList(0)
        If ActiveConnection Is Nothing Then Exit Sub
        'get old system & lib
        cutCopyFromList(0).objLib = LibraryNode.Text
        cutCopySystem = SystemNode.Text
        For Each lvwObject In lvwObjects.Items
            ' Every row is un-ghosted first, which clears the marks left by an earlier cut, since
            ' a copy leaves the source objects in place.
            ghostListItem(lvwObject, False)
            If lvwObject.Selected = True Then
                'check authority and name availibility in new library
                If ActiveConnection.RunAS400Command(String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) AUT(*OBJMGT)", cutCopyFromList(0).objLib, lvwObject.Text), False) = 0 Then
                    ItemCB = ItemCB + 1
                    ReDim Preserve cutCopyFromList(ItemCB)
                    cutCopyFromList(ItemCB).objName = lvwObject.Text
                    cutCopyFromList(ItemCB).objType = lvwObject.SubItems(1).Text
                    cutCopyFromList(ItemCB).objText = lvwObject.SubItems(2).Text
                Else
                    ' Objects that fail the check are collected into a comma-separated list. For
                    ' example, with A and C failing, the message shows "(A, C)".
                    If Len(msg) > 0 Then
                        msg = msg & ", "
                    End If
                    msg = msg & lvwObject.Text
                End If
            End If
        Next lvwObject
        If Len(msg) > 0 Then
            safeMsgBox("You do not have authority to copy the following item(s) " & vbNewLine & "(" & msg & ")", MsgBoxStyle.Information, "Copy SEQUEL object", Nothing, Nothing, Enum_msgType.WarningMsg)
        End If
        ' False marks the list as a copy for the paste step.
        CutFlag = False
        Exit Sub
    End Sub

    Public Sub CreateShortcutToSelectedView()
        'called from Tools Menu; creates short cut to selected view in lvwObjects
        Dim li As ListViewItem
        ' Tab 0 takes the current explorer system and library. Tab 1 takes the recent-host box and
        ' the library in column 4 of the recent list. Other tabs do nothing.
        If tabExplorer.SelectedIndex = 0 Then
            If lvwObjects.SelectedItems.Count > 0 Then
                li = lvwObjects.SelectedItems(0)
                CreateShortcutToSelectedViewItem(existingSystems(selExistingSystem), LibraryNode.Text, li.SubItems(0).Text, li.SubItems(1).Text)
            Else
                MessageBox.Show("You must first select an object to create a shortcut.", "ViewPoint")
            End If
        ElseIf tabExplorer.SelectedIndex = 1 Then
            If lvwRecent.SelectedItems.Count > 0 Then
                li = lvwRecent.SelectedItems(0)
                CreateShortcutToSelectedViewItem(cboRecentHost.Text, li.SubItems(4).Text, li.SubItems(0).Text, li.SubItems(1).Text)
            Else
                MessageBox.Show("You must first select an object to create a shortcut.", "ViewPoint")
            End If
        End If
    End Sub

    Public Sub CreateShortcutToSelectedViewItem(ByVal objSys As String, ByVal objLib As String, ByVal objName As String, ByVal objType As String)
        'created shortcut to viewItem passed in
        If objType = "SQLDASH" Then 'SQL
            frmShortCut.CreateShortCutGALRINOR(objSys, objLib, objName, objType)
        Else
            If Len(objName) > 0 Then
                ' The same WM_NCACTIVATE step as in ChangeFont runs after this modal dialog to
                ' restore the host window's active title bar.
                frmShortCut.ShowDialog(ActiveConnections.COMFormWindow)
                If ActiveConnections.COMFormHwnd <> 0 Then
                    SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
                End If
            Else
                safeMsgBox("You must select a SEQUEL object first before trying to create a shortcut.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            End If
        End If
    End Sub

    Public Sub CutSelectedObjects()
        'cuts any seqObjects selected in the lvwObjects into the cutCopyFromList array
        Dim lvwObject As ListViewItem
        Dim ItemCt As Short
        Dim msg As String = ""
        ReDim cutCopyFromList(0)
        If ActiveConnection Is Nothing Then Exit Sub
        'if current library isn't the default (view) library then can't cut object
        If Not ActiveConnection.DftChgDft And LibraryNode.Text <> ActiveConnection.DftViewCrtLib Then
            safeMsgBox("You do not have authority to remove SEQUEL objects from this library.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If
        'get old system & lib
        cutCopyFromList(0).objLib = LibraryNode.Text
        cutCopySystem = SystemNode.Text
        For Each lvwObject In lvwObjects.Items
            If lvwObject.Selected = True Then
                'check authority/availibility of objects here First!
                If ActiveConnection.RunAS400Command(String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) AUT(*OBJEXIST *OBJMGT)", cutCopyFromList(0).objLib, lvwObject.Text), False) = 0 Then
                    ' Objects that pass are ghosted and checked so the list shows what will move.
                    ' Failed and unselected rows are cleared of both marks, so only the current
                    ' cut list is marked.
                    ghostListItem(lvwObject, True)
                    lvwObject.Checked = True
                    ItemCt = ItemCt + 1
                    ReDim Preserve cutCopyFromList(ItemCt)
                    cutCopyFromList(ItemCt).objName = lvwObject.Text
                    cutCopyFromList(ItemCt).objType = lvwObject.SubItems(1).Text
                    cutCopyFromList(ItemCt).objText = lvwObject.SubItems(2).Text
                Else
                    If Len(msg) > 0 Then
                        msg = msg & ", "
                    End If
                    msg = msg & lvwObject.Text
                    ghostListItem(lvwObject, False)
                    lvwObject.Checked = False
                End If
            Else
                ghostListItem(lvwObject, False)
                lvwObject.Checked = False
            End If
        Next lvwObject
        If Len(msg) > 0 Then
            safeMsgBox("You do not have authority to cut the following item(s) " & vbNewLine & "(" & msg & ")", MsgBoxStyle.Information, "Cut SEQUEL object", Nothing, Nothing, Enum_msgType.ErrorMsg)
        End If
        ' CutFlag is set only when at least one object passed the check.
        If ItemCt > 0 Then CutFlag = True
    End Sub
End Class
