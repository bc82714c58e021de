' Runs a stored or new view definition through its view object, which writes results to a
' temporary .xlsx file, and then copies the chosen columns into the target worksheet range,
' keeping workbook names for the whole range and for each column. RunSelectedObject validates the
' target, attaches the view object with LoadSequelObjectIntoViewDef, fills variables with
' SetVariableValues and runs the object; the RequestComplete handler checks the return code and
' calls LoadDataReturnedFromView. RefreshViews runs several definitions after one combined prompt,
' whose answers sit in promptVariableValues until the batch ends. _newViewDef and _oldViewDef hold
' the run in progress and are overwritten on each call, and the handler reads _newViewDef rather
' than an argument, so one run has to finish before the next begins. The shared helpers work out
' the area a view would fill and whether it meets another view on the active sheet.
Imports System.IO
Imports SEQUEL.Data
Imports Excel = Microsoft.Office.Interop.Excel

Public Class ViewDisplayHandlerClass

    ''' <summary>
    ''' Variable name to value map filled by ShowCombinedPrompt. While it is not Nothing,
    ''' SetVariableValues seeds every run from it; RefreshViews sets it back to Nothing after its
    ''' batch so later single runs prompt on their own.
    ''' </summary>
    Private promptVariableValues As Dictionary(Of String, String)
    ''' <summary>
    ''' Definition being run right now; the RequestComplete handler and the load, search and resize
    ''' steps all work on this field instead of taking it as a parameter.
    ''' </summary>
    Private _newViewDef As XmlDataManagerClass.ViewDefinition
    ''' <summary>
    ''' Clone of a stored definition taken before its view object is reloaded; Nothing for
    ''' definitions not loaded from XML. LoadDataReturnedFromView uses it for the previous column
    ''' list, dynamic range address, range name and old column names.
    ''' </summary>
    Private _oldViewDef As XmlDataManagerClass.ViewDefinition

