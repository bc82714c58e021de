#Region "Imports"

Option Explicit On

Imports System.Threading
Imports System.ComponentModel

Imports SEQUEL.Common
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown

Imports SEQUEL.ShowCase
Imports SEQUEL.TemplateWizard
Imports GraphsLib

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel.Design
Imports System.Deployment.Application
Imports System.Security.Permissions
Imports System.Text.RegularExpressions

Imports System.IO

#End Region

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form

    Implements IRegroupGrid
    Implements IFrmViewer

    Implements IGraphDataSource

    Private Function TextHeightGDI(ByRef ctl As Control, ByRef S As String) As Integer
        Dim sz As Size
        Using g As System.Drawing.Graphics = ctl.CreateGraphics()
            sz = TextRenderer.MeasureText(g, S, ctl.Font, sz, TextFormatFlags.NoPadding)
        End Using
        Return sz.Height
    End Function

#Region "Regroup"

    Private Sub _regroupFacade_Busy(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regroupFacade.Busy
        CursorBusy()
    End Sub

    Private Sub _regroupFacade_CursorReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regroupFacade.CursorReset
        CursorReset(True)
    End Sub

    Private Sub _regroupFacade_DisplaySEQUELObject(ByVal sender As Object, ByVal e As DisplayObjectEventArgs) Handles _regroupFacade.DisplaySEQUELObject
        'Just send all the original report options...nothing needed from regroup here.
        Dim bCLassic As Boolean
        ' Classic mode is passed on only while the classic dashboard is in design mode.
        If inClassicDashboard Then
            If tmpClassicDashboard.inDesignMode Then
                bCLassic = True
            End If
        End If

        Dim sLayout As String = GetTempDir() & "REGROUPLayout.xml"
        ' The old file is removed first, so if the layout cannot be written, the new view gets a
        ' path with no file rather than an older layout.
        DeleteFile(sLayout)
        Try
            WriteStringToFile(SharpGridXMLCleaner(grdView.GetLayoutString(MidaVan.sgLayoutFormat.sgXML), False, "VPTest", False), sLayout)
        Catch ex As Exception
            'probably no grid here...
        End Try
        DisplaySEQUELobject(e.NewSEQUELobject, e.OptFile, e.HideDataView, e.InBatch, e.SkipBatchDialog, bCLassic, e.SaveVars, e.GraphColumn, e.GraphColCnt, e.FromDesign, e.RegroupView, sLayout, e.DisplayInAlt, Nothing, Nothing)
    End Sub

#End Region

    ReadOnly Property CellAt(ByVal rowposition As Integer, ByVal columnposition As Integer) As String Implements IRegroupGrid.CellAt
        Get
            Dim gCell As MidaVan.SGCell = grdView.CellAt(rowposition, columnposition)
            CellAt = gCell.Text
            gCell = Nothing
        End Get
    End Property

    Private Sub notifyDashboard()
        ' Nothing is built or sent unless a classic or SequelDashboard host is attached.
        If inClassicDashboard OrElse Me.sequelDashboard IsNot Nothing Then
            'mouse selected description eg: table 1,2 to 5,66
            Static curSrcSelDesc As String
            Dim sDesc As String
            If grdRow.Visible Then
                Dim val = 1, val2 = 1 'Setting description text for left column
                If grdRow.Selection.Ranges.Count > 0 Then
                    val = grdRow.Selection.Ranges.Item(1).TopRow + 1
                    val2 = grdRow.Selection.Ranges.Item(1).BottomRow + 1
                End If
                ' Any grdView selection is replaced by the rows picked in grdRow, shifted by one,
                ' in column mlCurRow. With nothing picked, row 1 is used. The description below is
                ' built from grdView alone.
                grdView.Selection.Ranges.RemoveAll()
                grdView.Selection.Ranges.Add(0, val, mlCurRow, val2, mlCurRow)
            End If

            If grdView.Selection.Ranges.Count > 0 Then

                sDesc = ""
                'SWS repository support

                If tmpViewObj.SEQUELconnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository Then
                    sDesc = sDesc & tmpViewObj.RepositoryFilePath + "/" + tmpViewObj.RepositoryFileName + ":"
                    ' The repository path is replaced, ignoring case, with "*REPOSITORY".
                    sDesc = Replace(sDesc, tmpViewObj.SEQUELconnection.SwsRepository.path, "*REPOSITORY", compare:=CompareMethod.Text)
                Else
                    sDesc = sDesc & tmpViewObj.ObjectSystem + "/" + tmpViewObj.ObjectLibrary + "/"
                    sDesc = sDesc + tmpViewObj.ObjectName + ":"
                End If
                '---------------------------------
                Dim sRange As MidaVan.SGRange
                sRange = grdView.Selection.Ranges.Item(1)
                ' The full text reads like "SYS/LIB/OBJ:1|2|-1|4": the object path, a colon, then
                ' the selection from getSelection.
                sDesc = sDesc + getSelection()
            Else
                sDesc = "<Select Values From Grid>"

            End If

            If sequelDashboard IsNot Nothing Then
                ' hWnd goes with the text to identify this view's window.
                sequelDashboard.viewSelectionChanged(sDesc, hWnd)
            ElseIf inClassicDashboard Then
                tmpClassicDashboard.viewSelectionChanged(sDesc)
            End If

            curSrcSelDesc = sDesc
        End If
    End Sub

    Private Function getSelection() As String
        Dim SelectionDesc As String
        Dim tmpRowStart As Int64
        Dim tmpColStart As Int64
        Dim tmpRowEnd As Int64
        Dim tmpColEnd As Int64
        Dim Rng As MidaVan.SGRange
        Dim selectAllRows As Boolean

        'Find begin and end coordinates for this selection
        Dim DataR As DataRangeStruct = GetSelectedDataRange()
        If grdView.Selection.Ranges.Count < 1 Then
            getSelection = ""

            Exit Function
        End If
        Rng = grdView.Selection.Ranges.Item(1)

        If Rng.TopRow = -1 Then
            tmpRowStart = 1
        Else
            tmpRowStart = DataR.RowStart
        End If
        If Rng.BottomRow = -1 Then
            tmpRowEnd = grdView.RowCount - 1
        Else
            tmpRowEnd = DataR.RowEnd
        End If
        If tmpRowStart = 1 And tmpRowEnd = grdView.RowCount - 1 Then selectAllRows = True

        If Rng.LeftCol = -1 Then
            tmpColStart = 2
        Else
            tmpColStart = Rng.LeftCol
        End If
        If Rng.RightCol = -1 Then
            tmpColEnd = grdView.ColCount - 1
        Else
            tmpColEnd = Rng.RightCol
        End If

        Rng = Nothing

        Dim temp As String
        If ((grdView.RowCount = tmpRowEnd + 1) And tmpRowStart = 1) Or selectAllRows = True Then
            ' A selection from row 1 to the last row is sent with -1 as its end row. Columns are
            ' one lower than in the grid, so all rows over grid columns 3 to 5 give "1|2|-1|4".
            temp = String.Format("{0}|{1}|{2}|{3}", New Object() {tmpRowStart, tmpColStart - 1, -1, tmpColEnd - 1})
            SelectionDesc = temp
        Else
            temp = String.Format("{0}|{1}|{2}|{3}", New Object() {tmpRowStart, tmpColStart - 1, tmpRowEnd, tmpColEnd - 1})
            SelectionDesc = temp
        End If
        getSelection = SelectionDesc

    End Function

    Private ReadOnly Property IFrmViewer_grdView As AxMidaVan.AxSGGrid Implements IFrmViewer.grdView
        Get
            Return grdView
        End Get
    End Property

    Private ReadOnly Property IFrmViewer_lblGrpCalc As System.Windows.Forms.Label Implements IFrmViewer.lblGrpCalc
        Get
            Return lblGrpCalc
        End Get
    End Property

    Private ReadOnly Property IFrmViewer_lblGrpCol As System.Windows.Forms.Label Implements IFrmViewer.lblGrpCol
        Get
            Return lblGrpCol
        End Get
    End Property

    Private ReadOnly Property IFrmViewer_lblGrpText As System.Windows.Forms.Label Implements IFrmViewer.lblGrpText
        Get
            Return lblGrpText
        End Get
    End Property

    Private Sub grdView_KeyPressEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_KeyPressEvent) Handles grdView.KeyPressEvent
        notifyDashboard()
    End Sub

    Private Sub grdView_KeyUpEvent(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_KeyUpEvent) Handles grdView.KeyUpEvent
        notifyDashboard()
    End Sub


    Private Sub grdView_SelChange(ByVal sender As System.Object, ByVal e As AxMidaVan.DIsgGridEvents_SelChangeEvent) Handles grdView.SelChange
        notifyDashboard()

        doQuickTotals()
    End Sub

    Private Sub doQuickTotals()
        Dim TempStatus As Short
        Dim TmpString As String


        ' With no selection, the status text is cleared.
        If grdView.Selection.Ranges.Count = 0 Then
            TempStatus = 2
            TmpString = ""
            UpdateStatus(TempStatus, TmpString)

            Exit Sub
        End If
        Try
            Dim sgr As MidaVan.SGRange = grdView.Selection.Ranges(1)

            Dim RecCnt As Int32 = 0
            Dim TotAmt As Decimal = 0.0
            Dim sgC As MidaVan.SGCell
            Dim dataColumn As Boolean = False
            Dim UseThisDecimal
            Dim MaxDec As Int32 = 0

            Dim oCol As SEQUELcolumn
            Dim TmpRowStart As Int32 = sgr.TopRow
            Dim TmpRowEnd As Int32 = sgr.BottomRow
            ' A -1 edge means whole columns. Row 0 is left out by starting at 1.
            If TmpRowStart = -1 Then
                TmpRowStart = 1
            End If
            If TmpRowEnd = -1 Then
                TmpRowEnd = grdView.Rows.Count - 1
            End If
            ' The count takes every visible cell in the range outside subtotal rows, in every
            ' column. Only columns of the listed types add to the total. Cells there whose value
            ' does not convert to Decimal are still counted but not summed.
            Dim TmpColStart As Int32 = sgr.LeftCol
            Dim TmpColEnd As Int32 = sgr.RightCol
            If TmpColStart = -1 Then
                TmpColStart = 1
            End If
            If TmpColEnd = -1 Then
                TmpColEnd = grdView.ColCount - 1
            End If
            For colindex As Int32 = TmpColStart To TmpColEnd
                If grdView.Columns(colindex).Width > 0 And grdView.Columns(colindex).Hidden = False Then
                    oCol = tmpViewObj.SEQUELcolumns(colindex)
                    Select Case oCol.ColumnType
                        Case SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                            dataColumn = True
                            If oCol.ColumnDataPrecision > MaxDec Then
                                MaxDec = oCol.ColumnDataPrecision
                            End If
                        Case Else
                            dataColumn = False
                    End Select

                    For rowIndex As Int32 = TmpRowStart To TmpRowEnd
                        If grdView.Rows(rowIndex).Tag <> "subtotal" Then
                            RecCnt += 1
                            If dataColumn = True Then
                                sgC = grdView.CellAt(rowIndex, colindex)

                                Try
                                    UseThisDecimal = CDec(sgC.Value)
                                    TotAmt = TotAmt + UseThisDecimal
                                Catch ex As Exception
                                    Continue For
                                End Try
                            Else
                            End If

                        Else
                        End If
                    Next
                End If
            Next
            ' Example: with MaxDec 2, a total of 1234.5 shows as "1,234.50".
            Dim FormatString As String = "#,###." + New String("0", MaxDec)

            Dim StatusString As String = ""
            ' With the "#,###" pattern, a count of zero shows as an empty string.
            StatusString = String.Format("Count: {0}" & Space(5) & "Tot: {1}", RecCnt.ToString("#,###"), TotAmt.ToString(FormatString))
            TempStatus = 2

            UpdateStatus(TempStatus, StatusString)

        Catch ex As Exception
            DebugPrint("Error in doQuickTotals")
            DebugPrint(ex.Message)
        End Try


    End Sub
    Private Sub grdRow_SelChange(ByVal sender As System.Object, ByVal e As AxMidaVan.DIsgGridEvents_SelChangeEvent) Handles grdRow.SelChange
        notifyDashboard()
    End Sub

    Private Sub AutoSizeGrdRowRows()
        Static autosized As Boolean
        ' VB Static locals belong to the instance, so rows are sized once per form. Rows added
        ' later keep their height.
        If autosized = False Then
            grdRow.AutoSizeRows(0, grdRow.RowCount - 1)
            autosized = True
        End If
    End Sub
    'THE FOLLOWING was added for bug 1105 (hung on pos, 
    '   Here is a offending procedure (hung on grdView.SetColumnWidth)
    '   Exact nature of the problem is unknown but this is fixed by pestering the user 
    '    to retry or stop.  The user then frees the process(s) holding it with some other utility
    '    (invokes another process) and then the thread continues after they close the original pos program.

    Private Function checkForLockedFile(ByVal fName As String) As Boolean
        'This routine is called just before accessing a file.  It attempts to open the file and tests for
        'an error which tells us the file is locked.  We prompt the user for RETRY whereupon the file is
        'opened again.  If the file is still locked then we loop in this proc until the user answers CANCEL.

        'Reason for doing this is that accessing a locked file usually locks up the calling
        'calling thread until another utility "frees" the locked file.

        'The flow of events the user should experience is this:  Assume 2 of the several users are trying
        'to open the same repository file simultaneously.  The first one succeeds and the second waits until the first
        'user clears the repository dialogs.  The second user would periodically receive the prompt (retry, cancel).
        'If the 1st user were to close the file without clearing the dialogs, the second would still be prevented
        'from opening because the proc would still be looping through here and get permission denied when the file is tested for "Open".

        'It would then take either the user typing the repository file name in the DIR dialog or else another user that
        'cleared the dialogs opening the file.

        'Bug 1641 screen freeze on this compiled code (even though uncompiled is OK)
        '   will attempt to open the file and recover from locked state........

