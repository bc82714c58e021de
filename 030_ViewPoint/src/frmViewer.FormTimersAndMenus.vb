' Sets up a viewer form for a query object held in tmpViewObj, reacts when that object finishes a
' request, runs the form's four timers, and passes menu, toolbar and popup clicks on to worker
' routines. LoadForm needs tmpViewObj to be set first; it shows or hides menus based on where the
' view came from and what it returns, configures both grids and finally sets isLoaded. Results
' come back through the RequestComplete event, which is moved onto the UI thread. The result then
' starts record fetching, shows the no-records label, or shows an error and closes the form.
' FormClosing stops every timer before it cancels the run and closes attached graphs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown

Partial Public Class frmViewer
	Inherits System.Windows.Forms.Form
	Implements SEQUEL.Data.DrillDown.IRegroupGrid, IFrmViewer, IGraphDataSource

    'Variables for dashboard refresh
    Private eh As Integer

    Friend Sub LoadForm()

        ' Prepares the form before any data arrives. Without a view object there is nothing to
        ' show, so the form closes at once and none of the setup below runs.
        DebugPrint("frmViewer_LoadForm begin")

        miRestoreLevel = WindowState.Normal 'Specifies which window state to return to (Not Minimized)

        If tmpViewObj Is Nothing Then
            Me.Close()
            Return
        End If

        VPTobjN = tmpViewObj.VPTobjectIndex
        galrinorFileName = tmpViewObj.VPTfile

        ' An object index such as 3 gives the suffix "_3", which is stored in VPTobjGph; an empty
        ' index leaves VPTobjGph unchanged.
        If Len(VPTobjN) > 0 Then VPTobjGph = "_" & VPTobjN

        Me.WindowState = FormWindowState.Normal

        ' When the view is opened only to print or to graph a column, tmrView is switched off, so
        ' the viewer does not fetch more records as the user scrolls.
        If PrintThisView Or PrintVPTobjects Or GraphColumn > 0 Then
            tmrView.Enabled = False
        End If

        ViewPath = tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName

        ' The grid starts in multi-row mode ("M" in grdRow.Tag), so the toolbar button offers the
        ' single-record view.
        tsbViewMode.ToolTipText = "View Single Record"
        grdRow.Tag = "M" 'Set MultiRow initially

        SetPageLayoutToDefaults()

        'Check for iNA/QTEMP
        If tmpViewObj.RunUsingSQL Or tmpViewObj.ObjectLibrary = "QTEMP" Then
            miSaveWindowDefinitions.Enabled = False
            miSave.Visible = True
        End If

        If tmpViewObj.SEQUELvariables.count > 0 And tmpViewObj.RepeatableRun = True Then
            miReprompt.Visible = True
            tsbReprompt.Visible = True
        End If

        ' Saving is hidden when the view was opened from the designer or returns a table, even if
        ' the SQL or QTEMP check above made it visible.
        If mbFromDesign = True Or tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table Then
            miSave.Visible = False
        End If

        ' Format appears only for views opened from the designer. Layout is then disabled for
        ' tables that run through SQL or are read-only, and enabled in all other cases.
        If mbFromDesign = False Then
            'From run option, can't format
            miFormat.Visible = False
        ElseIf tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table And (tmpViewObj.RunUsingSQL Or tmpViewObj.ViewReadOnly) Then
            miFormat.Visible = True
            miLayout.Enabled = False
        Else
            miFormat.Visible = True
            If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table And tmpViewObj.TableReadOnly Then
                miLayout.Enabled = False
            Else
                miLayout.Enabled = True
            End If
        End If

        UpdateStatus(1, "Processing - " & tmpViewObj.ObjectName)

        ' Registers a connection for the object's system before the grids are configured.
        ' miRowsPerPage starts at 25.
        tmpConnection = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")
        miRowsPerPage = 25
        ' The main grid is read-only, offers no click-to-sort and no group-by box, and highlights
        ' whole rows one at a time.
        With grdView
            'DataView settings
            .AllowAddNew = False
            .AllowDelete = False
            .AllowEdit = False

            .ScrollBars = MidaVan.sgScrollBar.sgScrollBarsBoth
            .UserDragging = MidaVan.sgUserRowColDrag.sgDragDrop
            .DataMode = MidaVan.sgDataMode.sgdmData
            .HeadingWordWrap = True
            .AutoResize = MidaVan.sgAutoResize.sgAutoResizeAll
            .AutoResizeHeadings = True
            .GroupByBoxVisible = False
            .GroupByBoxText = "Drag a column header here to group by that column..."
            .ColumnClickSort = False
            .CellTips = MidaVan.sgCellTip.sgCellTipScrollable
            .CellTipsDelay = 500
            .ScrollBarTips = MidaVan.sgScrollTip.sgScrollTipRowOrCol

            .Col = .LeftCol
            .HeadingColCount = 1
            .SelectionMode = MidaVan.sgSelectionMode.sgRowsHighlight
            .MultiSelect = MidaVan.sgMultiSelect.sgMultiSelectNone
            .UserHiding = MidaVan.sgUserRowColHide.sgUserHideNone
        End With

        ' The single-record grid highlights columns and lets the user resize columns only;
        ' UpdateRowLayout runs after its settings are in place.
        With grdRow
            'Row Detail view settings
            .AllowAddNew = False
            .AllowDelete = False
            .AllowEdit = False
            .HeadingWordWrap = True
            .AutoResize = MidaVan.sgAutoResize.sgAutoResizeCols
            .AutoResizeHeadings = True
            .SelectionMode = MidaVan.sgSelectionMode.sgColsHighlight
            .ColumnClickSort = False
            .UserResizing = MidaVan.sgUserResizing.sgResizeCols
            UpdateRowLayout()
        End With

        'Added 5/5/99 to fix Bug #3

        If ActiveConnections.CommaSeparator Then
            DataThousandsSeparator = "."
        Else
            DataThousandsSeparator = ","
        End If
        NewThousandsSeparator = ActiveConnections.DigitGroupingSymbol
        If StrComp(DataThousandsSeparator, NewThousandsSeparator) <> 0 Then ReplaceThousandsSeparator = True

        ' Regrouping is offered only for grouping views. If the database is not *SEQUEL, it is
        ' also refused when the select clause contains " WDATA(".
        If tmpViewObj.isGrouping Then
            If tmpViewObj.DataBase = "*SEQUEL" Then
                showRegroupOption = True
            Else
                'check to see if the wdata from SQL clause even has the array
                Dim sql As String = tmpViewObj.SQLclause(SQLClauseType.clselect)
                'VDB will not handle regroup, Do not allow when WDATA is SQL clause
                If sql.Contains(" WDATA(") Then
                    showRegroupOption = False
                Else
                    showRegroupOption = True
                End If
            End If
        Else
            showRegroupOption = False
        End If

        If tmpViewObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.Table Then
            miSubtotals.Visible = True
            tsbSubtotals.Visible = True
        End If

        ' InnerRequestComplete reads isLoaded before it treats a "No records" result text as an
        ' empty result, so this flag is set only once setup has finished.
        isLoaded = True

        DebugPrint("frmViewer_LoadForm end")

    End Sub

    ''' <summary>
    ''' All four timers are stopped first so that no tick can start a fetch, resize or refresh while
    ''' the form is being torn down.
    ''' </summary>
    Private Sub frmViewer_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrView.Enabled = False
        tmrRefresh.Enabled = False
        tmrResize.Enabled = False
        tmrShowMe.Enabled = False

        ' Cancel starts as the incoming value and is written back at the end. The early dashboard
        ' return sets eventArgs.Cancel itself.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As CloseReason = eventArgs.CloseReason

        DebugPrint("frmViewer_FormClosing")

        ' From here on, errors are ignored, so a failed file delete or graph close does not stop
        ' the rest of the shutdown.
        On Error Resume Next

        If Len(XMLdataFile) > 0 Then
            My.Computer.FileSystem.DeleteFile(XMLdataFile)
        End If


        ' In a classic dashboard that is not in design mode, a close with reason None is passed on
        ' to closing the whole dashboard, and this form's own close is cancelled.
        If inClassicDashboard Then
            If UnloadMode = CloseReason.None Then
                If tmpClassicDashboard.inDesignMode = False Then
                    tmpClassicDashboard.Close()
                    Cancel = True
                    eventArgs.Cancel = Cancel
                    Return
                End If
            End If
        End If

        ' Sets the object's action to CloseODP and then calls Run, which cancels any request still
        ' in progress before the form goes away.
        If Not tmpViewObj Is Nothing Then
            'Cancel any processing
            tmpViewObj.ObjectAction = SEQUELobject.ObjectActionEnum.CloseODP
            tmpViewObj.Run(0, False)      'Cancel run

        End If

        tmrResize.Enabled = False

        ' Closes graphs starting from the last index. The loop ends only when GraphCnt reaches
        ' zero, so each Close is expected to lower that count.
        While GraphCnt > 0
            GraphList(GraphCnt - 1).Close()
        End While

        ' The form is removed from the dashboard only when the user closes it; other close reasons
        ' leave the dashboard's list alone.
        If inClassicDashboard Then
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                tmpClassicDashboard.removeObject(Me, 0)
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmViewer_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' A minimized form stops fetching more rows. Restoring the window does not turn tmrView
        ' back on in this handler.
        If Me.WindowState = FormWindowState.Minimized Then
            tmrView.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the view's display definition file and any override XML file, removes the object
    ''' from its connection's collection by ObjectID, and then drops the reference. Errors are
    ''' ignored throughout.
    ''' </summary>
    Private Sub Form_Terminate_Renamed()
        On Error Resume Next
        DeleteFile((tmpViewObj.DisplayDefFile))
        If Len(msOverrideXML) > 0 Then
            DeleteFile(msOverrideXML)
        End If
        tmpViewObj.SEQUELconnection.SEQUELobjects.Remove(tmpViewObj.ObjectID)

        tmpViewObj = Nothing

    End Sub
    Private Sub frmViewer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing isLoaded stops InnerRequestComplete from trusting the result text of a form
        ' that has closed.
        isLoaded = False

    End Sub
    Private Sub tmrRefresh_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRefresh.Tick
        ' An autoRefreshRate of 0 means no auto refresh, and a dashboard in design mode never
        ' refreshes; both cases turn the timer off.
        If autoRefreshRate = 0 Then
            tmrRefresh.Enabled = False
            Return
        End If
        If inClassicDashboard Then
            If tmpClassicDashboard.inDesignMode Then
                tmrRefresh.Enabled = False
                Return
            End If
        End If
        ''We will call the refresh process if the elapsed time has expired
        ''There is also a global check to see if the Dashboard is in view mode
        Dim currentTime As Single
        currentTime = Microsoft.VisualBasic.Timer 'number of seconds since midnight
        'AA-4588: we were not handling the case when the current time recycles
        If currentTime < lastRefreshTime Then
            lastRefreshTime -= 86400 'subtract a day if we roll past midnight
        End If
        ' The timer is stopped before refreshData runs so the refresh cannot start a second time
        ' while it is under way. It stays off until something turns it on again, such as the
        ' no-records branch of InnerRequestComplete.
        If currentTime - lastRefreshTime >= autoRefreshRate Then
            tmrRefresh.Enabled = False
            refreshData()
        End If
    End Sub
    Private Sub tmrResize_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrResize.Tick
        'If reports are loaded on startup- then the 1st 1000 are autoresized, then every
        'second of the timer the next are resized - so as to not lock up the viewer

        If CDbl(tmrResize.Tag) = 0 Then
            eh = 1
            tmrResize.Tag = 1
        End If

        If eh + 1001 < grdView.Rows.Count() Then
            grdView.AutoSizeRows(eh, eh + 1000)
            eh = eh + 1001
        Else

            grdView.AutoSizeRows(eh, grdView.Rows.Count() - 1)
            tmrResize.Enabled = False
            DebugPrint("frmViewer_tmrResize stopped resizing rows")
            grdView.Redraw()
        End If


    End Sub

    ''' <summary>
    ''' Retries on every tick until the form is visible. Setting TopMost to True and then False
    ''' brings the window to the front without keeping it above other windows. Once the form is
    ''' visible, the dashboard's size is updated if the dashboard is loaded.
    ''' </summary>
    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
        On Error Resume Next
        Me.Visible = True
        Me.TopMost = True
        Me.TopMost = False
        If Me.Visible Then
            tmrShowMe.Enabled = False
            If tmpClassicDashboard.isLoaded Then
                tmpClassicDashboard.updateDashboardSize(False)
            End If
        End If
    End Sub

    Private Sub tmrView_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrView.Tick
        'This is used to check if more data is needed on grid 

        If Me.WindowState = FormWindowState.Minimized Then
            tmrView.Enabled = False
            Return
        End If
        On Error Resume Next

        If AllRecordsRetrieved = True Then
            tmrView.Enabled = False
            Return
        End If
        If grdView.RowCount > 1 Then
            If grdView.Rows.At(grdView.RowCount - 1).Visible = True And AllRecordsRetrieved = False Then
                If grdView.TopRow > 0 Then
                    grdView.TopRow = grdView.TopRow - 1
                End If
                GetRecords(False, False, False)
            End If
        End If


    End Sub

    ''' <summary>
    ''' The object can raise this event from a thread other than the UI thread, so the call is moved
    ''' onto the UI thread with Invoke. EventTarget is not passed on.
    ''' </summary>
    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete

        If InvokeRequired Then
            Me.Invoke(New RequestCompleteDelegate(AddressOf InnerRequestComplete), New Object() {ReturnCode, ReturnData})
        Else
            InnerRequestComplete(ReturnCode, ReturnData)
        End If

    End Sub

    ''' <summary>
    ''' Decides what a finished request means. NoRecordsAvailable, or a "No records" result on a
    ''' loaded form, shows the empty state; Normal stores the data path and fetches the first
    ''' records; any other code shows the error and closes the form.
    ''' </summary>
    Private Sub InnerRequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String)
        Dim loadNoRecords As Boolean = False

        lblNoRecords.Visible = False

        DebugPrint("frmViewer_InnerRequestComplete, ReturnCode=" & CInt(ReturnCode))
        Try
            Select Case ReturnCode
                Case RequestReturnCodes.NoRecordsAvailable ' No records returned
                    loadNoRecords = True
                Case RequestReturnCodes.Normal, RequestReturnCodes.MissingVariableValue ' Data open returned
                    DebugPrint(String.Format("frmViewer - tmpViewObj_RequestComplete ReturnData = {0}", ReturnData))
                    ' Only a Normal return supplies a new data path ID. MissingVariableValue keeps
                    ' the previous ID and fetches nothing here.
                    If ReturnCode = RequestReturnCodes.Normal Then OpenDataPathID = ReturnData

                    If ReturnCode = RequestReturnCodes.Normal AndAlso Len(OpenDataPathID) > 0 Then
                        DebugPrint(String.Format("frmViewer - tmpViewObj_RequestComplete GetRecords"))
                        ' If the form is in single-record mode, it switches back to multi-row
                        ' before the first records are loaded.
                        If grdRow.Tag = "S" Then SetViewMode("M") 'Set MultiRow initially

                        GetRecords(False, False, True)
                    End If
                    If isLoaded AndAlso txtResult.Text = "No records" Then
                        loadNoRecords = True
                    End If
                Case Else
                    ShowProcessing(False, 0, 0)
                    CursorReset(True)
                    ' When the form is still hidden and was opened from the designer, the error
                    ' box uses the designer window's handle as its owner. Otherwise the form is
                    ' hidden first and then owns the message.
                    If Not Me.Visible And mbFromDesign Then
                        Dim formHwnd As Integer = objDesigner.ASCdsn.hwnd
                        ActiveConnections.COMFormHwnd = formHwnd
                        ShowErrorMessage(ReturnData, tmpViewObj.ObjectSystem, Nothing, False)
                    Else
                        Me.Visible = False
                        ShowErrorMessage(ReturnData, tmpViewObj.ObjectSystem, Me, False)
                    End If
                    Me.Close()
            End Select
            If loadNoRecords Then

                ShowProcessing(False, 0, 0)

                If Len(galrinorFileName) > 0 Then
                    'load view properties file(GALRINOR) to populate ViewTitle local variable for dashboard tile.
                    'This class level variable (ViewTitle) will be used in sub function UpdateViewInDashboard 
                    'of frmDashboard to set tile's text.
                    GALRINORFileLoad()
                End If

                ' After a refresh that returned nothing, the refresh clock restarts from now and
                ' tmrRefresh is turned back on. The flag is cleared so that refreshData does not
                ' set lastRefreshTime a second time.
                If refreshingDataFlag Then
                    'AA-3251: When it is a data refresh for a report that hasn't loaded, we want to make sure the clock is reset so there is not an additional refresh 
                    'immediately after the report is loaded. We do that by setting the lastRefreshTime and Then restarting the refreshtimer. 
                    'We turn the refreshingDataFlag off so that we don't update the lastRefreshTime again in the refreshData function
                    lastRefreshTime = Microsoft.VisualBasic.Timer
                    refreshingDataFlag = False
                    tmrRefresh.Enabled = True
                End If
                lblNoRecords.Visible = True
                lblNoRecords.BringToFront()
                ' Inside a dashboard, the empty form is placed using the saved window layout.
                ' Outside a dashboard, GetRecords still runs once so the grid shows its empty
                ' state.
                If inClassicDashboard Then
                    UpdateStatus(1, "No Records Returned")
                    If Len(galrinorFileName) > 0 Then
                        'load layout properties file(WDW) to set location and size of report window in dashboard.
                        WindowLoad()
                    End If
                    tmpClassicDashboard.SetWindowLoc(Me.Handle.ToInt32, loc)
                Else
                    UpdateStatus(1, "No Records Returned")
                    ShowProcessing(False, 0, 0)
                    CursorReset(True)
                    GetRecords(False, False, True)
                End If

                'Update the Tile in Scorecard Dashboard
                GALRINORFileLoad()
                UpdateViewInDashboard()

            End If

        Catch ex As Exception
            ' Any failure resets the cursor and is written to the debug log; a warning is shown
            ' unless the message contains " RCW ".
            CursorReset(False)
            DebugPrint(String.Format("frmViewer_InnerRequestComplete error: {0}", ex.ToString))
            If Not ex.Message.Contains(" RCW ") Then
                'Ignore RCW error as it occurs when closing/disposing form already disposed? Seem to happen when using the X to close the window,
                'when setting the connectionString in the CheckRunTimeVariables call in doSMSlookupRequest function of sequelobject.vb
                safeMsgBox(String.Format("An error occurred while retrieving records: {0}.", ex.Message), MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.WarningMsg)
            End If
        End Try


    End Sub

	''' <summary>
	''' Builds a Drawing.Font from an OLE font and maps each true flag to its FontStyle value. Each
	''' flag is added at most once, so adding them gives the same result as a bitwise Or; for
	''' example, Bold (1) plus Italic (2) gives 3.
	''' </summary>
	Private Function cvtFont(ByVal inFont As stdole.IFontDisp) As System.Drawing.Font
		Dim outFontStyle As System.Drawing.FontStyle
		If inFont.Italic = True Then
			outFontStyle = outFontStyle + System.Drawing.FontStyle.Italic
		End If
		If inFont.Bold = True Then
			outFontStyle = outFontStyle + System.Drawing.FontStyle.Bold
		End If
		If inFont.Strikethrough = True Then
			outFontStyle = outFontStyle + System.Drawing.FontStyle.Strikeout
		End If
		If inFont.Underline = True Then
			outFontStyle = outFontStyle + System.Drawing.FontStyle.Underline
		End If
		cvtFont = New System.Drawing.Font( _
			inFont.Name, _
			Convert.ToSingle(inFont.Size), _
			outFontStyle)
	End Function
	''' <summary>
	''' Several handlers below serve a menu item and a toolbar button at the same time through
	''' multiple Handles clauses.
	''' </summary>
	Private Sub miSaveResultsAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miSaveResultsAs.Click, tsbSaveResultsAs.Click
		FileSave()
	End Sub
	Private Sub miExportXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miExportXLS.Click
		ExportXLS()
	End Sub
	Private Sub miSaveWindowDefinitions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miSaveWindowDefinitions.Click
		FileSaveWDef()
	End Sub

    Private Sub miSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miSave.Click
        saveView()
    End Sub

    Private Sub miPageSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miPageSetup.Click
        FilePageSetup()
    End Sub
    ''' <summary>
    ''' The three print entry points differ only in the mode string sent to FilePrint: preview,
    ''' print with a dialog, or print without a dialog.
    ''' </summary>
    Private Sub miPrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miPrintPreview.Click, tsbPrintPreview.Click
        FilePrint("PrintPreview")
    End Sub
    Private Sub miPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miPrint.Click
        FilePrint("PrintWithDlg")
    End Sub
    Private Sub tsbPrintNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbPrintNow.Click
        FilePrint("PrintNoDlg")

    End Sub
    Private Sub miAttributes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miAttributes.Click
        showAttributes(0)
    End Sub

    Private Sub miReprompt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miReprompt.Click, tsbReprompt.Click
        Reprompt()
    End Sub
    ''' <summary>
    ''' Before the user is prompted again, each column's subtotal function is saved into
    ''' subtotallist so subtotals can be rebuilt afterwards. If reading the columns fails, nothing
    ''' is saved and the reprompt still goes ahead.
    ''' </summary>
    Private Sub Reprompt()
        'Save subtotallist if it exists so we can resubtotal on prompt change
        Try
            For Each col As SEQUELcolumn In tmpViewObj.SEQUELcolumns
                If col.SubtotalFunction IsNot Nothing AndAlso col.SubtotalFunction.Length > 0 Then
                    subtotallist.Add(New KeyValuePair(Of String, String)(col.ColumnName, col.SubtotalFunction))
                End If
            Next
        Catch ex As Exception
        End Try

        'Clear subtotals so subtotal rows are not again inserted when we grid.add after prompting
        tmpViewObj.Subtotals.Loaded = False
        'Clear the current values so no prompting defaults
        For Each scrvar As SEQUELvariable In tmpViewObj.SEQUELvariables
            ' The old value moves to RepromptValue and VariableValue is cleared, so the prompt
            ' does not fill in the previous answers as defaults.
            scrvar.RepromptValue = scrvar.VariableValue
            scrvar.VariableValue = ""
        Next
        'AA-1870 Send reprompt flag in SEQUELObject - prompting is handled first when View is called
        If CheckRunTimeVariables(tmpViewObj, "DisplaySEQUELobject", False, Nothing, 0, True) Then
            tmpViewObj.ObjectText = ""
            ViewTitle = "" 'Reset this so when re-run will get the new title.
            refreshData()
        Else
            ' Declining the prompt completes the request as MissingVariableValue, which
            ' InnerRequestComplete handles in the branch for Normal.
            tmpViewObj.RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.MissingVariableValue, "Cancelled Prompt", 0})
        End If

    End Sub

    Private Sub miExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miExit.Click
        FileExit()
    End Sub
	Private Sub miCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCopy.Click
		EditCopy()
	End Sub
	Private Sub miCopyWithHeadings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCopyWithHeadings.Click
		CopyWithHeadings()
	End Sub
	Private Sub miHideSelectedColumns_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miHideSelectedColumns.Click, popHideSelectedColumns.Click
		HideColumn()
	End Sub
	Private Sub miUnhideSelectedColumns_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miUnhideSelectedColumns.Click, popUnhideSelectedColumns.Click
		UnhideColumn()
	End Sub
	Private Sub miExpand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miExpand.Click
		grdView.ExpandAll()
	End Sub
	Private Sub miCollapse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCollapse.Click
		grdView.CollapseAll()
	End Sub

	Private Sub miAdditionalOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miAdditionalOptions.Click, tsbOptionDrop.Click
        FillAdditionalOptions()
    End Sub
    Private Sub miReposition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miReposition.Click
        Reposition()
    End Sub
    Private Sub miRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miRefresh.Click, tsbRefresh.Click
        refreshData()
    End Sub
    Private Sub miLibraryList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miLibraryList.Click
        OptionLibraryList()
    End Sub
    Private Sub miOptionFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miOptionFile.Click
        OptionFile()
    End Sub
	Private Sub miLayout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miLayout.Click
		LayoutConfigure()
	End Sub
    Private Sub miCreateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miCreateGraph.Click, tsbCreateGraph.Click
        GraphNew(0)
    End Sub
    Private Sub miViewJoblog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miViewJoblog.Click
        ViewJobLog()
    End Sub
    Private Sub miSessionJoblog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miSessionJoblog.Click
        ViewSessionJoblog()

    End Sub
    Private Sub miContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miContents.Click
        HelpContents()
    End Sub
    Private Sub miAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles miAbout.Click
        HelpAbout()
    End Sub
    ''' <summary>
    ''' A checked button selects multi-row mode "M"; an unchecked one selects single-record mode
    ''' "S".
    ''' </summary>
    Private Sub tsbViewMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbViewMode.Click
        If tsbViewMode.Checked = True Then
            SetViewMode("M")
        Else
            SetViewMode("S")
        End If

    End Sub
    ''' <summary>
    ''' The next and previous buttons change mlCurRow by one, move the grid to that row, and redraw
    ''' the single-record view.
    ''' </summary>
    Private Sub tsbNextRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbNextRec.Click
        mlCurRow = mlCurRow + 1
        grdView.Row = mlCurRow
        ShowCurrentSingleRecord()
    End Sub
    Private Sub tsbPrevRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbPrevRec.Click
        mlCurRow = mlCurRow - 1
        grdView.Row = mlCurRow
        ShowCurrentSingleRecord()
    End Sub

    ''' <summary>
    ''' The sort handlers pass SortSet 1 from the ascending items, 2 from the descending items and 0
    ''' from the none items.
    ''' </summary>
    Private Sub miSortAscending_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popAscending.Click, miSortAscending.Click, tsbAscending.Click
        SortSet(1, False)
    End Sub
    Private Sub miSortDescending_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popDescending.Click, miSortDescending.Click, tsbDescending.Click
        SortSet(2, False)

    End Sub
    Private Sub miSortNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popNone.Click, miSortNone.Click
        SortSet(0, False)
    End Sub
    Private Sub popWordwrap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popWordwrap.Click
        ToggleWordwrap()
    End Sub
    'Note that this event is only from the View Mode toolstrip menu
    Private Sub miAdditionalOptions_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles miAdditionalOptions.DropDownItemClicked
        ' Item tags follow the pattern "Opt" plus an option number, so "Opt12" runs option 12; the
        ' tag "Regroup" regroups the data. Any other tag does nothing. The two handlers below use
        ' the same logic.
        If e.ClickedItem.Tag.ToString.Substring(0, 3) = "Opt" Then
            runOption(CShort(e.ClickedItem.Tag.ToString.Substring(3)), Nothing)
        ElseIf e.ClickedItem.Tag.ToString = "Regroup" Then
            regroupData(False, Nothing)
        End If
    End Sub
    Private Sub tsbOptionDrop_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsbOptionDrop.DropDownItemClicked
        If e.ClickedItem.Tag.ToString.Substring(0, 3) = "Opt" Then
            runOption(CShort(e.ClickedItem.Tag.ToString.Substring(3)), Nothing)
        ElseIf e.ClickedItem.Tag.ToString = "Regroup" Then
            regroupData(False, Nothing)
        End If
    End Sub
    'Note that this event is only from the Rows Under Current Row right-click menu (combined with drill-ups). Not tsbOptionDrop_DropDownItemClicked and miAdditionalOptions_DropDownItemClicked
    Private Sub popupRow_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles popupRow.ItemClicked
        If e.ClickedItem.Tag.ToString.Substring(0, 3) = "Opt" Then
            runOption(CShort(e.ClickedItem.Tag.ToString.Substring(3)), Nothing)
        ElseIf e.ClickedItem.Tag.ToString = "Regroup" Then
            regroupData(False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The item whose Tag is the literal "DrillTo" is ignored; any other Tag is passed to drillTo
    ''' as the drill target.
    ''' </summary>
    Friend Sub DrillTo_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        If e.ClickedItem.Tag <> "DrillTo" Then
            drillTo(e.ClickedItem.Tag)
        End If
    End Sub
End Class
