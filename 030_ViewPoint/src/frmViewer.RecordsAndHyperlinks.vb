' Loads a view's records into the grid in batches and finishes each load by sizing columns,
' applying subtotals and sort, and then printing, graphing or showing the data. InnerGetRecords
' reads rows from tmpViewObj.GetRecord until it returns a non-String value, buffers them in Rec
' and flushes them through ProcessHeadings or ProcessRecords. Static locals carry a read-ahead
' record and a re-entry guard from one call to the next. When the whole data set is not needed,
' loading stops after about two pages, keeps the next record, and enables tmrView. After each
' load, UpdateViewInDashboard embeds or notifies a dashboard; the other helpers resolve date
' formats, parse HYPERLINK( text, hide selected columns and choose a regroup layout file.
Imports SEQUEL.Data

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form

#Region " Load View and Data on Form "
    ''' <summary>
    ''' GetAll and SkipAutoSize are ByRef, so when this routine forces them to True (for subtotals,
    ''' sorting or grouping), the caller's variables change too.
    ''' </summary>
    Private Sub InnerGetRecords(ByRef GetAll As Boolean, ByRef SkipAutoSize As Boolean, ByVal ForceAutoSize As Boolean)
        ' Static locals keep their values between calls on the same form instance, so they carry
        ' state from one batch load to the next.
        Static galrinorFileLoaded As Boolean
        Static galrinorLoadedByName As Boolean
        ' Holds the record read just after a partial load stopped, so the next call can start with
        ' that record.
        Static pendingRecord As String
        Static columnsSized As Boolean
        ' Re-entry guard: a call that arrives while this is set runs only the short Else branch at
        ' the end.
        Static retrievingRecords As Boolean
        Dim GetMore As Boolean
        Dim Rtmp As Integer

        Dim Rtn1 As Object
        Dim instartTime As Single
        Dim ProcessSeconds As Integer
        Dim sObjectStatus As String

        If refreshingDataFlag Then SkipAutoSize = True ' When a view is auto-refreshed we do not want it to change it's size based on the data.

        ' Clearing columnsSized makes the end of the next pass take the first-pass branch again
        ' (SizeGridColumns and run-time capture) instead of UpdateColumnSizes.
        If ForceAutoSize Then columnsSized = False

        If (Not retrievingRecords) Then
            retrievingRecords = True
            ' Timer gives seconds since midnight, and this start value is used for the run-time
            ' figures set further down.
            instartTime = CSng(Microsoft.VisualBasic.DateAndTime.Timer())
            'Only recreate subtotals if empty, ByRef of tmpViewObj.Subtotals to InnerGetRecords causes this.
            If Not tmpViewObj.Subtotals.Loaded Then
                DebugPrint("frmViewer_InnerGetRecords - OpenDataPathID: " & OpenDataPathID)
                ' Subtotal settings held as JSON on the view object take priority, and user space
                ' is the fallback.
                If tmpViewObj.Subtotals.TempJson IsNot Nothing AndAlso tmpViewObj.Subtotals.TempJson.Length > 0 Then
                    tmpViewObj.Subtotals.SetSubtotalsFromJSON(tmpViewObj.Subtotals.TempJson)
                Else
                    tmpViewObj.Subtotals.LoadFromUserSpace()
                End If
            End If

            ' A fresh load, with no records processed yet, drops any read-ahead record left from
            ' an earlier load.
            If RecsProcessed = 0 Then pendingRecord = ""

            If PrintThisView OrElse PrintVPTobjects OrElse GraphColumn > 0 OrElse GaugeNeedsAll Then 'If graphing or printing or gauge needs all...
                GetAll = True 'Get All the records...
            End If

            ' Grand totals or grouping need the complete data set, so loading runs to the end and
            ' auto-sizing is skipped.
            If tmpViewObj.Subtotals.GrandTotal = True Or tmpViewObj.Subtotals.GroupField <> "" Then
                GetAll = True
                SkipAutoSize = True
            End If

            If GetAll AndAlso Not HideDataView Then
                Try
                    ' The estimate is the last full-load finish time minus the time already spent.
                    ' For example, a finish of 12 with 3 elapsed gives 9, which is over 5, so the
                    ' processing indicator is shown. A conversion error falls back to 0, and then
                    ' no indicator is shown.
                    ProcessSeconds = CInt(tmpViewObj.ObjectRunTime_Finish - objectRunTime_Elapsed)
                Catch ex As Exception
                    DebugPrint("frmViewer_InnerGetRecords error: " & ex.ToString())
                    ProcessSeconds = 0
                End Try

                If ProcessSeconds > 5 Then
                    ShowProcessing(True, ProcessSeconds, CInt(Handle))
                End If
            End If

            ' miReposition is left unchanged only when an access path is set and is not
            ' "nokeypath"; in every other case it is disabled.
            If Not String.IsNullOrEmpty(tmpViewObj.DataAccessPath) Then
                If tmpViewObj.DataAccessPath <> "nokeypath" And Len(tmpViewObj.DataAccessPath) > 0 Then
                    If tmpViewObj.DataAccessPath <> "Record number" Then
                        sObjectStatus = "Starting at Key " & tmpViewObj.DataLowKeyValue.ToString()
                    Else
                        sObjectStatus = "Starting at Record " & tmpViewObj.DataLowRRN.ToString()
                    End If
                Else
                    miReposition.Enabled = False
                End If
            Else
                miReposition.Enabled = False
            End If

            ' Redraw stays off during the bulk load. It is turned back on near the end, or on the
            ' early ExitRoutine path.
            If grdView.RedrawEnabled Then grdView.RedrawEnabled = False

            XMLdataCurrent = False
            ' Each pass of the outer loop reads one run of records. The loop repeats only while
            ' GetAll is set and the end of data has not been reached.
            Do
                CursorWait()
                Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' Uses the read-ahead record from the previous partial load before asking
                ' GetRecord for a new one.
                If RecsProcessed > 0 And pendingRecord <> Nothing Then
                    'check to see if there is already a good record pending
                    Rtn1 = pendingRecord
                    pendingRecord = Nothing
                Else
                    Rtn1 = tmpViewObj.GetRecord(OpenDataPathID)
                    'Read the next record into Rtn1
                End If

                If Len(Rtn1) = 2000 Then
                    UpdateStatus(SeverityConstants.Information, "Maximum window width reached.")
                End If

                ' Each record arrives as a String, and any other type marks the end of data. That
                ' ends this loop and later sets AllRecordsRetrieved.
                Do While VarType(Rtn1) = VariantType.String
                    ' Leaves at once if the view object has been released during the load.
                    If tmpViewObj Is Nothing Then Exit Sub

                    RecsProcessed = RecsProcessed + 1
                    If RecsProcessed = 1 Then 'Retrieved the first record text now that the GridDB has it's XML
                        SetViewTitle()
                    End If

                    ' Records are buffered in Rec starting at index 1, and GroupCount goes back to
                    ' 0 after each flush.
                    GroupCount = GroupCount + 1 'Append the record to our array
                    Rec(GroupCount) = Rtn1
                    '*** DATA FROM THE GRID IS BEING ACCESSED HERE ***
                    If GroupCount = 50 Or RecsProcessed = 3 Then
                        ' The count message appears only when RecordCnt is a multiple of 5000,
                        ' including 0.
                        If RecordCnt Mod 5000 = 0 Then
                            UpdateStatus(SeverityConstants.Status, CStr(RecordCnt) & " rows retrieved....")
                            DebugPrint("frmViewer_InnerGetRecords " & CStr(RecordCnt) & " rows retrieved....")
                        End If
                        ' Rtmp counts the rows flushed in this call and drives the two-page stop
                        ' below.
                        Rtmp = Rtmp + GroupCount
                        ' Avoids overwriting a count message that ends in "....".
                        If Strings.Right(StatusLabel1.Text, 4) <> "...." Then
                            UpdateStatus(SeverityConstants.Status, "Retrieving rows")
                        End If
                        If RecsProcessed = 3 And Not mbRefreshData Then
                            For i As Short = 1 To GroupCount
                                ProcessHeadings(Rec(i), resetRecordCount)
                            Next
                        Else
                            ProcessRecords(Rec, GroupCount, resetRecordCount)
                        End If

                        ' An active sort key or grid grouping means every row is needed, so
                        ' loading continues to the end.
                        If Len(msSortKey) > 0 Or grdView.Groups.Count > 0 Then
                            GetAll = True
                        End If
                        GroupCount = 0

                        If tmpViewObj Is Nothing Then
                            Close()
                            Return
                        End If
                    End If

                    ' Without GetAll, loading stops once at least two pages of rows have been
                    ' flushed. With miRowsPerPage 30 the limit is 60, but because flushes add 3
                    ' and then 50 rows, Rtmp first passes it at 103. The next record is read ahead
                    ' into pendingRecord, so Rtn1 is still a String and end of data is not
                    ' flagged.
                    If Rtmp >= miRowsPerPage * 2 Then
                        If Not GetAll Then
                            CursorReset(False)
                            Rtn1 = tmpViewObj.GetRecord(OpenDataPathID)
                            pendingRecord = CStr(Rtn1)
                            Exit Do
                        End If
                    End If

                    Rtn1 = tmpViewObj.GetRecord(OpenDataPathID)
                Loop

                ' Flushes whatever is left in the buffer after the inner loop ends.
                If GroupCount <> 50 Then
                    If GroupCount > 0 Then
                        ProcessRecords(Rec, GroupCount, resetRecordCount)
                    End If

                    ' For an ordinary on-screen view with auto-size skipped, the form is shown and
                    ' briefly made TopMost to bring it to the front.
                    If Not PrintThisView And Len(galrinorFileName) = 0 And GraphColumn = 0 AndAlso Not inClassicDashboard Then
                        If SkipAutoSize Then
                            Me.Visible = True
                            Me.TopMost = True
                            Me.TopMost = False
                        End If
                    End If

                    If Not GetAll Then
                        CursorReset(False)
                    End If
                End If

                ' If no record was read at all, "No records" is shown and auto-sizing is turned
                ' off for the rest of the call.
                If RecsProcessed > 0 Then
                    If Not GetAll Then
                        CursorReset(False)
                    End If
                    txtResult.Text = ""
                Else
                    ShowProcessing(False, 0, 0)
                    txtResult.Text = "No records"
                    SkipAutoSize = True
                    If Not PrintThisView And Not PrintVPTobjects Then
                        txtResult.Visible = True
                    End If
                End If

                If VarType(Rtn1) <> VariantType.String Then
                    AllRecordsRetrieved = True
                    CursorReset(True)
                End If

                ' When everything is wanted, pending UI messages are processed between passes, and
                ' the loop continues until end of data.
                If GetAll Then
                    Application.DoEvents()
                    GetMore = Not AllRecordsRetrieved
                Else
                    GetMore = False
                End If

                ' The first pass of a load sizes the columns and records the first-run time; later
                ' passes only call UpdateColumnSizes.
                If columnsSized Then
                    UpdateColumnSizes()
                Else
                    columnsSized = True
                    If tmpViewObj.VPTobjectIndex = "-1" Then galrinorFileName = ""
                    If Len(galrinorFileName) > 0 Then
                        ShowProcessing(False, 0, 0)

                        ' On the first galrinor load, the guard is cleared around GALRINORFileLoad
                        ' when the data is incomplete. Any later arrival here restores redraw,
                        ' clears the guard and jumps past all the finishing steps.
                        If Not galrinorFileLoaded Then
                            galrinorFileLoaded = True
                            If Not AllRecordsRetrieved Then retrievingRecords = False 'If we did not retrieve all records then we need to allow subtotals to be retrieved.
                            GALRINORFileLoad()
                            retrievingRecords = True
                            galrinorLoadedByName = True
                        Else
                            retrievingRecords = False
                            grdView.RedrawEnabled = True
                            GoTo ExitRoutine
                        End If
                    End If

                    ' Columns are sized for on-screen use unless auto-size is skipped, and a
                    ' galrinor file passed as a parameter overrides that skip.
                    If Not PrintThisView And Not PrintVPTobjects And GraphColumn = 0 AndAlso (Not SkipAutoSize Or Len(ParseParameters.galrinorFile) > 0) Then
                        DebugPrint("frmViewer_InnerGetRecords: about to SizeGridColumns")
                        SizeGridColumns()
                    End If

                    ' First-run time is this call's wall-clock seconds plus the view's query time.
                    ' For example, 2.5 plus 1.5 gives 4.0, which is stored on the view object as
                    ' 4.
                    objectRunTime_First = CSng((Microsoft.VisualBasic.DateAndTime.Timer() - instartTime) + tmpViewObj.QueryTime)
                    objectRunTime_Elapsed = tmpViewObj.QueryTime
                    tmpViewObj.ObjectRunTime_First = CInt(objectRunTime_First)

                End If
            Loop While GetMore

            ' Elapsed time adds up across calls. Once the end of data is reached, it becomes the
            ' finish time that the estimate at the top of the next load uses.
            objectRunTime_Elapsed = CSng(objectRunTime_Elapsed + (Microsoft.VisualBasic.DateAndTime.Timer() - instartTime))
            If AllRecordsRetrieved = True Then
                objectRunTime_Last = objectRunTime_Elapsed
                tmpViewObj.ObjectRunTime_Finish = CInt(objectRunTime_Last)
            End If
            ShowProcessing(False, 0, 0)
            ' This branch handles printing, graphing, or a view with MaxRecords -1. If data is
            ' still missing, the guard is cleared and GetRecords is called again with GetAll set.
            If PrintThisView Or GraphColumn > 0 Or tmpViewObj.MaxRecords = -1 Then 'If we want to print or graph...
                Application.DoEvents()
                If Not AllRecordsRetrieved Then
                    retrievingRecords = False
                    GetRecords(True, False, False)
                    Exit Sub
                ElseIf GraphColumn > 0 Then
                    HideDataView = True
                    grdView.Col = GraphColumn
                    grdView.Selection.Ranges.RemoveAll()
                    ' Selects the graphed columns over the loaded rows before the graph is built.
                    grdView.Selection.Ranges.Add(0, GraphColumn, 1, GraphColumn + GraphColumnCnt, RecordCnt)
                    GraphNew(0)
                    GraphColumn = 0
                ElseIf AllRecordsRetrieved Then
                    ' Trims the grid's data row count to the rows actually loaded and recomputes
                    ' subtotals.
                    If RecordCnt < grdView.DataRowCount Then
                        grdView.DataRowCount = RecordCnt
                        DoSubtotals(False)
                    End If

                    grdView.Row = 1
                    If grdView.ColCount > 1 Then
                        grdView.Col = 1
                    Else
                        grdView.Col = 0
                    End If
                    grdView.Selection.Ranges.RemoveAll()
                    grdView.Selection.Ranges.Add(0, grdView.Col, grdView.Row, grdView.ColCount - 1, grdView.RowCount - 1)
                    ' Columns are re-sized for printing unless the full XML is loaded. Then the
                    ' preview opens with the prompt text or "PrintWithDlg", and the form closes.
                    If Not mbFullXMLLoaded Then
                        SizeGridColumnsForPrinting()
                    End If

                    If Len(sPrinterPrompt) > 0 Then
                        PrintDlg.FilePrinterPreviewer(sPrinterPrompt, Me)
                    Else
                        PrintDlg.FilePrinterPreviewer("PrintWithDlg", Me)
                    End If
                    Close()
                End If
            Else
                'Delay this refresh until scrolling is turned back on.
                If grdView.Groups.Count > 0 Then grdView.RefreshGroups()

                ' Small results scroll to the top, and a single row also opens the single-record
                ' display.
                If RecordCnt <= 50 Then
                    grdView.TopRow = 1
                    If RecordCnt = 1 Then
                        ShowCurrentSingleRecord()
                    End If
                End If

                ' At end of file, subtotals are computed and tmrView is stopped. Otherwise tmrView
                ' is started and the default row height is copied from the last row.
                If AllRecordsRetrieved = True Then
                    UpdateStatus(SeverityConstants.Status, CStr(RecordCnt) & " rows retrieved, end of file.")
                    DebugPrint(String.Format("frmViewer_InnerGetRecords {0} rows retrieved, end of file", RecordCnt))
                    If RecordCnt < grdView.DataRowCount Then
                        grdView.DataRowCount = RecordCnt
                    End If

                    DoSubtotals(False)

                    tmrView.Enabled = False
                Else
                    'Not finished retrieving the data so start up the timer.
                    UpdateStatus(SeverityConstants.Status, CStr(RecordCnt) & " rows retrieved, more available... ")
                    If RecordCnt < grdView.DataRowCount Then
                        grdView.DataRowCount = RecordCnt
                    End If
                    grdView.DefaultRowHeight = grdView.Rows.At(grdView.RowCount - 1).Height

                    tmrView.Enabled = True
                End If

                If Len(Rtn1) = 2000 Then
                    UpdateStatus(SeverityConstants.Information, "Maximum window width reached.")
                End If

                ' Sorting waits until all rows are loaded, and groups are expanded again after the
                ' sort.
                If Len(msSortKey) > 0 And AllRecordsRetrieved Then
                    grdView.Sort(-1, -1, New Object() {msSortKey, miSortDir, MidaVan.sgSortType.sgSortTypeDefault})
                    If grdView.Groups.Count > 0 Then grdView.ExpandAll()
                End If

                ResizeRows()

                Cursor = Cursors.Default
                grdView.RedrawEnabled = True
                grdView.Redraw()

                ' A refresh ends by updating graphs, stamping the refresh time and re-arming
                ' tmrRefresh.
                If refreshingDataFlag Then
                    updateLoadedGraphs()
                    lastRefreshTime = CSng(Microsoft.VisualBasic.DateAndTime.Timer())
                    refreshingDataFlag = False
                    tmrRefresh.Enabled = True
                End If
            End If

            CursorReset(False)

            ' And binds tighter than Or, so the form closes when (saveFileList has entries and the
            ' data view is hidden) or when PrintVPTobjects is set.
            If safeUbound(ParseParameters.saveFileList) > 0 And HideDataView Or PrintVPTobjects Then Close()

            UpdateViewInDashboard()

            ' Clears the galrinor names once a load by name has finished.
            If galrinorLoadedByName Then 'Reset the galrinorFileName so the current view object is not displaying.
                galrinorFileName = ""
                If Not inClassicDashboard Then
                    ParseParameters.galrinorFile = ""
                End If
            End If

            retrievingRecords = False 'When we finish getting records allows others to get them (ie when viewing, then changing layout)
ExitRoutine:
        Else
            ' A call made while a load is running does nothing unless the data is complete; in
            ' that case it only trims the row count and recomputes subtotals.
            If AllRecordsRetrieved Then
                DebugPrint("frmViewer_InnerGetRecords " & CStr(RecordCnt) & " rows retrieved, end of file")
                If RecordCnt < grdView.DataRowCount Then
                    grdView.DataRowCount = RecordCnt
                End If
                DoSubtotals(False)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' The embedded flag is a Static local, so a form is embedded once and later calls only send a
    ''' data-changed key of the form System/Library/Name. In a classic dashboard, the notice goes
    ''' out on every call. The first call also adds the form or runs WindowLoad, sets its location,
    ''' and arms tmrRefresh (off in design mode) and tmrShowMe.
    ''' </summary>
    Private Sub UpdateViewInDashboard()
        Static embedded As Boolean = False
        If Me.sequelDashboard IsNot Nothing Then
            If Not embedded Then
                Me.ToolbarShown = False
                sequelDashboard.EmbedDisplayedSequelObject(Me, tmpViewObj.DashboardHostControlHandle, saveVarsInGALRINOR, "", 0, 0)
                embedded = True
            Else
                sequelDashboard.DataChangedEvent(tmpViewObj.ObjectSystem & "/" & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName)
            End If
        End If
        If inClassicDashboard Then
            tmpClassicDashboard.dataChangedEvent(tmpViewObj.ObjectSystem & "/" & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName)
            If Not embedded Then
                If Len(galrinorFileName) = 0 Then tmpClassicDashboard.addObject(Me, Me.Handle.ToInt32, "", 0, 0)
                If Len(galrinorFileName) > 0 Then WindowLoad()
                tmpClassicDashboard.SetWindowLoc(CInt(Me.Handle), loc)
                embedded = True
                If inClassicDashboard AndAlso autoRefreshRate > 0 Then 'We are attached to a dashboard and it gets refreshed
                    If tmpClassicDashboard.inDesignMode Then
                        tmrRefresh.Enabled = False
                    Else
                        lastRefreshTime = CSng(Microsoft.VisualBasic.DateAndTime.Timer())
                        tmrRefresh.Enabled = True
                    End If
                End If
                If Not HideDataView Then
                    tmrShowMe.Tag = "Data" & VPTobjN
                    tmrShowMe.Enabled = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Formats are resolved on the first call and cached in Static locals for the life of this
    ''' form. "*JOB" and "*FIELD" take the job format; "*USA", "*EUR", "*ISO" and "*JIS" fix the
    ''' separator as "/", "." or "-". For example, "*EUR" gives "." whatever ExecDateSepA holds, and
    ''' a separator of "*JOB" takes the job separator.
    ''' </summary>
    Private Function GetValidDate(ByVal sData As String) As String
        Static formatsLoaded As Boolean
        Static sExecDateFmt As String = ""
        Static sExecDateSep As String = ""
        Static sJobDateFmt As String = ""
        Static sJobDateSep As String = ""

        If Not formatsLoaded Then
            sExecDateFmt = tmpViewObj.ExecDateFmtA
            sExecDateSep = tmpViewObj.ExecDateSepA
            sJobDateFmt = tmpConnection.JobDateFmtA
            If sExecDateFmt = "*JOB" Or sExecDateFmt = "*FIELD" Then
                sExecDateFmt = sJobDateFmt
            ElseIf sExecDateFmt = "*USA" Then
                sExecDateSep = "/"
            ElseIf sExecDateFmt = "*EUR" Then
                sExecDateSep = "."
            ElseIf sExecDateFmt = "*ISO" Or sExecDateFmt = "*JIS" Then
                sExecDateSep = "-"
            End If
            sJobDateSep = tmpConnection.JobDateSepA
            If sExecDateSep = "*JOB" Then
                sExecDateSep = sJobDateSep
            End If
            DebugPrint("frmViewer_GetValidDate: ExecDateFmtA=" & sExecDateFmt & " JobDateFmtA=" & sJobDateFmt)
            formatsLoaded = True
        End If
        Return SEQUEL.Common.Utilities.Utility.GetValidDate(sData, sExecDateFmt, sExecDateSep, sJobDateFmt, sJobDateSep)
    End Function
#End Region

#Region " Help dropdown procedures "
    ''' <summary>
    ''' Shows nothing when there is no connection.
    ''' </summary>
    Private Sub HelpAbout()
        Dim msg As String

        msg = ""
        If tmpConnection IsNot Nothing Then
            msg = msg & "SEQUEL object: " & vbTab & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName

            showAboutVP(tmpConnection, msg)
        End If
    End Sub

    Private Sub HelpContents()
        ShowHelp(VPTreeViewEnum.View)
    End Sub

#End Region
#Region " Class Only Functions "
    ''' <summary>
    ''' Uses only the first selection range. A LeftCol of -1 starts at column 1, so column 0 stays
    ''' visible, and a RightCol of -1 runs to the last column. With both at -1 and ColCount 6,
    ''' columns 1 to 5 are hidden.
    ''' </summary>
    Private Sub HideColumn()
        Dim rng As MidaVan.SGRange
        Dim L, R, C As Short
        With grdView
            If .Selection.Ranges.Count > 0 Then
                rng = .Selection.Ranges(1)

                If rng.LeftCol = -1 Then
                    L = 1
                Else
                    L = CShort(rng.LeftCol)
                End If

                If rng.RightCol = -1 Then
                    R = CShort(.ColCount - 1)
                Else
                    R = CShort(rng.RightCol)
                End If

                For C = L To R
                    .Columns.At(C).Hidden = True
                Next
                rng = Nothing
            End If
        End With

    End Sub

#End Region


    ''' <summary>
    ''' Returns the text between "HYPERLINK(" (any case) and the last comma, passed through
    ''' StripQuotes. For HYPERLINK("a.htm","Go") the last comma is at 18, so characters 11 to 17
    ''' give "a.htm" in quotes. If there is no comma after the parenthesis, the result is Nothing.
    ''' </summary>
    Private Function HyperlinkTag(ByVal sLink As String) As String

        If UCase(Strings.Left(sLink, 10)) = "HYPERLINK(" Then
            Dim Z As Short = CShort(InStrRev(sLink, ",", -1, CompareMethod.Text))
            If Z < 11 Then
                HyperlinkTag = Nothing
            Else
                HyperlinkTag = StripQuotes(Mid(sLink, 11, Z - 11))
            End If
        Else
            HyperlinkTag = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the last comma, minus the final character. In HYPERLINK("a.htm","Go")
    ''' that is 4 characters from position 19, the quoted Go, with the closing parenthesis dropped.
    ''' With no comma, the whole argument is used. Text that does not start with HYPERLINK( comes
    ''' back unchanged.
    ''' </summary>
    Private Function HyperlinkVal(ByVal sLink As String) As String
        If UCase(Strings.Left(sLink, 10)) = "HYPERLINK(" Then
            Dim Z As Short = CShort(InStrRev(sLink, ",", -1, CompareMethod.Text))
            If Z < 11 Then
                HyperlinkVal = StripQuotes(Mid(sLink, 11, Len(sLink) - 11))
            Else
                HyperlinkVal = StripQuotes(Mid(sLink, Z + 1, Len(sLink) - Z - 1))
            End If
        Else
            HyperlinkVal = sLink
        End If
    End Function

    Private Function LayoutChooser() As String
        'Code to choose layout to open in the Regroup View option.
        'First look in override then look in the append data directory then look in the layout cache location (sqlexec) then look in the sequel object.
        'Analyze each of these locations and return a XML file that can be used to load the XML parser to dispay in regroup view mode.

        Dim tmpFileName As String = ""
        Dim myObject As SEQUELobject

        ' The override file is used only in regroup view and only when the file exists.
        If mbRegroupView And Len(msOverrideXML) > 0 And FileDoesExist(msOverrideXML, 16) Then
            DebugPrint("frmViewer_LayoutChooser - OverrideXML: " + msOverrideXML)
            LayoutChooser = msOverrideXML
            Exit Function
        End If

        'Next priority goes to the user defined default folder. This is a way to change the templates layout files w/o having to update the EXE.
        tmpFileName = GetAppDataPath() + "\DftFormatLayout.xml"
        ' GetStringFromFile returns "ERROR" when the file cannot be read, so any other result
        ' means the file is usable.
        If GetStringFromFile(tmpFileName) <> "ERROR" Then
            DebugPrint("frmViewer_LayoutChooser - user defined default: " + tmpFileName)
            LayoutChooser = tmpFileName
            Exit Function
        End If

        If GetStringFromFile(GetTempDir() + "SQLExecLayout.xml") <> "ERROR" Then
            tmpFileName = GetTempDir() + "SQLExecLayout.xml"
            DebugPrint("frmViewer_LayoutChooser - SQLEXEC cache: " + tmpFileName)
            LayoutChooser = tmpFileName
            Exit Function
        End If

        tmpFileName = GetTempDir() + "SQLExecLayout.xml"

        ' If no file is found, a temporary SQLEXEC view object is created and its display
        ' definition is copied to the cache path, so the next call finds it at the earlier check.
        ' The source file is then deleted and the temporary object is removed from the collection.
        myObject = tmpConnection.SEQUELobjects.Add(GetProductLibrary(tmpConnection.SystemName), "SQLEXEC", SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View)
        myObject.LoadDisplayXML("")
        FileCopy(myObject.DisplayDefFile, tmpFileName)
        DeleteFile(myObject.DisplayDefFile)
        DebugPrint("frmViewer_LayoutChooser - from SQLEXEC: " + tmpFileName)

        LayoutChooser = tmpFileName
        tmpConnection.SEQUELobjects.Remove(myObject.ObjectID)
        myObject = Nothing
    End Function

End Class
