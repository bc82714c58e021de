' Handles the explorer window's menus, toolbar buttons and context menus, and sends each click to
' an explorer action routine elsewhere in the form. Most object actions pass an action name and
' three flags to ProcessExplorerObject. The creation and designer actions first call
' SetSelectedObject, which fills the shared _SelObjName from the active list or view box, and then
' clear it again. Column visibility is stored in each header's ListViewColumnTag, which the popup
' check marks read and showHideObjDesc writes. That tag also holds the saved width and position,
' so a column can be hidden by giving it zero width and later restored.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports SEQUEL.Data
Imports SEQUEL.Data.SEQUELconnections
Imports SEQUEL.Data.SEQUELobject
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ListViewItem
Imports DataAccess = SEQUEL.Data
Imports System.Security

Partial Friend Class frmExplorer
    Inherits Form

    ''' <summary>
    ''' Before the column popup appears, each menu item's check mark is set to match its column's
    ''' current Visible flag, so the menu always shows the list's real state.
    ''' </summary>
    Private Sub cmsObjDescPopup_Opening(sender As Object, e As CancelEventArgs) Handles cmsObjDescPopup.Opening
        'set column header check marks based on current view
        Dim hdr As ColumnHeader, chkd As Boolean
        ' Each header's Tag is expected to hold a ListViewColumnTag, and the Visible flag comes
        ' from it rather than from the column width.
        For Each hdr In lvwObjects.Columns

            With TryCast(hdr.Tag, ListViewColumnTag)
                If .Visible Then
                    chkd = True
                Else
                    chkd = False
                End If
            End With

            ' Headers are matched to menu items by their displayed text, so renaming a column
            ' header means changing its case label here too.
            Select Case hdr.Text
                Case "Name" : cmsName.Checked = chkd
                Case "Type" : cmsType.Checked = chkd
                Case "Description" : cmsDescription.Checked = chkd
                Case "Size" : cmsSize.Checked = chkd
                Case "Owner" : cmsOwner.Checked = chkd
                Case "Creator" : cmsCreator.Checked = chkd
                Case "Create Date" : cmsCreateDate.Checked = chkd
                Case "Save Date" : cmsSaveDate.Checked = chkd
                Case "Restore Date" : cmsRestoreDate.Checked = chkd
                Case "Last Used" : cmsLastUsed.Checked = chkd
                Case "Days Used" : cmsDaysUsed.Checked = chkd
                Case "Create System" : cmsCreateSystem.Checked = chkd
                ' These numeric and padded columns have no menu entry, so they are matched here
                ' only to be ignored.
                Case "Numeric Create Date"
                Case "Numeric Save Date"
                Case "Numeric Restore Date"
                Case "Numeric Last Used"
                Case "Size Padded"
                Case "Days Used Padded"
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Shows or hides the column whose header text equals itm. A shown column gets back its saved
    ''' position and width. A hidden column keeps its width and position in its tag, gets zero
    ''' width, and moves to the slot just after the visible columns.
    ''' </summary>
    Private Sub showHideObjDesc(itm As String, showItm As Boolean)
        Dim cnt As Integer

        Dim foundCol As Boolean = False
        Dim chdr As ColumnHeader
        Dim lvTag As ListViewColumnTag = Nothing

        'confirm user wants to show extended properties
        If ExtendedObjectInfoLevel = ExtendedObjInfoLevel.Basic Then
            Select Case itm
                Case "Type", "Description", "Name"
                Case Else
                    If MsgBox(String.Format("Showing extended object properties may require additional time when loading the object list.{0}Are you sure you want to add this property?", vbNewLine), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Extended Object Properties") <> MsgBoxResult.Yes Then
                        Exit Sub
                    End If
            End Select
        End If
        ' cnt is the number of columns visible before this change, and it is used as the first
        ' position after the visible block.
        For Each chdr In lvwObjects.Columns
            lvTag = TryCast(chdr.Tag, ListViewColumnTag)
            If lvTag.Visible Then
                cnt = cnt + 1
            End If
        Next
        For Each chdr In lvwObjects.Columns
        Next
        For Each chdr In lvwObjects.Columns
            ' StrComp returns 0 only for an exact match under the default compare mode, so itm
            ' must match the header text exactly.
            If StrComp(itm, chdr.Text) = 0 Then
                lvTag = TryCast(chdr.Tag, ListViewColumnTag)
                If showItm Then
                    'make column visible
                    If lvTag.DisplayIndexSaved > -1 AndAlso lvTag.DisplayIndexSaved < cnt Then
                        chdr.DisplayIndex = lvTag.DisplayIndexSaved
                    Else
                        chdr.DisplayIndex = cnt  'place before hidden columns
                    End If
                    lvTag.Visible = True
                    ' A column that was never hidden has no saved width, so it opens at a default
                    ' width of 100.
                    If lvTag.WidthSaved > 0 Then
                        chdr.Width = lvTag.WidthSaved
                    Else
                        chdr.Width = 100
                    End If
                Else
                    'hide column
                    lvTag.DisplayIndexSaved = chdr.DisplayIndex
                    lvTag.WidthSaved = chdr.Width
                    lvTag.Visible = False
                    chdr.DisplayIndex = cnt  'send to end
                    chdr.Width = 0
                End If
                foundCol = True
                Exit For
            End If
        Next
        ' An unknown column name is only written to the debug output, and the method still goes on
        ' to recheck the extended object info.
        If Not foundCol Then
            DebugPrint(String.Format("frmExplorer_showHideObjDesc {0} failed, column with that description not found", itm))
        End If
        Dim showLibrary As Boolean = False
        Dim showUser As Boolean = False
        ' Runs after every show or hide call, including one for an unknown name, so the
        ' extended-info setting is recomputed from the new column state.
        CheckExtendedObjectInfo(showLibrary, showUser)
    End Sub
    ''' <summary>
    ''' Dropping dragged objects onto a library node of the tree moves them there. The drop point
    ''' arrives in screen coordinates and is converted to tree coordinates to find the target node.
    ''' </summary>
    Private Sub tvwAS400_DragDrop(sender As Object, e As DragEventArgs) Handles tvwAS400.DragDrop

        If DraggingObjects Then
            Try
                Dim nod As TreeNode, p As Point
                p = tvwAS400.PointToClient(New Point(e.X, e.Y))
                nod = tvwAS400.GetNodeAt(p)
                If nod IsNot Nothing Then
                    ' A right-button drag does not move anything at once. It records the target
                    ' library name and opens the library popup at the drop point so the user can
                    ' choose the action.
                    If DraggingRightMouse Then
                        'show popup menu
                        CutCopyToLibrary = nod.Text
                        cmsLibraryPopup.Show(tvwAS400, p)
                    Else
                        'regular mouse drag/drop is the same as cut/paste
                        CutSelectedObjects()
                        PasteSelectedObjects("")
                    End If
                End If
            Catch ex As Exception
                DebugPrint(String.Format("frmExplorer tvwAS400_DragDrop error: {0}", ex.Message))
                MsgBox(String.Format("The objects could not be moved.{0}{1}", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Move Objects")
            End Try
        End If
    End Sub

    Private Sub tmrSplash_Tick(sender As Object, e As EventArgs) Handles tmrSplash.Tick
        'the timer will auto-repeat, but we just need to know that it has elapsed once
        CloseSplashScreen()
    End Sub
    ''' <summary>
    ''' The timer is disabled before the splash is closed so that later ticks do not call this
    ''' again. Any exception from fading or hiding the splash form is ignored.
    ''' </summary>
    Private Sub CloseSplashScreen()
        tmrSplash.Enabled = False
        Try
            frmSplash.FadeAway()
            frmSplash.Visible = False
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Stretches the last visible column whenever the list is resized, but only while
    ''' allowColResizing is set. Errors are only written to the debug output.
    ''' </summary>
    Private Sub lvwObjects_SizeChanged(sender As Object, e As EventArgs) Handles lvwObjects.SizeChanged
        If allowColResizing Then
            Try
                ColumnResize()
            Catch ex As Exception
                DebugPrint(String.Format("frmExplorer lvwObjects_SizeChanged error: {0}", ex.Message))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Scans display positions from 12 down to 1 and finds the column at each one. The first column
    ''' found with a width above zero is stretched to fill the list.
    ''' </summary>
    Private Sub ColumnResize()
        Dim columnResizing As Boolean

        If Not columnResizing Then
            If allowColResizing Then
                columnResizing = True
                ' Short is used because StretchLastListViewColumn takes the column index as a
                ' Short.
                Dim hdr As ColumnHeader, lCnt As Short
                lCnt = 12
                While lCnt >= 1
                    For Each hdr In lvwObjects.Columns
                        ' If the column at a position has zero width (hidden), the scan drops to
                        ' the next lower position. For example, if positions 12 and 11 are hidden
                        ' and 10 is visible, the column at 10 is stretched. Display position 0 is
                        ' never considered.
                        If hdr.DisplayIndex = lCnt Then
                            If hdr.Width > 0 Then
                                StretchLastListViewColumn(lvwObjects, CShort(hdr.Index))
                                ' Setting lCnt to 0 makes the decrement below take it to -1, which
                                ' ends the While loop after the stretch.
                                lCnt = 0
                            End If
                            Exit For
                        End If
                    Next hdr
                    lCnt = lCnt - 1
                End While
            End If
            columnResizing = False
        End If
    End Sub
    ''' <summary>
    ''' Does the same last-visible-column stretch for the recent list, scanning display positions 5
    ''' down to 1. It has no allowColResizing check.
    ''' </summary>
    Private Sub ColumnResizeRecent()
        Dim columnResizing As Boolean

        If Not columnResizing Then
            columnResizing = True
            Dim hdr As ColumnHeader, lCnt As Short
            lCnt = 5
            While lCnt >= 1
                For Each hdr In lvwRecent.Columns
                    If hdr.DisplayIndex = lCnt Then
                        If hdr.Width > 0 Then
                            StretchLastListViewColumn(lvwRecent, CShort(hdr.Index))
                            lCnt = 0
                        End If
                        Exit For
                    End If
                Next hdr
                lCnt = lCnt - 1
            End While
            columnResizing = False
        End If
    End Sub
    ''' <summary>
    ''' Each object action here is wired to a main menu item, a context menu item and a toolbar
    ''' button. All three go to ProcessExplorerObject with an action name and three flags.
    ''' </summary>
    Private Sub miDisplay_Click(sender As Object, e As EventArgs) Handles miDisplay.Click, cmsDisplay.Click, tsDisplayResults.Click
        ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
    End Sub
    Private Sub miDisplayInExcel_Click(sender As Object, e As EventArgs) Handles miDisplayInExcel.Click, cmsDisplayInExcel.Click, tsDisplayInExcel.Click
        ' Passing True as the fourth flag sends the displayed result to Excel, as opposed to the
        ' plain display in miDisplay_Click.
        ProcessExplorerObject("DisplaySEQUELobject", False, False, True)
    End Sub
    Private Sub miDisplayInPDF_Click(sender As Object, e As EventArgs) Handles miDisplayInPDF.Click, cmsDisplayInPDF.Click, tsDisplayInPDF.Click
        ProcessExplorerObject("DisplaySEQUELobject", False, False, True)
    End Sub
    Private Sub miAboutSEQUELViewPoint_Click(sender As Object, e As EventArgs) Handles miAboutSEQUELViewPoint.Click
        showAbout()
    End Sub
    Private Sub miPCFile_Click(sender As Object, e As EventArgs) Handles miPCFile.Click, cmsPCfile.Click, tsPCFile.Click
        ProcessExplorerObject("PCsaveSEQUELobject", False, False, False)
    End Sub
    Private Sub miiSeriesPhysicalFile_Click(sender As Object, e As EventArgs) Handles miiSeriesPhysicalFile.Click, cmsiSeriesPhysicalFile.Click, tsiSeriesPhysicalFile.Click
        ProcessExplorerObject("ASoutFileSEQUELobject", False, False, False)
    End Sub
    Private Sub miiSeriesPCDocument_Click(sender As Object, e As EventArgs) Handles miiSeriesPCDocument.Click, cmsiSeriesPCDocument.Click, tsiSeriesPCDocument.Click
        ProcessExplorerObject("ASoutDocSEQUELobject", False, False, False)
    End Sub
    Private Sub miiSeriesRmtTable_Click(sender As Object, e As EventArgs) Handles miiSeriesRmtTable.Click, cmsiSeriesRmtTable.Click, tsiSeriesRmtTable.Click
        ProcessExplorerObject("ASoutTableSEQUELobject", False, False, False)
    End Sub
    Private Sub miEmailRecipient_Click(sender As Object, e As EventArgs) Handles miEmailRecipient.Click, tsEmail.Click, cmsEmailRecipient.Click
        ProcessExplorerObject("ASemailSEQUELobject", False, False, False)
    End Sub
    Private Sub miPC_Click(sender As Object, e As EventArgs) Handles miPrintPC.Click, cmsPrintPC.Click, tsPrintPC.Click
        ProcessExplorerObject("PCprintSEQUELobject", False, False, False)
    End Sub
    Private Sub miAS400_Click(sender As Object, e As EventArgs) Handles miPrintiSeries.Click, cmsPrintiSeries.Click, tsPrintiSeries.Click
        ProcessExplorerObject("ASprintSEQUELobject", False, False, False)
    End Sub
    Private Sub miProperties_Click(sender As Object, e As EventArgs) Handles miProperties.Click, cmsProperties.Click
        ProcessExplorerObject("DisplayObjectAttributes", False, False, False)
    End Sub
    Private Sub miCreateShortcut_Click(sender As Object, e As EventArgs) Handles miCreateShortcut.Click, cmsCreateShortcut.Click
        CreateShortcutToSelectedView()
    End Sub
    ''' <summary>
    ''' Three separate menu entries, including the context entry cmsDeleteNonGALRINOR, all run the
    ''' same delete routine.
    ''' </summary>
    Private Sub miDelete_Click(sender As Object, e As EventArgs) Handles miDelete.Click, cmsDelete.Click, cmsDeleteNonGALRINOR.Click
        DeleteSelectedObjects()
    End Sub
    Private Sub miRename_Click(sender As Object, e As EventArgs) Handles miRename.Click, cmsRename.Click
        RenameSelectedObject()
    End Sub
    ''' <summary>
    ''' Selects every item in the list on the active tab, where tab 0 is the object list and tab 1
    ''' is the recent list. Focus moves to that list so the selection is shown highlighted. Any
    ''' other tab is ignored.
    ''' </summary>
    Private Sub miSelectAll_Click(sender As Object, e As EventArgs) Handles miSelectAll.Click
        If tabExplorer.SelectedIndex = 0 Then
            For Each itm As ListViewItem In lvwObjects.Items
                itm.Selected = True
            Next
            lvwObjects.Focus()
        ElseIf tabExplorer.SelectedIndex = 1 Then
            For Each itm As ListViewItem In lvwRecent.Items
                itm.Selected = True
            Next
            lvwRecent.Focus()
        End If
    End Sub
    Private Sub miCut_Click(sender As Object, e As EventArgs) Handles miCut.Click, cmsCut.Click
        CutSelectedObjects()
    End Sub
    Private Sub miCopy_Click(sender As Object, e As EventArgs) Handles miCopy.Click, cmsCopy.Click
        CopySelectedObjects()
    End Sub
    Private Sub miPaste_Click(sender As Object, e As EventArgs) Handles miPaste.Click, cmsPaste.Click
        PasteSelectedObjects("")
    End Sub
    ''' <summary>
    ''' The library popup's Tag holds the target library passed to the paste, unlike the plain
    ''' paste, which passes an empty string.
    ''' </summary>
    Private Sub cmsLibraryPaste_Click(sender As Object, e As EventArgs) Handles cmsLibraryPaste.Click
        With cmsLibraryPaste
            PasteSelectedObjects(.Tag)
        End With
    End Sub
    Private Sub miToolbars_Click(sender As Object, e As EventArgs) Handles miToolbars.Click
        ' Flips the menu check and the toolbar visibility together so that the two stay in step.
        If miToolbars.Checked Then
            miToolbars.Checked = False
            ToolStripExplorer.Visible = False
        Else
            miToolbars.Checked = True
            ToolStripExplorer.Visible = True
        End If
    End Sub
    Private Sub miLargeIcons_Click(sender As Object, e As EventArgs) Handles miLargeIcons.Click

    End Sub
    Private Sub miViewList_Click(sender As Object, e As EventArgs) Handles tsViewList.Click, miViewList.Click
        ' Switching only happens when the list view is not already selected. The menu item and
        ' toolbar button check marks are kept in sync, and all three list views are changed
        ' together.
        If miViewList.Checked = False Then
            miViewList.Checked = True
            tsViewList.Checked = True
            miViewDetails.Checked = False
            tsViewDetails.Checked = False
            lvwObjects.View = View.List
            lvwRecent.View = View.List
            lvwObjectsRepo.View = View.List
        End If
    End Sub
    Private Sub miViewDetails_Click(sender As Object, e As EventArgs) Handles tsViewDetails.Click, miViewDetails.Click
        If miViewDetails.Checked = False Then
            miViewDetails.Checked = True
            tsViewDetails.Checked = True
            miViewList.Checked = False
            tsViewList.Checked = False
            lvwObjects.View = View.Details
            lvwRecent.View = View.Details
            lvwObjectsRepo.View = View.Details
        End If
    End Sub
    Private Sub miRefresh_Click(sender As Object, e As EventArgs) Handles miRefresh.Click, tsRefresh.Click
        ' Host mode reloads the list from the host with an empty argument, and any other mode
        ' reloads it from the repository.
        If ActiveConnections.Mode = DataAccess.SEQUELconnections.enum_mode.Host Then
            RefreshListHost("")
        Else
            RefreshListRepo()
        End If
    End Sub
    Private Sub miOpenVPlog_Click(sender As Object, e As EventArgs) Handles miOpenVPlog.Click
        ViewPointLog()
    End Sub
    Private Sub miVPlogging_Click(sender As Object, e As EventArgs) Handles miVPlogging.Click
        ' Passes the opposite of the current check state, so each click turns logging on if it was
        ' off and off if it was on.
        startLogging(Not miVPlogging.Checked)
    End Sub
    Private Sub miViewJoblog_Click(sender As Object, e As EventArgs) Handles miViewJoblog.Click
        ViewJobLog()
    End Sub
    Private Sub miRecordError_Click(sender As Object, e As EventArgs) Handles miRecordError.Click
        ' The check mark is toggled first, and the new state is passed to RecordErrorLog, so the
        ' menu and the logging setting change together.
        If miRecordError.Checked = True Then
            miRecordError.Checked = False
            RecordErrorLog(False)
        Else
            miRecordError.Checked = True
            RecordErrorLog(True)
        End If
    End Sub
    Private Sub miOpenError_Click(sender As Object, e As EventArgs) Handles miOpenError.Click
        OpenErrorLog()
    End Sub

    Private Sub miRecordTrace_Click(sender As Object, e As EventArgs) Handles miRecordTrace.Click
        ' Uses the same toggle pattern as error recording, this time for the trace log.
        If miRecordTrace.Checked = True Then
            miRecordTrace.Checked = False
            RecordTraceLog(False)
        Else
            miRecordTrace.Checked = True
            RecordTraceLog(True)
        End If
    End Sub
    Private Sub miOpenTrace_Click(sender As Object, e As EventArgs) Handles miOpenTrace.Click
        OpenTraceLog()
    End Sub
    ''' <summary>
    ''' Rebuilds the logging menu each time its drop-down opens, so its items reflect the current
    ''' state.
    ''' </summary>
    Private Sub miLogging_DropDownOpening(sender As Object, e As EventArgs) Handles miLogging.DropDownOpening
        updateLoggingMenu()
    End Sub
    Private Sub miiSeriesLogging_DropDownOpening(sender As Object, e As EventArgs) Handles miiSeriesLogging.DropDownOpening
        CheckLogging()
    End Sub
    Private Sub miEditLibraryList_Click(sender As Object, e As EventArgs) Handles miEditLibraryList.Click
        EditLibraryList()
    End Sub
    Private Sub miFont_Click(sender As Object, e As EventArgs) Handles miFont.Click
        ChangeFont()
    End Sub
    ''' <summary>
    ''' The options dialog is given the active connection and the currently selected system name
    ''' before it is shown modally, with the COM form window as its owner.
    ''' </summary>
    Private Sub miViewPointOptions_Click(sender As Object, e As EventArgs) Handles miViewPointOptions.Click
        frmOptions.dftConnection = ActiveConnection
        frmOptions.SystemName = existingSystems.Item(selExistingSystem)
        frmOptions.ShowDialog(ActiveConnections.COMFormWindow)

        ' After the modal dialog closes, WM_NCACTIVATE with a nonzero wParam redraws the COM host
        ' window's title bar as active. This step is skipped when no host window handle is set.
        If ActiveConnections.COMFormHwnd <> 0 Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If

    End Sub
    Private Sub miDefaults_Click(sender As Object, e As EventArgs) Handles miDefaults.Click
        ShowDefaults()
    End Sub
    Private Sub miAdmin_Click(sender As Object, e As EventArgs) Handles miAdmin.Click
        RunAdministrator()
    End Sub
    Private Sub miContents_Click(sender As Object, e As EventArgs) Handles miContents.Click, tsHelp.Click
        Help.ShowHelp(Nothing, HelpFile, HelpNavigator.TableOfContents)
    End Sub

    Private Sub miIndex_Click(sender As Object, e As EventArgs) Handles miIndex.Click
        Help.ShowHelpIndex(Nothing, HelpFile)
    End Sub
    ''' <summary>
    ''' The library filter menu is cancelled when no system node is selected, because the filters
    ''' below need a system to list libraries from.
    ''' </summary>
    Private Sub cmsLibraryFilter_Opening(sender As Object, e As CancelEventArgs) Handles cmsLibraryFilter.Opening
        'disable if system not selected
        If SystemNode Is Nothing Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Each filter choice writes a special library value into the library box and then reloads the
    ''' list with an empty argument. The explorer view name is reset afterwards, since the listing
    ''' has changed.
    ''' </summary>
    Private Sub tsLibraryALL_Click(sender As Object, e As EventArgs) Handles tsLibraryALL.Click
        cboLibrary.Text = "*ALL"
        RefreshList("")
        ResetExplorerViewName()
    End Sub
    Private Sub tsLibraryALLUSR_Click(sender As Object, e As EventArgs) Handles tsLibraryALLUSR.Click
        cboLibrary.Text = "*ALLUSR"
        RefreshList("")
        ResetExplorerViewName()
    End Sub
    Private Sub tsLibraryCustom_Click(sender As Object, e As EventArgs) Handles tsLibraryCustom.Click
        cboLibrary.Text = "*CUSTOM"
        RefreshList("")
        ResetExplorerViewName()
    End Sub
    Private Sub tsLibraryLIBL_Click(sender As Object, e As EventArgs) Handles tsLibraryLIBL.Click
        cboLibrary.Text = "*LIBL"
        RefreshList("")
        ResetExplorerViewName()
    End Sub
    Private Sub tsLibraryUSRLIBL_Click(sender As Object, e As EventArgs) Handles tsLibraryUSRLIBL.Click
        cboLibrary.Text = "*USRLIBL"
        RefreshList("")
        ResetExplorerViewName()
    End Sub
    Private Sub miImportQRYDFN_Click(sender As Object, e As EventArgs) Handles miImportQRYDFN.Click
        importObjects("QRYDFN")
    End Sub
    Private Sub miImportQMQRY_Click(sender As Object, e As EventArgs) Handles miImportQMQRY.Click
        importObjects("QMQRY")
    End Sub
    Private Sub miImportQMFORM_Click(sender As Object, e As EventArgs) Handles miImportQMFORM.Click
        importObjects("QMFORM")
    End Sub
    ''' <summary>
    ''' Running a script now uses the same display action as viewing an object, with every flag
    ''' False.
    ''' </summary>
    Private Sub miRunScriptNow_Click(sender As Object, e As EventArgs) Handles miRunScriptNow.Click, cmsRunScriptNow.Click
        ProcessExplorerObject("DisplaySEQUELobject", False, False, False)
    End Sub
    Private Sub cmsRunScriptBatch_Click(sender As Object, e As EventArgs) Handles miRunScriptBatch.Click, cmsRunScriptBatch.Click
        ' The batch variant differs from running a script now only in passing True as the first
        ' flag.
        ProcessExplorerObject("DisplaySEQUELobject", True, False, False)
    End Sub
    Private Sub cmsRecoverView_Click(sender As Object, e As EventArgs) Handles cmsRecoverView.Click
        RecoverView()
    End Sub
    ''' <summary>
    ''' Fills _SelObjName for the actions that follow. In host mode on tab 0, the first selected
    ''' object is used, or the view text box if nothing is selected. On tab 1, the first selected
    ''' recent item is used. Repository mode uses a separate selection routine. If nothing applies,
    ''' _SelObjName keeps its earlier value.
    ''' </summary>
    Private Sub SetSelectedObject()
        If ActiveConnections.Mode = enum_mode.Host Then
            If tabExplorer.SelectedIndex = 0 Then
                If lvwObjects.SelectedItems.Count > 0 Then
                    _SelObjName = lvwObjects.SelectedItems.Item(0).Text
                ElseIf Len(txtView.Text) > 0 Then
                    _SelObjName = txtView.Text
                End If
            ElseIf tabExplorer.SelectedIndex = 1 Then
                If lvwRecent.SelectedItems.Count > 0 Then
                    _SelObjName = lvwRecent.SelectedItems.Item(0).Text
                End If
            End If
        ElseIf ActiveConnections.Mode = enum_mode.Repository Then
            SetSelectedRepoObject()
        End If
    End Sub
    Private Sub tsNewDropdown_ButtonClick(sender As Object, e As EventArgs) Handles tsNewDropdown.ButtonClick
        newSEQUELview(False)
    End Sub
    Private Sub miOpen_Click(sender As Object, e As EventArgs) Handles miOpen.Click, tsOpen.Click, cmsOpen.Click
        SetSelectedObject()
        DesignSEQUELObject(False)
    End Sub
    Private Sub miOpenUnderlying_Click(sender As Object, e As EventArgs) Handles miOpenUnderlying.Click, cmsOpenUnderlying.Click
        SetSelectedObject()
        DesignSEQUELObject(True)
    End Sub
    ''' <summary>
    ''' Opens the selected object in the matching editor. The object is built from the selected
    ''' system, the library box, _SelObjName and the repository name and path fields. Dashboards go
    ''' to the current or the legacy dashboard opener, depending on UseLegacyDashboards, and every
    ''' other type goes to the shared designer.
    ''' </summary>
    Public Sub DesignSEQUELObject(Optional ByVal Underlying As Boolean = False)
        Dim dsnObj As SEQUELobject
        ' The library text and object name are wrapped in parentheses, which in VB passes copies
        ' of the values even if the parameters are ByRef.
        dsnObj = CreateSEQUELobject(existingSystems.Item(selExistingSystem), (cboLibrary.Text), (_SelObjName), Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)

        If dsnObj IsNot Nothing Then
            If dsnObj.ObjectType = DataAccess.SEQUELobject.ObjectTypeEnum.Dashboard Then
                If Not UseLegacyDashboards() Then
                    Dim d As New SequelDashboard(dsnObj.SEQUELconnection)
                    d.OpenDashboardSequelObject(dsnObj, True)
                Else
                    Dim dsh As New cDashboard
                    dsh.PCDashboardOpen(dsnObj.SEQUELconnection, _SelObjName, cboLibrary.Text, _SelObjRepoFileName, _SelObjRepoFilePath)
                End If
            Else
                ' The designer is created on first use and then reused for later objects.
                If objDesigner Is Nothing Then objDesigner = New cDesigner
                objDesigner.editSEQUELobject(existingSystems.Item(selExistingSystem), cboLibrary.Text, _SelObjName, True, dsnObj, Underlying)
            End If
        Else
            DebugPrint(String.Format("frmExplorer_DesignSEQUELObject error: {0}/{1} not created.", cboLibrary.Text, _SelObjName))
        End If
        ' Afterwards the focused list item is deselected and _SelObjName is cleared, so a later
        ' action does not act on this object again.
        Try
            If lvwObjects.FocusedItem IsNot Nothing Then
                lvwObjects.FocusedItem.Selected = False
            End If
            _SelObjName = ""
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer_DesignSEQUELObject error: {0}", ex.Message))
        End Try
    End Sub
    Private Sub miNewView_Click(sender As Object, e As EventArgs) Handles miNewView.Click, cmsNewView.Click, tsNewView.Click
        newSEQUELview(False)
    End Sub
    ''' <summary>
    ''' Popup-menu creation sets LastBand to "PopupMenu" only while the create routine runs, and
    ''' resets it afterwards. The toolbar and main-menu versions below leave LastBand unchanged.
    ''' </summary>
    Private Sub miNewTablePopup_Click(sender As Object, e As EventArgs) Handles cmsNewTable.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELtable()
        LastBand = ""
        _SelObjName = ""
    End Sub
    Private Sub miNewClientTablePopup_Click(sender As Object, e As EventArgs) Handles cmsNewClientTable.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELclientTable()
        LastBand = ""
        _SelObjName = ""
    End Sub

    Private Sub miNewReportPopup_Click(sender As Object, e As EventArgs) Handles cmsNewReport.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELreport()
        LastBand = ""
        _SelObjName = ""
    End Sub
    Private Sub miNewClientReportPopup_Click(sender As Object, e As EventArgs) Handles cmsNewClientReport.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELclientreport()
        LastBand = ""
        _SelObjName = ""
    End Sub
    Private Sub miNewScriptPopup_Click(sender As Object, e As EventArgs) Handles cmsNewScript.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELscript(False)
        LastBand = ""
    End Sub
    Private Sub miNewScriptViewPopup_Click(sender As Object, e As EventArgs) Handles cmsNewScriptView.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newSEQUELscript(True)
        LastBand = ""
    End Sub
    Private Sub miNewDashboardPopup_Click(sender As Object, e As EventArgs) Handles cmsNewDashboard.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        NewSEQUELdashboard()
        LastBand = ""
    End Sub
    Private Sub miNewApplicationPopup_Click(sender As Object, e As EventArgs) Handles cmsNewApplication.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        NewSEQUELapp()
        LastBand = ""
    End Sub
    ''' <summary>
    ''' Passes Nothing as the template argument to newViewFromTemplate, and this map variant also
    ''' passes True.
    ''' </summary>
    Private Sub miUseTemplatePopup_Click(sender As Object, e As EventArgs) Handles cmsUseTemplate.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newViewFromTemplate(Nothing)
        LastBand = ""
        _SelObjName = ""
    End Sub
    Private Sub miUseMapTemplatePopup_Click(sender As Object, e As EventArgs) Handles cmsUseMapTemplate.Click
        SetSelectedObject()
        LastBand = "PopupMenu"
        newViewFromTemplate(Nothing, True)
        LastBand = ""
        _SelObjName = ""
    End Sub
    ''' <summary>
    ''' The main-menu and toolbar creation actions fill the selection and then call the same
    ''' routines as the popup versions, without setting LastBand.
    ''' </summary>
    Private Sub miNewTable_Click(sender As Object, e As EventArgs) Handles miNewTable.Click, tsNewTable.Click
        SetSelectedObject()
        newSEQUELtable()
        _SelObjName = ""
    End Sub
    Private Sub miNewClientTable_Click(sender As Object, e As EventArgs) Handles miNewClientTable.Click, tsNewClientTable.Click
        SetSelectedObject()
        newSEQUELclientTable()
        _SelObjName = ""
    End Sub
    Private Sub miNewReport_Click(sender As Object, e As EventArgs) Handles miNewReport.Click, tsNewReport.Click
        SetSelectedObject()
        newSEQUELreport()
        _SelObjName = ""
    End Sub
    Private Sub miNewClientReport_Click(sender As Object, e As EventArgs) Handles miNewClientReport.Click, tsNewClientReport.Click
        SetSelectedObject()
        newSEQUELclientreport()
        _SelObjName = ""
    End Sub
    Private Sub miNewScript_Click(sender As Object, e As EventArgs) Handles miNewScript.Click, tsNewScript.Click
        SetSelectedObject()
        newSEQUELscript(False)
    End Sub
    Private Sub miNewScriptView_Click(sender As Object, e As EventArgs) Handles tsNewScriptView.Click, miNewScriptView.Click
        SetSelectedObject()
        newSEQUELscript(True)
    End Sub
    Private Sub miNewDashboard_Click(sender As Object, e As EventArgs) Handles miNewDashboard.Click, tsNewDashboard.Click
        SetSelectedObject()
        NewSEQUELdashboard()
    End Sub
End Class
