' Runs a SEQUEL view on a thread-pool thread and turns its output into ADO.NET tables, following
' the BeginInvoke/EndInvoke pattern. BeginInvoke stores a RunViewProxyResults in _result and
' queues the worker, which hooks the view's RequestComplete event and calls Run. The event handler
' then sets a status and either reads records or finishes. GetRecords pulls tab-separated lines:
' the first three form a header table of strings, and each later one becomes a typed row in the
' results table. A run ends in RunViewProxyResults.Complete, which releases EndInvoke and calls
' the caller's callback.
Imports SEQUEL.Common.Utilities
Imports System.Globalization
Imports System.Threading

Public Class RunViewProxy
    Implements IDisposable

    ''' <summary>
    ''' Replaced on each BeginInvoke. The worker, the event handler and the parsers all read this
    ''' field, not the state argument, so a second BeginInvoke on the same proxy redirects them.
    ''' </summary>
    Private _result As RunViewProxyResults

    ''' <summary>
    ''' Set at the first date cell; the four format strings below are then read once and reused for
    ''' every later date.
    ''' </summary>
    Private _setDateValues As Boolean
    Private _execFormat As String = ""
    Private _execSep As String = ""
    Private _jobFormat As String = ""
    Private _jobSep As String = ""

    Public Function BeginInvoke(ByVal view As SEQUEL.Data.SEQUELobject, ByVal finishCallback As AsyncCallback, ByVal state As Object) As IAsyncResult
        _result = New RunViewProxyResults(view, finishCallback, state)
        ' A Nothing view gives a result that is already complete, with a signalled wait handle, so
        ' no worker is queued and the callback is never called.
        If (Not _result.IsCompleted) Then
            ThreadPool.QueueUserWorkItem(AddressOf ThreadPool_WaitCallback, _result)
        End If

        Return _result
    End Function

    ''' <summary>
    ''' Blocks until Complete signals the wait handle; the caller then reads results from the
    ''' IAsyncResult. Anything not made by BeginInvoke, Nothing included, raises ArgumentException.
    ''' </summary>
    Public Shared Sub EndInvoke(ByVal ar As IAsyncResult)
        Dim result = TryCast(ar, RunViewProxyResults)
        If (result IsNot Nothing) Then
            result.AsyncWaitHandle.WaitOne()
        Else
            Throw New ArgumentException(My.Resources.ExceptionInvalidArgument)
        End If
    End Sub

    Private Sub ThreadPool_WaitCallback(ByVal state As Object)
        ' A cancel that lands before the worker starts skips the run, but still completes it.
        If (_result IsNot Nothing AndAlso Not _result.Canceled) Then
            Try
                Utility.DebugPrint(String.Format("Run Statement: {0}", _result.View.sqlStmt))
                _result.CurrentThread = Thread.CurrentThread
                RunView()
            Catch ex As ThreadAbortException
                ' ResetAbort stops the abort from being re-raised at the end of the catch, so the
                ' pool thread survives; the run completes with whatever status was set before the
                ' cancel.
                Thread.ResetAbort()
                _result.Complete()
                _result.CurrentThread = Nothing
            Catch ex As Exception
                _result.AddErrorMessage(ex.Message)
                _result.SetCompleteStatus(RunViewProxyResultStatus.Failed)
                _result.Complete()
                _result.CurrentThread = Nothing
            End Try
        ElseIf _result IsNot Nothing Then
            _result.Complete()
        End If
    End Sub

    Private Sub RunView()
        Dim sv = _result.View
        ' The handler is attached before Run, so a completion raised during Run still reaches it;
        ' FinishRun detaches it.
        AddHandler _result.View.RequestComplete, AddressOf OnRequestComplete
        With sv
            .Run()

        End With
        sv = Nothing
    End Sub

    ''' <summary>
    ''' On success ReturnData is the open data path ID that GetRecords reads from, and
    ''' GetRecords finishes the run itself; a success with no ID finishes it here. On every
    ''' other code, ReturnData is taken as the error text.
    ''' </summary>
    Private Sub OnRequestComplete(ByRef ReturnCode As Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer)
        Select Case ReturnCode
            Case Data.RequestReturnCodes.Normal
                ' Set first, so a failure while GetRecords reads stays and the run completes with it.
                _result.SetCompleteStatus(RunViewProxyResultStatus.Success)
                ' An empty ID means there is nothing to read, so the run completes as Success with
                ' no result table.
                If (ReturnData.Length > 0) Then
                    GetRecords(ReturnData)
                Else
                    FinishRun()
                End If
            Case Data.RequestReturnCodes.NoRecordsAvailable
                _result.SetCompleteStatus(RunViewProxyResultStatus.NoRecords)
                FinishRun()
            Case Else
                _result.SetCompleteStatus(RunViewProxyResultStatus.Failed)
                _result.AddErrorMessage(ReturnData)
                FinishRun()
        End Select
    End Sub

    ''' <summary>
    ''' Detaching first means a later RequestComplete from the same view no longer reaches this
    ''' proxy once the run is reported complete.
    ''' </summary>
    Private Sub FinishRun()
        RemoveHandler _result.View.RequestComplete, AddressOf OnRequestComplete
        _result.Complete()
    End Sub

    Private Sub GetRecords(ByVal openDataPathID As String)
        Dim finished As Boolean = False
        Dim gotHeader As Boolean
        Dim recsProcessed As Integer
        Dim headerRecords(2) As String
        Dim rec As Object
        Dim tempRec As String = ""
        Dim headerTable As DataTable = Nothing
        Dim resultTable As DataTable = Nothing

        Try
            recsProcessed = 0
            headerTable = GetDataTable("Header", True)
            resultTable = GetDataTable("Results", False)

            Dim ds As New DataSet()
            With ds.Tables
                .Add(resultTable)
                .Add(headerTable)
            End With

            Do
                If (recsProcessed > 0) And Len(tempRec) > 0 Then
                    rec = tempRec
                    tempRec = Nothing
                Else
                    rec = _result.View.GetRecord(openDataPathID)
                End If

                ' Any non-string from GetRecord, Nothing included, ends the loop. Example: three
                ' strings, then rows R1 and R2, then Nothing give three header rows and two result
                ' rows.
                If (TypeOf rec Is String) Then
                    If Not gotHeader Then
                        ProcessHeader(rec, recsProcessed, headerRecords, headerTable)
                        If (recsProcessed = 3) Then
                            gotHeader = True
                        End If
                    Else
                        ' Data rows pass includeQuote True, so text columns holding number-like or
                        ' date-like values get a leading quote.
                        ProcessRecord(rec.ToString(), resultTable, True)
                    End If

                Else
                    'GetRecord returned a non-string value,
                    'we are done processing the records.
                    finished = True
                End If
            Loop Until finished

            ' The tables are stored only when the loop ends normally; after an exception the
            ' result holds no table.
            _result.SetResultTable(resultTable)
            _result.SetResultDataSet(ds)
        Catch ex As Exception
            _result.AddErrorMessage(String.Format("An error occurred: {0}", ex.Message))
            _result.SetCompleteStatus(RunViewProxyResultStatus.Failed)
        End Try
        ' Runs on success and failure alike, so after a read the handler is removed and Complete
        ' is signalled.
        FinishRun()
    End Sub

    Private Function GetDataTable(ByVal tableName As String, ByVal forceString As Boolean) As DataTable
        Dim dt As New DataTable(tableName)
        Dim dc As DataColumn
        dt.Locale = CultureInfo.InvariantCulture
        Dim fo = FormattedObjectFactory.GetFormattedObjected(_result.View)
        Dim columnName As String
        ' Table objects load their dimensions first, so SEQUELcolumns reflects the loaded table
        ' before it is walked.
        If (_result.View.ObjectType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table) Then
            LoadTable()
        End If
        For Each col As SEQUEL.Data.SEQUELcolumn In _result.View.SEQUELcolumns
            ' Hidden columns get no DataColumn. The name chosen is the alias, then the alternative
            ' name, then the plain name; for example, alias TOTAL wins over name AMT.
            If (col.ColumnIOAttribute <> SEQUEL.Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN) Then
                If (Not String.IsNullOrEmpty(col.ColumnAlias)) Then
                    columnName = col.ColumnAlias
                ElseIf (Not String.IsNullOrEmpty(col.ColumnAltName)) Then
                    columnName = col.ColumnAltName
                Else
                    columnName = col.ColumnName
                End If
                dc = New DataColumn()
                dc.ColumnName = columnName.ToString()
                ' The header table (forceString True) makes every column String. The results table
                ' takes the type that the formatted object reports, looked up by the plain
                ' ColumnName rather than the display name.
                If (Not forceString) Then
                    dc.DataType = fo.Columns(col.ColumnName).DataType
                Else
                    dc.DataType = GetType(String)
                End If
                dt.Columns.Add(dc)
            End If
        Next
        ' Each call stores a newly built formatted object; the results table is built second, so
        ' its formatted object is the one kept.
        _result.SetFormattedView(fo)

        Return dt
    End Function


    Private Sub ProcessHeader(ByVal Record As Object, ByRef recsProcessed As Integer, _
                              ByVal headerRecords() As String, ByRef headerTable As DataTable)
        recsProcessed += 1
        If (recsProcessed <= 3) Then
            headerRecords(recsProcessed - 1) = Record.ToString
        End If
        If (recsProcessed = 3) Then
            ' The header table is filled only once, when the third line arrives; a stream that
            ' ends after one or two lines leaves it empty.
            GenerateHeaderTable(headerRecords, headerTable)
        End If
    End Sub

    Private Sub GenerateHeaderTable(ByVal headers() As String, ByVal headerTable As DataTable)
        Dim dt As New DataTable
        Dim columnName(), columnUnits(), columnContentsCCSID() As String

        dt.Locale = CultureInfo.InvariantCulture

        columnName = headers(0).Split(ControlChars.Tab)
        columnUnits = headers(1).Split(ControlChars.Tab)
        columnContentsCCSID = headers(2).Split(ControlChars.Tab)

        Dim index As Integer
        For index = 0 To headers.Length - 1
            ' Each non-blank header line becomes one row of the header table, split on tabs with
            ' no quoting; a blank line adds no row.
            If headers(index).Trim().Length > 0 Then
                ProcessRecord(headers(index), headerTable, False)
            End If
        Next
    End Sub

    Private Sub ProcessRecord(ByVal Record As String, ByVal resultTable As DataTable, ByVal includeQuote As Boolean)
        Dim dr As DataRow = resultTable.NewRow()
        Dim cols As String() = Record.Split(ControlChars.Tab)
        Dim col As String

        Dim index As Integer
        Dim currencySymbols As String
        For index = 0 To cols.Length - 1
            col = cols(index)
            If (col.Length > 0) Then
                ' A cell that is exactly "¬", or whose first character has code 170, is replaced
                ' by "n/a"; in a numeric column that value then stores DBNull.
                If (col = "¬" OrElse Asc(col) = 170) Then
                    col = "n/a"
                End If
            End If
            ' Cell n goes to column n. A line with more cells than the table has columns raises an
            ' exception, which GetRecords catches and reports as a failure.
            If (IsNumericType(resultTable.Columns(index))) Then
                currencySymbols = _result.FormattedView.Columns(_result.FormattedView.SEQUELObject.SEQUELcolumns(index + 1, False).ColumnName).CurrencySymbol
                ' Example: with symbol "$", the cell "$12.50" becomes "12.50" and is stored as the
                ' Double 12.5 in a culture that uses "." as its decimal separator. Blank or
                ' non-numeric text stores DBNull.
                If (currencySymbols IsNot Nothing AndAlso currencySymbols.Trim().Length > 0 AndAlso col.Contains(currencySymbols.Trim())) Then
                    col = col.Replace(currencySymbols.Trim(), "")
                End If
                If (String.IsNullOrEmpty(col.Trim) OrElse Not Versioned.IsNumeric(col.Trim())) Then
                    dr.Item(index) = DBNull.Value
                Else
                    dr.Item(index) = CDbl(col.Trim())
                End If
            ElseIf (IsDateType(resultTable.Columns(index))) Then
                ' "0001-01-01" stores DBNull. Other text is normalised by Utility.GetValidDate
                ' using the view's exec date format and separator and the connection's job format
                ' and separator, and is stored only if IsDate accepts the result.
                If (col.Trim() = "0001-01-01") Then
                    dr.Item(index) = DBNull.Value
                Else
                    If (Not _setDateValues) Then
                        _execFormat = _result.View.ExecDateFmtA
                        _execSep = _result.View.ExecDateSepA
                        _jobFormat = _result.View.SEQUELconnection.JobDateFmtA
                        _jobSep = _result.View.SEQUELconnection.JobDateSepA
                        _setDateValues = True
                    End If
                    col = Utility.GetValidDate(col, _execFormat, _execSep, _jobFormat, _jobSep)
                    If (IsDate(col)) Then
                        dr.Item(index) = CDate(col)
                    Else
                        dr.Item(index) = DBNull.Value
                    End If
                End If
            Else
                ' In data rows, a value that IsDate or IsNumeric accepts gets a leading
                ' apostrophe, so "00123" becomes "'00123"; other values are stored trimmed.
                If (includeQuote AndAlso (IsDate(col) OrElse Versioned.IsNumeric(col))) Then
                    dr.Item(index) = String.Format("{0}{1}", "'", col.Trim)
                Else
                    dr.Item(index) = col.Trim
                End If
            End If
        Next

        resultTable.Rows.Add(dr)
        ' A progress message goes out through ShowMessage at every 50th row (50, 100, ...).
        If (resultTable.Rows.Count Mod 50 = 0) Then
            _result.RaiseMessage(String.Format("Processing Records...{0} records processed.", resultTable.Rows.Count))
        End If
    End Sub

    ''' <summary>
    ''' Only the six listed numeric types count; any other type falls through and returns False, the
    ''' Boolean default.
    ''' </summary>
    Private Shared Function IsNumericType(ByVal column As DataColumn) As Boolean
        If (column.DataType Is GetType(Double) OrElse column.DataType Is GetType(Single) _
            OrElse column.DataType Is GetType(Integer) OrElse column.DataType Is GetType(Long) _
            OrElse column.DataType Is GetType(Short) OrElse column.DataType Is GetType(Decimal)) Then
            Return True
        End If
    End Function

    Private Shared Function IsDateType(ByVal column As DataColumn) As Boolean
        If (column.DataType Is GetType(DateTime) OrElse column.DataType Is GetType(DateTime)) Then
            Return True
        End If
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _result IsNot Nothing Then
                    _result.Dispose()
                End If
                _result = Nothing
            End If
        End If

        Me.disposedValue = True
    End Sub
#End Region


    Private Sub LoadTable()
        ' Loads only when no table dimensions are present, then resets the column list to match
        ' the loaded table.
        If (_result.View.TableDimensions.count = 0) Then
            _result.View.LoadTable()
            _result.View.SEQUELColumnsReset()
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