GetFile:
        Try
            ' FileInfo.OpenWrite opens or creates the file, so a missing file is created empty
            ' here. The function returns True only when the user cancels, and Retry repeats the
            ' test without limit.
            My.Computer.FileSystem.GetFileInfo(fName).OpenWrite.Close()
            'File not locked
            checkForLockedFile = False
            Exit Function
        Catch

            Dim er As ErrObject = Err
            If safeMsgBox(er.Description, MsgBoxStyle.RetryCancel, "", Nothing, Nothing, Enum_msgType.StatusMsg) = MsgBoxResult.Cancel Then
                checkForLockedFile = True
                Exit Function
            Else
                GoTo GetFile
            End If
        End Try

    End Function

    ''' <summary>
    ''' used for classic handler to force a switch to MAIN thread and update data there.
    ''' </summary>
    ''' <remarks></remarks>
    Private Delegate Sub FireRefreshData()
    Public Sub DashboardRefreshData()
        ' Invoke blocks the calling thread until refreshData has run on the thread that owns
        ' grdRow.
        grdRow.Invoke(New FireRefreshData(AddressOf refreshData))
    End Sub

    Private Sub frmViewer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        'hide report if we "printed" this report
        Static AlreadyIn As Boolean = False
        ' AlreadyIn is never reset, so this runs only on the first visibility change of each form.
        ' It also keeps the Visible change below from re-entering.
        If AlreadyIn = False Then
            AlreadyIn = True
            If sequelDashboard IsNot Nothing Then
                ToolbarShown = False
                ' A dashboard-hosted view is moved far off screen with its toolbar hidden.
                Me.Left = -9999
            End If
            If Me.Visible And PrintThisView Then
                Me.Visible = False
            ElseIf Me.Visible Then
                'to fix Bug:6128 (Space to run Batch appears grid flicker behind Dialog)
                ' need to restore Window before bringing on top.
                If Me.WindowState <> System.Windows.Forms.FormWindowState.Maximized And Me.WindowState <> System.Windows.Forms.FormWindowState.Normal Then
                    Me.WindowState = Windows.Forms.FormWindowState.Normal
                End If
                ' Turning TopMost on and then off brings the form to the front without leaving it
                ' always on top.
                Me.TopMost = True
                Me.TopMost = False
            End If

        End If
    End Sub

    Private Sub grdView_FormatText(ByVal sender As Object, ByVal e As AxMidaVan.DIsgGridEvents_FormatTextEvent) Handles grdView.FormatText
        Dim mstring As String
        ' Every match of "10" followed by two digits is rewritten by HandlerMethod, anywhere in
        ' the cell text, so "21050" shows as "20050". badDateEvaluator must be set before the grid
        ' formats any cell, because Regex.Replace rejects a null evaluator.
        mstring = Regex.Replace(CStr(e.value), "10[0-9][0-9]", badDateEvaluator)
        e.value = mstring
    End Sub
    Public Function HandlerMethod(ByVal m As Match) As String
        Dim mstring As String = ""
        mstring = m.ToString.Substring(2, 2)
        ' The pattern always starts with "10", so calls from grdView_FormatText only take the Else
        ' branch: "1023" becomes "0023".
        If m.ToString.Substring(0, 2) = "00" Then
            mstring = "10" & mstring
        Else
            mstring = "00" & mstring
        End If

        HandlerMethod = mstring
    End Function

    Private Function GraphNew(Optional ByVal DashboardHostControlHandle As Int32 = 0) As frmGrapher
        Try
            Dim G As frmGrapher

            G = New frmGrapher
            AddToGraphList(G)

            Dim DataR As DataRangeStruct = GetSelectedDataRange()

            G.DataSource = Me
            G.DataSourceRange = DataR

            G.GraphData = GetGraphData(DataR)

            If sequelDashboard IsNot Nothing Then
                ' A SequelDashboard host gets the graph embedded and returned here, and the
                ' classic and show steps below are skipped.
                G.CreateNewGraph()
                G.ToolbarShown = False
                sequelDashboard.EmbedDisplayedSequelObject(G, DashboardHostControlHandle, saveVarsInGALRINOR, "", 0, 0)
                Return G
            End If

            G.CreateNewGraph()

            If inClassicDashboard Then
                G.inDashboard = True
                G.tmpDashboard = tmpClassicDashboard

                If tmpClassicDashboard.inDesignMode Then
                    tmpClassicDashboard.addObject(G, G.Handle.ToInt32, "", 0, 0)
                End If
            End If

            '-Restores the original chart     
            If tmrShowMe.Enabled = False Then
                ' The graph is shown now only while tmrShowMe is not running.
                G.showGraph()
                G.Graph1.MousePointer = 0
            End If

            If inClassicDashboard Then
                tmpClassicDashboard.updateDashboardSize(False)
            End If
            GraphNew = G
        Catch ex As Exception
            DebugPrint("frmViewer_Graph error: " & Err.Number.ToString & " " & Err.Description)
            ' Callers get Nothing on any error, and grid redraw is switched back on first.
            grdView.RedrawEnabled = True
            grdView.Redraw()
            Return Nothing
        End Try

    End Function

    Private Sub AddToGraphList(ByRef gph As frmGrapher)
        ' GraphList is not grown here, so it must already have a slot at GraphCnt.
        GraphList(GraphCnt) = gph
        GraphCnt = GraphCnt + 1S
    End Sub

    Public Function GetGraphData(ByVal Range As DataRangeStruct) As String(,,) Implements IGraphDataSource.GetGraphData
        If Range.ColStart = -1 Then
            Range.ColStart = 2
        End If
        Try
            ' An end row of -1 means up to the last row, so all records are fetched first. Errors
            ' while fetching or sizing are ignored, and the range is kept as it is.
            If Range.RowEnd = -1 Then
                If AllRecordsRetrieved = False Then
                    GetRecords(True, True, False) 'Skip batch dialog so graph will work without prompting to run.
                End If
                Range.RowEnd = grdView.RowCount - 1
            End If
            If Range.ColEnd = -1 Then
                Range.ColEnd = grdView.ColCount - 1
            End If
        Catch
        End Try
        Dim ColCnt As Integer = Range.ColEnd - Range.ColStart + 1

        'delayed loading for B2B
        If Range.RowEnd > grdView.Rows.Count - 1 Then
            GetRecords(True, False, False) 'Skip batch dialog so graph will work without prompting to run.
            If Range.RowEnd > grdView.Rows.Count - 1 Then
                Return New String(,,) _
                {{{"9999", "Invalid"}, {"9999", "0.0"}}, {{Nothing, Nothing}, {Nothing, Nothing}}}

            End If
        End If

        If Range.AllRows Then Range.RowEnd = grdView.Rows.Count - 1

        Dim RowCnt As Integer = Range.RowEnd - Range.RowStart + 1
        ' A first index of 0 holds the value used for charting, and 1 holds the cell text as
        ' shown. The second index is the column and the third is the row. Index 0 of each holds
        ' the headings and categories.
        Dim graphData As String(,,) = New String(1, Range.ColEnd - Range.ColStart + 1, RowCnt) {}


        Dim LocalCurrencySign As String = ""
        Dim MaxDec As Int32 = 0
        Dim bf, value As String
        Dim BoChar As Boolean = False
        Dim col As Integer
        Dim row As Integer

        Dim grd As AxMidaVan.AxSGGrid
        grd = Me.grdView
        Dim RowIndex As Int32 = 0
        Dim ColumnIndex As Int32 = 0
        Dim UseThisDecimal As String = ""

        Dim bTimeOnly As Boolean = False
        LocalCurrencySign = "     " 'Space(5) allows to search entire symbol -- Problem: this is against datagrid which has fixed width
        Dim ResultLen As Int32 = GetLocaleInfo(GetUserDefaultLCID, LOCALE_SCURRENCY, LocalCurrencySign, LocalCurrencySign.Length)
        ' ResultLen counts the closing null, so a one-letter symbol such as "$" returns 2. A
        ' result of 1 means an empty symbol and falls back to "$". A result of 0 leaves five
        ' spaces as the symbol.
        If ResultLen > 0 Then
            If ResultLen > 1 Then
                LocalCurrencySign = Microsoft.VisualBasic.Left(LocalCurrencySign, ResultLen - 1) '--because length includes null char
            Else
                LocalCurrencySign = "$" 'Problem: empty LocalCurrencySign breaks processing below.  Set to "$".  
            End If

        End If
        GetActualDataRange(Range)

        grd.ExportRange.inPrintableFormat = True

        ' RowIndex counts every non-subtotal row, including rows of other types that are left
        ' empty. After the loop the array is cut to that count.
        For row = Range.RowStart To Range.RowEnd
            If grd.Rows.At(row).Tag <> "subtotal" Then
                RowIndex = RowIndex + 1
                ColumnIndex = 0

                If grd.Rows.At(row).Type = MidaVan.sgRowType.sgRowData Then
                    For col = Range.ColStart + 1 To Range.ColEnd + 1
                        ColumnIndex = ColumnIndex + 1
                        ' Hidden and zero-width columns still use up a ColumnIndex slot, and that
                        ' slot stays Nothing.
                        If grd.Columns.At(col).Width > 0 And grd.Columns.At(col).Hidden = False Then
                            Select Case tmpViewObj.SEQUELcolumns(col).ColumnType
                                Case SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                                    bTimeOnly = False
                                    ' Example: "$1,234.50 CR" becomes "1,234.50 -" before
                                    ' unformatNumericVal. An empty cell is charted as "0".
                                    UseThisDecimal = Replace(grd.CellAt(row, col).Text, LocalCurrencySign, "", , , CompareMethod.Text) & ""
                                    UseThisDecimal = Replace(UseThisDecimal, "DR", "", , , CompareMethod.Text) & ""
                                    UseThisDecimal = Replace(UseThisDecimal, "CR", "-", , , CompareMethod.Text) & ""
                                    If UseThisDecimal.Length = 0 Then
                                        bTimeOnly = True
                                        UseThisDecimal = "0"
                                    End If
                                    UseThisDecimal = unformatNumericVal(UseThisDecimal)
                                    UseThisDecimal = String.Format(UseThisDecimal, "##############################0.0##############################")
                                    graphData(0, ColumnIndex, RowIndex) = UseThisDecimal
                                Case Else
                                    graphData(0, ColumnIndex, RowIndex) = grd.CellAt(row, col).Text
                            End Select
                            graphData(1, ColumnIndex, RowIndex) = grd.CellAt(row, col).Text 'BAND-AID in case there were non-decimal in column that was identified as decimal.  Worry about ordering later.
                        End If
                    Next col
                Else
                End If

            Else
            End If
        Next row
        'This is to resize graph array in colomn
        ReDim Preserve graphData(1, Range.ColEnd - Range.ColStart + 1, RowIndex)
        RowIndex = 0

        'get real category names from first decimal colomn.
        Dim defaultColIndex As Integer = 1
        '//
        'This is giving us an "index out of range" error on large grids with subtotals.
        'Needs to reduce available range by exactly the number of subtotals in grid.  Is 2 for this one.
        '//

        If defaultColIndex + 1 < grd.Columns.Count Then
            ' Category text comes from the last merged column in the run after column 1. With
            ' columns 2 and 3 merged, column 3 is used. If column 2 is not merged, column 1 is
            ' used.
            While grd.Columns.At(defaultColIndex + 1).MergeCells = MidaVan.sgCellMerge.sgCMMerge
                defaultColIndex = defaultColIndex + 1
            End While
        End If

        'insert category
        RowIndex = 0
        For row = Range.RowStart To Range.RowEnd
            If grd.Rows.At(row).Tag <> "subtotal" Then
                RowIndex = RowIndex + 1
                graphData(0, 0, RowIndex) = grd.CellAt(row, defaultColIndex).Text
            End If
        Next row

        'insert category name
        graphData(0, 0, 0) = CleanHeading(grd.CellAt(0, defaultColIndex).Text)
        ColumnIndex = 0
        For col = Range.ColStart + 1 To Range.ColEnd + 1
            ColumnIndex = ColumnIndex + 1
            graphData(0, ColumnIndex, 0) = CleanHeading(grd.CellAt(0, col).Text)
        Next col
        grd = Nothing

        GetGraphData = graphData
    End Function

    Private Function CleanHeading(ByVal heading As String) As String

        heading = Replace(heading, vbCr, " ") & ""
        heading = Replace(heading, vbLf, " ") & ""
        heading = CompressWhiteSpace(heading)
        heading = Trim(heading)

        ' This never returns an empty string; a blank heading becomes one space. "Total" followed
        ' by a line break and "Sales" becomes "Total Sales".
        If Len(heading) = 0 Then heading = " "
        Return heading
    End Function


    ''' <summary>
    ''' A -1 edge means the whole row or column is selected, and row 1 or column 2 is used as the
    ''' start. With no selection, the structure comes back with default values.
    ''' </summary>
    Private Function GetSelectedDataRange() As DataRangeStruct
        Dim d1 As New DataRangeStruct
        Dim d2 As New DataRangeStruct

        If grdView.Selection.Ranges.Count >= 1 Then
            Dim Rng As MidaVan.SGRange = grdView.Selection.Ranges.Item(1)
            If Rng.TopRow = -1 Then
                d2.RowStart = 1
            Else
                d2.RowStart = Rng.TopRow
            End If
            If Rng.BottomRow = -1 Then
                d2.RowEnd = grdView.RowCount - 1
            Else
                d2.RowEnd = Rng.BottomRow
            End If
            If d2.RowStart = 1 And d2.RowEnd = grdView.RowCount - 1 Then d2.AllRows = True

            If Rng.LeftCol = -1 Then
                d2.ColStart = 2
            ElseIf Rng.LeftCol >= grdView.Columns.Count Then
                d2.ColStart = grdView.Columns.Count - 1
            Else
                d2.ColStart = Rng.LeftCol
            End If
            If Rng.RightCol = -1 Then
                d2.ColEnd = grdView.ColCount - 1
            ElseIf Rng.RightCol >= grdView.Columns.Count Then
                d2.ColEnd = grdView.Columns.Count - 1
            Else
                d2.ColEnd = Rng.RightCol
            End If
            Rng = Nothing
            ' Columns are shifted down by one here. Callers that read grid cells add the one back,
            ' as GetGraphData does with ColStart + 1. Example: grid columns 3 to 5 give ColStart 2
            ' and ColEnd 4.
            d2.ColStart -= 1
            d2.ColEnd -= 1

            UpdateSelectedDataRangeForSubtotals(d2)

            GetSelectedDataRange = d2
        End If

    End Function

End Class
