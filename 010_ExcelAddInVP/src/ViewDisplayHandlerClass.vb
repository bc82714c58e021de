' Runs view definitions against a server object and writes the returned rows into a block on the
' active Excel workbook. RunSelectedObject resolves the view's range, loads its object, fills its
' variables, runs it to save a temporary .xlsx file and passes the return code to
' sequelObject_RequestComplete, which calls LoadDataReturnedFromView to copy the columns into the
' sheet. RefreshViews runs several views in one pass, and views with unfilled variables can share
' one combined prompt whose answers are kept in promptVariableValues. The single instance keeps
' the running view in _newViewDef and its pre-run snapshot in _oldViewDef, so runs must happen one
' at a time. The remaining helpers resize the old block, rewrite formulas that pointed at it and
' test whether a proposed block overlaps another view.
Imports System.IO
Imports System.Windows.Forms
Imports ExcelAddInVP.XmlDataManagerClass
Imports ExcelAddInVP.Connections
Imports ExcelAddInVP.TraceLog
Imports Microsoft.Office.Interop

Public Class ViewDisplayHandlerClass

#Region "Singleton Code"

    'Singleton Code ===========================================================================================
    Private Shared _instance As ViewDisplayHandlerClass = Nothing
    ''' <summary>
    ''' _lock only guards the first creation of _instance; later calls to GetInstance never take it.
    ''' </summary>
    Private Shared ReadOnly _lock As New Object()

    ''' <summary>
    ''' Creates the shared instance lazily on first use; the second Nothing check inside the lock
    ''' stops two callers that both passed the first check from each creating an instance.
    ''' </summary>
    Public Shared Function GetInstance() As ViewDisplayHandlerClass
        If _instance Is Nothing Then
            SyncLock (_lock)
                If _instance Is Nothing Then
                    _instance = New ViewDisplayHandlerClass
                End If
            End SyncLock
        End If
        Return _instance
    End Function

#End Region

#Region "Run Views"

    'Run Views ===========================================================================================
    Private promptVariableValues As Dictionary(Of String, String)
    ''' <summary>
    ''' _newViewDef is the view being run now; sequelObject_RequestComplete, SearchJobLogForString
    ''' and LoadDataReturnedFromView read it instead of taking a parameter, so they only work while
    ''' a RunSelectedObject call is in progress.
    ''' </summary>
    Private _newViewDef As ViewDefinition
    ''' <summary>
    ''' _oldViewDef is a clone of a saved view taken before its object is reloaded;
    ''' LoadDataReturnedFromView uses its column list, range name, address, dynamic columns range
    ''' and old column names to compare, resize and delete the previous block. It is Nothing for a
    ''' view that was never saved.
    ''' </summary>
    Private _oldViewDef As ViewDefinition

    ''' <summary>
    ''' Returns True only when the view loaded, its variables were filled, the run finished and the
    ''' return code was 0. viewDef and _newViewDef are the same object, so every range, name and
    ''' column update made during the run lands on the caller's definition.
    ''' </summary>
    Friend Function RunSelectedObject(ByRef viewDef As ViewDefinition) As Boolean
        ' LoadingData stays True while the definition loads and is reset in both Finally blocks
        ' below.
        viewDef.LoadingData = True
        Dim status As Boolean = True
        _newViewDef = viewDef
        DebugPrint("RunSelectedObject " & _newViewDef.System & "/" & _newViewDef.Library & "/" & _newViewDef.ViewName)
        Try
            ' For a saved view the stored RangeName is tried first as a workbook name and then as
            ' a plain address; when either parses, the sheet, first cell, name and address fields
            ' are refreshed from it, so a named range that moved is followed.
            If viewDef.LoadedFromXml Then
                Dim rangeInfo As ExcelRangeFunctions.RangeInfo = ExcelRangeFunctions.ParseNamedRange(viewDef.RangeName)
                If rangeInfo Is Nothing Then
                    rangeInfo = ExcelRangeFunctions.ParseExcelRange(viewDef.RangeName)
                End If
                If rangeInfo IsNot Nothing Then
                    viewDef.SheetName = rangeInfo.SheetName
                    viewDef.RangeStart = rangeInfo.FirstCellAddress
                    viewDef.RangeName = rangeInfo.RangeName
                    viewDef.RangeAddress = rangeInfo.RangeAddress
                End If
                Try
                    ' Only checks that the address resolves; App.Range throws for an address Excel
                    ' cannot read, and that is reported and ends the run before any object is
                    ' created.
                    Dim aRange = App.Range(FixAddress(_newViewDef.RangeAddress))
                Catch ex As Exception
                    Dim msg1 = String.Format("The View definition contains an invalid range ({0}). Viewpoint is unable to load the data. Validate the View definition.{1}{2}{3}/{4}/{5}",
                                             _newViewDef.RangeAddress, vbNewLine, vbNewLine, _newViewDef.System, _newViewDef.Library, _newViewDef.ViewName)
                    ShowWarning(msg1)
                    DebugPrint(msg1)
                    Return False
                End Try
                ' The snapshot is taken here, before LoadSequelObjectIntoViewDef can replace the
                ' column and variable lists, so the later comparison sees the lists as they were
                ' saved.
                _oldViewDef = viewDef.Clone
            Else
                _oldViewDef = Nothing
            End If
            ' Connects and creates the object when needed; False means no connection or no object,
            ' and the run stops.
            If Not LoadSequelObjectIntoViewDef(_newViewDef) Then
                Dim msg2 = String.Format("Unable to load the View definition. Validate the View definition.{0}{1}{2}/{3}/{4}", vbNewLine, vbNewLine, _newViewDef.System, _newViewDef.Library, _newViewDef.ViewName)
                ShowWarning(msg2)
                DebugPrint(msg2)
                Return False
            End If
        Catch ex As Exception
            DebugPrint("Error in RunSelectedObject - loading the View definition", True, ex)
            Return False
        Finally
            ' Runs on every exit from the load phase, including the early Return False paths.
            viewDef.LoadingData = False
        End Try
        Try
            ' SetVariableValues returns False when the user cancels a prompt or filling fails;
            ' then nothing is run and the result is False.
            If SetVariableValues(_newViewDef) Then

                DebugPrint("SEQUEL Object.RUN; Running object " & _newViewDef.System & "/" & _newViewDef.Library & "/" & _newViewDef.ViewName)
                ' Alerts stay off while the object runs so Excel shows no dialogs; the outer
                ' Finally turns them back on.
                App.DisplayAlerts = False
                ' Builds a unique file name in the user's temp folder, of the form
                ' <temp>!VP!<guid>.xlsx, so runs never share a file.
                Dim TmpXlsxFilePOC As String = "!VP!" & Guid.NewGuid.ToString & ".xlsx"
                TmpXlsxFilePOC = System.IO.Path.GetTempPath & TmpXlsxFilePOC

                'PC Saved File will be a temp file with a .xlsx name
                _newViewDef.SequelObject.PCFileTypeStr = "*XLSX"
                _newViewDef.SequelObject.PCFileName = TmpXlsxFilePOC
                ' This action is the one sequelObject_RequestComplete checks; with any other
                ' action it only shows the deprecation message.
                _newViewDef.SequelObject.ObjectAction = Connections.ObjectActionEnum.PCSaveExcelAddIn

                Dim tmpobj = _newViewDef.SequelObject

                Dim objSTR = ""
                Dim retValue As RequestReturnCodes = Nothing
                Try
                    ' RunNow returns the code when the run ends, and the completion handler is
                    ' then called directly with that code and the returned text.
                    retValue = _newViewDef.SequelObject.RunNow(_newViewDef.SequelObject.ObjectLibrary, _newViewDef.SequelObject.ObjectName, objSTR)
                    sequelObject_RequestComplete(retValue, objSTR)
                Catch ex As Exception
                    DebugPrint("Error in RunSelectedObject", True, ex)
                    status = False
                End Try

                ' Any code other than 0 marks the run as failed, even when the user chose to load
                ' the data anyway.
                If retValue <> 0 Then status = False
            Else
                status = False
            End If

            Try
                ' The object is removed from the connection's collection and cleared after every
                ' attempt, so the next run of this view creates a fresh object through
                ' LoadSequelObjectIntoViewDef.
                Connections.ActiveConnection.SEQUELobjects.Remove(_newViewDef.SequelObject.ObjectID)
                _newViewDef.SequelObject = Nothing
            Catch ex As Exception
                DebugPrint("Error in RunSelectedObject - removing sequel object", True, ex)
            End Try

        Catch ex As Exception
            DebugPrint("Error in RunSelectedObject", True, ex)
        Finally
            App.DisplayAlerts = True
            _newViewDef.LoadingData = False
        End Try
        RunSelectedObject = status
    End Function

    ''' <summary>
    ''' Acts on the return code of a run that saved to a temporary .xlsx file: Normal loads it,
    ''' UnIdentified searches the job log for known warnings and may let the user load anyway,
    ''' NoRecordsAvailable offers to clear the old block, and any other code only shows a message.
    ''' </summary>
    Private Sub sequelObject_RequestComplete(ByRef returnCode As Connections.RequestReturnCodes, ByRef returnData As String)
        Dim sequelObject = _newViewDef.SequelObject
        If Not _newViewDef.SequelObject.ObjectAction = Connections.ObjectActionEnum.PCSaveExcelAddIn Then
            'At this time all SEQUEL commands should be dedicated to
            'loading data into the spreadsheet
            MessageBox.Show("The use of the legacy Excel Add-In has been deprecated.", "Viewpoint - ExcelAddInVP")
            Exit Sub
        Else
            Select Case returnCode
                Case RequestReturnCodes.Normal

                    Try
                        LoadDataReturnedFromView(_newViewDef.SequelObject.PCFileName)
                        ' Set only when LoadDataReturnedFromView returned without throwing.
                        ViewpointReferencesDefined = True
                    Catch ex As Exception
                        DebugPrint("An error occurred in LoadDataReturnedFromView.", True, ex)
                    End Try

                Case RequestReturnCodes.UnIdentified
                    'Unidentified error which occurred while attempting to get new data for a View
                    Dim msg As String = ""
                    Dim joblogMsg As String = ""
                    ' Two kinds of job log message are collected, each on its own line, so the
                    ' user can see why the run ended abnormally.
                    joblogMsg = SearchJobLogForString("Records skipped")
                    If joblogMsg.Length > 0 Then msg = msg & joblogMsg & vbNewLine
                    joblogMsg = SearchJobLogForString("limit exceeded")
                    If joblogMsg.Length > 0 Then msg = msg & joblogMsg & vbNewLine

                    ' A missing file means there is nothing to load, so the user is told and
                    ' nothing is deleted.
                    If Not File.Exists(_newViewDef.SequelObject.PCFileName) Then
                        Dim message = String.Format("An error occurred and the temporary data file was not created for {0}.", _newViewDef.ViewName)
                        DebugPrint(message)
                        MessageBox.Show(message, "Viewpoint - ExcelAddInVP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    ElseIf msg.Length > 0 Then
                        Dim retVal = System.Windows.Forms.MessageBox.Show(String.Format("{0}{1}Do you want to load the data from {2} anyway?", msg, vbNewLine, _newViewDef.ViewName),
                                                                          "Viewpoint - ExcelAddInVP", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If retVal = DialogResult.Yes Then
                            Try
                                LoadDataReturnedFromView(_newViewDef.SequelObject.PCFileName)
                                ViewpointReferencesDefined = True
                            Catch ex As Exception
                                DebugPrint("An error occurred in LoadDataReturnedFromView.", True, ex)
                            End Try
                        Else
                            ' Declining removes the temp file here, because
                            ' LoadDataReturnedFromView, which deletes it after loading, is not
                            ' called.
                            File.Delete(_newViewDef.SequelObject.PCFileName)
                            Exit Sub
                        End If
                    Else
                        Dim message = String.Format("An unidentified error occurred while running {0}. Check joblog for possible errors.", _newViewDef.ViewName)
                        DebugPrint(message)
                        MessageBox.Show(message, "Viewpoint - ExcelAddInVP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        File.Delete(_newViewDef.SequelObject.PCFileName)
                        Exit Sub
                    End If

                ' IM164174: Add this return code as not available in the SEQUEL RequestReturnCode enum.
                Case Connections.RequestReturnCodes.NoRecordsAvailable
                    'No Records were available for the View.  Offer to clear the data from the existing View
                    DebugPrint("SEQUEL.DATA.Return Code; NO Records Available ")
                    ' Only a saved view has an old block on the sheet to clear; a new view just
                    ' reports the empty result.
                    If _newViewDef.LoadedFromXml Then
                        If MessageBox.Show(String.Concat("No Records Returned for ", _newViewDef.ViewName, vbNewLine & "Clear Old Data?"), "Viewpoint - ExcelAddInVP", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Dim viewRange = App.Range(FixAddress(_newViewDef.RangeAddress))
                            If _newViewDef.IncludeHeaderRow Then 'remove header row
                                ' Skips the header row so the column titles stay. Example: A1:D11
                                ' with a header is offset to A2:D12 and resized to 10 rows by 4
                                ' columns, giving A2:D11.
                                viewRange = viewRange.Offset(1, 0).Resize(viewRange.Rows.Count - 1, viewRange.Columns.Count)
                            End If
                            viewRange.Clear()
                        End If
                    Else
                        MessageBox.Show("No Records Returned!", "Viewpoint - ExcelAddInVP")
                    End If
                Case Else
                    'Error Returned from SEQUEL PC.  Review SEQUEL Job Log and User Job Log when this occurs.
                    MessageBox.Show("No records available!  Check joblog for possible errors", "Viewpoint - ExcelAddInVP")   'CaseElse rudimentary error
                    DebugPrint("SEQUEL.DATA.Return Code; CaseElse")
                    DebugPrint("SEQUEL.DATA.Return Err Code - CLEAR Flags")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Walks the job log lines in the order returned and gives back the first line containing
    ''' searchString, minus its first 11 characters. It stops and returns an empty string as soon as
    ''' it meets a line containing "results from VIEWDEF", so messages after that line are never
    ''' considered.
    ''' </summary>
    Private Function SearchJobLogForString(ByVal searchString As String) As String
        'Review the job log looking for a match to the part of a string that is dynamic for different views.
        Dim returnMessage As String = ""
        Dim joblogLines As String()

        joblogLines = _newViewDef.SequelObject.SEQUELconnection.GetJobLog("0", 1, 100)
        For Each joblogLine As String In joblogLines
            '' Search for the last bytes of data
            If joblogLine.Contains("results from VIEWDEF") Then
                Exit For
            ElseIf joblogLine.Contains(searchString) Then
                ' Drops the first 11 characters of the matching line and keeps the rest as the
                ' message text.
                returnMessage = joblogLine.Substring(11)
                Exit For
            End If
        Next
        Return (returnMessage)
    End Function

#End Region

#Region "Refresh Views"

    ''' <summary>
    ''' Runs a list of views as one refresh. Views whose variables are not all filled from linked
    ''' cells are collected; when two or more remain, one combined prompt covers them all, otherwise
    ''' each view prompts for itself inside RunSelectedObject.
    ''' </summary>
    Friend Sub RefreshViews(ByVal viewList As List(Of ViewDefinition))
        If viewList.Count = 0 Then
            Exit Sub
        End If

        Dim groupedViews As New List(Of String)
        Dim promptedSystem = ""

        For Each vd As ViewDefinition In viewList
            If vd.SequelObject Is Nothing Then
                ' LoadSequelObjectIntoViewDef rebuilds ColumnList from the object, so a saved
                ' view's column list is set aside and put back here; LoadDataReturnedFromView
                ' later compares against it.
                Dim savedColumns = vd.ColumnList
                If Not LoadSequelObjectIntoViewDef(vd) Then
                    ' One view that fails to load ends the whole refresh before any view is run.
                    Exit Sub
                End If
                If vd.LoadedFromXml Then vd.ColumnList = savedColumns
            End If
            'Set all variables to "" so that the SW prompt isn't pre-filled
            For Each var In vd.SequelObject.SEQUELvariables
                ' Values are blanked first so that only values taken from linked cells count as
                ' filled in the test below.
                var.VariableValue = ""
            Next
            If vd.SequelObject.SEQUELvariables.count > 0 Then 'One or more Variables are selected from the View
                SetDefinedVariables(vd, True)
                For Each var In vd.SequelObject.SEQUELvariables
                    If String.IsNullOrEmpty(var.VariableValue) Then
                        ' Adds one entry of the form " /V:system/library/view  /Q:N" per view;
                        ' Exit For keeps it to one entry even when several variables are empty.
                        groupedViews.Add(" /V:" & vd.System & "/" & vd.Library & "/" & vd.ViewName & "  /Q:N")
                        Exit For
                    End If
                Next
            End If
        Next

        ' With zero or one prompted view no combined prompt is shown and the views run directly.
        ' With two or more, a cancelled combined prompt skips every run.
        If groupedViews.Count <= 1 OrElse ShowCombinedPrompt(groupedViews, promptedSystem) Then
            For Each vd As ViewDefinition In viewList
                Try
                    ' Each run is wrapped on its own so that an exception in one view does not
                    ' stop the rest of the list.
                    RunSelectedObject(vd)
                    ' RunSelectedObject normally clears SequelObject already, in which case
                    ' ClearVariableValues gets Nothing and returns at once.
                    ClearVariableValues(vd.SequelObject)
                Catch ex As Exception
                End Try

            Next
            'release the stored variable values
            promptVariableValues = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Takes Object so it can reach SEQUELvariables late-bound and accept Nothing.
    ''' </summary>
    Private Sub ClearVariableValues(view As Object)
        If view Is Nothing Then Exit Sub
        For Each var In view.SEQUELvariables
            var.VariableValue = ""
        Next
    End Sub

    ''' <summary>
    ''' Shows one prompt for all listed views through the active connection, owned by the Excel
    ''' window. A result with no ObjectID counts as cancelled. Otherwise each answered variable is
    ''' stored by name in promptVariableValues, which SetVariableValues reads for every view in the
    ''' batch and RefreshViews releases afterwards.
    ''' </summary>
    Private Function ShowCombinedPrompt(ByVal promptedViewList As List(Of String), ByVal promptedSystem As String) As Boolean
        Dim showPrompt = ActiveConnection.combinePrompts(promptedViewList.ToArray, App.Hwnd)
        If showPrompt.ObjectID = Nothing Then Return False
        promptVariableValues = New Dictionary(Of String, String)
        For Each var As Object In showPrompt.SEQUELvariables
            ' Dictionary.Add throws on a duplicate key, so each variable name may appear only once
            ' in the prompt result.
            promptVariableValues.Add(var.VariableName, var.VariableValue)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Fills the object's variables in priority order: all blank, then values from a combined
    ''' prompt matched by name, then values read from linked cells, and only if some value is still
    ''' empty the object's own prompt dialog. Returns True when there are no variables or all were
    ''' filled or confirmed, False on cancel or error.
    ''' </summary>
    Private Function SetVariableValues(ByVal viewDef As ViewDefinition)
        If viewDef.SequelObject.SEQUELvariables.count = 0 Then Return True

        'set all variable lengths to be 0
        For Each var In viewDef.SequelObject.SEQUELvariables
            var.VariableValue = ""
        Next

        Try
            If promptVariableValues IsNot Nothing Then
                For Each var In viewDef.SequelObject.SEQUELvariables
                    Dim value = ""
                    If promptVariableValues.TryGetValue(var.VariableName, value) Then
                        var.VariableValue = value
                    End If
                Next
            End If
            ' Linked cell values are applied after the combined prompt values, so a variable bound
            ' to a cell takes the cell value over the prompted answer.
            SetDefinedVariables(viewDef, False)

            Dim showPrompt As Boolean = False
            For Each var In viewDef.SequelObject.SEQUELvariables
                If String.IsNullOrEmpty(var.VariableValue) Then
                    showPrompt = True
                    Exit For
                End If
            Next

            If showPrompt Then
                ' The watcher is started with the " - AutoPrompt" text and the Excel window handle
                ' before the modal prompt opens; the Finally below stops it on every path,
                ' including when no prompt was shown.
                StartPromptDialogWatcher(" - AutoPrompt", ExcelWindow.Handle)
                DebugPrint("Showing variable prompt for view " & viewDef.System & "/" & viewDef.Library & "/" & viewDef.ViewName)
                ' Any result from ShowPrompt other than True is treated as a cancel, and the view
                ' is not run.
                If Not viewDef.SequelObject.SEQUELvariables.ShowPrompt(False, False, False, CInt(ExcelWindow.Handle), False) = True Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("Error setting variables." & vbNewLine & ex.Message, "Viewpoint - ExcelAddInVP")
            Return False
        Finally
            StopPromptDialogWatcher()
        End Try
    End Function

    ''' <summary>
    ''' Copies values from cells bound to variables into the object's variables. Stored names lack
    ''' the leading &amp; that object variable names carry, so they are compared as &amp; plus the
    ''' name. Numbers, dates, expressions and text that already holds a double quote or an asterisk
    ''' pass unchanged; any other text is wrapped in double quotes, so cell text ABC becomes "ABC".
    ''' </summary>
    Private Sub SetDefinedVariables(viewDef As ViewDefinition, showError As Boolean)
        If viewDef.VariableList.Count <= 0 Then Exit Sub
        Try
            For Each var In viewDef.SequelObject.SEQUELvariables
                For Each varInfo As ViewDefinition.VariableInfo In viewDef.VariableList
                    If String.Format("&{0}", varInfo.Name) = var.VariableName Then
                        ' A variable with no bound cell keeps its current value; Exit For moves on
                        ' to the next object variable.
                        If String.IsNullOrEmpty(varInfo.ValueRangeAddress) Then Exit For
                        Dim value As Object
                        ' An address Excel cannot read throws, and the Catch below then ends the
                        ' whole loop, leaving variables handled earlier already set.
                        value = App.Range(FixAddress(varInfo.ValueRangeAddress)).Value
                        Dim text As String = Convert.ToString(value)
                        If var.VariableType = Connections.ValidVariableTypes.Number Or
                            var.VariableType = Connections.ValidVariableTypes.DateVar Then
                            var.VariableValue = value
                        ElseIf var.VariableType = Connections.ValidVariableTypes.Expr Then
                            var.VariableValue = value
                        ElseIf text.Contains("""") Then
                            var.VariableValue = value
                        ElseIf text.Contains("*") Then
                            var.VariableValue = value
                        Else
                            var.VariableValue = """" + text + """"
                        End If
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            ShowWarning("Invalid saved variable ranges found. Validate the View definition." & vbNewLine & viewDef.ViewName)
            DebugPrint(String.Format("Error in SetDefinedVariables for View {0}", viewDef.ViewName), True, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the returned rows from the temporary workbook into the view's block. In order: open
    ''' the file, snapshot the receiving sheet into it, rebuild ColumnList from the returned
    ''' headings, resize the old block for a saved view, create the block and per-column names, copy
    ''' each included column, then close and delete the file and record the new column names for the
    ''' next refresh.
    ''' </summary>
    Private Sub LoadDataReturnedFromView(ByVal TmpXlsxFilePOC As String)
        Dim app = Common.App

        ' Screen updating stays off until the temporary workbook is closed near the end.
        app.ScreenUpdating = False

        Dim activeSheet As Excel.Worksheet = Common.Workbook.ActiveSheet
        Dim receivingWkbk As Excel.Workbook = Common.Workbook

        Dim receivingWS As Excel.Worksheet    'The variable named receivingWS will be set to the receiving worksheet within the receivingWkbk
        Dim receivingRg As Excel.Range     'The variable named receivingRg will be set to the receiving cell in receivingWS

        'Open Temp XLSX file
        Dim tmpDataWKBK As Excel.Workbook = app.Workbooks.Open(
                           TmpXlsxFilePOC, ReadOnly:=True)
        ' Minimized so the temporary workbook does not take over the window while data is copied.
        tmpDataWKBK.Windows(1).WindowState =
                 Excel.XlWindowState.xlMinimized

        'PC Saved File will ALWAYS be transposed; sheets will be ordered, cols will be rows
        Dim sendingWS As Excel.Worksheet = tmpDataWKBK.Worksheets(1)
        ' UsedRange covers the heading row plus all returned rows; row 1 holds the column
        ' headings.
        Dim sendingRg As Excel.Range = sendingWS.UsedRange

        ' Marks the workbook as changed so that it can be saved afterwards.
        receivingWkbk.Saved = False    'leave the workbook as dirty so that it can be saved.
        receivingWkbk.Activate()

        receivingRg = app.Range(FixAddress(_newViewDef.RangeAddress))
        receivingWS = receivingRg.Worksheet
        ' Copies the receiving sheet into the temporary workbook right after the data sheet,
        ' before anything is resized, so nextSendingWS is a snapshot whose cell formats are pasted
        ' back later at the same addresses.
        receivingWS.Copy(After:=sendingWS)

        Dim nextSendingWS As Excel.Worksheet = sendingWS.[Next]
        receivingWS.Activate()

        ' Kept so the user's selection can be restored after the copy operations change it.
        Dim previouslySelected As Excel.Range = app.Selection

        Try
            DebugPrint("LoadDataReturnedFromView - start")
            ' Store the number of original columns before data is changed
            _newViewDef.ReturnedColumnCount = sendingRg.Columns.Count
            _newViewDef.SelectedColumnCount = 0

            Dim selectedColumnList As List(Of String) = _newViewDef.SelectedColumnNames.Split({"@"c}, StringSplitOptions.RemoveEmptyEntries).ToList

            ' Review all columns returned from the object
            Dim columnInfoList As New List(Of ViewDefinition.ColumnInfo)
            DebugPrint("LoadDataReturnedFromView - build the column list Object - start")
            Try
                For i As Integer = 1 To sendingRg.Columns.Count
                    ' Create a Column info from each returned column
                    Dim currentColInfo As New ViewDefinition.ColumnInfo
                    currentColInfo.HeaderText = sendingRg.Item(1, i).Value.ToString
                    'remove spaces and '|' from the header text in InternalName to keep it consistent with VP DesignerEdit 
                    currentColInfo.InternalName = currentColInfo.HeaderText.Replace(" ", "").Replace("|", "")
                    ' The saved selection is an @-separated list of internal names, and an empty
                    ' list includes every column. Example: "CUSTNO@NAME@" gives two names;
                    ' headings "CUST NO", "NAME" and "CITY" become CUSTNO, NAME and CITY, so the
                    ' first two are included and SelectedColumnCount ends at 2.
                    If selectedColumnList.Count = 0 OrElse selectedColumnList.IndexOf(currentColInfo.InternalName) >= 0 Then
                        ' This is an initial setup or the column is in the list saved with the VP definition
                        currentColInfo.Include = True
                        _newViewDef.SelectedColumnCount += 1
                    End If
                    ' save the column info to the list
                    columnInfoList.Add(currentColInfo)
                Next
                ' Load the list into the class ColumnList
                _newViewDef.ColumnList = columnInfoList
            Catch ex As Exception
                DebugPrint("LoadDataReturnedFromView - build the column list object - error occurred", True, ex)
            End Try
            DebugPrint("LoadDataReturnedFromView - build the column list Object - done")

            ' offsetFromHeaderRow is 1 when the block keeps a header row above the data and 0
            ' otherwise; it shifts the receiving range and the resize arithmetic.
            Dim offsetFromHeaderRow As Integer = 0
            If _newViewDef.IncludeHeaderRow Then
                offsetFromHeaderRow = 1
            End If
            ' The heading row is always dropped from the sending range, whether or not the block
            ' shows a header; headings are copied cell by cell in the copy loop.
            sendingRg = sendingRg.Offset(1).Resize(sendingRg.Rows.Count - 1)

            _newViewDef.ReturnedDataRowCount = sendingRg.Rows.Count
            ' A MaxNumberOfRecords of 0 means no limit. Example: a limit of 100 with 250 returned
            ' rows writes 100 rows; a limit of 0 writes all 250.
            Dim rowsToInsert = If(_newViewDef.MaxNumberOfRecords = 0, _newViewDef.ReturnedDataRowCount, Math.Min(_newViewDef.MaxNumberOfRecords, _newViewDef.ReturnedDataRowCount))
            ' Need to check if column lists are the Same
            ' If so we need to clear the rows and add back in instead of deleting the range
            Dim gotColumnList As Boolean = False
            ' Only a saved view has an existing block to compare with and resize.
            If _newViewDef.LoadedFromXml Then
                ' gotColumnList is True when the returned columns differ from the saved ones; then
                ' the snapshot formats are not pasted back, because column positions may have
                ' changed.
                If Not ColumnListsAreEqual(_oldViewDef.ColumnList, _newViewDef.ColumnList) Then
                    gotColumnList = True
                End If

                DebugPrint("LoadDataReturnedFromView - resize data range - start")
                Try
                    Dim xrange As Excel.Range = app.Range(FixAddress(_newViewDef.RangeAddress))
                    Dim dynRange As Excel.Range = Nothing
                    ' The dynamic columns range is passed along so its rows are inserted or
                    ' deleted together with the block.
                    If _newViewDef.DynamicColumnsRange.Length > 0 Then
                        dynRange = app.Range(FixAddress(_oldViewDef.DynamicColumnsRange))
                    End If
                    ' Brings the block to rowsToInsert data rows plus the header row and to
                    ' SelectedColumnCount columns.
                    ResizeDataRange(xrange, dynRange, rowsToInsert, offsetFromHeaderRow, _newViewDef.SelectedColumnCount)

                    'Do any formula fills in dynamic columns as part of resizing
                    If dynRange IsNot Nothing Then
                        Dim initialRange As Excel.Range = dynRange.Resize(1)
                        Dim fillRange As Excel.Range = dynRange.Resize(rowsToInsert)
                        ' The first row of the dynamic range is autofilled down over all
                        ' rowsToInsert rows; with a single row there is nothing to fill.
                        If rowsToInsert > 1 Then initialRange.AutoFill(fillRange, Excel.XlAutoFillType.xlFillDefault)
                        _newViewDef.DynamicColumnsRange = fillRange.Address()
                    End If
                Catch ex As Exception
                    DebugPrint("LoadDataReturnedFromView - resize data range - error occurred", True, ex)
                End Try

                DebugPrint("LoadDataReturnedFromView - resize data range - done")

            End If

            ' Limit the sending range to the number of rows to insert
            If sendingRg.Rows.Count <> rowsToInsert Then
                ' Trims the source to the limit so only rowsToInsert rows are copied.
                sendingRg = sendingRg.Resize(rowsToInsert)
            End If

            ' Find and select the range in the receiving sheet that matches the new data size
            receivingRg = receivingRg.Offset(offsetFromHeaderRow)
            ' receivingRg now starts at the first data cell, below the header when there is one,
            ' and spans exactly the rows and included columns being written.
            receivingRg = receivingRg.Resize(rowsToInsert, _newViewDef.SelectedColumnCount)

            ' RangeAddress covers header plus data. Example: data written to B3:D12 with a header
            ' gives =Sheet1!$B$2:$D$12.
            _newViewDef.RangeAddress = String.Format("={0}!{1}", receivingRg.Worksheet.Name,
                                                     receivingRg.Offset(-offsetFromHeaderRow, 0).
                                                     Resize(receivingRg.Rows.Count + offsetFromHeaderRow).
                                                     Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1))
            _newViewDef.RangeColumnCount = receivingRg.Columns.Count

            ' Create a new named range for the entire block of data returned from SEQUEL
            Dim RangeNameBase = ""
            If _newViewDef.LoadedFromXml Then
                DebugPrint("LoadDataReturnedFromView - remove previous named ranges - start")
                Try
                    ' A saved view keeps its base name, the old block name without the NB_ prefix,
                    ' so the recreated names match the previous ones; the old block name and every
                    ' old per-column name are deleted first so Names.Add can create them again.
                    RangeNameBase = _oldViewDef.RangeName.Replace("NB_", "")
                    ' Delete the old named ranges (whole Block and each column)
                    Dim xrange As Excel.Range = receivingWS.Range(FixAddress(_oldViewDef.RangeAddress))
                    ExcelRangeFunctions.DeleteNamedRange(_oldViewDef.RangeName, receivingWkbk)
                    For Each col In _oldViewDef.OldDataRangeNames
                        ExcelRangeFunctions.DeleteNamedRange(col, receivingWkbk)
                    Next
                Catch ex As Exception
                    DebugPrint("LoadDataReturnedFromView - remove previous named ranges - error occurred", True, ex)
                End Try

                DebugPrint("LoadDataReturnedFromView - remove previous named ranges - done")

            Else
                'Creating for the first time from a saved View definition
                RangeNameBase = String.Format("{0}_{1}", _newViewDef.ViewName, Date.Now.ToString("HHmmss"))
                ' A new view's base name is the view name plus the current time as HHmmss, such as
                ' SALES_140322 before cleansing, and the block name gets the NB_ prefix.
                RangeNameBase = ExcelRangeFunctions.CleanseNamedRange(RangeNameBase)
                _newViewDef.RangeName = "NB_" & RangeNameBase
            End If

            ' Create the new names
            ' Ranges are created from leftmost to rightmost
            DebugPrint("LoadDataReturnedFromView - create new named ranges - start")
            Try
                ' ColumnRanges is rebuilt as one string of name@address^ entries, one for each
                ' returned column, excluded ones included.
                _newViewDef.ColumnRanges = ""
                'Add new name for block on sheet
                receivingWkbk.Names.Add(_newViewDef.RangeName, receivingWS.Range(FixAddress(_newViewDef.RangeAddress)))
                Dim colPosition As Integer = 0
                Dim selectedOrdinal As Integer = 1
                For Each col As Excel.Range In sendingRg.Columns
                    Dim columnInfo = _newViewDef.ColumnList.Item(colPosition)
                    ' The letter in each column name counts every returned column from the block's
                    ' first column, while the address uses selectedOrdinal, which counts only
                    ' included columns. Example: a block starting in column B with three returned
                    ' columns where the second is excluded gets names ending _B, _C and _D; the
                    ' first maps to column B, the second is marked Removed and the third goes to
                    ' column C.
                    Dim colName As String = ExcelRangeFunctions.GetExcelColumnName(receivingRg.Columns.Column + colPosition)
                    'index column on sheet
                    columnInfo.DataRangeName = String.Format("LC_{0}_{1}", RangeNameBase, colName)
                    If columnInfo.Include Then
                        Dim rng As Excel.Range = receivingRg.Columns.Item(selectedOrdinal)
                        columnInfo.DataRangeAddress = String.Format("={0}!{1}", receivingWS.Name, rng.Address())
                        receivingWkbk.Names.Add(columnInfo.DataRangeName, "=" & FixAddress(columnInfo.DataRangeAddress))
                        selectedOrdinal += 1
                    Else
                        ' Excluded columns get no workbook name; their address records the
                        ' internal name with a -Removed suffix.
                        columnInfo.DataRangeAddress = String.Format("{0}-Removed", columnInfo.InternalName)
                    End If
                    _newViewDef.ColumnRanges &= String.Format("{0}@{1}^", columnInfo.DataRangeName, columnInfo.DataRangeAddress)
                    colPosition += 1
                Next

            Catch ex As Exception
                DebugPrint("LoadDataReturnedFromView - create new named ranges - error occurred", True, ex)
            End Try
            DebugPrint("LoadDataReturnedFromView - create new named ranges - done")

            DebugPrint("LoadDataReturnedFromView - copy data columns - start")
            ' Copy the data from each column to the selected column
            Try
                Dim colPosition As Integer = 0
                For Each col As Excel.Range In sendingRg.Columns
                    Dim columnInfo = _newViewDef.ColumnList.Item(colPosition)
                    If columnInfo.Include Then
                        ' The target is found through the per-column name created above, so a
                        ' column whose name could not be added throws here and ends the copy loop.
                        Dim receivingCol As Excel.Range = receivingWS.Range(columnInfo.DataRangeName)
                        col.Copy(receivingCol)
                        If _newViewDef.IncludeHeaderRow Then
                            ' After the heading row was dropped from sendingRg, the heading in the
                            ' temporary sheet sits one row above the first data cell.
                            Dim colHeaderCell As Excel.Range = col.Cells(1, 1).offset(-1)
                            Dim receivingColHeader As Excel.Range = receivingCol.Cells(1, 1).offset(-1)
                            colHeaderCell.Copy(receivingColHeader)
                        End If

                        If _newViewDef.LoadedFromXml AndAlso Not gotColumnList Then
                            ' Copy the formatting information from the copied sheet to the receiving sheet
                            Dim receivingColFrmt As Excel.Range = receivingCol.Resize(1)
                            nextSendingWS.Range(FixAddress(receivingColFrmt.Address)).Copy()
                            receivingCol.PasteSpecial(PasteType:=Excel.XlPasteType.xlPasteFormats,
                                                      Operation:=Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)

                            If _newViewDef.IncludeHeaderRow Then
                                Dim colFrmt As Excel.Range = receivingColFrmt.offset(-1)
                                nextSendingWS.Range(FixAddress(colFrmt.Address)).Copy()
                                receivingWS.Range(FixAddress(colFrmt.Address)).
                                    PasteSpecial(PasteType:=Excel.XlPasteType.xlPasteFormats,
                                                 Operation:=Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
                            End If
                            ' Ends copy mode so the copy marquee from the format copies does not
                            ' remain.
                            app.CutCopyMode = False
                        End If
                    End If
                    colPosition += 1
                Next
            Catch ex As Exception
                DebugPrint("LoadDataReturnedFromView - copy data columns - error occurred", True, ex)
            End Try

            DebugPrint("LoadDataReturnedFromView - copy data columns - done")

        Catch ex As Exception
            ShowWarning(String.Format("An error occurred while loading the data from View {0}.{1}It is recommended that you restart Excel and discard the changes to this workbook.{2}{3}",
                                      _newViewDef.ViewName, vbNewLine, vbNewLine, ex.Message))
            DebugPrint(String.Format("Error in LoadDataReturnedFromView for View {0}", _newViewDef.ViewName), True, ex)
        End Try

        DebugPrint("LoadDataReturnedFromView - close source file and delete - start")
        Try
            ' Close the source file and delete it
            app.DisplayAlerts = False
            tmpDataWKBK.Close()
            app.DisplayAlerts = True

            ' Return to the previously active worksheet
            activeSheet.Activate()

            ' The selection is restored only when it lies on the sheet being returned to, because
            ' Select works only on the active sheet.
            If previouslySelected.Worksheet Is activeSheet Then
                previouslySelected.Select()
            End If
            app.ScreenUpdating = True
            Try
                ' Deletion errors are ignored; a leftover temp file does not affect the loaded
                ' data.
                File.Delete(TmpXlsxFilePOC)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            DebugPrint("LoadDataReturnedFromView - close source file and delete - error occurred", True, ex)
        End Try
        DebugPrint("LoadDataReturnedFromView - close source file and delete - done")

        ' Update the sheet definition with any data range names that were created for new columns
        Try
            ' OldDataRangeNames is rebuilt from every column, included or not, so the next refresh
            ' of this view can delete these names before recreating them.
            _newViewDef.OldDataRangeNames = New List(Of String)
            For Each colDef In _newViewDef.ColumnList
                _newViewDef.OldDataRangeNames.Add(colDef.DataRangeName)
            Next
            ' A new view marked to be embedded is registered and saved once; as LoadedFromXml it
            ' takes the saved-view path, with resize and name cleanup, on its next run.
            If Not _newViewDef.LoadedFromXml AndAlso _newViewDef.EmbedInWorkbook Then
                ' The workbook is saved, reload the View definition
                _newViewDef.LoadedFromXml = True
                XmlDataManager.AllViewDefs.Add(_newViewDef)
                XmlDataManager.SaveViewDefXml(_newViewDef)
            End If
        Catch ex As Exception
            DebugPrint("Error in LoadDataReturnedFromView when trying to update data range names.", True, ex)
        End Try
        DebugPrint("LoadDataReturnedFromView - done")
    End Sub

    ''' <summary>
    ''' The lists match only when they have the same length and each position agrees on
    ''' InternalName, HeaderText and Include; order counts, so a reordered column set is treated as
    ''' different.
    ''' </summary>
    Private Function ColumnListsAreEqual(ByVal list1 As List(Of ViewDefinition.ColumnInfo),
                                         ByVal list2 As List(Of ViewDefinition.ColumnInfo)) As Boolean
        If list1.Count <> list2.Count Then Return False
        For i As Integer = 0 To list1.Count - 1
            Dim obj1 = list1(i)
            Dim obj2 = list2(i)
            If Not obj1.InternalName = obj2.InternalName OrElse
                       Not obj1.HeaderText = obj2.HeaderText OrElse
                       Not obj1.Include = obj2.Include Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Resizes the old block in place, leaving everything outside it. Rows are handled first, on
    ''' the block extended to its dynamic columns; when the row count changes, formulas that pointed
    ''' at the old data columns are rewritten to the new ones. Columns are then added or removed at
    ''' the right edge over the new row count. Example: an old block of 11 rows (header plus 10)
    ''' receiving 15 data rows gives newRowCount 16, so 5 rows are inserted.
    ''' </summary>
    Private Sub ResizeDataRange(ByVal oldRange As Excel.Range, ByVal oldDynRange As Excel.Range, ByVal dataRowCount As Integer, ByVal headerRowCount As Integer, ByVal newColCount As Integer)
        Dim oldRowCount As Integer = oldRange.Rows.Count
        Dim oldColCount As Integer = oldRange.Columns.Count
        Dim newRowCount As Integer = dataRowCount + headerRowCount

        Dim copyFromRange As Excel.Range = Nothing
        ' Check the row count
        Dim testRange = oldRange
        If oldDynRange IsNot Nothing Then
            ' testRange runs from the block's top-left cell to the bottom-right cell of the
            ' dynamic range, so rows are inserted or deleted across both.
            testRange = CType(oldRange.Worksheet, Excel.Worksheet).Range(oldRange.Cells(1, 1), oldDynRange.Cells(oldDynRange.Rows.Count, oldDynRange.Columns.Count))
        End If
        Select Case newRowCount
            Case Is > oldRowCount
                copyFromRange = InsertCellRows(testRange, newRowCount - oldRowCount)
            Case Is < oldRowCount
                copyFromRange = DeleteCellRows(testRange, oldRowCount - newRowCount)
        End Select
        If newRowCount <> oldRowCount Then
            ' Header rows are removed from both ranges so only data addresses are compared, for
            ' example B1:B11 and B1:B16 become B2:B11 and B2:B16.
            If headerRowCount > 0 Then
                testRange = RemoveHeaderRowFromRange(testRange)
                copyFromRange = RemoveHeaderRowFromRange(copyFromRange)
            End If
            UpdateColumnReferences(testRange, copyFromRange)
        End If
        ' Check the column count
        Select Case newColCount
            Case Is > oldColCount
                ' The column step uses only the block itself, without the dynamic columns, resized
                ' to the new row count, and rewrites no formulas.
                copyFromRange = InsertCellColumns(oldRange.Resize(newRowCount), newColCount - oldColCount)
            Case Is < oldColCount
                copyFromRange = DeleteCellColumns(oldRange.Resize(newRowCount), oldColCount - newColCount)
        End Select
    End Sub

    ''' <summary>
    ''' Moves the range down one row and drops its last row, which gives the same range without its
    ''' first row.
    ''' </summary>
    Private Function RemoveHeaderRowFromRange(ByRef range As Excel.Range) As Excel.Range
        Dim tmpRange = range.Offset(1)
        Return tmpRange.Resize(tmpRange.Rows.Count - 1)
    End Function

    ''' <summary>
    ''' Inserts rowsToInsert rows of cells just below the range, within the range's columns,
    ''' shifting cells below downward, and returns the range grown by that many rows.
    ''' </summary>
    Private Function InsertCellRows(ByVal oldrange As Excel.Range, ByVal rowsToInsert As Integer) As Excel.Range
        Dim row As Excel.Range
        Dim totalRows As Integer
        ' Add a row that becomes the last row of oldrange (because of Extend property).
        row = oldrange.Rows.Item(oldrange.Rows.Count + 1).Resize(rowsToInsert)
        ' Make the new row the same color as the row above it.
        row.Insert(Shift:=Excel.XlInsertShiftDirection.xlShiftDown, CopyOrigin:=Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)
        totalRows = oldrange.Rows.Count + rowsToInsert
        Return oldrange.Resize(totalRows)
    End Function

    ''' <summary>
    ''' Deletes the bottom rowsToDelete rows of the range, only within its columns, shifting cells
    ''' below upward, and returns the shortened range. Example: a range starting at row 5 with 11
    ''' rows and 3 to delete removes rows 13 to 15 and returns 8 rows.
    ''' </summary>
    Private Function DeleteCellRows(ByVal oldRange As Excel.Range, ByVal rowsToDelete As Integer) As Excel.Range
        Dim totalRows As Integer
        totalRows = oldRange.Rows.Count
        Dim rangeToDelete = CType(oldRange.Worksheet, Excel.Worksheet).Range(oldRange.Worksheet.Cells(oldRange.Row + totalRows - rowsToDelete, oldRange.Column),
                                                       oldRange.Worksheet.Cells(oldRange.Row + totalRows - 1, oldRange.Column + oldRange.Columns.Count - 1))
        rangeToDelete.Delete(Shift:=Excel.XlDeleteShiftDirection.xlShiftUp)
        oldRange = oldRange.Resize(totalRows - rowsToDelete)
        Return oldRange
    End Function

    ''' <summary>
    ''' Inserts columnsToInsert columns of cells just right of the range, within its rows, shifting
    ''' cells rightward with the format of the column to the left, and returns the widened range.
    ''' </summary>
    Private Function InsertCellColumns(ByVal oldrange As Excel.Range, ByVal columnsToInsert As Integer) As Excel.Range
        Dim column As Excel.Range
        Dim totalColumns As Integer
        ' Add a column that becomes last column of oldrange (because of Extend property).
        column = oldrange.Columns.Item(oldrange.Columns.Count + 1).Resize(, columnsToInsert)
        ' Make the new column the same color as the column to the left of it.
        column.Insert(Shift:=Excel.XlInsertShiftDirection.xlShiftToRight, CopyOrigin:=Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)
        totalColumns = oldrange.Columns.Count + columnsToInsert
        Return oldrange.Resize(, totalColumns)
    End Function

    ''' <summary>
    ''' Deletes the rightmost columnsToDelete columns of the range, shifting cells to their right
    ''' leftward. Example: B2:F20 with 2 to delete removes E2:F20 and returns B2:D20.
    ''' </summary>
    Private Function DeleteCellColumns(ByVal oldrange As Excel.Range, ByVal columnsToDelete As Integer) As Excel.Range
        Dim totalCols As Integer
        totalCols = oldrange.Columns.Count
        Dim rangeToDelete = CType(oldrange.Worksheet, Excel.Worksheet).Range(oldrange.Worksheet.Cells(oldrange.Row, oldrange.Column + totalCols - columnsToDelete),
                                                       oldrange.Worksheet.Cells(oldrange.Row + oldrange.Rows.Count - 1, oldrange.Column + totalCols - 1))
        rangeToDelete.Delete(Shift:=Excel.XlDeleteShiftDirection.xlShiftToLeft)
        oldrange = oldrange.Resize(, totalCols - columnsToDelete)
        Return oldrange
    End Function

    ''' <summary>
    ''' For each column, searches formulas in the sheet's used range for the old column address
    ''' without $ signs, as a partial match, and replaces it with the new address in every formula
    ''' found. Example: old B2:B11 and new B2:B16 turn SUM(B2:B11) into SUM(B2:B16). The loop
    ''' follows FindNext until it returns Nothing or wraps back to the first match.
    ''' </summary>
    Public Sub UpdateColumnReferences(ByVal oldRange As Excel.Range, ByVal newRange As Excel.Range)
        Dim app = Globals.ThisAddIn.Application
        Dim searchRange As Excel.Range = CType(newRange.Worksheet, Excel.Worksheet).UsedRange
        Dim perviousAddress As String = ""
        For i As Integer = 1 To oldRange.Columns.Count
            Dim searchString As String = oldRange.Columns.Item(i).address
            searchString = searchString.Replace("$", "")
            Dim searchFirst As Excel.Range = searchRange.Find(searchString, LookIn:=Excel.XlFindLookIn.xlFormulas, LookAt:=Excel.XlLookAt.xlPart, SearchDirection:=Excel.XlSearchDirection.xlNext)
            If searchFirst IsNot Nothing Then
                perviousAddress = searchFirst.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1)
                Do
                    Dim replaceString As String = newRange.Columns.Item(i).address
                    replaceString = replaceString.Replace("$", "")
                    Dim formula As String = searchFirst.Formula
                    formula = formula.Replace(searchString, replaceString)
                    searchFirst.Formula = formula
                    searchFirst = searchRange.FindNext(searchFirst)
                Loop While searchFirst IsNot Nothing AndAlso Not searchFirst.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1) = perviousAddress
            End If
        Next
    End Sub

    ''' <summary>
    ''' Connects on every call, to the repository named by the view when RepoModeFlag is set and
    ''' otherwise to the view's system. A view that already has an object keeps it, and its column
    ''' and variable lists are not reloaded. Otherwise the object is created in the active
    ''' connection from library and view name, and its type, description, columns and variables are
    ''' copied into the definition.
    ''' </summary>
    Public Function LoadSequelObjectIntoViewDef(ByVal viewDef As ViewDefinition) As Boolean
        If (RepoModeFlag = True) Then
            If Not ConnectToSwsRepository(viewDef.RepoName) Then
                MessageBox.Show("Connection to Repository " & viewDef.RepoName & " failed!", "Viewpoint - ExcelAddInVP")
                Return False
            End If
        ElseIf Not ConnectToIbmI(viewDef.System) Then
            Return False
        End If

        If Not viewDef.SequelObject Is Nothing Then
            Return True
        End If

        viewDef.SequelObject = ActiveConnection.SEQUELobjects.Add(viewDef.Library, viewDef.ViewName)
        If viewDef.SequelObject Is Nothing Then Return False

        ' Place sequel object properties into current definition
        viewDef.ViewType = viewDef.SequelObject.ObjectTypeA(CInt(viewDef.SequelObject.ObjectReturnType))
        viewDef.ViewDesc = viewDef.SequelObject.ObjectText

        ' Load information on the columns and variables in this object
        LoadColumnInfoFromObject(viewDef)
        LoadVariableInfoFromObject(viewDef)

        Return True
    End Function

    ''' <summary>
    ''' Builds ColumnList from the object's columns. The heading joins the non-empty heading parts
    ''' with spaces and adds the display name and column text in parentheses; without a first
    ''' heading it uses the column text, or marks the column as derived. Example: headings Cust and
    ''' No, text Customer, display name CUSNO give "Cust No (CUSNO / Customer )",
    ''' InternalDisplayText "CustNo(CUSNO/Customer)" and InternalName CustNo.
    ''' </summary>
    Private Function LoadColumnInfoFromObject(ByRef viewDef As ViewDefinition) As Boolean
        Dim columns As New List(Of ViewDefinition.ColumnInfo)

        For Each col In viewDef.SequelObject.SEQUELcolumns
            Dim colInfo As New ViewDefinition.ColumnInfo
            colInfo.Name = col.ColumnName
            colInfo.DataLength = col.ColumnDataLength
            colInfo.DataPrecision = col.ColumnDataPrecision
            colInfo.DisplayName = col.ColumnDisplayName
            colInfo.Length = col.ColumnLength
            colInfo.Subtotal = col.ColumnSubtotal
            colInfo.SubtotalFunction = col.SubtotalFunction
            colInfo.Text = col.ColumnText
            colInfo.Value = col.ColumnValue
            Dim heading As String
            If col.ColumnHeading1 <> String.Empty Then
                heading = col.ColumnHeading1
                If col.ColumnHeading2 <> String.Empty Then heading = heading + " " + col.ColumnHeading2
                If col.ColumnHeading3 <> String.Empty Then heading = heading + " " + col.ColumnHeading3
                If col.ColumnText = String.Empty Then
                    heading = heading + " (" + col.ColumnDisplayName + " )"
                Else
                    heading = heading + " (" + col.ColumnDisplayName + " / " + col.ColumnText + " )"
                End If
            Else
                If col.ColumnText <> String.Empty Then
                    heading = col.ColumnText + " (" + col.ColumnDisplayName + " )"
                Else
                    heading = col.ColumnDisplayName + " (Derived Field)"
                End If
            End If
            'ColumnHeading1/2/3 are appended to form the HeaderID for the column
            colInfo.InternalName = col.ColumnHeading1 + col.ColumnHeading2 + col.ColumnHeading3
            ' A column without any heading parts falls back to its ColumnName as InternalName.
            If colInfo.InternalName = "" Then colInfo.InternalName = col.ColumnName

            'Name of the column in the view definition, has the spaces removed. This will be the HeaderName
            colInfo.InternalDisplayText = heading.Replace(" ", "")
            columns.Add(colInfo)
        Next
        viewDef.ColumnList = columns
        Return True
    End Function

    ''' <summary>
    ''' Builds VariableList from the object's variables, storing names without &amp;. A linked cell
    ''' address saved under the same name is carried over, so reloading the object keeps the
    ''' bindings; variables no longer on the object drop out together with their bindings.
    ''' </summary>
    Private Function LoadVariableInfoFromObject(ByRef viewDef As ViewDefinition) As Boolean
        Dim variables As New List(Of ViewDefinition.VariableInfo)

        For Each var In viewDef.SequelObject.SEQUELvariables
            Dim varInfo As New ViewDefinition.VariableInfo
            varInfo.Name = var.VariableName.Replace("&", "")
            varInfo.PromptText = var.PromptText
            varInfo.Length = var.Length
            varInfo.Type = var.VariableTypeA
            varInfo.Value = var.VariableValue
            For Each v As ViewDefinition.VariableInfo In viewDef.VariableList
                ' If the old list holds the same name more than once, the last match wins.
                If varInfo.Name = v.Name Then
                    varInfo.ValueRangeAddress = v.ValueRangeAddress
                End If
            Next
            variables.Add(varInfo)
        Next
        viewDef.VariableList = variables
        Return True
    End Function

#End Region


#Region "Helper Functions"
    'NOTE this function is pretty slow.
    Public Shared Function ViewRangeOverlaps(ByVal viewDef As ViewDefinition) As Boolean
        ' Computes the block this view could fill and tests it against every other view definition
        ' on the active sheet, returning True at the first intersection.
        Dim potentialRange As Excel.Range = GetPotentialViewRange(viewDef)
        Dim thisID = viewDef.ID

        If Not String.IsNullOrEmpty(viewDef.DynamicColumnsRange) Then
            Dim dynRange As Excel.Range = App.Range(FixAddress(viewDef.DynamicColumnsRange))
            ' Extends the block right to the dynamic columns; Cells(rows - 1, ...) is counted from
            ' the dynamic range's top-left, so a dynamic range starting one row below the header
            ' reaches the block's last row. Example: block A1:D51 and dynamic range E2:F10 give
            ' A1:F51.
            potentialRange = CType(potentialRange.Worksheet, Excel.Worksheet).Range(potentialRange.Cells(1, 1), dynRange.Cells(potentialRange.Rows.Count - 1, dynRange.Columns.Count))
        End If

        For Each theView As ViewDefinition In XmlDataManager.AllViewDefs
            If Not theView.ID = thisID Then
                Dim aRange = App.Range(FixAddress(theView.RangeAddress))
                'Only compare views on the active sheet
                If Common.Workbook.ActiveSheet.Name <> aRange.Worksheet.Name Then
                    Continue For
                End If
                If Not String.IsNullOrEmpty(theView.DynamicColumnsRange) Then
                    Dim dynRange As Excel.Range = App.Range(FixAddress(theView.DynamicColumnsRange))
                    aRange = CType(aRange.Worksheet, Excel.Worksheet).Range(aRange.Cells(1, 1), dynRange.Cells(aRange.Rows.Count - 1, dynRange.Columns.Count))
                End If
                If Not App.Intersect(potentialRange, aRange) Is Nothing Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the largest block the view may fill: its first cell resized to the record limit, or
    ''' 50 when the limit is 0, plus one header row, by the number of selected column names or, when
    ''' none are saved, the full column list. Example: limit 0, header on and three selected names
    ''' give 51 rows by 3 columns. With no columns only the first cell is returned.
    ''' </summary>
    Public Shared Function GetPotentialViewRange(ByVal viewDef As ViewDefinition) As Excel.Range
        Dim aRange As Excel.Range = App.Range(FixAddress(viewDef.RangeAddress)).Cells(1, 1)
        Dim colCount As Integer = viewDef.ColumnList.Count
        Dim rows As Integer = viewDef.MaxNumberOfRecords

        If viewDef.SelectedColumnNames.Length > 0 Then
            Dim a1 As List(Of String) = viewDef.SelectedColumnNames.Split({"@"c}, StringSplitOptions.RemoveEmptyEntries).ToList
            colCount = a1.Count
        End If

        If rows = 0 Then rows = 50
        If viewDef.IncludeHeaderRow Then rows += 1
        If rows > 0 AndAlso colCount > 0 Then
            Return aRange.Resize(rows, colCount)
        Else
            Return aRange
        End If

    End Function

#End Region
End Class
