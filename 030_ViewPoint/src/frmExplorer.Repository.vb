' Drives the repository tab of the explorer form: a tree of repositories and folders, a list of
' the selected folder's files, and a list of recent items with its own column handling.
' LoadRepositories seeds the tree with one root node per repository. Selecting a node, in
' tvwRepo_AfterSelect or RefreshListRepo, resolves CurrentRepository through GetRepoForNode and
' calls LoadRepoFilesIntoUI only when that repository reports ConnectedTo400. The folder
' context-menu handlers act on tvwRepo.SelectedNode, which right-clicking sets. Copy and Paste
' share repoFolderCopyFlag and the repoSelection_ fields, so Paste depends on an earlier Copy
' having filled them.
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic

Imports SEQUEL.Data
Imports SEQUEL.DataAccess
Imports System.IO
Imports System.Threading

Imports SEQUEL.Dashboard

Imports SEQUEL.TemplateWizard
Imports SEQUEL.WizardFramework

Partial Friend Class frmExplorer
	Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Fills lvwObjectsRepo with the file entries of the folder at path. It refetches only when
    ''' CurrentRepository.CurrentFolder differs from path; otherwise it reuses the
    ''' CurrentFolderContents already loaded. Any exception is logged and shown in a message box, so
    ''' the list can be left partly filled.
    ''' </summary>
    Private Sub LoadRepoFilesIntoUI(ByRef selnode As TreeNode, ByVal path As String)
        Dim li As System.Windows.Forms.ListViewItem
        Dim key As String
        Dim id As Integer


        Try


            ' With no connection the list is emptied and nothing is fetched or shown.
            If CurrentRepository.ConnectedTo400 = False Then
                lvwObjectsRepo.Items.Clear()
                Exit Sub
            End If

            ' RefreshListRepo clears CurrentFolder before calling here, which forces this branch
            ' and a fresh LoadRepoChildren even when the path has not changed.
            If CurrentRepository.CurrentFolder <> path Then
                lvwObjectsRepo.Items.Clear()

                LoadRepoChildren(path)

                ' This test runs only after LoadRepoChildren. A value of "ERROR" collapses the
                ' node and removes its children, so no stale subfolders stay visible under it.
                If path = "ERROR" Then
                    selnode.Collapse()
                    selnode.Nodes.Clear()
                    Exit Sub
                ElseIf path.Length = 0 Then
                    ' An empty path makes selnode the tree's selection, which lets the IsSelected
                    ' test below pass and the list fill.
                    tvwRepo.SelectedNode = selnode
                End If
            End If

            ' The list is filled only for the node that is actually selected. For any other node
            ' it stays empty after a folder change, or unchanged otherwise.
            If selnode.IsSelected = True Then
                lvwObjectsRepo.Items.Clear()

                For Each fc As FolderContentStruct In CurrentRepository.CurrentFolderContents
                    ' Only leaf entries are listed. The test uses Contains, not EndsWith, so a
                    ' name such as "a.job.txt" is skipped as well.
                    If fc.leaf = True Then
                        If fc.text.ToLower.Contains(".job") Or fc.text.ToLower.Contains(".skybot") Then
                            'Ignore Job and skybot records
                        Else
                            li = lvwObjectsRepo.Items.Add(fc.text)
                            key = ""

                            id = SEQUEL.Common.Images.SystemImageListManager.GetIconIndex(fc.text, key)
                            li.ImageIndex = id

                            ' InStrRev is 1-based, so Substring(id - 1) keeps the dot. For
                            ' example, "sales.vptview" gives id 6 and ".vptview". A name without a
                            ' dot passes an empty string.
                            id = InStrRev(fc.text, ".")
                            If id > 0 Then
                                li.SubItems.Add(modDesignCommon.ActiveConnections.getObjectTypeFromExtension(fc.text.Substring(id - 1)))
                            Else
                                li.SubItems.Add(modDesignCommon.ActiveConnections.getObjectTypeFromExtension(""))
                            End If
                            Dim created As Double = fc.created
                            'DateCreated is converted to be displayed in ET/EST by substracting 6 hours
                            Dim dateString As String
                            ' created is read as milliseconds after 1970-01-01 UTC, shifted by a
                            ' fixed -6 hours and cut to a date. A value of 0 therefore shows as
                            ' 1969-12-31.
                            Dim mydateTime As System.DateTime = New System.DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc)
                            mydateTime = mydateTime.AddMilliseconds(created)
                            dateString = mydateTime.AddHours(-6).ToString("yyyy-MM-dd")
                            li.SubItems.Add(dateString)

                            ' Uses the same epoch, the same fixed offset and the same date-only
                            ' format as the created column.
                            Dim lastAccessed As Double = fc.lastAccessed
                            Dim dateLastAccessed As String
                            Dim lastAccessedDateTime As System.DateTime = New System.DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc)
                            lastAccessedDateTime = lastAccessedDateTime.AddMilliseconds(lastAccessed)
                            dateLastAccessed = lastAccessedDateTime.AddHours(-6).ToString("yyyy-MM-dd")
                            li.SubItems.Add(dateLastAccessed)

                        End If
                    End If
                Next fc

            End If

            Exit Sub
        Catch ex As System.Exception

            modViewPoint.DebugPrint("Error in LoadRepoFilesIntoUI: " & ex.Message)
            MsgBox("The folder contents could not be fully loaded." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Adds one root node per repository, keyed by its position in the list as text, with Tag
    ''' holding rep.path. It also lists the same names, in the same order, in cboRecentRepository.
    ''' Only the combo is cleared first; the tree's existing nodes are left as they are.
    ''' </summary>
    Public Sub LoadRepositories()
        Dim i As Integer = 0
        cboRecentRepository.Items.Clear()


        For Each rep As cSwsRepository In modDesignCommon.ActiveConnections.SwsServer.Repositories
            Dim tn As System.Windows.Forms.TreeNode

            tn = tvwRepo.Nodes.Add(i.ToString, rep.name, 0)
            tn.Tag = rep.path


            Dim tn2 As TreeNode
            ' A placeholder child gives the root an expand sign before any folder contents are
            ' loaded. Its Name is the host followed by "Connect".
            tn2 = tn.Nodes.Add("Connecting to " + rep.host)
            tn2.Name = rep.host + "Connect"
            tn2.ImageIndex = 6
            tn2.SelectedImageIndex = tn2.ImageIndex

            cboRecentRepository.Items.Add(rep.name)

            i = i + 1
        Next rep




        ' Selecting index 0 from code does not load the recent list, because
        ' cboRepositoryRecent_SelectedIndexChanged acts only when the combo is the active control.
        If cboRecentRepository.Items.Count > 0 Then cboRecentRepository.SelectedIndex = 0
    End Sub



    ''' <summary>
    ''' Opens the double-clicked repository entry through ProcessExplorerObjectItem with the
    ''' "DisplaySEQUELobject" action.
    ''' </summary>
    Private Sub lvwObjectsRepo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwObjectsRepo.DoubleClick
        Dim action As String = "DisplaySEQUELobject"

        ProcessExplorerObjectItem(action, False, False, False)
    End Sub

    ''' <summary>
    ''' The type comes from the first selected item's full text. UpdateFileMenu gets an empty string
    ''' when nothing is selected. A "WINDOWSFILE" type, or no selection, disables the toolbar
    ''' options; any other type enables them.
    ''' </summary>
    Private Sub lvwObjectsRepo_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwObjectsRepo.ItemSelectionChanged
        Dim objType As String = ""
        If lvwObjectsRepo.SelectedItems.Count > 0 Then
            objType = getObjectTypeFromExtension(lvwObjectsRepo.SelectedItems(0).Text)
        End If
        UpdateFileMenu(objType)
        If lvwObjectsRepo.SelectedItems.Count > 0 Then
            If objType = "WINDOWSFILE" Then
                DisableToolbarOptions()
            Else
                EnableToolbarOptions()
            End If
        Else
            DisableToolbarOptions()
        End If
    End Sub

    Private Sub lvwObjectsRepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwObjectsRepo.KeyDown

    End Sub

    ''' <summary>
    ''' The context menu is reset on every press, so only a right-click leaves one attached. On an
    ''' item, "WINDOWSFILE" gets cmsNonGalrinorFilePopup, any other non-empty type gets
    ''' cmsObjectPopup, and an empty type gets no menu. A blank area gets cmsNoObjectPopup.
    ''' </summary>
    Private Sub lvwObjectsRepo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwObjectsRepo.MouseDown
        Dim ObjType As String = ""
        Try

            lvwObjectsRepo.ContextMenuStrip = Nothing


            If e.Button <> Windows.Forms.MouseButtons.Right Then
                Exit Sub
            Else
                Dim i As System.Windows.Forms.ListViewItem
                i = lvwObjectsRepo.HitTest(e.Location).Item
                If Not (i Is Nothing) Then
                    ObjType = getObjectTypeFromExtension(i.Text)

                    If ObjType = "WINDOWSFILE" Then
                        lvwObjectsRepo.ContextMenuStrip = cmsNonGalrinorFilePopup
                    ElseIf ObjType.Length > 0 Then
                        lvwObjectsRepo.ContextMenuStrip = cmsObjectPopup
                    End If

                Else
                    lvwObjectsRepo.ContextMenuStrip = cmsNoObjectPopup
                End If
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_MouseDown error: {0}", ex.Message))
        End Try
    End Sub

    Private Sub lvwObjectsRepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwObjectsRepo.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Makes the repository owning the new node current. Only when it is connected does this set
    ''' the current system, load the node's folder into the list, and show the node's full path in
    ''' lblRepoSelection.
    ''' </summary>
    Private Sub tvwRepo_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwRepo.AfterSelect


        Dim siz As System.Drawing.SizeF

        CurrentRepository = GetRepoForNode(e.Node)

        If CurrentRepository IsNot Nothing Then

            If CurrentRepository.ConnectedTo400 = True Then
                setCurrentSystem(CurrentRepository.host, False)

                LoadRepoFilesIntoUI(e.Node, CStr(e.Node.Tag))

                lblRepoSelection.Text = tvwRepo.SelectedNode.FullPath

                siz = TextRenderer.MeasureText(lblRepoSelection.Text, lblRepoSelection.Font)
                ' The label is kept left of lblRepoType. With lblRepoType at X = 400 and a text
                ' width of 350, 432 > 400 gives a width of 316, and the caret moves to the end so
                ' the tail of the path stays visible. frmExplorer_ResizeEnd repeats this rule.
                If (siz.Width + 82) > lblRepoType.Location.X Then
                    lblRepoSelection.Size = New Size(lblRepoType.Location.X - 84, CInt(siz.Height))
                    lblRepoSelection.SelectionStart = lblRepoSelection.Text.Length
                Else
                    lblRepoSelection.Size = New Size(CInt(siz.Width), CInt(siz.Height))
                End If
                ' The Tag stores the path relative to the repository with forward slashes, so
                ' "Sales\Reports\Monthly" becomes "Reports/Monthly". Replace removes every
                ' occurrence of the repository prefix, not only the first.
                lblRepoSelection.Tag = tvwRepo.SelectedNode.FullPath.Replace(CurrentRepository.name + "\", "").Replace("\", "/")

            End If

        End If
    End Sub


    Private Sub cmdSwsLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwsLogin.Click
        InitializeRepository()
    End Sub


    ''' <summary>
    ''' Reloads whichever view the current tab shows. Tab 0 reloads the selected folder and tab 1
    ''' reloads the recent list; other tabs, or a disconnected repository, change nothing.
    ''' </summary>
    Private Sub RefreshListRepo()
        CurrentRepository = GetRepoForNode(tvwRepo.SelectedNode)

        If CurrentRepository IsNot Nothing Then
            If CurrentRepository.ConnectedTo400 = True Then
                setCurrentSystem(CurrentRepository.host, False)

                ' Emptying CurrentFolder defeats the same-folder shortcut in LoadRepoFilesIntoUI,
                ' so the contents are fetched again.
                CurrentRepository.CurrentFolder = String.Empty

                Select Case tabExplorer.SelectedIndex
                    Case 0
                        LoadRepoFilesIntoUI(tvwRepo.SelectedNode, tvwRepo.SelectedNode.Tag.ToString)
                    Case 1 'recent
                        LoadRecent()

                End Select

            End If
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' In host mode this reconnects when there is no connection, or when its system name differs,
    ''' ignoring case, from existingSystems(selExistingSystem). In other modes it only reports the
    ''' connection that already exists. Returns True when a connection is present afterwards.
    ''' </summary>
    Private Function CheckActiveConnection() As Boolean
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
            'we can't have more than one 400 connection at the moment.
            If ActiveConnection Is Nothing OrElse UCase(ActiveConnection.SystemName) <> UCase(existingSystems(selExistingSystem)) Then
                ActiveConnection = ConnectTo400(existingSystems(selExistingSystem))
            End If
        End If

        If ActiveConnection Is Nothing Then Return False Else Return True
    End Function


    Private Sub lvwObjectsRepo_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwObjectsRepo.ColumnClick
        Dim col As Integer = e.Column

        Try
            ' Each header click installs a new listRepoViewSorter for the clicked column and
            ' refreshes the header icons.
            lvwObjectsRepo.ListViewItemSorter = New listRepoViewSorter(lvwObjectsRepo, col, 0)
            showHeaderIcon(lvwObjectsRepo, ImageList1)
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjectsRepo_ColumnClick error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Maps the filter combo's position to a type filter kept in its Tag. Index 5 holds two types
    ''' separated by a comma, and any index above 13 leaves the Tag unchanged.
    ''' </summary>
    Private Sub cboRepoType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRepoType.SelectedIndexChanged
        Select Case cboRepoType.SelectedIndex
            Case 0
                cboRepoType.Tag = "*ALL"
            Case 1
                cboRepoType.Tag = "ViewPoint*All"
            Case 2
                'galrinor View
                cboRepoType.Tag = "vptview"
            Case 3
                'galrinor Report Header
                cboRepoType.Tag = "vptreporth"
            Case 4
                'galrinor Report
                cboRepoType.Tag = "vptreport"
            Case 5
                'galrinor Script
                cboRepoType.Tag = "vptscriptv, vptscript"
            Case 6
                'galrinor Table Contents
                cboRepoType.Tag = "vpttablec"
            Case 7
                'galrinor Table Header
                cboRepoType.Tag = "vpttableh"
            Case 8
                'GALRINOR Application
                cboRepoType.Tag = "vptapp"
            Case 9
                cboRepoType.Tag = "vptdash"
            Case 10
                'XLS
                cboRepoType.Tag = "xls"
            Case 11
                'PDF
                cboRepoType.Tag = "pdf"
            Case 12
                'Text
                cboRepoType.Tag = "txt"
            Case 13
                'HTML
                cboRepoType.Tag = "html"
        End Select
        'Don't do this if called programatically 
        If Not Me.ActiveControl Is Nothing Then
            ' StrComp in Text mode compares the names without regard to case. The list is
            ' refreshed only when the user changed the combo; setting it from code while another
            ' control has focus only updates the Tag.
            If StrComp(Me.ActiveControl.Name, "cboRepoType", CompareMethod.Text) = 0 Then
                RefreshList("")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The recent list uses listViewSorter, whereas the repository list uses listRepoViewSorter.
    ''' </summary>
    Private Sub lvwRecentRepo_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles lvwRecentRepo.ColumnClick
        lvwRecentRepo.ListViewItemSorter = New listViewSorter(lvwRecentRepo, eventArgs.Column, 0)
        showHeaderIcon(lvwRecentRepo, ImageList1)
    End Sub

    Private Sub lvwRecentrepo_ColumnReordered(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lvwRecentRepo.ColumnReordered


        ' checkHiddenColumns runs on a new thread, and this handler returns without waiting for
        ' it.
        Dim thdCheckColumns As Thread = New Thread(AddressOf checkHiddenColumns)
        thdCheckColumns.Start()

    End Sub

    ''' <summary>
    ''' Re-entry guard for the width handler below. Setting a column's Width inside that handler
    ''' raises ColumnWidthChanged again, and this flag makes the nested call return at once.
    ''' </summary>
    Private bs As Boolean
    ''' <summary>
    ''' Keeps hidden columns, whose ListViewColumnTag has Visible False, at width 0 and visible ones
    ''' at 4 pixels or wider, then restretches the columns. Columns without such a tag are left
    ''' alone.
    ''' </summary>
    Private Sub lvwRecenrepot_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvwRecentRepo.ColumnWidthChanged
        Dim tag As ListViewColumnTag
        If bs Then Exit Sub

        bs = True
        tag = Nothing
        tag = TryCast(lvwRecentRepo.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
        If Not tag Is Nothing Then
            If tag.Visible = False Then
                lvwRecentRepo.Columns(e.ColumnIndex).Width = 0
            ElseIf lvwRecentRepo.Columns(e.ColumnIndex).Width < 4 Then
                lvwRecentRepo.Columns(e.ColumnIndex).Width = 4

            End If
            ColumnResizeRecentRepo()
        End If
        bs = False
    End Sub

    ''' <summary>
    ''' Cancels a user's drag on a hidden column, so it cannot be widened out of its width of 0.
    ''' </summary>
    Private Sub lvwRecentrepo_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvwRecentRepo.ColumnWidthChanging
        Dim tag As ListViewColumnTag
        tag = Nothing
        tag = TryCast(lvwRecentRepo.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
        If Not tag Is Nothing Then
            If tag.Visible = False Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The recent list opens items through ProcessExplorerObject, not through the
    ''' ProcessExplorerObjectItem used by the repository list.
    ''' </summary>
    Private Sub lvwRecentrepo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwRecentRepo.DoubleClick
        Dim action As String = "DisplaySEQUELobject"

        ProcessExplorerObject(action, False, False, False)
    End Sub

    ''' <summary>
    ''' Unlike the repository list, this does no type check: any selection enables the toolbar
    ''' options.
    ''' </summary>
    Private Sub lvwRecentrepo_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwRecentRepo.ItemSelectionChanged
        If lvwRecentRepo.SelectedItems.Count > 0 Then
            EnableToolbarOptions()
        Else
            DisableToolbarOptions()
        End If

    End Sub

    Private Sub lvwRecentrepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwRecentRepo.KeyDown
        Try
            ' Delete removes the selected objects. F2 is matched but does nothing. Errors are only
            ' logged.
            Select Case e.KeyCode
                Case Keys.Delete
                    DeleteSelectedObjects()
                Case Keys.F2

            End Select
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer: error in lvwObjectsrepo_KeyDown: {0}", ex.Message))
        End Try
    End Sub

    Private Sub lvwRecentrepo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwRecentRepo.MouseClick

        ' A right-click on an item resets the file menu with an empty type and shows
        ' cmsObjectPopup at the click point. A click on empty space shows no menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If lvwRecentRepo.HitTest(e.Location).Item Is Nothing Then
                'List is empty or user right clicks on empty area
            Else
                'User right clicked on an item
                UpdateFileMenu("")
                cmsObjectPopup.Show(lvwRecentRepo, e.Location)
            End If
        End If

    End Sub

    Private Sub lvwRecentrepo_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lvwRecentRepo.MouseDown

    End Sub

    Private Sub lvwRecentrepo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lvwRecentRepo.MouseMove

        ' Gives the list keyboard focus on hover, for example so that Delete reaches its KeyDown
        ' handler. This happens only while this form is the active window and no object name is
        ' being edited.
        If GetActiveWindow() = MyHandle Then
            If EditingObjectName = False Then
                lvwRecentRepo.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stretches the right-most visible recent column among display positions 4 down to 1. Position
    ''' 0 is never considered.
    ''' </summary>
    Private Sub ColumnResizeRecentRepo()
        Dim inResize As Boolean
        Dim i As Short
        Dim col As ColumnHeader


        If inResize Then Exit Sub

        inResize = True

        ' For each display position this finds the column shown there. A width of 0 or less marks
        ' it hidden, and Exit For leaves only the inner loop, so the next lower position is tried.
        ' If position 4 is hidden and position 3 is visible, the column at 3 is stretched.
        For i = 4 To 1 Step -1

            For Each col In lvwRecentRepo.Columns
                If col.DisplayIndex = i Then
                    'Find first non hidden column counting down
                    If col.Width <= 0 Then
                        Exit For

                    Else
                        StretchLastListViewColumn(lvwRecentRepo, CShort(col.Index))
                        ' Setting i to 0 ends the outer loop: Next i steps it to -1, which is
                        ' below the lower bound of 1.
                        i = 0
                        Exit For
                    End If
                End If
            Next col
        Next i

        inResize = False
    End Sub


    ''' <summary>
    ''' Applies the same label sizing rule as tvwRepo_AfterSelect after the form is resized. When
    ''' the text fits, the caret goes back near the start.
    ''' </summary>
    Private Sub frmExplorer_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim siz As System.Drawing.SizeF

        siz = TextRenderer.MeasureText(lblRepoSelection.Text, lblRepoSelection.Font)
        If (siz.Width + 82) > lblRepoType.Location.X Then
            lblRepoSelection.Size = New Size(lblRepoType.Location.X - 84, CInt(siz.Height))
            lblRepoSelection.SelectionStart = lblRepoSelection.Text.Length
        Else
            lblRepoSelection.Size = New Size(CInt(siz.Width), CInt(siz.Height))
            lblRepoSelection.SelectionStart = 1

        End If

    End Sub

    Private Sub cboRepositoryRecent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRecentRepository.SelectedIndexChanged
        ' Only a user change of the combo reloads the recent list, so setting SelectedIndex from
        ' LoadRepositories does not.
        If Me.ActiveControl Is cboRecentRepository Then LoadRecent()
    End Sub

    ''' <summary>
    ''' Builds the folder menu on a right-click over a node and records that node in _repoFldSelNode
    ''' for expendChildFolder. Root nodes get items 1, 2 and 4 disabled, and item 3 is enabled only
    ''' after a Copy. The items are addressed by position, so reordering cmsRepoFolderMenu changes
    ''' which commands these lines toggle.
    ''' </summary>
    Private Sub tvwRepo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwRepo.MouseDown
        Try
            'Add Buttons option menu
            tvwRepo.ContextMenuStrip = Nothing
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If tvwRepo.HitTest(e.Location).Node Is Nothing Then Exit Sub
                _repoFldSelNode = New System.Windows.Forms.TreeNode
                _repoFldSelNode = tvwRepo.HitTest(e.Location).Node
                If tvwRepo.HitTest(e.Location).Node.Parent Is Nothing Then
                    cmsRepoFolderMenu.Items(1).Enabled = False
                    cmsRepoFolderMenu.Items(2).Enabled = False
                    cmsRepoFolderMenu.Items(4).Enabled = False
                Else
                    cmsRepoFolderMenu.Items(1).Enabled = True
                    cmsRepoFolderMenu.Items(2).Enabled = True
                    cmsRepoFolderMenu.Items(4).Enabled = True
                End If
                If repoFolderCopyFlag = True Then
                    cmsRepoFolderMenu.Items(3).Enabled = True
                Else
                    cmsRepoFolderMenu.Items(3).Enabled = False
                End If

                tvwRepo.ContextMenuStrip = cmsRepoFolderMenu
            End If

        Catch ex As Exception
            MsgBox("ERROR")
            DebugPrint("frmExplorer tvwRepo.MouseDown error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The selected node's Name carries its folder path. A root node uses an empty path, and the
    ''' repository's own path is stripped out of any other.
    ''' </summary>
    Private Sub cmsRepoCreateFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRepoCreateFolder.Click
        Dim folderPath As String = tvwRepo.SelectedNode.Name

        If tvwRepo.SelectedNode.Parent Is Nothing Then
            folderPath = String.Empty
        End If

        With ActiveConnection.SEQUELnewRepoFolder
            .FolderPath = folderPath.Replace(CurrentRepository.path, Nothing)
            .flags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_NewFolder
            .ShowForm(0, True)
            ' After the dialog succeeds, the parent is collapsed, or the root itself together with
            ' recording the new folder as the current one. The selected node is then re-expanded,
            ' and expendChildFolder reopens the right-clicked child.
            If .Cancelled = False Then
                If Not tvwRepo.SelectedNode.Parent Is Nothing Then
                    tvwRepo.SelectedNode.Parent.Collapse()
                Else
                    tvwRepo.SelectedNode.Collapse()
                    ActiveConnection.SwsRepository.CurrentFolder = ActiveConnection.SEQUELnewRepoFolder.newFolder
                End If
                tvwRepo.SelectedNode.Expand()
                expendChildFolder()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sends the folder's repository-relative path and its displayed name to the rename dialog. On
    ''' success the parent is collapsed and the selected node re-expanded.
    ''' </summary>
    Private Sub cmsRepoRenameFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRepoRenameFolder.Click
        Dim folderPath As String = tvwRepo.SelectedNode.Name

        With ActiveConnection.SEQUELnewRepoFolder
            .FolderPath = folderPath.Replace(CurrentRepository.path, Nothing)
            .flags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_RenameFolder
            .selectedFolder = tvwRepo.SelectedNode.Text
            .ShowForm(0, True)
            If .Cancelled = False Then
                tvwRepo.SelectedNode.Parent.Collapse()
                tvwRepo.SelectedNode.Expand()
            End If
        End With
    End Sub
    Private Sub cmsRepoDeleteFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRepoDeleteFolder.Click
        Dim folderPath As String = tvwRepo.SelectedNode.Name
        Dim folder As String
        Dim cnt As String
        Dim Folderparent As TreeNode

        folder = tvwRepo.SelectedNode.Text
        ' The parent is captured before the collapse so that the selection can be moved back to it
        ' once the folder is gone.
        Folderparent = tvwRepo.SelectedNode.Parent

        folderPath = folderPath.Replace(CurrentRepository.path, Nothing)
        cnt = "Are you sure you want to permanently delete folder: " + folder + vbCrLf + "and ALL its contents?"

        ' The folder is deleted only when safeMsgBox returns Yes. On a successful delete the tree
        ' and the list are refreshed.
        If safeMsgBox(cnt, MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then

            If CurrentRepository.deleteRepoFolder(folderPath, True, True) = True Then
                MsgBox(folder & " folder has been deleted!", MsgBoxStyle.Information)
                tvwRepo.SelectedNode.Parent.Collapse()
                tvwRepo.SelectedNode = Folderparent
                tvwRepo.SelectedNode.Expand()
                RefreshList("")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copy only records the source folder's relative path and repository name and raises the flag
    ''' that enables Paste in tvwRepo_MouseDown. Nothing is copied until Paste runs.
    ''' </summary>
    Private Sub cmsRepoCopyFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRepoCopyFolder.Click
        repoFolderCopyFlag = True
        repoSelection_sourceFolderPath = tvwRepo.SelectedNode.Name.Replace(CurrentRepository.path, Nothing)
        repoSelection_sourceRepoName = CurrentRepository.name
    End Sub
    ''' <summary>
    ''' Pastes the recorded source into the selected folder, or into the root of the current
    ''' repository for a root node. The source and the flag are cleared after the call whatever it
    ''' returns, so each Copy allows one Paste.
    ''' </summary>
    Private Sub cmsRepoPasteFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRepoPasteFolder.Click
        Dim folderPath As String = tvwRepo.SelectedNode.Name
        Dim folder As String = tvwRepo.SelectedNode.Text
        Dim destinationRepoName, destinationFolderPath As String

        If tvwRepo.SelectedNode.Parent Is Nothing Then
            folderPath = String.Empty
        End If

        destinationRepoName = CurrentRepository.name
        destinationFolderPath = folderPath.Replace(CurrentRepository.path, Nothing)

        CurrentRepository.copyRepoFolder(repoSelection_sourceRepoName, repoSelection_sourceFolderPath, destinationRepoName, destinationFolderPath)
        repoSelection_sourceFolderPath = String.Empty
        repoSelection_sourceRepoName = String.Empty
        repoFolderCopyFlag = False
        If Not tvwRepo.SelectedNode.Parent Is Nothing Then
            tvwRepo.SelectedNode.Parent.Collapse()
        End If
        tvwRepo.SelectedNode.Expand()
        expendChildFolder()

    End Sub
    ''' <summary>
    ''' Looks among the selected node's children for one whose text matches the right-clicked node
    ''' _repoFldSelNode, and expands it. It returns True whether or not a match is found, and False
    ''' only when the search raises an exception.
    ''' </summary>
    Private Function expendChildFolder() As Boolean
        Try
            For Each node As TreeNode In tvwRepo.SelectedNode.Nodes
                If node.Text = _repoFldSelNode.Text Then
                    node.Expand()
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Right-clicking a node selects it, which also raises tvwRepo_AfterSelect. The menu handlers
    ''' act on SelectedNode and so on the clicked node.
    ''' </summary>
    Private Sub tvwRepo_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwRepo.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tvwRepo.SelectedNode = e.Node
        End If
    End Sub

    Private Sub MyTemplateWizard_WizardCancelled(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTemplateWizard.WizardCancelled

    End Sub

    Private Sub MyTemplateWizard_WizardClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTemplateWizard.WizardClosing

    End Sub

    ''' <summary>
    ''' Saves one selected repository file to a local path the user picks. With more than one
    ''' selected, it shows a message and clears the selection.
    ''' </summary>
    Private Sub cmsDownloadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsDownloadFile.Click
        Dim repopath As String
        Dim folderPath As String
        Dim fileName As String
        Dim folderName As String
        Dim parentNode As System.Windows.Forms.TreeNode

        Dim saveDlg As SaveFileDialog
        Dim dot As Integer
        Dim scnt As String

        If lvwObjectsRepo.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If lvwObjectsRepo.SelectedItems.Count > 1 Then
            MessageBox.Show("You can ONLY download one file at a time." + vbCr + _
            "Please select just one and try again.", _
            "Viewpoint Repository Download File", MessageBoxButtons.OK, _
             MessageBoxIcon.Information, _
              MessageBoxDefaultButton.Button1)
            lvwObjectsRepo.SelectedItems.Clear()
            Exit Sub
        End If

        ' A root node's Name is not a folder path, so its Tag, the repository path, is used
        ' instead.
        repopath = tvwRepo.SelectedNode.Name
        If tvwRepo.SelectedNode.Parent Is Nothing Then
            repopath = CStr(tvwRepo.SelectedNode.Tag)
        End If
        fileName = lvwObjectsRepo.SelectedItems(0).Text
        folderName = tvwRepo.SelectedNode.Text
        parentNode = tvwRepo.SelectedNode.Parent

        saveDlg = New SaveFileDialog

        folderPath = repopath.Replace(CurrentRepository.path, Nothing)


        With saveDlg

            .OverwritePrompt = True

            .CheckPathExists = True

            .AddExtension = True

            .RestoreDirectory = True

            ' Here the 1-based InStrRev value is used directly, so the extension has no dot.
            ' "report.pdf" gives 7 and "pdf", and the filter becomes "*.pdf|*.pdf".
            dot = InStrRev(fileName, ".")

            If dot > 0 Then
                .Filter = "*." & fileName.Substring(dot) + "|*." & fileName.Substring(dot)
            End If

            .FileName = fileName

            If .ShowDialog(ActiveConnections.COMFormWindow) = Windows.Forms.DialogResult.OK Then
                Dim ret As String
                ' The remote path is the relative folder plus "/" plus the file name. A non-empty
                ' return counts as a successful save.
                ret = CurrentRepository.GetWindowsFile(folderPath & "/" & fileName, saveDlg.FileName)
                If ret <> "" Then

                    ' Substring(0, dot - 1) drops the last backslash and the file name, so
                    ' "C:\Temp\report.pdf" gives "C:\Temp". That folder is opened through
                    ' Process.Start when the user answers Yes.
                    dot = InStrRev(saveDlg.FileName, "\")
                    If dot > 0 Then
                        scnt = saveDlg.FileName.Substring(0, dot - 1)

                        If MessageBox.Show("File has been Saved!" + vbCr + _
                        "Would you like to open saved location?" + vbCr + scnt.ToString, _
                                "Viewpoint Saved File", MessageBoxButtons.YesNoCancel, _
    MessageBoxIcon.Information, _
     MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Process.Start(scnt)
                        End If
                    Else
                        MsgBox("File has been Saved!" + vbCr + saveDlg.FileName)
                    End If

                End If

            End If
        End With

    End Sub


End Class
