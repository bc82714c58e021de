' Handles the explorer form's delete command and its two library-list editors.
' DeleteSelectedObjects picks a path from the selected tab and the connection mode. In host mode
' it checks authority on each selected item, ghosts the item and records it, then hands the
' deletion to frmExplorerCutCopyPaste. In repository mode it deletes the files itself through
' CurrentRepository. On the recent tab it handles a single item. Slot 0 of the shared
' CutCopyFromList array holds the source library and slots 1 onward hold the marked objects, so
' the array is cut back to one slot before and after each run.
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Private be As Boolean


#Region "Delete Object"
    ''' <summary>
    ''' Tab 0 serves both host objects and repository files, chosen by ActiveConnections.Mode, and
    ''' tab 1 is the recent list. Each path rebuilds CutCopyFromList so that ObjectCount equals the
    ''' highest filled slot, which is also the number of accepted items.
    ''' </summary>
    Public Sub DeleteSelectedObjects()
        ' tmp gathers the names of refused items as a comma-separated string, for example "A, B",
        ' and is shown in a single message after the loop.
        Dim tmp As String = "", i As ListViewItem, ObjectCount As Int16
        ' Discards any earlier cut or copy selection and leaves only slot 0, which later holds the
        ' library context.
        ReDim CutCopyFromList(0)
        Dim DeletePrompt As String
        If tabExplorer.SelectedIndex = 0 Then
            If modDesignCommon.ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
                If lvwObjects.FocusedItem IsNot Nothing Then
                    ' make sure we only allow the delete if the user has access
                    If ActiveConnection.DftChgDft = False AndAlso LibraryNode.Text <> ActiveConnection.DftViewCrtLib Then
                        ' A user without DftChgDft may only delete from the library named by
                        ' DftViewCrtLib. Any other library stops here, before any item is ghosted
                        ' or recorded.
                        safeMsgBox("You are not authorized to delete SEQUEL objects from this library.", MsgBoxStyle.Exclamation, , , , Enum_msgType.ErrorMsg)
                        Exit Sub
                    End If
                    'mark item for delete
                    CutCopyFromList(0).objLib = LibraryNode.Text
                    ' Slot 0 carries only the library. The system name goes into CutCopySystem
                    ' instead.
                    CutCopySystem = SystemNode.Text
                    For Each i In lvwObjects.Items
                        If i.Selected Then
                            'make sure that we can delete the item
                            If ActiveConnection.RunAS400Command(String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) AUT(*OBJEXIST *OBJMGT)", CutCopyFromList(0).objLib, i.Text), False) = 0 Then
                                ' A zero result from the CHKOBJ check on the user space, with
                                ' *OBJEXIST and *OBJMGT authority, accepts the item. Each
                                ' acceptance grows the array by one slot, so two accepted items
                                ' fill slots 0 to 2.
                                ghostListItem(i, True)
                                ObjectCount += 1
                                ReDim Preserve CutCopyFromList(ObjectCount)
                                CutCopyFromList(ObjectCount).objName = i.Text
                                CutCopyFromList(ObjectCount).objType = i.SubItems(1).Text
                                CutCopyFromList(ObjectCount).objText = i.SubItems(2).Text
                            Else
                                ' A refused item is still ghosted but is not recorded. Only its
                                ' name is appended to tmp, with a separator after the first name.
                                If Len(tmp) > 0 Then
                                    tmp &= ", "
                                End If
                                tmp &= i.Text
                                ghostListItem(i, True)
                            End If
                        Else
                            ' Unselected items are un-ghosted, which clears marks left by an
                            ' earlier cut.
                            ghostListItem(i, False)
                        End If
                    Next
                    ' CutFlag is set before the user confirms. The cancel branch sets it back to
                    ' False.
                    CutFlag = True
                    If Len(tmp) > 0 Then
                        safeMsgBox(String.Format("You do not have authority to delete the following item(s) {0}({1})", vbCrLf, tmp), MsgBoxStyle.Information, "delete SEQUEL object", , , Enum_msgType.ErrorMsg)
                    End If
                    If ObjectCount > 0 Then
                        ' The prompt wording follows the count: one item gives the singular
                        ' sentence, and three items give "these 3 objects".
                        If ObjectCount = 1 Then
                            DeletePrompt = "Are you sure you want to permanently delete this object?"
                        Else
                            DeletePrompt = String.Format("Are you sure you want to permanently delete these {0} objects?", ObjectCount)
                        End If
                        If safeMsgBox(DeletePrompt, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, , , , Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then
                            ' FormFunction 1 makes the cut/copy/paste dialog carry out the
                            ' deletion on ActiveConnection using the list built above. Afterwards
                            ' WM_NCACTIVATE with a true wParam is sent to the COM host window so
                            ' it draws its caption as active, and the source view is cleared.
                            frmExplorerCutCopyPaste.FormFunction = 1
                            frmExplorerCutCopyPaste.PasteConnection = ActiveConnection
                            frmExplorerCutCopyPaste.ShowDialog(ActiveConnections.COMFormWindow)
                            If ActiveConnections.COMFormHwnd <> 0 Then SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
                            txtView.Text = ""
                        Else
                            ' Any answer other than Yes un-ghosts every item, trims the array back
                            ' to slot 0 and clears CutFlag.
                            For Each i In lvwObjects.Items
                                ghostListItem(i, False)
                                ReDim Preserve CutCopyFromList(0)
                            Next
                            CutFlag = False
                        End If
                    End If
                End If
                'end AS400 native mode object
            Else
                'repo deletes
                Dim includesGALRINOR As Boolean = False
                ' includesGALRINOR records whether any marked entry is linked to an underlying
                ' object, so the prompt can warn that the object will be deleted too.
                If lvwObjectsRepo.FocusedItem IsNot Nothing Then
                    For Each i In lvwObjectsRepo.Items
                        If i.Selected Then
                            ' Windows files bypass the GALRINOR lookup and are always removed as plain
                            ' repository files.
                            If getObjectTypeFromExtension(i.Text) <> "WINDOWSFILE" Then
                                ' The lookup uses the folder path in the list's Tag and the file
                                ' name. A non-empty lib means the entry is linked to a library
                                ' object. Such entries get objType "TRUE" and are removed with
                                ' deleteVPTobj, while every other entry gets "FALSE" and is
                                ' removed as a plain repository file.
                                Dim galrinorInfo As GalrinorFileStruct = CurrentRepository.GetGalrinorInfo(lvwObjectsRepo.Tag.ToString(), i.Text)
                                If galrinorInfo.lib <> "" Then
                                    Try
                                        'mark item for delete
                                        ghostListItem(i, True)
                                        ObjectCount += 1
                                        ReDim Preserve CutCopyFromList(ObjectCount)
                                        CutCopyFromList(ObjectCount).objLib = galrinorInfo.lib
                                        CutCopyFromList(ObjectCount).objName = galrinorInfo.obj
                                        ' A top-level folder gives "/q.galrinor". Otherwise the
                                        ' selection tag is inserted, e.g. tag "Reports/Sales"
                                        ' gives "/Reports/Sales/q.galrinor".
                                        If tvwRepo.SelectedNode.Level = 0 Then 'Tag of selectedNode is the path.  If we are at first folder there is no path
                                            ' objText becomes the repository path that the delete
                                            ' calls receive later.
                                            CutCopyFromList(ObjectCount).objText = "/" & i.Text
                                        Else
                                            CutCopyFromList(ObjectCount).objText = "/" + lblRepoSelection.Tag + "/" + i.Text
                                        End If
                                        If galrinorInfo.lib <> String.Empty Then
                                            CutCopyFromList(ObjectCount).objType = "TRUE"
                                            includesGALRINOR = True
                                        End If


                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' An entry with no library is deleted only when the lookup
                                    ' text reports that its attributes could not be retrieved.
                                    ' Other entries are skipped and keep whatever ghost state they
                                    ' already had.
                                    If galrinorInfo.text.Contains("Unable to retrieve attributes of SEQUEL object") Then
                                        'mark item for delete   
                                        ghostListItem(i, True)
                                        ObjectCount += 1
                                        ReDim Preserve CutCopyFromList(ObjectCount)
                                        If tvwRepo.SelectedNode.Level = 0 Then 'Tag of selectedNode is the path.  If we are at first folder there is no path
                                            CutCopyFromList(ObjectCount).objText = "/" & i.Text
                                        Else
                                            CutCopyFromList(ObjectCount).objText = "/" + lblRepoSelection.Tag + "/" + i.Text
                                        End If
                                        CutCopyFromList(ObjectCount).objType = "FALSE"
                                    End If
                                End If

                            Else
                                ' Windows files are recorded exactly like unlinked entries: a path
                                ' plus objType "FALSE".
                                ghostListItem(i, True)
                                ObjectCount += 1
                                ReDim Preserve CutCopyFromList(ObjectCount)
                                If tvwRepo.SelectedNode.Level = 0 Then  'Tag of selectedNode is the path.  If we are at first folder there is no path
                                    CutCopyFromList(ObjectCount).objText = "/" & i.Text
                                Else
                                    CutCopyFromList(ObjectCount).objText = "/" + lblRepoSelection.Tag + "/" + i.Text
                                End If
                                CutCopyFromList(ObjectCount).objType = "FALSE"
                            End If


                        Else
                            ghostListItem(i, False)
                        End If
                    Next
                    If ObjectCount > 0 Then
                        If ObjectCount = 1 Then
                            DeletePrompt = "Are you sure you want to permanently delete this object?"
                        Else
                            DeletePrompt = String.Format("Are you sure you want to permanently delete these {0} objects?", ObjectCount)
                        End If
                        ' The extra warning line is added only when at least one marked entry has
                        ' objType "TRUE".
                        If includesGALRINOR Then DeletePrompt &= vbCrLf & "Underlying object(s) will also be deleted!"
                        If safeMsgBox(DeletePrompt, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, , , , Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then
                            ' The loop starts at 1 because slot 0 is context only. CBool turns the
                            ' stored "TRUE" or "FALSE" text back into the branch choice.
                            For idx As Integer = 1 To CutCopyFromList.Length - 1
                                If CBool(CutCopyFromList(idx).objType) Then
                                    CurrentRepository.deleteVPTobj(CutCopyFromList(idx).objText, True)
                                Else
                                    CurrentRepository.deleteRepoFile(CutCopyFromList(idx).objText)
                                End If
                            Next
                            ' After the deletes, the list is reloaded so the removed files
                            ' disappear.
                            RefreshList("")
                        Else
                            ' On cancel, ghosting is cleared and the array is trimmed to slot 0.
                            ' CutFlag was never set on this path.
                            For Each i In lvwObjectsRepo.Items
                                ghostListItem(i, False)
                                ReDim Preserve CutCopyFromList(0)
                            Next
                        End If

                    End If
                End If
            End If
            'end repo stuff
        Else
            ' The recent tab handles only the first selected item, because the loop exits after
            ' it.
            If tabExplorer.SelectedIndex = 1 AndAlso lvwRecent.FocusedItem IsNot Nothing Then
                CutCopySystem = cboRecentHost.Text
                For Each i In lvwRecent.Items
                    If i.Selected Then
                        CutCopyFromList(0).objLib = i.SubItems(4).Text

                        ' The method reconnects to the host shown in cboRecentHost. If that fails
                        ' (Nothing is returned), it ends without a message.
                        ActiveConnection = ConnectTo400(CutCopySystem)
                        If ActiveConnection Is Nothing Then Exit Sub
                        ' This is the same library rule as the host path, except the library comes
                        ' from the fifth column of the recent item.
                        If ActiveConnection.DftChgDft = False AndAlso CutCopyFromList(0).objLib <> ActiveConnection.DftViewCrtLib Then
                            safeMsgBox(String.Format("You are not authorized to delete SEQUEL objects from library {0}.", CutCopyFromList(0).objLib), MsgBoxStyle.Exclamation, , , , Enum_msgType.ErrorMsg)
                            Exit Sub
                        End If
                        ' The item is recorded before the authority check. ObjectCount stays 1
                        ' only when the full check passes.
                        ObjectCount = 1
                        ReDim Preserve CutCopyFromList(ObjectCount)
                        CutCopyFromList(ObjectCount).objName = i.Text
                        CutCopyFromList(ObjectCount).objType = i.SubItems(1).Text
                        CutCopyFromList(ObjectCount).objText = i.SubItems(2).Text
                        'make sure that we can delete the item
                        If ActiveConnection.RunAS400Command(String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) AUT(*OBJEXIST *OBJMGT)", CutCopyFromList(0).objLib, i.Text), False) = 0 Then

                        Else
                            ' When the full check fails, a second CHKOBJ without AUT decides what
                            ' to do. If the object exists, the user lacks authority and the name
                            ' is reported. If it does not exist, the item is only dropped from the
                            ' recent list. Both cases cancel the delete.
                            If ActiveConnection.RunAS400Command(String.Format("CHKOBJ OBJ({0}/{1}) OBJTYPE(*USRSPC) ", CutCopyFromList(0).objLib, i.Text), False) = 0 Then
                                If Len(tmp) > 0 Then
                                    tmp &= ", "
                                End If
                                tmp &= i.Text
                                ObjectCount = 0
                            Else
                                'remove from recent
                                RemoveRecent(i.Text, CutCopyFromList(0).objLib, ActiveConnection.SystemName)
                                ObjectCount = 0
                            End If
                        End If
                        Exit For
                    End If
                Next
                If Len(tmp) > 0 Then
                    safeMsgBox(String.Format("You do not have authority to delete the following item {0}({1})", vbCrLf, tmp), MsgBoxStyle.Information, "delete SEQUEL object", , , Enum_msgType.ErrorMsg)
                End If
                If ObjectCount > 0 Then
                    If safeMsgBox("Are you sure you want to permanently delete this object?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, , , , Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then
                        frmExplorerCutCopyPaste.FormFunction = 1
                        frmExplorerCutCopyPaste.PasteConnection = ActiveConnection
                        frmExplorerCutCopyPaste.ShowDialog(ActiveConnections.COMFormWindow)
                        If ActiveConnections.COMFormHwnd <> 0 Then SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
                        txtView.Text = ""
                    End If
                    ' The array is trimmed to slot 0 whether or not the user confirmed.
                    ReDim Preserve CutCopyFromList(0)
                End If
                ' The recent list is reloaded every time this tab is handled, so removed or
                ' deleted entries disappear.
                LoadRecent()
            End If
        End If
    End Sub
#End Region

#Region "Edit Library List"
    ''' <summary>
    ''' Keeps the name of the current system, connects to the system selected in tvwAS400, and gives
    ''' frmCustomLibl a newly added connection for SystemNode with "*SEQUEL" as the last argument.
    ''' After the dialog, the library combo and the tree are set up according to whether a custom
    ''' list now exists for the kept system.
    ''' </summary>
    Public Sub EditCustomLibraryList()
        ' previous point AS400
        Dim ActiveConnectionName As String
        ActiveConnectionName = ActiveConnection.SystemName
        If ConnectTo400(tvwAS400.SelectedNode.Text) IsNot Nothing Then
            ' Now we have our 400
            frmCustomLibl.ActiveConnection = Nothing
            frmCustomLibl.ActiveConnection = modDesignCommon.ActiveConnections.Add(SystemNode.Text, "", "", "*SEQUEL")

            frmCustomLibl.ShowCustomLibl("")
            If GetCustomLibl(ActiveConnectionName) = "" Then
                ' When no custom list exists, a "Connecting to" child is added under the node
                ' named "@" plus the system name, and the combo falls back to *LIBL. Find(...)(0)
                ' requires that node to exist.
                Dim p As TreeNode = tvwAS400.Nodes.Find("@" & ActiveConnectionName, True)(0).Nodes.Add(String.Format("Connecting to {0}", ActiveConnectionName))
                p.Name = ActiveConnectionName & "Connect"
                p.ImageIndex = 6
                SetcboLibrary("*LIBL")
                LastLibraryName = Nothing
            Else
                ' With a custom list in place, the combo is blanked. Both branches clear
                ' LastLibraryName before GetLibraries reloads the libraries.
                SetcboLibrary("")
                LastLibraryName = Nothing
            End If
            GetLibraries()
        End If
    End Sub

    ''' <summary>
    ''' CheckActiveConnection runs first, and the library list dialog opens only if a connection is
    ''' available afterwards.
    ''' </summary>
    Public Sub EditLibraryList()
        CursorWait()
        CheckActiveConnection()
        frmLibl.ActiveConnection = ActiveConnection
        If frmLibl.ActiveConnection IsNot Nothing Then
            frmLibl.ShowLibl()
        End If
        ' A remembered "*LIBL" selection is cleared after editing. Any other remembered library is
        ' kept.
        If LastLibraryName = "*LIBL" Then LastLibraryName = Nothing
    End Sub
#End Region

#Region "Old Obsolete Update Menu Items"
    'Obsolete methods
    Private Sub UpdateMenuItem(ByRef MenuItem As ToolStripMenuItem, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)
        'obsolete
        MenuItem.Enabled = ItemEnabled
        ' Sets the enabled and visible state in one call. ItemVisible is passed ByRef but is only
        ' read.
        MenuItem.Visible = ItemVisible
    End Sub

    ''' <summary>
    ''' This and the next overloads have bodies identical to the first. Overload resolution picks
    ''' the one matching the exact item type.
    ''' </summary>
    Private Sub UpdateMenuItem(ByRef MenuItem As ToolStripButton, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)
        'obsolete
        MenuItem.Enabled = ItemEnabled
        MenuItem.Visible = ItemVisible
    End Sub

    ''' <summary>
    ''' Same body as the other overloads, selected for drop-down buttons.
    ''' </summary>
    Private Sub UpdateMenuItem(ByRef MenuItem As ToolStripDropDownButton, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)
        'obsolete
        MenuItem.Enabled = ItemEnabled
        MenuItem.Visible = ItemVisible
    End Sub
    ''' <summary>
    ''' Same body as the other overloads, selected for split buttons.
    ''' </summary>
    Private Sub UpdateMenuItem(ByRef MenuItem As ToolStripSplitButton, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)
        'obsolete
        MenuItem.Enabled = ItemEnabled
        MenuItem.Visible = ItemVisible
    End Sub

    ''' <summary>
    ''' Any other ToolStripItem type that has no specific overload falls back to this one.
    ''' </summary>
    Private Sub UpdateMenuItem(ByRef MenuItem As ToolStripItem, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)
        'obsolete
        MenuItem.Enabled = ItemEnabled
        MenuItem.Visible = ItemVisible
    End Sub

#End Region


End Class
