' Handles the explorer form's menu, toolbar and context-menu clicks by passing each one to shared
' form routines, such as creating views, showing or hiding list columns, moving or copying
' objects, sending logs and showing help. Requests to create a script set or start the builder
' wizard first check the active connection's version and the user's permissions. If those pass,
' they start an external builder executable with command-line switches. For script sets, the
' switches include a colon-separated list of library/object pairs taken from the list on the
' selected tab. The repository tree loads lazily: expanding a node looks up its repository from
' the root node's Name, loads that folder's children, and gives each subfolder a placeholder child
' so it can be expanded later. ActiveConnection, CurrentRepository and DraggingObjects are
' form-wide state that these handlers read and change.
Imports System.IO
Imports System.Runtime.InteropServices
Imports SEQUEL.Data
Imports SEQUEL.Common.Images
Imports System.Security.Permissions

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form


    Private Sub miNewApplication_Click(sender As Object, e As System.EventArgs) _
    Handles miNewApplication.Click, tsNewApplication.Click

        ' The current selection is recorded before creating the application, so the
        ' new-application routine sees the object chosen in the explorer.
        SetSelectedObject()
        NewSEQUELapp()

    End Sub

    Private Sub miUseTemplate_Click(sender As Object, e As System.EventArgs) Handles miUseTemplate.Click, tsUseTemplate.Click

        SetSelectedObject()
        ' The selected-object name is cleared after the template routine returns, so the next
        ' command does not reuse the name recorded for this one.
        newViewFromTemplate(Nothing)
        _SelObjName = ""

    End Sub

    Private Sub miUseMapTemplate_Click(sender As Object, e As System.EventArgs) Handles miUseMapTemplate.Click, tsUseMapTemplate.Click

        SetSelectedObject()
        ' The True argument asks the template routine for a map template rather than a standard
        ' view template; otherwise this matches the plain template handler.
        newViewFromTemplate(Nothing, True)
        _SelObjName = ""

    End Sub

    Private Sub cmsType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsType.Click
        ' Each column menu item passes its column caption and its new check state to
        ' showHideObjDesc, so the caption strings must match the captions that routine looks for.
        Call showHideObjDesc("Type", cmsType.Checked)
    End Sub

    Private Sub cmsDescription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsDescription.Click
        Call showHideObjDesc("Description", cmsDescription.Checked)
    End Sub

    Private Sub cmsSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsSize.Click
        Call showHideObjDesc("Size", cmsSize.Checked)
    End Sub

    Private Sub cmsOwner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsOwner.Click
        Call showHideObjDesc("Owner", cmsOwner.Checked)
    End Sub

    Private Sub cmsCreator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCreator.Click
        Call showHideObjDesc("Creator", cmsCreator.Checked)
    End Sub

    Private Sub cmsCreateDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCreateDate.Click
        Call showHideObjDesc("Create Date", cmsCreateDate.Checked)
    End Sub

    Private Sub cmsSaveDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsSaveDate.Click
        Call showHideObjDesc("Save Date", cmsSaveDate.Checked)
    End Sub

    Private Sub cmsRestoreDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsRestoreDate.Click
        Call showHideObjDesc("Restore Date", cmsRestoreDate.Checked)
    End Sub

    Private Sub cmsLastUsed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsLastUsed.Click
        Call showHideObjDesc("Last Used", cmsLastUsed.Checked)
    End Sub

    Private Sub cmsDaysUsed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsDaysUsed.Click
        Call showHideObjDesc("Days Used", cmsDaysUsed.Checked)
    End Sub

    Private Sub cmsCreateSystem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCreateSystem.Click
        Call showHideObjDesc("Create System", cmsCreateSystem.Checked)
    End Sub

    Private Sub miMoveHere_Click(sender As Object, e As EventArgs) Handles miMoveHere.Click
        ' A move is a cut followed by a paste into CutCopyToLibrary, so the target library must
        ' already be stored there by the drag code before this menu appears.
        CutSelectedObjects()
        PasteSelectedObjects(CutCopyToLibrary)

    End Sub

    Private Sub miCopyHere_Click(sender As Object, e As EventArgs) Handles miCopyHere.Click
        CopySelectedObjects()
        PasteSelectedObjects(CutCopyToLibrary)
    End Sub

    Private Sub miCancelObjDrag_Click(sender As Object, e As EventArgs) Handles miCancelObjDrag.Click
        ' Clearing the flag makes the DragOver and DragDrop handlers ignore the pending drop.
        DraggingObjects = False
    End Sub

    Private Sub fileToolStripMenuItem_DropDownOpening(sender As Object, e As System.EventArgs) Handles _
    fileToolStripMenuItem.DropDownOpening, editToolStripMenuItem.DropDownOpening, toolsToolStripMenuItem.DropDownOpening, viewStripMenuItem.DropDownOpening

        ' One handler covers four top-level menus, so menu item state is refreshed just before any
        ' of them opens.
        UpdateFileMenu("")

    End Sub

    Private Sub miSendLogs_Click(sender As Object, e As EventArgs) Handles miSendLogs.Click
        SendLogs(False)
    End Sub

    Private Sub miSendVPLog_Click(sender As Object, e As EventArgs) Handles miSendVPLog.Click
        SendLogs(True)
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub lvwRecent_SizeChanged(sender As Object, e As EventArgs)
        ColumnResizeRecent()
    End Sub


    Private Sub lvwObjects_DragOver(sender As Object, e As DragEventArgs) Handles lvwObjects.DragOver
        Try
            ' The Copy effect is offered only while an object drag started in this form is in
            ' progress; otherwise the effect is left unchanged.
            If DraggingObjects Then e.Effect = DragDropEffects.Copy
        Catch ex As Exception
            Call DebugPrint("frmExplorer lvwObjects_DragOver error: " & ex.Message)
        End Try
    End Sub

    Private Sub lvwObjects_DragDrop(sender As Object, e As DragEventArgs) Handles lvwObjects.DragDrop
        If DraggingObjects Then
            Try
                ' Dropping always copies, even though the context menu offers a move, and it
                ' pastes into the library named by LibraryNode's text.
                CopySelectedObjects()
                With LibraryNode
                    PasteSelectedObjects(.Text)
                End With
            Catch ex As Exception
                Call DebugPrint("frmExplorer lvwObjects_DragDrop error: " & ex.Message)
            End Try
        End If
    End Sub


    Private Sub miDisplayJoblog_Click(sender As Object, e As EventArgs) Handles miDisplayJoblog.Click
        DisplayJoblog()
    End Sub

    Private Sub DisplayJoblog()
        Const sTitle As String = "Display Joblog Error"

        Dim sMsg As String

        ' A joblog needs a live host connection, so without one the user is told to connect first
        ' and nothing else runs.
        If ActiveConnection Is Nothing Then
            sMsg = "You must first connect to a host in order to display a joblog."
            Call safeMessageBox(sMsg, MessageBoxButtons.OK, sTitle, Nothing, Nothing, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            Try
                GenerateRealJoblog(ActiveConnection)
            Catch ex As Exception
                sMsg = "frmExplorer_DisplayJobLog error: " & ex.Message
                Call DebugPrint(sMsg)
            End Try
        End If
    End Sub

    Private Sub tvwAS400_MouseEnter(sender As Object, e As EventArgs) Handles tvwAS400.MouseEnter
        ' The tree view takes focus on hover only when this form owns the active window. It does
        ' not take focus from the tree itself, the view text box or the library combo, or while an
        ' object name is being edited, so typing elsewhere is not interrupted.
        If GetActiveWindow = MyHandle Then
            If Not ActiveControl Is tvwAS400 And Not ActiveControl Is txtView And Not ActiveControl Is cboLibrary Then
                If EditingObjectName = False Then tvwAS400.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-entry guard for checkHiddenColumns, set while display indexes are being changed.
    ''' </summary>
    Private br As Boolean
    ''' <summary>
    ''' Counts the visible columns of the list on the current tab, using the Visible flag in each
    ''' column's ListViewColumnTag. It then moves every hidden column whose display position falls
    ''' within that count to the last position. For example, with five columns and three visible, a
    ''' hidden column at display index 1 is moved to index 4.
    ''' </summary>
    Private Sub checkHiddenColumns()
        Dim col As ColumnHeader
        If br Then Exit Sub
        br = True
        Dim cntVis As Integer
        Dim frmList As ListView
        If tabExplorer.SelectedIndex = 0 Then
            frmList = lvwObjects
        ElseIf tabExplorer.SelectedIndex = 1 Then
            frmList = lvwRecent
        End If
        For Each col In frmList.Columns
            If (TryCast(col.Tag, frmExplorer.ListViewColumnTag)).Visible Then
                cntVis = cntVis + 1
            End If
        Next
        For Each col In frmList.Columns
            With TryCast(col.Tag, frmExplorer.ListViewColumnTag)
                If Not .Visible Then
                    If col.DisplayIndex <= cntVis Then
                        col.DisplayIndex = frmList.Columns.Count - 1
                    End If
                End If
            End With
        Next

        br = False

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F1 is handled here, before controls see it. The help keyword of the focused control is
        ' used, or the form's own keyword when the control has none or it is blank. The keyword is
        ' converted to an integer help id, and True is returned so the key is consumed.
        If keyData = Keys.F1 Then
            Dim sKey As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If sKey Is Nothing OrElse sKey.Trim().Length = 0 Then
                sKey = HelpProvider1.GetHelpKeyword(Me)
            End If
            Dim iKey As Integer
            iKey = sKey
            ShowHelp(iKey)
            sKey = iKey
            Return True
        End If
        ' Every other key goes through normal processing.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    Private Sub frm_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Only Maximized and Normal change RestoreMaximized; minimizing leaves it as it was, so a
        ' restore after minimizing keeps the earlier maximized state.
        Select Case Me.WindowState
            Case FormWindowState.Maximized
                RestoreMaximized = True
            Case FormWindowState.Normal
                RestoreMaximized = False
            Case FormWindowState.Minimized
        End Select

    End Sub


    Private Sub miDebug_Click(sender As Object, e As EventArgs) Handles miDebug.Click
        '/QSYS.LIB/SEQUEL.LIB/RPTFLDS.FILE/GALRINOR0001.MBR(*FIRST, *NONE)
        Try
            ActiveConnection.ADOConnection2.Execute("/QSYS.LIB/SEQUEL.LIB/RPTFLDS.FILE/GALRINOR0001.MBR(*FIRST, *NONE)")
        Catch ex As Exception
        End Try
        ActiveConnection.ADOConnection2.Execute("select hejob, heuser, henbr, hdpgm, hduspf, hdsynm, herpnm, herplb, hevwnm, hevwlb, hecmd, hepgmq, cast(hestsp as char(30)) as hestsp, cast(heetsp as char(30)) as heetsp, hecpu, heio, 'smoptm', smtemp, smmsgs, smuniq, smjtyp, smjord, smignd, smacpn, smtext, smdfmt, smdsep, smtfmt, smtsep, smsql, smsrvr from SEQUEL.qrysum qrysum where qrysum.hestsp>='2021-08-05-00.00.00.0001' and qrysum.hestsp<='2021-08-05-23.59.59.9999'")

    End Sub

    Private Sub lvwObjects_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lvwObjects.ItemSelectionChanged
        Dim itm As ListViewItem
        Dim bd As Boolean = True
        ' With a selection, the new-script-set item stays enabled only if every selected item's
        ' second column starts with "SQLSCR"; the first item that does not match disables it and
        ' stops the scan.
        If lvwObjects.SelectedItems.Count > 0 Then
            EnableToolbarOptions()
            For Each itm In lvwObjects.SelectedItems
                If Mid(itm.SubItems(1).Text, 1, 6) <> "SQLSCR" Then
                    bd = False
                    Exit For
                End If
            Next
            If Not bd Then
                cmsNewScriptSet.Enabled = False
            Else
                cmsNewScriptSet.Enabled = True
            End If
        Else
            ' With nothing selected, the toolbar options are disabled but a new empty script set
            ' can still be started.
            DisableToolbarOptions()
            cmsNewScriptSet.Enabled = True
        End If
    End Sub

    Private Sub tvwAS400_Enter(sender As Object, e As EventArgs) Handles tvwAS400.Enter
        ' Entering the tree disables the object toolbar when the object list has no selection,
        ' because toolbar actions apply to list items.
        If lvwObjects.SelectedItems.Count = 0 Then DisableToolbarOptions()
    End Sub

    Private Sub tvwAS400_Leave(sender As Object, e As EventArgs) Handles tvwAS400.Leave
        ' Leaving the tree re-enables the toolbar only if items are still selected in the object
        ' list.
        If lvwObjects.SelectedItems.Count > 0 Then EnableToolbarOptions()
    End Sub

    Private Sub tvwAS400_KeyDown(sender As Object, e As KeyEventArgs) Handles tvwAS400.KeyDown
        DisableToolbarOptions()
    End Sub

    Private Sub miExit_Click(sender As Object, e As EventArgs) Handles miExit.Click
        Me.Close()
    End Sub

    Private Sub tsDisplay_ButtonClick(sender As Object, e As EventArgs) Handles tsDisplay.ButtonClick
        ' The toolbar display, print and save buttons all go through ProcessExplorerObject,
        ' differing only by the action name string.
        ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
    End Sub

    Private Sub tsPrint_ButtonClick(sender As Object, e As EventArgs) Handles tsPrint.ButtonClick
        ProcessExplorerObject("PCprintSEQUELobject", False, False, False)

    End Sub

    Private Sub tsSaveAs_ButtonClick(sender As Object, e As EventArgs) Handles tsSaveAs.ButtonClick
        ProcessExplorerObject("PCsaveSEQUELobject", False, False, False)

    End Sub

    Private Sub miImportShowCaseObjects_Click(sender As Object, e As EventArgs) Handles miImportShowCaseObjects.Click
        Dim frm As New frmShowCaseObject
        ' The import dialog uses the current connection and is modal, so the object list is
        ' refreshed only after it closes.
        frm.TemporaryConnection = ActiveConnection
        frm.ShowDialog()
        RefreshList("")
    End Sub


    Private Sub miNewWarehouseWizard_Click(sender As Object, e As EventArgs) Handles miNewWarehouseWizard.Click

        RunWarehouseBuilderWizardProgram()
    End Sub

    Private Sub miNewScriptSet_Click(sender As Object, e As EventArgs) Handles miNewScriptSet.Click

        RunScriptSetProgram(Nothing)
    End Sub

    Private Sub cmsNewScriptSet_Click(sender As Object, e As EventArgs) Handles cmsNewScriptSet.Click
        ' In host mode script-set items come from the host lists; otherwise they are resolved
        ' through the current repository.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.[Host] Then
            cmdNewScriptSetHost()
        Else
            cmdNewScriptSetRepo()
        End If
    End Sub

    Private Sub cmdNewScriptSetHost()
        Dim sParam As String = Nothing
        ' Tab 0 takes the library from the library combo for every item. Tab 1 takes it from each
        ' item's fifth column, because recent items can come from different libraries.
        If tabExplorer.SelectedIndex = 0 Then
            ' Only selections of 1 to 50 items are passed on; larger selections do nothing.
            If lvwObjects.SelectedItems.Count > 0 And lvwObjects.SelectedItems.Count < 51 Then
                For Each itm As ListViewItem In lvwObjects.SelectedItems()
                    ' Builds ":LIB/OBJ" pairs, for example ":QGPL/A:QGPL/B" for items A and B in
                    ' library QGPL. Comparing with Nothing also treats an empty string as the
                    ' first pass.
                    sParam = IIf(sParam = Nothing, ":" & cboLibrary.Text & "/" & itm.SubItems(0).Text, sParam & ":" & cboLibrary.Text & "/" & itm.SubItems(0).Text)
                Next
                RunScriptSetProgram(sParam)
            End If
        ElseIf tabExplorer.SelectedIndex = 1 Then
            If lvwNew.SelectedItems.Count > 0 And lvwNew.SelectedItems.Count < 51 Then
                For Each itm As ListViewItem In lvwNew.SelectedItems()
                    sParam = IIf(sParam = Nothing, ":" & itm.SubItems(4).Text & "/" & itm.SubItems(0).Text, sParam &
                                                   ":" & itm.SubItems(4).Text & "/" & itm.SubItems(0).Text)
                Next
                RunScriptSetProgram(sParam)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Repository variant: each selected item is resolved to a host library and object through
    ''' GetGalrinorInfo, using the folder path kept in lvwObjectsRepo.Tag for the objects tab and
    ''' each item's own Tag for the recent tab.
    ''' </summary>
    Private Sub cmdNewScriptSetRepo()
        Dim sParam As String = ""
        Dim galrinor As GalrinorFileStruct = Nothing
        If tabExplorer.SelectedIndex = 0 Then
            If lvwObjectsRepo.SelectedItems.Count > 0 And lvwObjectsRepo.SelectedItems.Count < 51 Then
                For Each itm As ListViewItem In lvwObjectsRepo.SelectedItems()
                    galrinor = CurrentRepository.GetGalrinorInfo(lvwObjectsRepo.Tag.ToString, itm.Text)
                    ' Items the repository cannot resolve are skipped; if none resolve, sParam
                    ' stays empty and the script-set program starts without an object list.
                    If galrinor.lib IsNot Nothing Then
                        sParam = IIf(sParam = "", ":" & galrinor.lib & "/" & galrinor.obj, sParam & ":" & galrinor.lib & "/" & galrinor.obj)
                    End If
                Next
                RunScriptSetProgram(sParam)
            End If
        ElseIf tabExplorer.SelectedIndex = 1 Then
            If lvwRecentRepo.SelectedItems.Count > 0 And lvwRecentRepo.SelectedItems.Count < 51 Then
                For Each itm As ListViewItem In lvwRecentRepo.SelectedItems()
                    galrinor = CurrentRepository.GetGalrinorInfo(itm.Tag, itm.Text)
                    If galrinor.lib IsNot Nothing Then
                        sParam = IIf(sParam = "", ":" & galrinor.lib & "/" & galrinor.obj, sParam & ":" & galrinor.lib & "/" & galrinor.obj)
                    End If
                Next
                RunScriptSetProgram(sParam)
            End If
        End If
    End Sub

    Private Sub RunWarehouseBuilderWizardProgram()

        Dim proc As Process
        ' Without an active connection, a connection to the default system is added and used, so
        ' the checks below always have a system to test.
        If ActiveConnection Is Nothing Then ActiveConnection = ActiveConnections.Add(GetDefaultSystem(), "", "", "*SEQUEL")

        ' The version check compares strings as text against the minimum shown, not as numbers.
        If ActiveConnection.SEQUELVersion < "11.00.000000" Then
            Dim msg = $"You must have SEQUEL version 11 or greater to use the Warehouse Builder Wizard on {ActiveConnection.SystemName}!"
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.WarningMsg)
            Exit Sub
        End If
        ' Both design permission and the two builder permission flags must be set; each failed
        ' check resets the cursor, shows a message and stops before any process starts.
        If Not fbDesignAllowed Then
            Call CursorReset(True)
            Dim msg = $"You are not authorized to access the Warehouse Builder on {ActiveConnection.SystemName}."
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If
        If Not fbAllowWhsBldDef Or Not fbAllowWhsBldSet Then
            Call CursorReset(True)
            Dim msg = $"You are not authorized to Warehouse Builder on {ActiveConnection.SystemName}!"
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        proc = New Process
        Try
            ' The builder is started directly from the application's startup folder, without the
            ' shell and without a console window. The /WS switch carries the system name, and " /Z
            ' " is added when debug logging is on.
            proc.StartInfo.CreateNoWindow = True
            proc.StartInfo.UseShellExecute = False
            proc.StartInfo.FileName = Application.StartupPath & "\SEQUEL_WhsBldr.exe"
            proc.StartInfo.Arguments = "/WS:" & ActiveConnection.SystemName
            If gbDebugLogging Then proc.StartInfo.Arguments &= " /Z "
            proc.Start()

        Catch ex As Exception
            Dim msg = "frmExplorer.RunWarehouseBuilderWizardProgram error: " & ex.Message
            DebugPrint(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same checks as the wizard launcher, then starts the builder in script-set mode. The
    ''' object list is appended directly after the system name, so system SYS1 with ":LIB/A" gives
    ''' "/SS:SYS1:LIB/A". Nothing or an empty string gives just "/SS:SYS1".
    ''' </summary>
    Private Sub RunScriptSetProgram(Optional parameters As String = Nothing)

        Dim proc As Process
        If ActiveConnection Is Nothing Then ActiveConnection = ActiveConnections.Add(GetDefaultSystem(), "", "", "*SEQUEL")

        If ActiveConnection.SEQUELVersion < "11.00.000000" Then
            Dim msg = $"You must have SEQUEL version 11 or greater to create a Script Set on {ActiveConnection.SystemName}!"
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.WarningMsg)
            Exit Sub
        End If
        If Not fbDesignAllowed Then
            Call CursorReset(True)
            Dim msg = $"You are not authorized to design a Warehouse Script Set on {ActiveConnection.SystemName}."
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If
        If Not fbAllowWhsBldDef Or Not fbAllowWhsBldSet Then
            Call CursorReset(True)
            Dim msg = $"You are not authorized to design a Warehouse Script Set on {ActiveConnection.SystemName}!"
            Call safeMsgBox(msg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        proc = New Process
        Try
            proc.StartInfo.CreateNoWindow = True
            proc.StartInfo.UseShellExecute = False
            proc.StartInfo.FileName = Application.StartupPath & "\SEQUEL_WhsBldr.exe"
            proc.StartInfo.Arguments = IIf(parameters = Nothing, "/SS:" & ActiveConnection.SystemName, "/SS:" & ActiveConnection.SystemName & parameters)
            If gbDebugLogging Then proc.StartInfo.Arguments &= " /Z "
            proc.Start()

        Catch ex As Exception
            Dim msg = "frmExplorer.RunScriptSetProgram error: " & ex.Message
            DebugPrint(msg)
        End Try
    End Sub

    Private Sub tsNewWarehouseWizard_Click(sender As Object, e As EventArgs) Handles tsNewWarehouseWizard.Click
        RunWarehouseBuilderWizardProgram()
    End Sub
    Private Sub tsNewScriptSet_Click(sender As Object, e As EventArgs) Handles tsNewScriptSet.Click
        RunScriptSetProgram(Nothing)
    End Sub

    Private Sub RepositoryTabSelected()

        If ActiveConnections.SwsServer Is Nothing Then
            InitializeRepository()
        End If
    End Sub

    Public Sub InitializeRepository()
        SystemImageListManager.SetListViewImageList(lvwObjectsRepo, False, False)
        ' The repository list is loaded only if the login dialog succeeds and leaves a non-empty
        ' auth token; otherwise the login button stays visible so the user can try again.
        If ActiveConnections.SwsServer.ShowLogin(Me) Then
            If ActiveConnections.SwsServer.AuthToken <> "" Then
                LoadRepositories()
                cmdSwsLogin.Visible = False
            Else
                cmdSwsLogin.Visible = True
            End If
        End If
        ' Whatever the login result, the login button is shown again when no repositories are
        ' loaded.
        If ActiveConnections.SwsServer.Repositories Is Nothing OrElse
            ActiveConnections.SwsServer.Repositories.Count = 0 Then

            cmdSwsLogin.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' CurrentRepository is switched to the repository owning the expanded node before loading,
    ''' because LoadRepoChildren works on CurrentRepository.
    ''' </summary>
    Private Sub TreeView_AfterExpand(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwRepo.AfterExpand
        tvwRepo.Refresh()
        CurrentRepository = GetRepoForNode(e.Node)
        tvwRepo.SelectedNode = e.Node
        ' A root node loads the repository's top folder (empty path) and its files. A deeper node
        ' loads the folder whose id is in its Tag. If loading fails or is cancelled, the node is
        ' collapsed again.
        If e.Node.Parent Is Nothing Then
            If LoadRepoFoldersIntoUI(e.Node, "") = False Then
                e.Node.Collapse()
                Exit Sub
            End If
            LoadRepoFilesIntoUI(e.Node, "")
        Else
            If LoadRepoFoldersIntoUI(e.Node, e.Node.Tag) = False Then
                e.Node.Collapse()
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Walks up to the root node and returns its Name converted to an integer, so every root node's
    ''' Name must hold its repository's index in the Repositories collection.
    ''' </summary>
    Private Function getRepoIndex(ByRef selnode As TreeNode) As Integer
        Dim nod As TreeNode = selnode
        Do Until nod.Parent Is Nothing
            nod = nod.Parent
        Loop
        Return nod.Name
    End Function
    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is invalid or no repository list is
    ''' loaded.
    ''' </summary>
    Private Function GetRepoForNode(ByRef selnode As TreeNode) As cSwsRepository
        Try
            Return ActiveConnections.SwsServer.Repositories.Item(getRepoIndex(selnode))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function GetRepoByName(RepositoryName As String) As cSwsRepository
        Try
            Return ActiveConnections.SwsServer.Repositories.Item(RepositoryName)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' path is ByRef so the caller can read the outcome. On failure it becomes "ERROR", unless it
    ''' already holds "cancel". On success the path is stored in lvwObjectsRepo.Tag, the
    ''' repository's connection becomes the active one, and the current system is switched to match.
    ''' </summary>
    Private Sub LoadRepoChildren(Optional ByRef path As String = "")
        If CurrentRepository.LoadChildren(path, cboRepoType.Tag.ToString) = False Then
            If path <> "cancel" Then path = "ERROR"
        Else
            ActiveConnection = CurrentRepository.SequelConnection
            lvwObjectsRepo.Tag = path
            If ActiveConnection IsNot Nothing Then
                setCurrentSystem(ActiveConnection.SystemName, True)
            End If
        End If
    End Sub

    Private Function LoadRepoFoldersIntoUI(ByRef selNode As TreeNode, path As String) As Boolean

        Dim indx As Integer = getRepoIndex(selNode)
        Dim repo As cSwsRepository = ActiveConnections.SwsServer.Repositories.Item(indx)

        ' Children are reloaded only when the repository's current folder differs from the
        ' requested path, so re-expanding the folder already loaded does not fetch it again.
        If repo.CurrentFolder <> path Then
            LoadRepoChildren(path)
            ' Exit Function without a return value yields False, which tells TreeView_AfterExpand
            ' to stop. On error the node's children are cleared as well, so stale entries are not
            ' shown.
            If path = "ERROR" Then
                selNode.Collapse()
                selNode.Nodes.Clear()
                Exit Function
            End If
            If path = "cancel" Then
                selNode.Collapse()
                Exit Function
            End If

            If path.Length = 0 Then
                tvwRepo.SelectedNode = selNode
            End If
            ' The connection and permission flags are refreshed after a load, because a different
            ' repository can point at a different system.
            ActiveConnection = repo.SequelConnection
            SetAllowed()
        End If

        ' Child nodes are rebuilt only for an expanded node. Missing folder contents collapse it
        ' instead.
        If selNode.IsExpanded Then
            If repo.CurrentFolderContents Is Nothing Then
                selNode.Collapse()
            Else
                selNode.Nodes.Clear()
                For Each fol In ActiveConnections.SwsServer.Repositories.Item(indx).CurrentFolderContents
                    ' Only folders (non-leaf entries) become tree nodes. Each one is keyed and
                    ' tagged with its id, which a later expansion passes back as the path.
                    If Not fol.leaf Then
                        Dim nod As TreeNode = selNode.Nodes.Add(fol.id, fol.text)
                        nod.Tag = fol.id
                        nod.ImageIndex = imgIcons.icoclosedfolder
                        nod.SelectedImageIndex = nod.ImageIndex
                        ' The "..." placeholder gives the folder an expand glyph; expanding it
                        ' raises AfterExpand, which clears the placeholder and loads the real
                        ' subfolders.
                        nod.Nodes.Add(New TreeNode("..."))
                    End If
                Next
            End If
        End If
        Return True
    End Function


End Class
