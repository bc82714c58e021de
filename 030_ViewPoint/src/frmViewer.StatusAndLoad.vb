Option Strict Off
Option Explicit On

Partial Public Class frmViewer
	Inherits System.Windows.Forms.Form	'FROM SEQGRIDS FOR SQL IMPL.
	Implements SEQUEL.Data.DrillDown.IRegroupGrid
	Implements IFrmViewer 'changed to late binding MOD 3/6/05.
	Implements IGraphDataSource


    ' Sorting= sorttype|startcolumn..endcolumn next column can be sorted before window is loaded

    Private Sub SortSet(ByRef iSortType As Short, Optional ByRef skipWarning As Boolean = False)
        Dim iLeft As Short    'STORES THE LEFT MOST COLUMN ON THE SCREEN
        Dim grdSortColumn As MidaVan.SGColumn    'THE MS GRID COLUMN INSTANCE FOR WORKING WITH COLUMNS
        Dim Response As MsgBoxResult 'Answer to the Sort MsgBox for retrieving rows info.
        Dim blnIsGrouping As Boolean
        If (Len(msColKey) <> 0) Then
            If Not AllRecordsRetrieved Then
                If Not WarnedAboutRecords Then
                    ' The flag is set before the question is asked, so the prompt appears at most
                    ' once per view. If the user cancels, later sorts run on the records retrieved
                    ' so far without asking again.
                    WarnedAboutRecords = True
                    ' Skipping the warning means retrieving all records without asking.
                    If skipWarning Then
                        Response = MsgBoxResult.Yes
                    Else
                        Response = modCommon.safeMsgBox("Not all records have been retrieved. Retrieve remaining records before sort?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Sort Results", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                        ' Any result from safeMsgBox other than No or Cancel is treated as Yes.
                        If Response <> MsgBoxResult.No And Response <> MsgBoxResult.Cancel Then
                            Response = MsgBoxResult.Yes
                        End If
                    End If
                    Select Case Response
                        Case MsgBoxResult.Yes
                            DebugPrint("frmViewer_Yes")
                            GetRecords(True, True, False)
                        Case MsgBoxResult.No
                            DebugPrint("frmViewer_No")
                        Case MsgBoxResult.Cancel
                            DebugPrint("frmViewer_Cancel")
                            ' On Cancel the grid and its subtotals are left exactly as they were.
                            Exit Sub
                    End Select
                End If
            End If
            ' Subtotals are removed before sorting, because they no longer match the new row
            ' order.
            ClearSubtotals()
            msSortKey = Nothing 'CAN'T SORT ON MORE THAN ONE COLUMN.
            'SORT HAS ITS OWN SEQUENCE NOW, WE DON'T NEED THIS 12/21/06.

            Dim msgrid As AxMidaVan.AxSGGrid = grdView
            ' The left column is saved and redraw is turned off so the reset and the sort paint
            ' once. Both are restored below.
            iLeft = msgrid.LeftCol
            msgrid.RedrawEnabled = False
            'RESET THE SORT ATTRIBUTES SO SUBTOTALS DON'T KICK IN AGAIN AT THE
            'SORT COLUMN. THIS WAY THERE WOULD BE A SUBTOTAL PER SORT COLUMN.
            For Each grdSortColumn In msgrid.Columns
                ' Sort orders are cleared on every column except grouping columns. Clearing a
                ' grouping column would break the groups, and a leftover order elsewhere would
                ' start a new subtotal at that column.
                If (grdSortColumn.SortOrder <> 0) Then
                    'CHECK TO SEE IF THE SELECTED COLUMN IS ALSO A GROUPING SET
                    'IF IT IS THEN LEAVE THE SORT ORDER ALONE.
                    For Each sgGroup As MidaVan.SGGroup In msgrid.Groups
                        If sgGroup.GroupingColumn = grdSortColumn.DBField Then
                            blnIsGrouping = True
                            Exit For
                        End If
                    Next
                    If blnIsGrouping Then
                        ' The flag is reset here so the next column starts unmarked.
                        blnIsGrouping = False
                    Else
                        grdSortColumn.SortOrder = 0
                    End If
                End If
            Next

            ' Col0 is never sorted. A sort type of 0 only clears the sort orders above, and any
            ' type other than 1 or 2 becomes 1.
            If msColKey <> "Col0" And iSortType <> 0 Then
                'Col0 doesn't sort.
                'IF SORT IS ANYTHING OTHER THAN ASCND, CHANGE TO ASCND.
                If iSortType <> 1 And iSortType <> 2 Then iSortType = 1
                'SORT ACCORDING TO SEQUENCE
                '11/3/10 should be sorting the msColKey column, not the current column miCurCol.
                DebugPrint("frmViewer_SortSet: about to sort " & msColKey & ".")
                ' The last argument is 2 only when the current column's SortType is 2.
                If msgrid.Columns.At(miCurCol).SortType = 2 Then
                    msgrid.Sort(-1, -1, msColKey, iSortType, 2)
                Else
                    msgrid.Sort(-1, -1, msColKey, iSortType, 0)
                End If
                If Err.Number = 0 Then
                    DebugPrint(String.Format("Column {0} sorted successfully.", msColKey))
                Else
                    DebugPrint(String.Format("Column {0} not sorted successfully. {1}", msColKey, Err.Description))
                End If
                ' The saved sort string has the form "type|start..end" and uses the grid column
                ' minus one. For example, a descending sort (2) on grid column 3 gives "2|2..2".
                ' SortSetFromString reads this same form from the GALRINOR "Sort" key.
                mvarSorting = iSortType & "|" & miCurCol - 1 & ".." & miCurCol - 1 'column numbers are different in the array below
                ' Groups are rebuilt after the sort with their expansion kept as it was.
                If msgrid.Groups.Count > 0 Then
                    msgrid.RefreshGroups(MidaVan.sgExpand.sgExpandSame)
                End If
            End If
            msgrid.LeftCol = iLeft
            msgrid.RedrawEnabled = True
            msgrid.Redraw()
            msgrid = Nothing
        End If
    End Sub

    Private Sub ToggleWordwrap()
        If Not popWordwrap.Checked Then
            grdView.Columns.At(miCurCol).Style.WordWrap = True
            ' Column 2 of msColAttr records the wrap state as "WRAP" or Nothing.
            msColAttr(miCurCol, 2) = "WRAP"
        Else
            grdView.Columns.At(miCurCol).Style.WordWrap = False
            msColAttr(miCurCol, 2) = Nothing
        End If
        ' Row heights depend on wrapping, so they are resized after each toggle.
        ResizeRows()
    End Sub

    Private Sub UnhideColumn()
        Dim i As Short
        Dim lLeftCol As Short
        Dim lRightCol As Short

        If grdView.Selection.Ranges.Count > 0 Then
            'IF RANGE IS SELECTED, UNHIDE ONES IN RANGE.
            With grdView.Selection.Ranges.Item(1)
                ' -1 means the range spans every column. Starting at 1 leaves column 0 alone.
                If .LeftCol = -1 Then
                    lLeftCol = 1
                Else
                    lLeftCol = .LeftCol
                End If
                If .RightCol = -1 Then
                    lRightCol = grdView.ColCount - 1
                Else
                    lRightCol = .RightCol
                End If
            End With
            ' Only the first selected range is used.
            For i = lLeftCol To lRightCol
                grdView.Columns.At(i).Hidden = False
            Next
        Else
            'NO RANGE SELECTED, SO UNHIDE ALL.
            For i = 1 To grdView.ColCount - 1
                grdView.Columns.At(i).Hidden = False
            Next
        End If
    End Sub

    Private Sub updateLoadedGraphs()
        'MAKE DATA THE SAME IN ALL GRAPHS, WHENEVER ONE IS CHANGED IN THE
        ' MULTIGRAPHER 3/25/07 --mirror code in btnGetRecords_Click 1/17/08.
        Dim i As Short
        Dim frm As frmGrapher
        ' The saved sort is applied again before the graphs refresh, so they read rows in the same
        ' order.
        SortSetFromString(mvarSorting) 'the GALRINOR was set for this (2/5/16)
        For i = 0 To GraphCnt - 1
            frm = GraphList(i)
            ' Empty slots in GraphList are skipped.
            If frm IsNot Nothing Then
                frm.RefreshGraphDataNew()
            End If
        Next
    End Sub

    Private Sub UpdateRowLayout()
        Dim msgridrow As AxMidaVan.AxSGGrid = grdRow
        With grdView
            .ScrollBarTrack = True
            .AllowAddNew = False
            .AllowDelete = False
            .AllowEdit = False
            .CellTips = 1
            .CellTipsDelay = 500 'shows tips sooner 2/24/06.
        End With
        With msgridrow
            ' grdRow copies its colours and styles from grdView so the two grids look alike.
            .ColorEven = grdView.ColorEven
            .ColorOdd = grdView.ColorOdd
            .EvenOddStyle = grdView.EvenOddStyle
            .Styles("Normal").SetDefinition(grdView.Styles("Normal").GetDefinition)
            .Styles("Frozen").SetDefinition(grdView.Styles("Frozen").GetDefinition)
            'SET GRID TO DATA MODE....
            If .RowCount = 0 Then
                .Rows.Add(2, "ASC|ASC", "|") 'mode row data column name.
                .AutoSizeRows(0, .RowCount - 1)
                .DefaultRowHeight = .Rows.At(0).Height
                .Rows.RemoveAll(True)
            End If
            .Redraw()
        End With
    End Sub

    ''' <summary>
    ''' Updates status messages in view
    ''' </summary>
    Private Sub UpdateStatus(ByRef Pane As Short, ByRef StatusText As String)

        ' Nothing is updated while printing or in graph column mode. Pane numbers other than 1 to
        ' 3 are ignored.
        If Not PrintThisView And Not PrintVPTobjects And GraphColumn = 0 Then
            Select Case Pane
                Case 1
                    StatusLabel1.Text = StatusText
                    ' Panes 1 and 2 force a repaint so the text shows while the view is busy.
                    Me.Refresh() 'so refresh works even if view is busy. 2/4/05.
                    grdView.Refresh()
                Case 2
                    StatusLabel2.Text = StatusText
                    Me.Refresh() 'so refresh works even if view is busy. 2/4/05.
                    grdView.Refresh()
                Case 3
                    StatusLabel3.Text = StatusText
                    'HIDE IF NO TEXT. 2/13/03.
                    If Len(StatusText) = 0 Then
                        StatusLabel3.Visible = False
                    Else
                        StatusLabel3.Visible = True
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows the Job Log if the path ID is numeric
    ''' </summary>
    Private Sub ViewJobLog()
        ' The first character of the path ID is dropped. An ID of one character or less leaves an
        ' empty string, which IsNumeric rejects, so no log is shown.
        If IsNumeric(Mid(OpenDataPathID, 2)) Then
            frmJobLog.ShowJoblog(tmpViewObj.ObjectSystem, Mid(OpenDataPathID, 2), Enum_LogType.FullLog, False, Me, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Enables and disables menu items in the Data View
    ''' </summary>
    Private Sub ViewMenu()
        miHideSelectedColumns.Enabled = grdView.Selection.Ranges.Count > 0
        popHideSelectedColumns.Enabled = miHideSelectedColumns.Enabled
        miUnhideSelectedColumns.Enabled = False
        popUnhideSelectedColumns.Enabled = False
        Dim i As Short
        ' Column 0 is never checked for being hidden.
        For i = 1 To grdView.Columns.Count - 1
            If grdView.Columns.At(i).Hidden Then
                miUnhideSelectedColumns.Enabled = True
                popUnhideSelectedColumns.Enabled = True
                Exit For
            End If
        Next
        ' Expand and collapse need a visible grid that has groups.
        miExpand.Enabled = (grdView.Visible And grdView.Groups.Count > 0)
        miCollapse.Enabled = miExpand.Enabled
    End Sub

    ''' <summary>
    ''' Shows the Session Job Log
    ''' </summary>
    Private Sub ViewSessionJoblog()
        frmJobLog.ShowJoblog(tmpViewObj.ObjectSystem, "", Enum_LogType.FullLog, False, Me, "", False)
    End Sub

    ''' <summary>
    ''' Loads the dataview object parameters from the GALRINOR file
    ''' </summary>
    Public Sub GALRINORFileLoad() 'autosave obj is not loaded!!! (5/20/16)
        '1-graph-column|item#.ddt|all|B-merge-style-title-nbr-AGG-filename-location-selection
        'location of object file
        'aggregation level
        'name of data file
        'calculation number, merge number
        'chart column #
        'related db, library, object, is related, use related db, saved details flag
        Dim msFileName As String
        Dim l As Short
        Dim L1 As Short
        Dim mbGraph As Boolean
        Dim iFileIndex As Short
        Dim saveObj As SEQUEL.Data.SEQUELobject

        ' The flag is cleared below only when there is no save file for this index.
        runningGALRINOR = True 'variable used to flag bypass of duplicate viewobjects
        'LOAD MAIN DATAVIEW PARAMETERS IF WE ARE LOADING A GRAPH...
        msFileName = Space(10)
        ' The return value is the count of characters copied. Left(..., l) drops the padding, and
        ' a size of 10 leaves room for nine characters plus the terminator.
        l = GetPrivateProfileString("Dashboard", "Location", "", msFileName, 10, galrinorFileName)
        ' The mere presence of a Dashboard Location makes this a classic dashboard view.
        If l > 0 Then
            'THERE WAS AN ENTRY, SO WE ARE A CLASSIC DASHBOARD GALRINOR
            'THE DATAVIEW GALRINOR IS LOADED WITH THE CLASSIC DASHBOARD
            inClassicDashboard = True
        Else
            inClassicDashboard = False
        End If

        msFileName = Space(20)
        l = GetPrivateProfileString("Data" & VPTobjN, "Sort", "", msFileName, 20, galrinorFileName)
        If l > 0 Then
            SortSetFromString(Microsoft.VisualBasic.Left(msFileName, l))
        End If
        l = GetPrivateProfileString("Data" & VPTobjN, "RefreshRate", "", msFileName, 20, galrinorFileName)
        If l > 0 Then
            msFileName = Microsoft.VisualBasic.Left(msFileName, l)
            ' A value that is not numeric makes CInt throw here.
            autoRefreshRate = CInt(msFileName)
        End If

        msFileName = Space(2)
        ' A two-character buffer holds one character. Only "N" changes the setting, and it can
        ' only turn the toolbar off. The same applies to ShowBorder below.
        l = GetPrivateProfileString("Data" & VPTobjN, "ShowToolbar", "", msFileName, 2, galrinorFileName)
        If l > 0 Then
            msFileName = UCase(Microsoft.VisualBasic.Left(msFileName, l))
            If msFileName = "N" Then
                ToolbarShown = False
            End If
        End If

        msFileName = Space(2)
        l = GetPrivateProfileString("Data" & VPTobjN, "ShowBorder", "", msFileName, 2, galrinorFileName)
        If l > 0 Then
            msFileName = UCase(Microsoft.VisualBasic.Left(msFileName, l))
            If msFileName = "N" Then
                BorderShown = False
            End If
        End If

        msFileName = Space(20)
        l = GetPrivateProfileString("Data" & VPTobjN, "MergeCol", "", msFileName, 20, galrinorFileName) 'merge coumns? 8/8/08
        If l > 0 Then
            msFileName = Microsoft.VisualBasic.Left(msFileName, l)
            ' MergeCol is "start..end" in SEQ column numbers, and one is added to each end to get
            ' grid columns. For example, "2..4" merges grid columns 3 to 5. With no "..", or with
            ' ".." at the very start, nothing is merged.
            l = InStr(1, msFileName, "..") - 1
            If l > 0 Then
                l = Microsoft.VisualBasic.Left(msFileName, l) + 1 'was SEQ column #.
                L1 = Mid(msFileName, InStr(1, msFileName, "..") + 2) + 1 'was SEQ column #.
                For i As Short = l To L1
                    grdView.Columns.At(i).MergeCells = 1
                Next
            End If
        End If

        msFileName = Space(128)
        l = GetPrivateProfileString("Data" & VPTobjN, "Title", "", msFileName, 128, galrinorFileName)
        If l > 0 Then
            Me.Text = Microsoft.VisualBasic.Left(msFileName, l)
            ' Caption is read after Text is set so that page setup can restore this title.
            SavedTitle = Me.Caption 'save so it can be restored after page setup. 4/15/09.
        End If

        'IF GRAPH...
        msFileName = Space(10)
        l = GetPrivateProfileString("Graph1" & VPTobjGph, "Selection", "", msFileName, 10, galrinorFileName)
        If l > 0 Then
            mbGraph = True
        End If

        If Not HideDataView Then
            msFileName = Space(10)
            l = GetPrivateProfileString("Data" & VPTobjN, "Hidden", "", msFileName, 10, galrinorFileName)
            If l > 0 Then
                If UCase(Microsoft.VisualBasic.Left(msFileName, 1)) = "Y" Then
                    ' In a classic dashboard, Hidden=Y does not hide the window. It only flags
                    ' WindowLoad to park the window off screen.
                    If inClassicDashboard Then
                        HideDataView = False
                        mvarHideDataViewInDashboard = True
                    Else
                        HideDataView = True
                    End If
                End If
            Else
                'If Hidden is not defined in the Data section (no sources defined), Sources may be set
                ' in the Function and this is specifically active only when PC_FILE is set
                ' Changed here and then in frmStart to condense the functionality. 2/12/16
                msFileName = Space(32)
                ' This is read only when the Hidden key is absent. PC_FILE is compared
                ' case-insensitively and hides the view.
                l = GetPrivateProfileString("Function" & VPTobjN, "Option", "", msFileName, 32, galrinorFileName)
                msFileName = Trim(Microsoft.VisualBasic.Left(msFileName, l))
                If (StrComp(msFileName, "PC_FILE", CompareMethod.Text) = 0) Then
                    'Showing the file creates something for SEQUENCE Classic to see
                    HideDataView = True
                End If
            End If
        End If
        If HideDataView Then
            'MAKE WINDOW INVISIBLE IF NOT TO BE VIEWED.
            Me.Visible = False
        Else
            If PrintVPTobjects Then
                Me.Visible = False
            Else
                If Not inClassicDashboard Then
                    Me.Visible = True
                    ' Switching TopMost on and off forces a paint.
                    TopMost = True 'to force a paint
                    TopMost = False
                End If
            End If
        End If
        If mbGraph Then
            iFileIndex = GraphFileLoadNew()
        End If

        If safeUbound(ParseParameters.saveFileList) > 0 Then
            If iFileIndex < UBound(ParseParameters.saveFileList) + 1 Then
                saveObj = CreateSEQUELobject(tmpViewObj.ObjectSystem, tmpViewObj.ObjectLibrary, tmpViewObj.ObjectName, tmpViewObj, "", "", "")
                With saveObj
                    .PCFileName = ParseParameters.saveFileList(iFileIndex)
                    If Len(.PCFileName) > 0 Then
                        ParseParameters.setObjPCFileTypeStr(ParseParameters.saveFileList(iFileIndex), saveObj) '2/27/07 needed for data file saving.
                        PCsaveSEQUELobject(saveObj, True, Nothing)
                    End If
                    ' The loop pumps messages until something clears PCFileName, and it does not
                    ' run at all when the name is empty.
                    Do While Len(.PCFileName) > 0
                        Sleep(1) ' slows down execution of this GALRINOR file, but couldn't get it to work otherwise 3/30/09
                        Application.DoEvents()
                    Loop
                End With
            Else
                runningGALRINOR = False
            End If
        Else
            runningGALRINOR = False
        End If
        ' Print mode applies only to views that are not hidden.
        If (Not HideDataView) And (PrintVPTobjects) Then
            PrintThisView = True
        End If
        If Len(tmpViewObj.EmailAddress) > 0 Then doEsendMail(tmpViewObj, False)
        If inClassicDashboard Then
            'See if the GALRINOR file wants to use the dashboard variables
            If tmpClassicDashboard.isLoaded Then
                msFileName = Space(256)
                ' With a null key name, GetPrivateProfileString returns the key names of the whole
                ' section, so any key at all marks the variables as saved.
                l = GetPrivateProfileString("Variables" & VPTobjN, Nothing, "", msFileName, 256, galrinorFileName)
                If l > 0 Then
                    saveVarsInGALRINOR = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the window location from the GALRINOR file
    ''' </summary>
    ''' <returns>True if loaded</returns>
    Private Function WindowLoad() As Boolean
        ' Static locals in an instance method are kept per form. This one hides the public
        ' isLoaded field, and it is set only when a Location entry was found. Without that entry,
        ' every later call reads the file again.
        Static isLoaded As Boolean
        Dim msData As String
        Dim lLTRB As Integer
        Dim iOrder, iLoadOrder As Short
        Dim iErr As Integer
        If isLoaded Then Return True
        'ISLOADED IS USED BY THE DASHBOARD BECAUSE IT CALLS THIS
        'EVERY DATAVIEW SIZE CHANGE EVENT. THIS WAY IT ONLY GETS CALLED
        'ONCE PER DATAVIEW FORM LOAD EVENT.
        On Error GoTo WindowLoad_Error
        msData = Space(30)
        lLTRB = GetPrivateProfileString("Data" & VPTobjN, "Location", "", msData, 30, galrinorFileName)
        If lLTRB Then
            loc = Microsoft.VisualBasic.Left(msData, lLTRB)
            'MOD 3/19/15, QR 18961 The last dataview position was lost when dashboard was saved - New Dashboard Item created in List
            'The status was reset with Location=-1000,-1000,0,0 in LoadGALRINORFromFileName so the order was not being restored correctly
            'Moving the Order check forther down the code
            If mvarHideDataViewInDashboard Then
                HiddenDataViewPosition = loc
                loc = "-1000,-1000,0,0"
            End If
            'MOD 8/9/07 --If Location is in Dashboard, then don't show it in the upper left.
            '      If no location is indicated for the dashboard, just show the size.
            msData = Space(30)
            lLTRB = GetPrivateProfileString("Dashboard", "Location", "", msData, 30, galrinorFileName)
            ' With no dashboard Location, the window is placed directly. Otherwise the dashboard
            ' positions it through addObject, and Order and LoadOrder default to 0 when they are
            ' absent.
            If lLTRB = 0 Then
                SetWindowLoc(Me, loc, "n/a")
            Else
                'THIS IS THE LOCATION OF THE DASHBOARD USED TO PUT THE DATAVIEW
                'AWAY FROM THE DASHBOARD ITEM ON THE SCREEN.
                'GET THE CORRECT DISPLAY ORDER OF THE DATAVIEW.
                msData = Space(30)
                lLTRB = GetPrivateProfileString("Data" & VPTobjN, "Order", "", msData, 30, galrinorFileName)
                If lLTRB > 0 Then
                    iOrder = Val(Microsoft.VisualBasic.Left(msData, lLTRB))
                End If

                'MOD 12/28/15 --made a separate iLoadOrder, since is getting overwritten by Order setting.
                'was originally getting order reset after it was gotten, not sure why. was working somehow. confusing. kinda backwards from how it should work.
                'Load order was then overwritten by the iOrder which was causing an infinite loop trying to get location when Order and LoadOrder were equal.
                'LoadOrder seems to have uses below in refreshing the dataview.
                ''order may be set for the dataview in the galrinor.  48041 9/20/13
                msData = Space(30)
                lLTRB = GetPrivateProfileString("Data" & VPTobjN, "LoadOrder", "", msData, 30, galrinorFileName)
                If lLTRB > 0 Then
                    iLoadOrder = Val(Microsoft.VisualBasic.Left(msData, lLTRB))
                End If
                'ADD NEEDS TO BE CALLED FOR A GRAPHER TOO 6/15/09. meaning inClassicDashboard property should be set for a graph when loaded from a dashboard.
                inClassicDashboard = True
                tmpClassicDashboard.addObject(Me, Me.Handle.ToInt32, "Data" & VPTobjN, iOrder, iLoadOrder) 'sets up moving, chartColumn and the rest.
            End If
            isLoaded = True
            WindowLoad = True
        End If
' Normal flow also reaches this label, but Err.Number is then 0, so only real errors are logged.
' The function returns False on an error or a missing Location.
WindowLoad_Error:
        iErr = Err.Number
        If iErr <> 0 Then
            DebugPrint("frmViewer_WindowLoad error: " & iErr.ToString & " " & Err.Description)
        End If
    End Function

    Private Sub frmViewer_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        FormActivate()
    End Sub

    Private Sub frmViewer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Add form shown event as form activated event does not fire on Windows 7.
        FormActivate()
    End Sub

    Private Sub FormActivate()
        ' This flag is set after the first full pass and is never reset, so outside a classic
        ' dashboard the body below runs once per form instance. In a classic dashboard, later
        ' activations refresh the item size. A call that exits at the minimized check does not set it, so the
        ' next activation tries again. Activated and Shown both land here, and whichever gets past
        ' that check first does the work.
        Static inFormActivation As Boolean
        On Error Resume Next
        If inFormActivation AndAlso Not inClassicDashboard Then Return
        DebugPrint("frmViewer_FormActivate")
        If Not PrintThisView And Not PrintVPTobjects And GraphColumn = 0 Then
            tmrView.Enabled = True
        End If
        Application.DoEvents()
        'If the view won't restore from the minimized state, this might fix the problem, 8/10/07
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub 'THIS SUB IS CALLED AFTER UNMINIMIZING A VIEW WINDOW.
        End If
        If Not inClassicDashboard Then
            grdView.Focus() 'PREVENTS THE GRID FROM TAKING OVER CONTROL OF SETFOCUS.
            Me.BringToFront() 'for Windows 7.
        End If

        If Not inFormActivation Then
            ' The current cell moves to the first cell past the heading rows and columns.
            grdView.Col = grdView.HeadingColCount
            grdView.Row = grdView.HeadingRowCount
            inFormActivation = True
            FillAdditionalOptions()
        ElseIf inClassicDashboard Then
            ' 17067 - refresh size of dataview item if uses umlauts.
            tmpClassicDashboard.updateDashboardSize(False)
        End If

        inFormActivation = True
    End Sub

    Private Sub frmViewer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim sMsg As String
        Try
            ' Only Ctrl on its own matches, so Ctrl+Shift combinations are ignored.
            If (eventArgs.Modifiers = Keys.Control) Then
                sMsg = String.Format("frmViewer_Keydown: Ctrl+{0}", eventArgs.KeyCode)
                DebugPrint(sMsg)
                'REMAPPED TO HANDLE PCY_SHORTCUT_KEY VARIATIONS.
                'SHORTCUT KEY IS X MEANING THE [X] KEY OR [CTRL+X].
                If eventArgs.KeyCode = Keys.C Then
                    EditCopy()
                ElseIf eventArgs.KeyCode = Keys.A Then
                    If grdView.Visible = True Then
                        With grdView
                            ' Ctrl+A replaces any existing selection, and only while the grid is
                            ' visible.
                            .Selection.Ranges.RemoveAll()
                            .Selection.Ranges.Add(0, 1, 0, .ColCount - 1, .RowCount - 1)
                            .Redraw()
                        End With
                    End If
                End If
            End If
        Catch excpt As Exception
            sMsg = String.Format("frmViewer_KeyDown error: {0}", excpt.Message)    'ERRORS UP FOR UNKNOWN REASON.
            DebugPrint(sMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Initialize the View
    ''' </summary>
    Private Sub frmViewer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebugPrint("frmViewer_Load")
        'ViewPoint is no longer loaded by default so we are going to close frmStart when the first form is loaded. 2/12/16
        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes the view and, if loaded, the startup form.
    ''' </summary>
    Private Overloads Sub Close()
        MyBase.Close()
        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

End Class
