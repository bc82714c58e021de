' Loads a saved chart into a dashboard host control, and declares delegate types that match
' several viewer methods. loadChartFromDashboard reads the chart's settings from an INI-style
' template, copying any file without a ".GSP" ending to a temp .GSP first. It parses the saved
' row/column selection, fetches grid records until that range exists, and reselects it. It then
' builds a frmGrapher fed by this form through GetSelectedDataRange and GetGraphData, sets it from
' per-chart flags and embeds it. Errors jump to a handler that reports the missing cell, then fall
' into the shared cleanup that clears the selection and deletes the temp copy.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports WinProgressDialog
Imports System.IO
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports System.Data.SqlClient
Imports SEQUEL.Common.Utilities
Imports System.Drawing
Imports SEQUEL.Common.Images
Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements SEQUEL.Data.DrillDown.IRegroupGrid
    Implements IFrmViewer
    Implements IGraphDataSource

    Private Delegate Sub ShowToolbarDelegate(ByVal visible As Boolean)
    Private Delegate Sub GetRecordsDelegates(ByRef GetAll As Boolean, ByRef SkipAutoSize As Boolean, ByVal ForceResize As Boolean)
    Private Delegate Sub RequestCompleteDelegate(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String)
    ''' <summary>
    ''' Returns a three-dimensional string array of graph values for the given data range.
    ''' </summary>
    Public Delegate Function GetGraphDataDel(ByVal Range As SEQUEL.Data.modCommon.DataRangeStruct) As String(,,)
    Public Delegate Function getSelectedDataXMLDelegate(ByVal iRStart As Short, ByVal iREnd As Short, ByVal iCStart As Short, ByVal iCEnd As Short) As String


    ''' <summary>
    ''' Reads every setting from the section named by chartkey in the template file; the variable
    ''' called Section carries the key name in most calls below.
    ''' </summary>
    Public Function loadChartFromDashboard(ByVal vptfile As String, ByVal chartkey As String, ByVal DashboardHostControlHandle As Integer) As Short
        Dim thisChart As frmGrapher
        Dim RecordString As String = ""
        Dim iRowNo As Short
        Dim iStart As Short
        Dim rowStart As Integer
        Dim colStart As Integer
        Dim firstRow As Integer
        Dim numRows As Short
        Dim TmpStr As String = ""
        Dim templateFile As String = ""
        Dim Buffer As String
        Dim Section As String
        Dim Msg As String
        Dim returncnt As Short
        Dim Toolbar_Shown As Short
        Dim RangeStr As SEQUEL.Data.modCommon.DataRangeStruct

        On Error GoTo L1

        ' While the show timer is running, yields briefly and pumps messages so pending form
        ' events run before the grid is read.
        If tmrShowMe.Enabled Then
            Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        End If

        If VB.Right(vptfile, 4) = ".GSP" Then
            templateFile = vptfile
        Else
            ' The temp copy is deleted at the end only when it differs from vptfile, so a caller's
            ' .GSP file is never removed.
            templateFile = modCommon.CreateTempFile("GSP")
            FileCopy(vptfile, templateFile)
        End If
        RecordString = Space(50)

        Section = "Selection"
        Buffer = ""
        ' The call returns the number of characters copied, and Left drops the rest of the
        ' 50-space buffer.
        returncnt = GetPrivateProfileString(chartkey, Section, Buffer, RecordString, 50, templateFile)
        Toolbar_Shown = 0
        RecordString = VB.Left(RecordString, returncnt)

        'The selection was saved as <row>|<col>|<end row>|<end col>
        iStart = InStr(RecordString, "|") 'Find 1st | = End of Rowstart within recordstring
        ' For a saved "3|1|10|4", the first separator is at position 2, giving start row 3.
        rowStart = CInt(Mid(RecordString, 1, iStart - 1))

        ' Loads further record batches until RecordCnt exceeds the start row plus the separator
        ' position, so the start row exists in the grid.
        Do While rowStart + iStart > RecordCnt And Not AllRecordsRetrieved
            GetRecords(False, True, False)
        Loop
        'Start looking again for a |, so it will be the next one after the first
        iRowNo = iStart + 1
        'Extract the colNo from remainder of the string
        iStart = InStr(Mid(RecordString, iRowNo), "|")
        ' The second field is the start column, held in numRows for now; "1" gives colStart 2.
        numRows = CShort(Mid(RecordString, iRowNo, iStart - 1))

        firstRow = rowStart
        grdView.Row = firstRow 'Select first row in selected rows
        colStart = numRows + 1
        grdView.Col = colStart

        'Now extract the end row, by looking for the next |
        iRowNo = iRowNo + iStart
        iStart = InStr(Mid(RecordString, iRowNo), "|")
        ' The third field is the end row, 10 in the example.
        rowStart = CInt(Mid(RecordString, iRowNo, iStart - 1))

        'If the end row is out of range, load the records or count it from the end
        If rowStart < 1 Or rowStart > 50 Then
            ' A value of -1 or past 50 makes the code fetch every remaining record before the row
            ' is used.
            If rowStart = -1 Or (rowStart > 50) Then
                If Not AllRecordsRetrieved Then
                    GetRecords(True, True, False)
                End If
            End If
            If rowStart < 1 Then
                ' Values below 1 count back from the end, so 0 becomes the last grid row.
                rowStart = rowStart + grdView.RowCount
            End If
        End If

        iRowNo = iRowNo + iStart
        'Now extract the last thing, the end column
        numRows = CShort(CDbl(Mid(RecordString, iRowNo)) + 1) '+1 because Selection range is inclusive

        'We need to reset the selection to highlight the saved records,
        'and then open the chart with the saved starting record
        grdView.Selection.Ranges.RemoveAll()
        'Select the saved range - don't enumerate the records
        grdView.Selection.Ranges.Add(MidaVan.sgRangeType.sgCellRange, colStart, firstRow, CInt(numRows), rowStart)

        'now convert the end column to the number of columns
        'used later to create the graph
        numRows = numRows - grdView.Col + 1

        'Pass the grid range to the frmGrapher
        thisChart = New ViewPoint.frmGrapher
        AddToGraphList(thisChart)
        ' Reads the range just added to the grid selection, so the Ranges.Add above must come
        ' first.
        RangeStr = GetSelectedDataRange()
        thisChart.DataSource = Me
        thisChart.DataSourceRange = RangeStr
        thisChart.GraphData = Me.GetGraphData(RangeStr)

        With thisChart.Graph1
            .GraphName = chartkey
            .GraphFile = templateFile
            .DrawMode = GraphsLib.DrawModeConstants.gphDraw
            .RandomData = GraphsLib.RandomDataConstants.gphOff
        End With
        TmpStr = Space(2)
        Buffer = "UseSavedTitle"
        Section = ""
        returncnt = GetPrivateProfileString(chartkey, Buffer, Section, TmpStr, 2, templateFile)
        ' StrComp with compare mode 1 is a text comparison, so "y" and "Y" both switch the option
        ' on.
        If StrComp(VB.Left(TmpStr, 1), "Y", 1) = 0 Then
            thisChart.useSavedTitle = True
        End If

        TmpStr = Space(2)
        Section = "PieLabelWithLegend"
        Buffer = ""
        returncnt = GetPrivateProfileString(chartkey, Section, Buffer, TmpStr, 2, templateFile)
        ' Anything other than a leading Y, including an absent key, leaves pie labels off the
        ' legend.
        If StrComp(VB.Left(TmpStr, 1), "Y", 1) <> 0 Then
            'default is false
            thisChart.PieLabelWithLegend = False
        Else
            thisChart.PieLabelWithLegend = True
        End If

        TmpStr = Space(2)
        Buffer = "ExtraData"
        Section = ""
        returncnt = GetPrivateProfileString(chartkey, Buffer, Section, TmpStr, 2, templateFile)
        ' This flag is enabled by "1", not "Y".
        If StrComp(VB.Left(TmpStr, 1), "1", 1) = 0 Then
            thisChart.PieExploded = True
        End If

        TmpStr = Space(2)
        Section = "UseSavedLegends"
        Buffer = ""
        returncnt = GetPrivateProfileString(chartkey, Section, Buffer, TmpStr, 2, templateFile)
        Buffer = "frmViewer_GraphFileLoad: UseSavedLegends=" & VB.Left(TmpStr, 1)
        DebugPrint(Buffer)
        If StrComp(VB.Left(TmpStr, 1), "Y", 1) = 0 Then
            thisChart.useSavedLegends = True
        End If

        TmpStr = Space(2)
        Buffer = "UseSavedLabels"
        Section = ""
        returncnt = GetPrivateProfileString(chartkey, Buffer, Section, TmpStr, 2, templateFile)
        Section = "frmViewer_GraphFileLoad: UseSavedLabels=" & VB.Left(TmpStr, 1)
        DebugPrint(Section)
        If StrComp(VB.Left(TmpStr, 1), "Y", 1) = 0 Then
            thisChart.useSavedLabels = True
        End If


        ' A two-character buffer is used for the RowOrder and ShowToolbar reads, which ask for at
        ' most 2 characters.
        RecordString = "  "
        'How is the x and y data arranged in the file?
        If numRows > 1 Then
            Section = "RowOrder"
            Buffer = "1"
            ' The default "1" keeps the grapher's own series order when the key is absent; only
            ' "0" selects column order.
            returncnt = GetPrivateProfileString(chartkey, Section, Buffer, RecordString, 2, templateFile)
            If VB.Left(RecordString, 1) = "0" Then
                thisChart.SeriesOrder = frmGrapher.SeriesOrderEnum.Column
            End If

        End If


        Buffer = "ShowToolbar"
        Section = ""
        returncnt = GetPrivateProfileString(chartkey, Buffer, Section, RecordString, 2, templateFile)
        ' Only a stored "N" or "n" hides the toolbar; an empty value changes nothing.
        If returncnt > 0 Then
            RecordString = UCase(VB.Left(RecordString, returncnt))
            If RecordString = "N" Then thisChart.ToolbarShown = False
        End If

        thisChart.CreateGalrinorGraph(Toolbar_Shown, "")
        'turn this off
        thisChart.ToolbarShown = False
        Me.sequelDashboard.EmbedDisplayedSequelObject(thisChart, DashboardHostControlHandle, saveVarsInGALRINOR, "", 0, 0)
' Shared exit for success and error paths: clears the grid selection and removes any temp
' template.
ChartGridError:
        RecordString = Space(50)
        Section = "Selection"
        Buffer = ""
        returncnt = GetPrivateProfileString(chartkey, Section, Buffer, RecordString, 50, templateFile)

        grdView.Selection.Ranges.RemoveAll()
        If templateFile <> vptfile Then
            DeleteFile(templateFile)
        End If
        Exit Function

L1:
        ' Reports the last parsed row and numRows + 1 as the column, plus the runtime error
        ' details, then continues to cleanup.
        Msg = String.Format("Chart #{0} cannot be displayed. Row {1}, column {2} does not exist.", 0, rowStart, numRows + 1)
        If Err.Number <> 0 Then
            Msg = Msg & String.Format("{0}Error # {1} was generated by {2}{3}{4}", vbCrLf, Err.Number, Err.Source, vbCrLf, Err.Description)
        End If
        safeMsgBox(Msg, MsgBoxStyle.Exclamation, My.Application.Info.Title, , , Enum_msgType.ErrorMsg)
        GoTo ChartGridError

    End Function

#Region "Rgroup Property"

    ''' <summary>
    ''' The setter hands the string to SortSetFromString instead of storing it here; the getter
    ''' returns mvarSorting as it stands.
    ''' </summary>
    Public Property Sorting() As String
        Get
            Return Me.mvarSorting
        End Get
        Set(ByVal value As String)
            'Load the array of sorted columns
            SortSetFromString(value)
        End Set
    End Property
#End Region

End Class