#Region " Singleton Declarations "
    Private Shared _instance As ViewDisplayHandlerClass = Nothing
    Private Shared ReadOnly _lock As Object = New Object

    ''' <summary>
    ''' Lazily creates the single shared instance. The outer test skips the lock once the instance
    ''' exists, and the inner test stops two threads that both passed the outer test from each
    ''' creating an instance.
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

    ''' <summary>
    ''' Returns False when the stored range cannot be resolved, the view object cannot be loaded, an
    ''' exception is raised while loading, the variable prompt is cancelled, or the run ends with
    ''' any code other than Normal. LoadingData is set here and cleared by both Finally blocks,
    ''' including on early returns.
    ''' </summary>
    Friend Function RunSelectedObject(ByRef viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        viewDef.LoadingData = True
        Dim returnValue As Boolean = True
        _newViewDef = viewDef

        TraceLog.DebugPrint("RunSelectedObject " & _newViewDef.System & "/" & _newViewDef.Library & "/" & _newViewDef.ViewName, True, Nothing)
        Try
            ' Only definitions read from XML already have a target on a sheet, so only they get
            ' range validation and an old clone; new ones go straight to loading.
            If viewDef.LoadedFromXml Then

                'Check that range name or address is valid
                Dim rngInfo As ExcelRangeFunctions.RangeInfo = ExcelRangeFunctions.ParseNamedRange(viewDef.RangeName)
                If rngInfo Is Nothing Then
                    rngInfo = ExcelRangeFunctions.ParseExcelRange(viewDef.RangeName)
                End If
                If rngInfo IsNot Nothing Then
                    viewDef.SheetName = rngInfo.SheetName
                    viewDef.RangeStart = rngInfo.FirstCellAddress
                    viewDef.RangeName = rngInfo.RangeName
                    viewDef.RangeAddress = rngInfo.RangeAddress
                End If

                'test go to address
                Try
                    ' Used only as a test: App.Range throws for an address Excel cannot resolve,
                    ' which sends control to the warning and a False return before anything is
                    ' run.
                    App.Range(Common.FixAddress(_newViewDef.RangeAddress))
                Catch ex As Exception
                    Dim msg As String = String.Format("The View definition contains an invalid range ({0}). Viewpoint is unable to load the data. Validate the View definition.{1}{2}{3}/{4}/{5}", _newViewDef.RangeAddress, vbCrLf, vbCrLf, _newViewDef.System, _newViewDef.Library, _newViewDef.ViewName)
                    Common.ShowWarning(msg)
                    TraceLog.DebugPrint(msg, True, Nothing)
                    Return False
                End Try

                ' The clone has to be taken before LoadSequelObjectIntoViewDef replaces ColumnList
                ' and VariableList, or the load step could not tell whether the column layout
                ' changed or which old names to delete.
                _oldViewDef = viewDef.Clone
            Else
                _oldViewDef = Nothing
            End If

            ' Connects to the system or repository and, when no view object is attached yet, adds
            ' one and rebuilds the column and variable lists from it.
            If Not LoadSequelObjectIntoViewDef(_newViewDef) Then
                Dim msg As String = String.Format("Unable to load the View definition. Validate the View definition.{0}{1}{2}/{3}/{4}", vbCrLf, vbCrLf, _newViewDef.System, _newViewDef.Library, _newViewDef.ViewName)
                Common.ShowWarning(msg)
                TraceLog.DebugPrint(msg, True, Nothing)
                Return False
            End If

        Catch ex As Exception
            TraceLog.DebugPrint("Error in RunSelectedObject", True, ex)
            Return False
        Finally
            ' Runs even after the Return False statements above, so a failed validation never
            ' leaves the definition flagged as loading.
            viewDef.LoadingData = False
        End Try

        Try
            ' False here means the user cancelled the prompt or setting variables raised an error;
            ' the object is then not run, but it is still removed below.
            If SetVariableValues(_newViewDef) Then
                TraceLog.DebugPrint("SEQUEL Object.RUN; Running object " & _newViewDef.System & "/" & _newViewDef.Library & "/" & _newViewDef.ViewName, True, Nothing)

                ' Alerts are off for the whole run and are turned back on in the Finally block
                ' below, whatever path is taken.
                App.DisplayAlerts = False
                ' A new GUID makes each temporary file name unique. GetTempPath returns the folder
                ' with its trailing separator, so plain concatenation gives a full path inside the
                ' user's temp folder.
                Dim tmpXlsxPath As String = "!VP!" & Guid.NewGuid().ToString() & ".xlsx"
                tmpXlsxPath = System.IO.Path.GetTempPath & tmpXlsxPath
                _newViewDef.SequelObject.PCFileTypeStr = "*XLSX"
                _newViewDef.SequelObject.PCFileName = tmpXlsxPath

                ' The handler checks for this action and refuses to load data for any other one.
                ' The handler is attached before Run and detaches itself when it fires, so
                ' repeated runs do not stack handlers.
                _newViewDef.SequelObject.ObjectAction = SEQUELobject.ObjectActionEnum.PCSaveExcelAddIn
                AddHandler CType(_newViewDef.SequelObject, SEQUELobject).RequestComplete, AddressOf sequelObject_RequestComplete

                Try
                    ' An exception from Run is only logged; the result is then judged from
                    ' RequestReturnCode alone.
                    _newViewDef.SequelObject.Run()

                Catch ex As Exception
                    TraceLog.DebugPrint("Error in RunSelectedObject", True, ex)
                End Try
                ' Any code other than Normal makes this return False, even when a warning
                ' was accepted and data was loaded.
                If _newViewDef.SequelObject.RequestReturnCode <> RequestReturnCodes.Normal Then
                    returnValue = False
                End If
            Else
                returnValue = False
            End If

            Try
                ' The object is taken out of the connection's collection and the reference
                ' cleared, so the next run of this definition goes through
                ' LoadSequelObjectIntoViewDef and gets a new object with fresh column and variable
                ' lists.
                Dim sobjs As SEQUELobjects = Connections.ActiveConnection.SEQUELobjects
                sobjs.Remove(_newViewDef.SequelObject.ObjectID)
                _newViewDef.SequelObject = Nothing
            Catch ex As Exception
                TraceLog.DebugPrint("Error in RunSelectedObject - removing sequel object", True, ex)
            End Try

        Catch ex As Exception
            TraceLog.DebugPrint("Error in RunSelectedObject", True, ex)
        Finally
            App.DisplayAlerts = True
            _newViewDef.LoadingData = False
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Handles the end of a run. Normal loads the temp file; UnIdentified looks in the job log for
    ''' skipped records or an exceeded limit and lets the user choose whether to load anyway;
    ''' NoRecordsAvailable can clear the old data of a stored view; any other code only shows a
    ''' message.
    ''' </summary>
    Private Sub sequelObject_RequestComplete(ByRef returnCode As RequestReturnCodes, ByRef returnData As String, ByRef eventTarget As Integer)
        ' Detaching first means this handler runs at most once per attachment made in
        ' RunSelectedObject.
        RemoveHandler CType(_newViewDef.SequelObject, SEQUELobject).RequestComplete, AddressOf sequelObject_RequestComplete

        If Not _newViewDef.SequelObject.ObjectAction = SEQUELobject.ObjectActionEnum.PCSaveExcelAddIn Then
            MessageBox.Show("The use of the legacy Excel Add-In has been deprecated.", "Viewpoint - ExcelAddInVP")
            Exit Sub
        End If

        Select Case returnCode
            Case RequestReturnCodes.Normal
                Try
                    ' LoadDataReturnedFromView closes and deletes the temp file itself, so this
                    ' branch does no file clean-up of its own.
                    LoadDataReturnedFromView(_newViewDef.SequelObject.PCFileName)

                    Common.ViewpointReferencesDefined = True

                Catch ex As Exception
                    TraceLog.DebugPrint("An error occurred in LoadDataReturnedFromView.", True, ex)
                End Try

            Case RequestReturnCodes.UnIdentified
                'Check for skipped records or max records exceeded
                Dim dataError As String = "" 'string representing data error
                ' dataError gathers up to two job-log lines, each ending in a line break, and
                ' whether it is empty decides between asking the user and showing the generic
                ' error.
                Dim jobLogMessage As String = "" 'string for messages found in the joblog

                jobLogMessage = SearchJobLogForString("Records skipped") 'search the joblog for particular string
                If jobLogMessage.Length > 0 Then                             'if > 0 then string was found
                    dataError = dataError & jobLogMessage & vbCrLf           'append error message with jobLogMesage
                End If

                jobLogMessage = SearchJobLogForString("limit exceeded")
                If jobLogMessage.Length > 0 Then
                    dataError = dataError & jobLogMessage & vbCrLf
                End If

                ' Checked before any question is asked, so the user is never offered a load from a
                ' file that was not written.
                If Not File.Exists(_newViewDef.SequelObject.PCFileName) Then
                    Dim msg As String = String.Format("An error occurred and the temporary data file was not created for {0}.", _newViewDef.ViewName)
                    TraceLog.DebugPrint(msg, True, Nothing)
                    MessageBox.Show(msg, "Viewpoint - ExcelAddInVP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If dataError.Length > 0 Then
                    If MessageBox.Show(String.Format("{0}{1}Do you want to load the data from {2} anyway?", dataError, vbCrLf, _newViewDef.ViewName), "Viewpoint - ExcelAddInVP", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Try
                            LoadDataReturnedFromView(_newViewDef.SequelObject.PCFileName)

                            Common.ViewpointReferencesDefined = True

                        Catch ex As Exception
                            TraceLog.DebugPrint("An error occurred in LoadDataReturnedFromView.", True, ex)
                        End Try
                    Else
                        ' When the user declines, the temp file is deleted here because
                        ' LoadDataReturnedFromView, which would otherwise remove it, is never
                        ' called.
                        File.Delete(_newViewDef.SequelObject.PCFileName)
                        Exit Sub
                    End If
                Else
                    Dim msg As String = String.Format("An unidentified error occurred while running {0}. Check joblog for possible errors.", _newViewDef.ViewName)
                    TraceLog.DebugPrint(msg, True, Nothing)
                    MessageBox.Show(msg, "Viewpoint - ExcelAddInVP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    File.Delete(_newViewDef.SequelObject.PCFileName)
                    Exit Sub
                End If

            ' Only stored views have old data on the sheet to clear; for a new view the user is
            ' just told and nothing on the sheet changes.
            Case RequestReturnCodes.NoRecordsAvailable
                'got record count of zero returned from view
                TraceLog.DebugPrint("SEQUEL.DATA.Return Code; NO Records Available ", True, Nothing)
                If _newViewDef.LoadedFromXml = True Then
                    If MessageBox.Show("No Records Returned for " & _newViewDef.ViewName & vbCrLf & "Clear Old Data?", "Viewpoint - ExcelAddInVP", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim oldRange As Excel.Range = App.Range(Common.FixAddress(_newViewDef.RangeAddress))
                        If _newViewDef.IncludeHeaderRow = True Then
                            ' Keeps the header row: for a stored range A1:D10 with a header,
                            ' Offset(1,0) gives A2:D11 and the Resize to 9 rows gives A2:D10,
                            ' which is what gets cleared.
                            oldRange = oldRange.Offset(1, 0).Resize(oldRange.Rows.Count - 1, oldRange.Columns.Count)
                        End If
                        oldRange.Clear()
                    Else
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("No Records Returned!", "Viewpoint - ExcelAddInVP")
                    Exit Sub
                End If

            ' Any other return code loads nothing; the two trace lines record that this branch was
            ' taken.
            Case Else
                MessageBox.Show("No records available!  Check joblog for possible errors", "Viewpoint - ExcelAddInVP")
                TraceLog.DebugPrint("SEQUEL.DATA.Return Code; CaseElse", True, Nothing)
                TraceLog.DebugPrint("SEQUEL.DATA.Return Err Code - CLEAR Flags", True, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Returns the first matching job-log line with its first 11 characters removed, or an empty
    ''' string when none matches. The log is requested in backward order with a limit of 100
    ''' entries, and the scan stops at the first line containing the view-results marker, so only
    ''' entries before that marker in the returned order are searched.
    ''' </summary>
    Private Function SearchJobLogForString(ByVal searchString As String) As String

        SearchJobLogForString = ""
        'look at job log to see if any records were skipped or if the max number of records was exceeded
        Dim vbJobLogArray() As String = _newViewDef.SequelObject.SEQUELconnection.GetJobLog("0", SEQUELconnection.JobLogSequence.Backward, 100)

        Dim iString As Integer ' index variable for the array
        Dim currentLine As String = ""

        For iString = 0 To vbJobLogArray.Length - 1
            currentLine = vbJobLogArray(iString)
            If currentLine.Contains("results from VIEWDEF") Then
                Exit For
            End If

            If currentLine.Contains(searchString) Then
                'the first eleven characters are garbage
                SearchJobLogForString = currentLine.Substring(11)
                Exit For 'error found so exit loop
            End If
        Next

    End Function

    ''' <summary>
    ''' First pass: makes sure each definition has a view object, clears its variables, fills what
    ''' it can from worksheet cells and notes each view that still has an empty variable. If two or
    ''' more views still need input, one combined prompt is shown and a cancel there skips every
    ''' run; with zero or one, each run prompts on its own. If any view object fails to load, the
    ''' whole refresh stops before anything runs.
    ''' </summary>
    Friend Sub RefreshViews(ByVal viewList As List(Of XmlDataManagerClass.ViewDefinition))
        If viewList.Count = 0 Then Return

        Dim promptedViewList As New List(Of String)
        Dim promptedSystem As String = ""

        For Each viewDef In viewList
            If viewDef.SequelObject Is Nothing Then
                If Not LoadSequelObjectIntoViewDef(viewDef) Then
                    Exit Sub
                End If
            End If
            'Clear the variable values
            For Each sv As SEQUELvariable In viewDef.SequelObject.SEQUELvariables
                ' Values are cleared first so only the worksheet cells read just below decide
                ' whether the view still needs prompting.
                sv.VariableValue = ""
            Next

            If viewDef.SequelObject.SEQUELvariables.count > 0 Then
                SetDefinedVariables(viewDef, True)

                For Each sv In viewDef.SequelObject.SEQUELvariables
                    If String.IsNullOrEmpty(sv.VariableValue) Then
                        ' One entry per view at most, because the loop exits at the first empty
                        ' variable; the entry names the view by system, library and view name in
                        ' the form the combined prompt reads.
                        promptedViewList.Add(" /V:" & viewDef.System & "/" & viewDef.Library & "/" & viewDef.ViewName & "  /Q:N")
                        Exit For
                    End If
                Next

            End If
        Next

        ' OrElse keeps the combined prompt from showing when at most one view needs input; in that
        ' case SetVariableValues prompts for that single view during its run.
        If promptedViewList.Count <= 1 OrElse ShowCombinedPrompt(promptedViewList, promptedSystem) Then
            For Each viewDef In viewList
                Try
                    ' The Boolean result is ignored, and the empty Catch lets the remaining views
                    ' run after one throws.
                    RunSelectedObject(viewDef)
                    ' RunSelectedObject normally sets SequelObject to Nothing after the run, which
                    ' is why ClearVariableValues checks for Nothing.
                    ClearVariableValues(viewDef.SequelObject)
                Catch ex As Exception
                End Try
            Next
            ' Reached only when the batch ran, so the combined answers never carry over into later
            ' single runs.
            promptVariableValues = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Blanks every variable of a view object; a Nothing object is skipped.
    ''' </summary>
    Private Sub ClearVariableValues(ByVal view As SEQUELobject)
        If view IsNot Nothing Then
            For Each sv As SEQUELvariable In view.SEQUELvariables
                sv.VariableValue = ""
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows one prompt for all entries, owned by the Excel window handle. A returned object whose
    ''' ObjectID equals Nothing counts as cancelled or failed and gives False; otherwise each of its
    ''' variables is copied into promptVariableValues by name and True is returned.
    ''' </summary>
    Private Function ShowCombinedPrompt(ByVal promptedViewList As List(Of String), ByVal promptedSystem As String) As Boolean
        Dim sc As SEQUELconnection = Connections.ActiveConnection
        Dim so As SEQUELobject = sc.combinePrompts(promptedViewList.ToArray, App.Hwnd, False, Nothing)
        If (so.ObjectID = Nothing) Then
            ShowCombinedPrompt = False
        Else
            promptVariableValues = New Dictionary(Of String, String)
            For Each sv As SEQUELvariable In so.SEQUELvariables
                promptVariableValues.Add(sv.VariableName, sv.VariableValue)
            Next
            ShowCombinedPrompt = True
        End If
    End Function

    ''' <summary>
    ''' The order is: blank every variable, apply combined-prompt answers, then apply worksheet
    ''' cells through SetDefinedVariables, so a cell value wins over a prompt answer for the same
    ''' variable. Returns True when there are no variables or when all are filled after an optional
    ''' prompt, and False on cancel or error.
    ''' </summary>
    Private Function SetVariableValues(ByVal viewDef As XmlDataManagerClass.ViewDefinition)
        If viewDef.SequelObject.SEQUELvariables.count = 0 Then
            'means we don't do variable values
            Return True
        End If

        For Each sv As SEQUELvariable In viewDef.SequelObject.SEQUELvariables
            sv.VariableValue = ""
        Next

        Try
            If promptVariableValues IsNot Nothing Then
                ' Only variables whose names are keys in the combined answers are set; the rest
                ' stay empty and may cause a prompt below.
                For Each vo In viewDef.SequelObject.SEQUELvariables
                    Dim variableValue As String = ""
                    If (promptVariableValues.TryGetValue(vo.VariableName, variableValue)) Then
                        vo.VariableValue = variableValue
                    End If
                Next
            End If
            SetDefinedVariables(viewDef, False)

            Dim showPrompt As Boolean = False
            For Each sv In viewDef.SequelObject.SEQUELvariables
                If String.IsNullOrEmpty(sv.VariableValue) Then
                    showPrompt = True
                    Exit For
                End If
            Next

            If showPrompt Then
                ' Uses the handle of the first Excel window as the prompt's owner; any result
                ' other than True is treated as a cancel and stops the run.
                If Not viewDef.SequelObject.SEQUELvariables.ShowPrompt(False, False, False, App.Windows(1).Hwnd, False) = True Then
                    'user canceled
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            ' The error is shown to the user and False stops the run, so a failed assignment never
            ' runs the view with half-set values.
            MessageBox.Show("Error setting variables." & vbCrLf & ex.Message, "Viewpoint - ExcelAddInVP")
            'now return usererror; --> this is a USER ERROR!!!
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies values from worksheet cells into the view object's variables. A variable named
    ''' "&amp;NAME" matches a VariableList entry named NAME, since LoadVariableInfoFromObject strips
    ''' the "&amp;". Number, date and expression values pass as read; other types become strings
    ''' wrapped in double quotes unless empty, already quoted or containing "*". For example, cell
    ''' text ABC becomes "ABC", while AB* stays AB*.
    ''' </summary>
    Private Sub SetDefinedVariables(ByVal viewDef As XmlDataManagerClass.ViewDefinition, ByVal showError As Boolean)
        If viewDef.VariableList.Count = 0 Then
            'means we don't get prompt values from worksheet
            Exit Sub
        End If
        'check variable range addresses and set variable values using the values at the addresses
        'http://msdn.microsoft.com/en-us/library/dd924013(v=office.11).aspx
        '. Excel cannot have the same named range in both a local sheet and in the global space
        Try
            ' Every variable is checked against the list, but only the first entry with a matching
            ' name is used, because of the Exit For after a match.
            For Each sv In viewDef.SequelObject.SEQUELvariables
                For Each vi In viewDef.VariableList
                    If String.Format("&{0}", vi.Name) = sv.VariableName Then
                        ' An entry with no cell address leaves the variable as it was, so a
                        ' combined-prompt answer set earlier survives.
                        If Not String.IsNullOrEmpty(vi.ValueRangeAddress) Then
                            Dim variableValue As Object = App.Range(Common.FixAddress(vi.ValueRangeAddress)).Value
                            If sv.VariableType = SEQUELvariable.ValidVariableTypes.Number Or sv.VariableType = SEQUELvariable.ValidVariableTypes.DateVar Then
                                sv.VariableValue = variableValue
                            ElseIf sv.VariableType = SEQUELvariable.ValidVariableTypes.Expr Then
                                sv.VariableValue = variableValue
                            Else
                                ' Convert.ToString turns an empty cell, read as Nothing, into an
                                ' empty string, which leaves the variable empty and so brings up a
                                ' prompt later.
                                variableValue = Convert.ToString(variableValue)
                                'if not character then see if we need to enclose it in double quotes
                                If variableValue = "" Then
                                    sv.VariableValue = ""
                                ElseIf variableValue.contains("""") Then
                                    'if it contains double quotes then do not add more
                                    sv.VariableValue = variableValue
                                ElseIf variableValue.contains("*") Then
                                    sv.VariableValue = variableValue
                                Else
                                    sv.VariableValue = """" + variableValue + """"
                                End If
                            End If
                        End If
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            ' Any failure, such as an address Excel cannot resolve, stops the remaining
            ' assignments; values already set stay, and the run continues with a warning.
            ShowWarning("Invalid saved variable ranges found. Validate the View definition." & vbCrLf & viewDef.ViewName)
            TraceLog.DebugPrint(String.Format("Error in SetDefinedVariables for View {0}", viewDef.ViewName), True, ex)
        End Try
    End Sub

    ' This function loads the XLSX file generated by the view Run into the spreadsheet
    Private Sub LoadDataReturnedFromView(ByVal TmpXlsxFilePOC As String)

        ' Steps: open the temp workbook read-only and minimized, copy the target sheet into it as
        ' a snapshot of the old formats, build the column list from the temp header row, resize
        ' the stored target and its dynamic columns, recreate the workbook names, copy the columns
        ' in, paste back the old formats when the layout is unchanged, then close and delete the
        ' temp file and record the new names. Screen updating is off until the clean-up step.
        Dim xlApp As Excel.Application = App
        xlApp.ScreenUpdating = False
        Dim sheet1 As Excel.Worksheet = Workbook.ActiveSheet        'save active sheet for later
        Dim srcBook As Excel.Workbook = Workbook    'save book
        Dim sourceBook As Excel.Workbook 'source of data from Viewpoint
        Dim resultRange As Excel.Range, sourceRange As Excel.Range
        Dim resultSheet As Excel.Worksheet, sourceSheet As Excel.Worksheet
        Dim rangeOfSelection As Excel.Range 'current selection of data

        ' The third argument of Open is ReadOnly.
        sourceBook = xlApp.Workbooks.Open(TmpXlsxFilePOC, , True)
        sourceBook.Windows(1).WindowState = Excel.XlWindowState.xlMinimized     'Don't Display 
        sourceSheet = sourceBook.Worksheets(1)
        sourceRange = sourceSheet.UsedRange

        srcBook.Saved = False     'set to false to prevent user prompting for save
        srcBook.Activate()      'Move to the spreadsheet
        resultRange = xlApp.Range(Common.FixAddress(_newViewDef.RangeAddress))
        resultSheet = resultRange.Worksheet

        ' Copy(, sourceSheet) puts a copy of the target sheet right after the first temp sheet, so
        ' sheetData is that copy. It is taken before any data is written and keeps the target's
        ' old formats for the paste-back step below.
        resultSheet.Copy(, sourceSheet)
        'Move the resultSheet to the sourceBook
        Dim sheetData As Excel.Worksheet = sourceSheet.Next
        resultSheet.Activate()

        ' The selection is captured so it can be restored in the clean-up step, but only if it
        ' lies on the sheet that was active at the start.
        rangeOfSelection = xlApp.Selection        'Save current Selection
        Try
            TraceLog.DebugPrint("LoadDataReturnedFromView - start", True, Nothing)

            _newViewDef.ReturnedColumnCount = sourceRange.Columns.Count
            _newViewDef.SelectedColumnCount = 0

            ' SelectedColumnNames holds internal names separated by "@"; when it is empty every
            ' returned column is included. For example "CustNo@Name" includes only the columns
            ' whose cleaned header is CustNo or Name.
            Dim selectedColumnNames = _newViewDef.SelectedColumnNames.Split(New Char() {"@"c}, StringSplitOptions.RemoveEmptyEntries).ToList

            Dim viewColumnList As New List(Of XmlDataManagerClass.ViewDefinition.ColumnInfo)
            TraceLog.DebugPrint("LoadDataReturnedFromView - build the column list object - start", True, Nothing)
            Try
                For index As Integer = 1 To sourceRange.Columns.Count
                    Dim newColumn As New XmlDataManagerClass.ViewDefinition.ColumnInfo
                    ' Headers come from row 1 of the temp sheet's used range. If reading any
                    ' header fails, the catch keeps the previous ColumnList, and
                    ' SelectedColumnCount holds only the columns counted so far.
                    newColumn.HeaderText = sourceRange.Item(1, index).Value.ToString
                    ' Spaces and "|" are removed to get the key matched against the selected
                    ' names; for example a header "Cust No|Name" becomes "CustNoName".
                    newColumn.InternalName = newColumn.HeaderText.Replace(" ", "").Replace("|", "")
                    If selectedColumnNames.Count = 0 OrElse selectedColumnNames.IndexOf(newColumn.InternalName) >= 0 Then
                        newColumn.Include = True
                        _newViewDef.SelectedColumnCount += 1
                    End If
                    viewColumnList.Add(newColumn)
                Next
                _newViewDef.ColumnList = viewColumnList
            Catch ex As Exception
                TraceLog.DebugPrint("LoadDataReturnedFromView - build the column list object - error occurred", True, ex)
            End Try
            TraceLog.DebugPrint("LoadDataReturnedFromView - build the column list object - done", True, Nothing)

            Dim dataHeaderRowCount As Integer = 0
            If _newViewDef.IncludeHeaderRow Then
                dataHeaderRowCount = 1
            End If
            ' Drops the temp header row: a used range A1:E101 becomes A2:E101, giving a
            ' ReturnedDataRowCount of 100.
            sourceRange = sourceRange.Offset(1).Resize(sourceRange.Rows.Count - 1)
            _newViewDef.ReturnedDataRowCount = sourceRange.Rows.Count

            ' A MaxNumberOfRecords of 0 means no cap. With a cap of 50 and 120 returned rows, 50
            ' rows are loaded; with a cap of 0, all 120 are.
            Dim maxRows = If(_newViewDef.MaxNumberOfRecords = 0, _newViewDef.ReturnedDataRowCount, Math.Min(_newViewDef.MaxNumberOfRecords, _newViewDef.ReturnedDataRowCount))

            'see if existing column list order has been modified
            'if so we need to recreate the datarange columnm names and addresses
            Dim recreateDataRangeColumnNames As Boolean = False
            ' Only stored views have an existing block to resize. A change in column count, order,
            ' headers or inclusion sets recreateDataRangeColumnNames, which skips the format
            ' paste-back, since old formats would no longer line up with the columns.
            If _newViewDef.LoadedFromXml Then
                If Not ColumnListsAreEqual(_oldViewDef.ColumnList, _newViewDef.ColumnList) Then
                    recreateDataRangeColumnNames = True
                End If
                TraceLog.DebugPrint("LoadDataReturnedFromView - resize data range - start", True, Nothing)
                Try
                    Dim orgResultRange As Excel.Range = xlApp.Range(Common.FixAddress(_newViewDef.RangeAddress))
                    Dim orgDynRange As Excel.Range = Nothing
                    If _newViewDef.DynamicColumnsRange.Length > 0 Then
                        orgDynRange = xlApp.Range(Common.FixAddress(_oldViewDef.DynamicColumnsRange))
                    End If
                    ' Grows or shrinks the stored block to maxRows data rows plus the header row
                    ' and to SelectedColumnCount columns, shifting cells below and to the right
                    ' and rewriting formulas that referred to the old data columns.
                    ResizeDataRange(orgResultRange, orgDynRange, maxRows, dataHeaderRowCount, _newViewDef.SelectedColumnCount)
                    If orgDynRange IsNot Nothing Then
                        ' The first row of the dynamic columns is the template: AutoFill copies it
                        ' down over maxRows rows. It is skipped for a single row because the fill
                        ' range would be the template itself. The filled address becomes the
                        ' stored dynamic range.
                        Dim orgDynRangeCopy As Excel.Range = orgDynRange.Resize(1)
                        Dim orgDynRangeFill As Excel.Range = orgDynRange.Resize(maxRows)
                        If maxRows > 1 Then
                            orgDynRangeCopy.AutoFill(orgDynRangeFill)
                        End If
                        _newViewDef.DynamicColumnsRange = orgDynRangeFill.Address()
                    End If
                Catch ex As Exception
                    TraceLog.DebugPrint("LoadDataReturnedFromView - resize data range - error occurred", True, ex)
                End Try
                TraceLog.DebugPrint("LoadDataReturnedFromView - resize data range - done", True, Nothing)
            End If

            'Need to resize sourceRange: delete rows and/or columns not selected
            If sourceRange.Rows.Count <> maxRows Then
                sourceRange = sourceRange.Resize(maxRows)
            End If

            resultRange = resultRange.Offset(dataHeaderRowCount)
            resultRange = resultRange.Resize(maxRows, _newViewDef.SelectedColumnCount)
            ' Stored with the header row and absolute references, prefixed with "=" and the sheet
            ' name. For a target starting at A1 with a header, 100 rows and 4 selected columns,
            ' the data sits at A2:D101 and RangeAddress becomes =Sheet1!$A$1:$D$101.
            _newViewDef.RangeAddress = String.Format("={0}!{1}", resultRange.Worksheet.Name, resultRange.Offset(-dataHeaderRowCount, 0).Resize(resultRange.Rows.Count + dataHeaderRowCount).Address(True, True, Excel.XlReferenceStyle.xlA1, False))
            _newViewDef.RangeColumnCount = resultRange.Columns.Count

            Dim startLabel As String = ""

            'Remove previous named range in the sourceRange range ,sourceRange headers
            If _newViewDef.LoadedFromXml Then
                TraceLog.DebugPrint("LoadDataReturnedFromView - remove previous named ranges - start", True, Nothing)
                Try
                    startLabel = _oldViewDef.RangeName.Replace("NB_", "")
                    Dim oldSourceRange As Excel.Range = resultSheet.Range(Common.FixAddress(_oldViewDef.RangeAddress))
                    ExcelRangeFunctions.DeleteNamedRange(_oldViewDef.RangeName, srcBook)
                    For Each rngName In _oldViewDef.OldDataRangeNames
                        ExcelRangeFunctions.DeleteNamedRange(rngName, srcBook)
                    Next
                Catch ex As Exception
                    TraceLog.DebugPrint("LoadDataReturnedFromView - remove previous named ranges - error occurred", True, ex)
                End Try
                TraceLog.DebugPrint("LoadDataReturnedFromView - remove previous named ranges - done", True, Nothing)
            Else
                ' need a new name
                startLabel = String.Format("{0}_{1}", _newViewDef.ViewName, Date.Now.ToString("HHmmss"))
                startLabel = ExcelRangeFunctions.CleanseNamedRange(startLabel)
                _newViewDef.RangeName = "NB_" & startLabel
            End If

            'create new names using old if appropriate
            TraceLog.DebugPrint("LoadDataReturnedFromView - create new named ranges - start", True, Nothing)
            Try
                _newViewDef.ColumnRanges = ""
                ' The whole-range name is added at workbook level and covers the header row, since
                ' RangeAddress includes it.
                srcBook.Names.Add(_newViewDef.RangeName, resultSheet.Range(Common.FixAddress(_newViewDef.RangeAddress)))
                ' i walks every returned column and indexes ColumnList, while j counts only
                ' included columns and gives the position inside resultRange. If columns A, B and
                ' C come back and B is excluded, A goes to result column 1 and C to result column
                ' 2.
                Dim i As Integer = 0
                Dim j As Integer = 1
                For Each col As Excel.Range In sourceRange.Columns
                    Dim vci As XmlDataManagerClass.ViewDefinition.ColumnInfo = _newViewDef.ColumnList(i)
                    ' The letter is taken from the column number resultRange.Column plus i, which
                    ' counts excluded columns too, so each name keeps the position of its column
                    ' among all returned columns.
                    Dim colLetter As String = ExcelRangeFunctions.GetExcelColumnName(resultRange.Columns.Column + i)
                    vci.DataRangeName = String.Format("LC_{0}_{1}", startLabel, colLetter)
                    If vci.Include Then
                        Dim sourceRangeColumnCopy As Excel.Range = resultRange.Columns(j)
                        vci.DataRangeAddress = String.Format("={0}!{1}", resultSheet.Name, sourceRangeColumnCopy.Address(True, True, Excel.XlReferenceStyle.xlA1))
                        ' Only included columns get a workbook name; excluded ones are given an
                        ' address of their internal name followed by "-Removed", which shows they
                        ' are absent.
                        srcBook.Names.Add(vci.DataRangeName, "=" & Common.FixAddress(vci.DataRangeAddress))
                        j = j + 1
                    Else
                        vci.DataRangeAddress = String.Format("{0}-Removed", vci.InternalName)
                    End If

                    ' ColumnRanges collects one "name@address^" entry per returned column,
                    ' excluded ones included.
                    _newViewDef.ColumnRanges &= String.Format("{0}@{1}^", vci.DataRangeName, vci.DataRangeAddress)
                    i = i + 1
                Next
            Catch ex As Exception
                TraceLog.DebugPrint("LoadDataReturnedFromView - create new named ranges - error occurred", True, ex)
            End Try
            TraceLog.DebugPrint("LoadDataReturnedFromView - create new named ranges - done", True, Nothing)

            TraceLog.DebugPrint("LoadDataReturnedFromView - copy data columns - start", True, Nothing)
            Try
                Dim index As Integer = 0
                ' Each included temp column is copied onto the range its new name points to, found
                ' by name on the result sheet; with a header row, the header cell one row above is
                ' copied too.
                For Each col As Excel.Range In sourceRange.Columns
                    Dim vci As XmlDataManagerClass.ViewDefinition.ColumnInfo = _newViewDef.ColumnList(index)
                    If vci.Include Then
                        Dim resultRangeColumn = resultSheet.Range(vci.DataRangeName)
                        col.Copy(resultRangeColumn)
                        If _newViewDef.IncludeHeaderRow Then
                            Dim srcHDR = col.Cells(1, 1).offset(-1)
                            Dim dstHDR = resultRangeColumn.Cells(1, 1).offset(-1)
                            'Copy the headers
                            srcHDR.Copy(dstHDR)
                        End If
                        ' With an unchanged layout, the first data cell of each column in the
                        ' snapshot sheet is copied and its formats pasted over the whole new
                        ' column, and the same is done for the header cell, so every row takes the
                        ' formatting the old first row had before the load overwrote it.
                        If _newViewDef.LoadedFromXml AndAlso (Not recreateDataRangeColumnNames) Then
                            'now move the returned data into the user selected view range
                            Dim srcTemp = resultRangeColumn.Resize(1)
                            With sheetData 'Move to the other place
                                .Range(Common.FixAddress(srcTemp.Address(True, True, Excel.XlReferenceStyle.xlA1))).Copy()
                            End With

                            ' Check to see if the cell and contains raw values that can be or should be formatted ... and then adjust the
                            ' cell to hold that raw information as if it was typed into the DB/IBMi. This will make it easier to format.
                            resultRangeColumn.PasteSpecial(Excel.XlPasteType.xlPasteFormats, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)

                            If _newViewDef.IncludeHeaderRow Then
                                Dim srcHDR = srcTemp.Offset(-1)
                                With sheetData
                                    .Range(Common.FixAddress(srcHDR.Address(True, True, Excel.XlReferenceStyle.xlA1))).Copy()
                                End With
                                resultSheet.Range(Common.FixAddress(srcHDR.Address(True, True, Excel.XlReferenceStyle.xlA1))).PasteSpecial(Excel.XlPasteType.xlPasteFormats, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
                            End If
                            ' Setting CutCopyMode to 0 ends copy mode after the format paste.
                            xlApp.CutCopyMode = 0
                        End If
                    End If
                    index = index + 1
                Next
            Catch ex As Exception
                TraceLog.DebugPrint("LoadDataReturnedFromView - copy data columns - error occurred", True, ex)
            End Try
            TraceLog.DebugPrint("LoadDataReturnedFromView - copy data columns - done", True, Nothing)

        Catch ex As Exception
            ShowWarning(String.Format("An error occurred while loading the data from View {0}.{1}It is recommended that you restart Excel and discard the changes to this workbook.{2}{3}", _newViewDef.ViewName, vbCrLf, vbCrLf, ex.Message))
            TraceLog.DebugPrint(String.Format("Error in LoadDataReturnedFromView for View {0}", _newViewDef.ViewName), True, ex)
        End Try

        TraceLog.DebugPrint("LoadDataReturnedFromView - close source file and delete - start", True, Nothing)
        Try
            ' Alerts are off so closing the read-only temp workbook, which gained a sheet copy,
            ' does not ask to save it.
            xlApp.DisplayAlerts = False
            sourceBook.Close()
            xlApp.DisplayAlerts = True
            sheet1.Activate()
            If rangeOfSelection.Worksheet Is sheet1 Then
                rangeOfSelection.Select()
            End If
            xlApp.ScreenUpdating = True     'Screen updates OK
            Try
                ' A failed delete is ignored so the name bookkeeping below still runs.
                File.Delete(TmpXlsxFilePOC)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            TraceLog.DebugPrint("LoadDataReturnedFromView - close source file and delete - error occurred", True, ex)
        End Try
        TraceLog.DebugPrint("LoadDataReturnedFromView - close source file and delete - done", True, Nothing)

        Try
            ' These names are the ones the next load of this definition deletes before making new
            ' ones.
            _newViewDef.OldDataRangeNames = New List(Of String)
            For Each ci In _newViewDef.ColumnList
                _newViewDef.OldDataRangeNames.Add(ci.DataRangeName)
            Next
            ' A new view that is to be embedded is marked as loaded from XML and saved, so its
            ' next run is treated as a stored view, with range checks and resizing.
            If (Not _newViewDef.LoadedFromXml) AndAlso _newViewDef.EmbedInWorkbook Then
                _newViewDef.LoadedFromXml = True
                Common.XmlDataManager.AllViewDefs.Add(_newViewDef)
                Common.XmlDataManager.SaveViewDefXml(_newViewDef)
            End If
        Catch ex As Exception
            TraceLog.DebugPrint("Error in LoadDataReturnedFromView when trying to update data range names.", True, ex)
        End Try

        TraceLog.DebugPrint("LoadDataReturnedFromView - done", True, Nothing)
    End Sub

    ''' <summary>
    ''' True only when both lists have the same length and, at every position, the same internal
    ''' name, header text and include flag; the same columns in a different order count as
    ''' different.
    ''' </summary>
    Private Function ColumnListsAreEqual(ByVal list1 As List(Of XmlDataManagerClass.ViewDefinition.ColumnInfo), ByVal list2 As List(Of XmlDataManagerClass.ViewDefinition.ColumnInfo)) As Boolean
        If Not list1.Count = list2.Count Then
            Return False
        End If
        For index As Integer = 0 To list1.Count - 1
            Dim ci1 = list1(index)
            Dim ci2 = list2(index)
            If Not ci1.InternalName = ci2.InternalName OrElse
               Not ci1.HeaderText = ci2.HeaderText OrElse
               Not ci1.Include = ci2.Include Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Resizes rows first and then columns. When dynamic columns exist, the rows are inserted or
    ''' deleted across a block from the data's top-left cell to the dynamic range's bottom-right
    ''' cell, so formula columns grow and shrink with the data. Rows change below the last row and
    ''' columns to the right of the last column. Example: an old block of 11 rows (header plus 10)
    ''' loading 15 rows gives newRowCount 16, so 5 rows are inserted under row 11.
    ''' </summary>
    Private Sub ResizeDataRange(ByVal oldRange As Excel.Range, ByVal oldDynRange As Excel.Range, ByVal dataRowCount As Integer, ByVal headerRowCount As Integer, ByVal newColCount As Integer)
        Dim curRowCount As Integer = oldRange.Rows.Count
        Dim curColCount As Integer = oldRange.Columns.Count
        Dim newRowCount As Integer = dataRowCount + headerRowCount
        Dim newDynRange As Excel.Range = Nothing
        Dim rangeToCheck As Excel.Range = oldRange
        'Dataset rows are expanded/contracted by adding or removing rows after the last data row.
        'Dataset columns are expanded/contracted by adding or removing columns after the last data column.

        'Check Rows
        If oldDynRange IsNot Nothing Then
            rangeToCheck = oldRange.Worksheet.Range(oldRange.Cells(1, 1), oldDynRange.Cells(oldDynRange.Rows.Count, oldDynRange.Columns.Count))
        End If
        Select Case newRowCount
            Case Is > curRowCount
                'Add row(s)
                newDynRange = InsertCellRows(rangeToCheck, newRowCount - curRowCount)
            Case Is < curRowCount
                'Remove row(s)
                newDynRange = DeleteCellRows(rangeToCheck, curRowCount - newRowCount)
            Case Else
        End Select
        If newRowCount <> curRowCount Then
            'adjust references
            If headerRowCount > 0 Then
                'remove the header row because data ranges will not include them
                rangeToCheck = RemoveHeaderRowFromRange(rangeToCheck)
                newDynRange = RemoveHeaderRowFromRange(newDynRange)
            End If
            UpdateColumnReferences(rangeToCheck, newDynRange)
        End If

        'Check Columns
        Select Case newColCount
            Case Is > curColCount
                'Add column(s)
                newDynRange = InsertCellColumns(oldRange.Resize(newRowCount), newColCount - curColCount)
            Case Is < curColCount
                'Remove column(s)
                newDynRange = DeleteCellColumns(oldRange.Resize(newRowCount), curColCount - newColCount)
        End Select

    End Sub

    ''' <summary>
    ''' Same columns, starting one row lower and one row shorter: A1:D11 becomes A2:D11.
    ''' </summary>
    Private Function RemoveHeaderRowFromRange(ByRef range As Excel.Range) As Excel.Range
        Dim r As Excel.Range = range.Offset(1)
        Return r.Resize(r.Rows.Count - 1)
    End Function

    ''' <summary>
    ''' Inserts cells right under the range, only across its own columns, shifting cells below down
    ''' and taking formats from above. A1:D11 with 5 rows to insert adds A12:D16 and returns A1:D16.
    ''' </summary>
    Private Function InsertCellRows(ByVal oldrange As Excel.Range, ByVal rowsToInsert As Integer) As Excel.Range
        oldrange.Rows(oldrange.Rows.Count + 1).resize(rowsToInsert).Insert(Excel.XlInsertShiftDirection.xlShiftDown, Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)
        Return oldrange.Resize(oldrange.Rows.Count + rowsToInsert)
    End Function

    ''' <summary>
    ''' Deletes the last rows of the range, only across its own columns, and shifts cells below up.
    ''' For a range starting at row 1 with 11 rows and 3 to delete, rowStart is 9 and rowEnd is 11,
    ''' and the 8-row range is returned.
    ''' </summary>
    Private Function DeleteCellRows(ByVal oldRange As Excel.Range, ByVal rowsToDelete As Integer) As Excel.Range
        Dim curRows = oldRange.Rows.Count
        Dim rowStart = oldRange.Row + curRows - rowsToDelete
        Dim rowEnd = oldRange.Row + curRows - 1
        oldRange.Worksheet.Range(oldRange.Worksheet.Cells(rowStart, oldRange.Column), oldRange.Worksheet.Cells(rowEnd, oldRange.Column + oldRange.Columns.Count - 1)).Delete(Excel.XlDeleteShiftDirection.xlShiftUp)
        oldRange = oldRange.Resize(curRows - rowsToDelete)
        Return oldRange
    End Function

    ''' <summary>
    ''' Inserts cells just right of the range over its own rows, shifting cells right and taking
    ''' formats from the left. A1:D16 with 2 to insert adds E1:F16 and returns A1:F16.
    ''' </summary>
    Private Function InsertCellColumns(ByVal oldrange As Excel.Range, ByVal columnsToInsert As Integer) As Excel.Range
        oldrange.Columns(oldrange.Columns.Count + 1).resize(, columnsToInsert).Insert(Excel.XlInsertShiftDirection.xlShiftToRight, Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)
        Return oldrange.Resize(, oldrange.Columns.Count + columnsToInsert)

    End Function

    ''' <summary>
    ''' Deletes the rightmost columns of the range over its own rows, shifting cells left. Starting
    ''' at column 1 with 6 columns and 2 to delete, colStart is 5 and colEnd is 6, so E and F go and
    ''' a 4-column range is returned.
    ''' </summary>
    Private Function DeleteCellColumns(ByVal oldrange As Excel.Range, ByVal columnsToDelete As Integer) As Excel.Range
        Dim curColumns = oldrange.Columns.Count
        Dim colStart = oldrange.Column + curColumns - columnsToDelete
        Dim colEnd = oldrange.Column + curColumns - 1
        oldrange.Worksheet.Range(oldrange.Worksheet.Cells(oldrange.Row, colStart), oldrange.Worksheet.Cells(oldrange.Row + oldrange.Rows.Count - 1, colEnd)).Delete(Excel.XlDeleteShiftDirection.xlShiftToLeft)
        oldrange = oldrange.Resize(, curColumns - columnsToDelete)
        Return oldrange
    End Function

    ''' <summary>
    ''' For each column position, finds formulas in the sheet's used range that contain the old
    ''' column address without "$" signs and replaces that text with the new column's address, so
    ''' A2:A11 becomes A2:A16. Part matching means the address can sit anywhere in the formula; only
    ''' references written without "$" match. The loop follows FindNext until the search returns to
    ''' the first hit.
    ''' </summary>
    Public Sub UpdateColumnReferences(ByVal oldRange As Excel.Range, ByVal newRange As Excel.Range)
        Dim xlApp As Excel.Application = Globals.ThisAddIn.Application
        Dim range1 As Excel.Range = newRange.Worksheet.UsedRange
        Dim addr As String = ""
        For index As Integer = 1 To oldRange.Columns.Count
            addr = CStr(oldRange.Columns(index).address)
            addr = addr.Replace("$", "")
            Dim fR As Excel.Range = range1.Find(addr, LookIn:=Excel.XlFindLookIn.xlFormulas, LookAt:=Excel.XlLookAt.xlPart, SearchDirection:=Excel.XlSearchDirection.xlNext)
            If fR IsNot Nothing Then
                Dim firstAddress As String = fR.Address
                Do
                    ' Find a cell to replace the reference to the old column to the new one
                    Dim newaddr As String = CStr(newRange.Columns(index).address)
                    newaddr = newaddr.Replace("$", "")

                    'change the text inside of cell.
                    Dim res As String = CStr(fR.Formula)
                    res = res.Replace(addr, newaddr)
                    fR.Formula = res

                    fR = range1.FindNext(fR)
                Loop While (fR IsNot Nothing) AndAlso (fR.Address <> firstAddress)

            End If
        Next

    End Sub

    ''' <summary>
    ''' The connection is made on every call, even when an object is already attached. Only when no
    ''' object is attached is one added by library and view name, and only then are the type,
    ''' description, column list and variable list rebuilt. Returns False when connecting or adding
    ''' fails.
    ''' </summary>
    Public Function LoadSequelObjectIntoViewDef(ByVal viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        If RepoModeFlag Then
            If Not Connections.ConnectToSwsRepository(viewDef.RepoName) Then
                MessageBox.Show(String.Format("Connection to Repository {0} failed!", viewDef.RepoName), "Viewpoint - ExcelAddInVP")
                Return False
            End If
        Else
            If Not Connections.ConnectToIbmI(viewDef.System) Then
                Return False
            End If
        End If

        If viewDef.SequelObject IsNot Nothing Then
            Return True
        End If

        viewDef.SequelObject = Connections.ActiveConnection.SEQUELobjects.Add(viewDef.Library, viewDef.ViewName)

        If viewDef.SequelObject Is Nothing Then
            Return False
        End If

        ' The type text is read from the object's ObjectTypeA lookup, using its own return type as
        ' the key.
        viewDef.ViewType = viewDef.SequelObject.ObjectTypeA(viewDef.SequelObject.ObjectReturnType)
        viewDef.ViewDesc = viewDef.SequelObject.ObjectText
        LoadColumnInfoFromObject(viewDef)
        LoadVariableInfoFromObject(viewDef)

        Return True
    End Function

    ''' <summary>
    ''' Builds one column entry per object column. The display heading joins headings 1 to 3 with
    ''' spaces and adds the display name and column text in brackets: headings "Cust" and "No", text
    ''' "Customer number" and display name CUSNO give "Cust No (CUSNO / Customer number )". Without
    ''' heading 1 it becomes "Customer number (CUSNO )", or "CUSNO (Derived Field)" when the text is
    ''' empty too. Headings 2 and 3 are used only when heading 1 is present.
    ''' </summary>
    Private Function LoadColumnInfoFromObject(ByRef viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        Dim columnList As New List(Of XmlDataManagerClass.ViewDefinition.ColumnInfo)
        For Each sc In viewDef.SequelObject.SEQUELcolumns
            Dim info As New XmlDataManagerClass.ViewDefinition.ColumnInfo
            info.Name = sc.ColumnName
            info.DataLength = sc.ColumnDataLength
            info.DataPrecision = sc.ColumnDataPrecision
            info.DisplayName = sc.ColumnDisplayName
            info.Length = sc.ColumnLength
            info.Subtotal = sc.ColumnSubtotal
            info.SubtotalFunction = sc.SubtotalFunction
            info.Text = sc.ColumnText
            info.Value = sc.ColumnValue

            Dim displayHeading As String
            If Not sc.ColumnHeading1 = String.Empty Then
                displayHeading = sc.ColumnHeading1
                If Not sc.ColumnHeading2 = String.Empty Then
                    displayHeading = displayHeading + " " + sc.ColumnHeading2
                End If
                If Not sc.ColumnHeading3 = String.Empty Then
                    displayHeading = displayHeading + " " + sc.ColumnHeading3
                End If
                If sc.ColumnText = String.Empty Then
                    displayHeading = displayHeading + " (" + sc.ColumnDisplayName + " )"
                Else
                    displayHeading = displayHeading + " (" + sc.ColumnDisplayName + " / " + sc.ColumnText + " )"
                End If
            Else
                If Not sc.ColumnText = String.Empty Then
                    displayHeading = sc.ColumnText + " (" + sc.ColumnDisplayName + " )"
                Else
                    displayHeading = sc.ColumnDisplayName + " (Derived Field)"
                End If
            End If

            ' The three headings are joined with no separator, so "Cust" and "No" give "CustNo";
            ' the column name is used when all three are empty.
            info.InternalName = sc.ColumnHeading1 + sc.ColumnHeading2 + sc.ColumnHeading3
            If info.InternalName = "" Then
                info.InternalName = sc.ColumnName
            End If
            'this fixes a problem where IBMi has created a column name that has spaces in it.
            'In this case Excel is unable to create a Named Range from it.
            info.InternalDisplayText = displayHeading.Replace(" ", "")
            columnList.Add(info)

        Next

        viewDef.ColumnList = columnList
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the variable list from the object, removing "&amp;" from names so they match the
    ''' worksheet entries. The cell address of an existing entry with the same name is carried over
    ''' (the last match wins), and variables the object no longer has are dropped.
    ''' </summary>
    Private Function LoadVariableInfoFromObject(ByRef viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        Dim varList As New List(Of XmlDataManagerClass.ViewDefinition.VariableInfo)
        For Each sv As SEQUELvariable In viewDef.SequelObject.SEQUELvariables
            Dim info As New XmlDataManagerClass.ViewDefinition.VariableInfo
            info.Name = sv.VariableName.Replace("&", "")
            info.PromptText = sv.PromptText
            info.Length = sv.Length
            info.Type = sv.VariableTypeA
            info.Value = sv.VariableValue
            'add variable address
            For Each vi In viewDef.VariableList
                If info.Name = vi.Name Then
                    info.ValueRangeAddress = vi.ValueRangeAddress
                End If
            Next
            varList.Add(info)
        Next
        viewDef.VariableList = varList
        Return True
    End Function

    ''' <summary>
    ''' Works out the footprint this view would fill and checks it against every other definition,
    ''' by ID, whose range is on the active sheet; True at the first intersection. Dynamic columns
    ''' widen both footprints.
    ''' </summary>
    Public Shared Function ViewRangeOverlaps(ByVal viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        Dim rngStart As Excel.Range = GetPotentialViewRange(viewDef)
        Dim curViewId As String = viewDef.ID

        'see if there is a dynamic range
        If Not String.IsNullOrEmpty(viewDef.DynamicColumnsRange) Then
            Dim d = App.Range(Common.FixAddress(viewDef.DynamicColumnsRange))
            ' Widens the footprint from its top-left cell to the last dynamic column, at row
            ' Rows.Count - 1 counted inside the dynamic range. For a footprint A1:D51 and a
            ' dynamic range E2:F11, d.Cells(50, 2) is F51, so the area becomes A1:F51.
            rngStart = rngStart.Worksheet.Range(rngStart.Cells(1, 1), d.Cells(rngStart.Rows.Count - 1, d.Columns.Count))
        End If

        For Each vd As XmlDataManagerClass.ViewDefinition In Common.XmlDataManager.AllViewDefs
            If Not vd.ID = curViewId Then
                Dim rngCompare = App.Range(Common.FixAddress(vd.RangeAddress))
                ' Definitions whose ranges are on any sheet other than the active one are skipped.
                If Not Workbook.ActiveSheet.Name = rngCompare.Worksheet.Name Then
                    Continue For
                End If
                'see if there is a dynamic range
                If Not String.IsNullOrEmpty(vd.DynamicColumnsRange) Then
                    Dim d = App.Range(Common.FixAddress(vd.DynamicColumnsRange))
                    rngCompare = rngCompare.Worksheet.Range(rngCompare.Cells(1, 1), d.Cells(rngCompare.Rows.Count - 1, d.Columns.Count))
                End If

                If Not App.Intersect(rngStart, rngCompare) Is Nothing Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds the largest area the view could fill from the first cell of its stored range:
    ''' selected-column count (or all columns), MaxNumberOfRecords rows or 50 when that is 0, plus
    ''' one row for a header. Starting at C5 with no cap, a header and 3 selected columns gives 51
    ''' by 3 cells, C5:E55.
    ''' </summary>
    Public Shared Function GetPotentialViewRange(ByVal viewDef As XmlDataManagerClass.ViewDefinition) As Excel.Range

        Dim rngStart As Excel.Range = CType(App.Range(Common.FixAddress(viewDef.RangeAddress)).Cells(1, 1), Excel.Range)
        Dim numColumns = viewDef.ColumnList.Count
        Dim numRows = viewDef.MaxNumberOfRecords
        'reset numColumns if we are only selecting some view columns
        If viewDef.SelectedColumnNames.Length > 0 Then
            numColumns = viewDef.SelectedColumnNames.Split(New Char() {"@"c}, StringSplitOptions.RemoveEmptyEntries).ToList.Count
        End If
        If numRows = 0 Then
            numRows = 50
        End If
        If viewDef.IncludeHeaderRow Then
            numRows = numRows + 1
        End If
        Dim rng As Excel.Range
        ' When the row or column count is not positive, only the single start cell is returned.
        If numRows > 0 AndAlso numColumns > 0 Then
            rng = rngStart.Resize(numRows, numColumns)
        Else
            rng = rngStart
        End If
        Return rng
    End Function

End Class
