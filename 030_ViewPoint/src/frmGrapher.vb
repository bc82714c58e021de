' Shows a grid of query data as a chart in a form. Its menus switch chart type and style, swap
' series between rows and columns, explode pies, and copy, print or save the image. Data arrives
' as the three-dimensional GraphData array from the data source. SetActualGraphData loads its
' values into the chart control, GetHighValue and GraphAxisLabel choose the value-axis format, and
' SetLabels, SetLegends and SetTitle fill in the text. Those three setters record what they wrote,
' so the PropertiesSet handler can tell when the user later edits the text and keep those edits on
' refresh.
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown

Public Class frmGrapher
    Implements SEQUEL.Data.DrillDown.IFrmGrapher
    Private mvarBorderShown As Boolean = True
    Private bHotPending As Boolean
    Private strValues() As Object

    Private mvarDataSource As IGraphDataSource
    Private mvarDataSourceRange As SEQUEL.Data.modCommon.DataRangeStruct

    ''' <summary>
    ''' Indexed (layer, column, row). Layer 0 holds the cell values from column 1 and row 1 up, the
    ''' row headings in column 0, the column headings in row 0, and the corner heading at (0, 0, 0).
    ''' Layer 1 holds the text the hover tooltip shows for each cell.
    ''' </summary>
    Private mvarGraphData(,,) As String

    Public GraphType As Short
    Public OptionsFilled As Boolean
    Public inDashboard As Boolean
    ''' <summary>
    ''' The dashboard that owns this form; tmrShowMe_Tick resizes it once the form is visible.
    ''' </summary>
    Public tmpDashboard As cDashboard
    Public isLoaded As Boolean


    Private mvaruseSavedLegends As Boolean
    Private mvaruseSavedLabels As Boolean
    Private mvaruseSavedTitle As Boolean
    ''' <summary>
    ''' Text that SetLabels, SetLegends and SetTitle last wrote. Graph1_PropertiesSet compares
    ''' against these to detect edits made in the property pages.
    ''' </summary>
    Private initialLegends As String
    Private initialLabels As String
    Private initialTitle As String
    Private mvarPieLabelWithLegend As Boolean = False
    Private mvarPieExploded As Boolean = False
    ''' <summary>
    ''' Cleared by Graph1_SDKTrack and set again by Graph1_HotTrack, so that SDKTrack can tell
    ''' whether the pointer is still over a hot point.
    ''' </summary>
    Private HotTrackEvent As Boolean
    ''' <summary>
    ''' Set whenever GraphAxisLabel writes a left title for 3-D bars.
    ''' </summary>
    Private ViewPointSetLeftTitle As Boolean

    Private Delegate Sub SetCursorDelegate(ByVal newCursor As Cursor)
    Private Delegate Sub ShowHideToolbarDelegate(ByVal visible As Boolean)
    ''' <summary>
    ''' Runs only while a menu of this form is active inside a dashboard. It closes open drop-downs
    ''' once the pointer leaves the form.
    ''' </summary>
    Private WithEvents MenuTimer As System.Windows.Forms.Timer = New System.Windows.Forms.Timer

    Public Enum SeriesOrderEnum
        Row
        Column
    End Enum
    ''' <summary>
    ''' Row means each data row is drawn as a point of the series. Column means the data is
    ''' transposed by flipgraph. The hover tooltip, drill-down and label code all read this value to
    ''' map a hit back to a cell.
    ''' </summary>
    Public SeriesOrder As SeriesOrderEnum = SeriesOrderEnum.Row

    Public Sub New()
        InitializeComponent()
        ' Wired by hand rather than with Handles. The handler runs after the user closes the
        ' graph's property pages, which ShowProperties opens.
        AddHandler Graph1.PropertiesSet, AddressOf Graph1_PropertiesSet
    End Sub

#Region "Menu functions"
    ''' <summary>
    ''' Toggles pie explosion. Every point gets ExtraData 1 when the item is checked and 0 when it
    ''' is not, because CInt(True) is -1 and Math.Abs turns it into 1. The 2-D and 3-D pie items are
    ''' kept in step through mvarPieExploded, so either menu shows the same state.
    ''' </summary>
    Private Sub ChartPieData()
        miPieData.Checked = Not (miPieData.Checked)
        Dim I As Short
        For I = 1 To Graph1.NumPoints
            Graph1.ThisPoint = I
            Graph1.ExtraData = Math.Abs(CInt(miPieData.Checked))
        Next
        mvarPieExploded = miPieData.Checked
        Me.miPie2Data.Checked = mvarPieExploded
        Graph1.SmartLabels = GraphsLib.SmartLabelsConstants.gsmDrawLabels
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw

    End Sub

    ''' <summary>
    ''' Mirror of ChartPieData, driven from the 2-D pie menu item; the two items stay checked alike.
    ''' </summary>
    Private Sub ChartPie2Data()
        miPie2Data.Checked = Not (miPie2Data.Checked)
        Dim I As Short
        For I = 1 To Graph1.NumPoints
            Graph1.ThisPoint = I
            Graph1.ExtraData = Math.Abs(CInt(miPie2Data.Checked))
        Next
        mvarPieExploded = miPie2Data.Checked
        Me.miPieData.Checked = mvarPieExploded
        Graph1.SmartLabels = GraphsLib.SmartLabelsConstants.gsmDrawLabels
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' Does nothing when the order is already Column. Otherwise it transposes the chart; passing -1
    ''' makes flipgraph swap the labels and legends along with the values.
    ''' </summary>
    Friend Sub ChartSeriesCol()
        If SeriesOrder = SeriesOrderEnum.Column Then Exit Sub
        SeriesOrder = SeriesOrderEnum.Column
        Dim tmp_text As Short = -1
        flipgraph(tmp_text)
    End Sub
    ''' <summary>
    ''' Reverse of ChartSeriesCol. A second flipgraph with text swapping transposes back to the row
    ''' layout.
    ''' </summary>
    Friend Sub ChartSeriesRow()
        If SeriesOrder = SeriesOrderEnum.Row Then Exit Sub
        SeriesOrder = SeriesOrderEnum.Row
        Dim tmp_text As Short = -1
        flipgraph(tmp_text)
    End Sub
    ''' <summary>
    ''' Runs after the click has changed the check mark, so the checked state already shows the
    ''' wanted toolbar.
    ''' </summary>
    Private Sub ChartToolBar()
        If miToolbar.Checked Then
            Graph1.Toolbar = GraphsLib.ToolbarConstants.gspToolbar3D
        Else
            Graph1.Toolbar = GraphsLib.ToolbarConstants.gspToolbarNone
        End If
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub
    ''' <summary>
    ''' Type numbers are the graph's own: 1 and 2 pies, 3 and 4 bars, 6 line, 7 logarithmic. A new
    ''' type starts with its default style, and the axis format and labels are rebuilt for it.
    ''' </summary>
    Private Sub ChartType(ByVal iType As Short)
        Graph1.GraphType = iType
        Graph1.GraphStyle = 0
        GraphAxisLabel(GetHighValue())
        SetLabels()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' 3-D bars in the given graph style.
    ''' </summary>
    Private Sub ChartBarStyle(ByVal iStyle As Short)
        Graph1.GraphType = GraphsLib.GraphTypeConstants.gphBar3D
        Graph1.GraphStyle = iStyle
        GraphAxisLabel(GetHighValue())
        SetLabels()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' 2-D bars in the given graph style.
    ''' </summary>
    Private Sub ChartBar2Style(ByVal iStyle As Short)
        Graph1.GraphType = GraphsLib.GraphTypeConstants.gphBar2D
        Graph1.GraphStyle = iStyle
        SetLabels()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' A 2-D or 3-D pie labelled with the values (0), with percentages (1, graph style 4, which the
    ''' graph labels itself) or with the legend text (2).
    ''' </summary>
    Private Sub ChartPieStyle(ByVal iStyle As Short, ByVal b2D As Boolean)
        If b2D Then
            Graph1.GraphType = GraphsLib.GraphTypeConstants.graphPie2D
        Else
            Graph1.GraphType = GraphsLib.GraphTypeConstants.gphPie3D
        End If
        mvarPieLabelWithLegend = (iStyle = 2)
        If iStyle = 1 Then
            Graph1.GraphStyle = GraphsLib.PieGraphStyleConstants.graphPercentLabels
        Else
            Graph1.GraphStyle = GraphsLib.PieGraphStyleConstants.graphDefault
        End If
        SetLabels()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' Redraws before copying, so the clipboard gets the chart as it now stands.
    ''' </summary>
    Private Sub EditCopy()
        CursorWait()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphCopy
        CursorReset()
    End Sub
    ''' <summary>
    ''' Blits the chart to a bitmap, copies that to the clipboard, then returns to normal drawing so
    ''' the screen is repainted.
    ''' </summary>
    Private Sub EditCopyBmp()
        CursorWait()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphBlit
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphCopy
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
        CursorReset()
    End Sub
    Private Sub FileExit()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Prints the chart in colour. The printer object is created by ProgID at run time, and the
    ''' page scale rectangle and device context go into PrintInfo slots 1 and 6 to 9 before drawing
    ''' in print mode. Any error in these steps shows one message box.
    ''' </summary>
    Private Sub FilePrintG()

        On Error GoTo ErrorHandler
        Dim Printer As Object
        Printer = CreateObject("SEQUEL_Printer.ClassicPrint")
        If Not PrinterIsInstalled() Then Exit Sub
        CursorWait()
        Printer.PrintString("")
        Printer.ScaleMode = 5
        Graph1.PrintInfo(1) = Printer.hdc
        Graph1.PrintInfo(6) = Printer.ScaleLeft
        Graph1.PrintInfo(7) = Printer.ScaleTop
        Graph1.PrintInfo(8) = Printer.ScaleWidth
        Graph1.PrintInfo(9) = Printer.ScaleHeight
        Graph1.PrintStyle = GraphsLib.PrintStyleConstants.gphColor
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphPrint
        Printer.EndDoc()
        CursorReset()
        Exit Sub
ErrorHandler:
        MsgBox("An error was encountered and the graph was unable to print.", MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' Same steps as FilePrintG; only the print style differs, monochrome instead of colour.
    ''' </summary>
    Private Sub FilePrintM()
        On Error GoTo ErrorHandler
        Dim Printer As Object
        Printer = CreateObject("SEQUEL_Printer.ClassicPrint")
        If Not PrinterIsInstalled() Then Exit Sub
        CursorWait()
        Printer.PrintString("")
        Printer.ScaleMode = 5
        Graph1.PrintInfo(1) = Printer.hdc
        Graph1.PrintInfo(6) = Printer.ScaleLeft
        Graph1.PrintInfo(7) = Printer.ScaleTop
        Graph1.PrintInfo(8) = Printer.ScaleWidth
        Graph1.PrintInfo(9) = Printer.ScaleHeight
        Graph1.PrintStyle = GraphsLib.PrintStyleConstants.gphMonochrome
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphPrint
        Printer.EndDoc()
        CursorReset()
        Exit Sub
ErrorHandler:
        MsgBox("An error was encountered and the graph was unable to print.", MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' The filter index picks how the image is rendered before it is written. Index 1, 2 and 4
    ''' (bmp, jpg, png) blit a bitmap first, and index 3 (wmf) draws a vector picture. ImageFile
    ''' must be set before the write draw mode.
    ''' </summary>
    Private Sub FileSaveImage()
        On Error GoTo ErrorHandler
        Dim dlgFile As SaveFileDialog = New SaveFileDialog
        dlgFile.OverwritePrompt = True
        dlgFile.CheckPathExists = True
        dlgFile.RestoreDirectory = True
        ' Suggests the data source's object name as the file name when a source is attached.
        If DataSource IsNot Nothing Then
            dlgFile.FileName = DataSource.SEQUELobject.ObjectName
        End If
        dlgFile.Filter = "Bitmap Files (*.bmp)|*.bmp|JPEG Files (*.jpg)|*.jpg|Windows Metafile (*.wmf)|*.wmf|PNG Files (*.png)|*.png"
        If dlgFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Graph1.ImageFile = dlgFile.FileName
        Select Case dlgFile.FilterIndex
            Case 1, 2, 4
                Graph1.DrawMode = GraphsLib.DrawModeConstants.gphBlit
            Case 3
                Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
        End Select

        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphWrite
        safeMsgBox("Graph image saved to " & vbCrLf & dlgFile.FileName, MsgBoxStyle.Information, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
        dlgFile = Nothing
' Reached also after a successful save, when Err.Number is 0. Errors numbered 32755 are passed
' over without a message, like a success.
ErrorHandler:
        If Err.Number <> 32755 And Err.Number <> 0 Then
            safeMsgBox("An error occurred while saving image.", MsgBoxStyle.Critical, "Save Graph Image", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Transposes the chart. Values and point label texts are read at (point I, set J) and written
    ''' back at (set I, point J), so 3 sets of 5 points become 5 sets of 3 points. A nonzero
    ''' FLIP_TEXT also turns the old legends into labels and the old labels into legends. With
    ''' bUpdateMenu the row and column check marks are toggled, which assumes exactly one of them
    ''' was checked.
    ''' </summary>
    Public Sub flipgraph(ByRef FLIP_TEXT As Short, Optional bUpdateMenu As Boolean = True)
        If bUpdateMenu Then
            miSeriesRow.Checked = Not miSeriesRow.Checked
            miSeriesCol.Checked = Not miSeriesCol.Checked
        End If

        Dim xtmp As String = Graph1.QuickData
        Dim arrLegends() As String
        Dim arrLabels() As String
        Dim numRows, numCols, I, J As Short
        numCols = Graph1.NumSets
        numRows = Graph1.NumPoints
        ' Arrays are sized to the upper bounds; index 0 is left unused and the loops start at 1.
        Dim GraphDatas(numRows, numCols) As Single
        Dim DataLabelTexts(numRows, numCols) As String
        For I = 1 To numRows
            For J = 1 To numCols
                Graph1.ThisSet = J
                Graph1.ThisPoint = I
                GraphDatas(I, J) = Graph1.GraphData
                DataLabelTexts(I, J) = Graph1.DataLabelText
                Dim tStr As String = "frmGrapher_flipgraph: Col " & I & " Row " & J & " " & Graph1.GraphData & " " & Graph1.DataLabelText
                DebugPrint(tStr)
            Next
        Next
        ' Legends and labels are read before NumSets and NumPoints change, because resizing the
        ' chart can discard them.
        If FLIP_TEXT <> 0 Then
            ReDim arrLegends(numCols)
            For I = 1 To numCols
                arrLegends(I) = Graph1.Legend(I)
                DebugPrint("frmGrapher_flipgraph: Row legend " & I & " " & arrLegends(I))
            Next
            ReDim arrLabels(numRows)
            For I = 1 To numRows
                arrLabels(I) = Graph1.Label(I)
                DebugPrint("frmGrapher_flipgraph: Col label " & I & " " & arrLabels(I))
            Next
        End If

        ' The counts swap here. Every value from the saved arrays is then written into its
        ' mirrored position.
        Graph1.NumSets = numRows
        Graph1.NumPoints = numCols
        For I = 1 To numRows
            Graph1.ThisSet = I
            For J = 1 To numCols
                Graph1.ThisPoint = J
                Graph1.GraphData = GraphDatas(I, J)
                Graph1.DataLabelText = DataLabelTexts(I, J)
            Next
        Next
        ' DataReset save and restore run before the old legends are written back as labels and the
        ' old labels as legends.
        If FLIP_TEXT <> 0 Then
            Graph1.DataReset = GraphsLib.DataResetConstants.gsrSaveDataImmed
            Graph1.DataReset = GraphsLib.DataResetConstants.gsrRestoreDataImmed
            For I = 1 To numCols
                Graph1.Label(I) = arrLegends(I)
            Next

            For I = 1 To numRows
                Graph1.Legend(I) = arrLabels(I)
            Next

        End If
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub
    ''' <summary>
    ''' Rebuilds labels and legends from GraphData. Saved user text is kept when the useSaved flags
    ''' are set, because SetLabels and SetLegends return early in that case.
    ''' </summary>
    Public Sub GphLabelUpdate()
        SetLabels()
        SetLegends()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' Acts only on 3-D bars. The largest value picks the number of decimals or a thousand or
    ''' million scale, with thresholds stepping by a factor of ten. For example, 4500 is not below
    ''' 3000 but is below 3000000, so the format is "##0," (shown in thousands) with "(Thousands)"
    ''' as the left title. Values below 3 get decimals and keep whatever left title was there.
    ''' </summary>
    Private Sub GraphAxisLabel(ByRef HighValue As Double)
        If Graph1.GraphType = GraphsLib.GraphTypeConstants.gphBar3D Then
            Select Case HighValue
                Case Is < 3.0E-04
                    Graph1.LabelYFormat = "##0.00000"
                Case Is < 0.003
                    Graph1.LabelYFormat = "##0.0000"
                Case Is < 0.03
                    Graph1.LabelYFormat = "##0.000"
                Case Is < 0.3
                    Graph1.LabelYFormat = "##0.00"
                Case Is < 3
                    Graph1.LabelYFormat = "##0.0"
                Case Is < 3000
                    Graph1.LabelYFormat = "#,##0"
                    Graph1.LeftTitle = ""
                    ViewPointSetLeftTitle = True
                Case Is < 3000000
                    Graph1.LabelYFormat = "##0,"
                    Graph1.LeftTitle = "(Thousands)"
                    ViewPointSetLeftTitle = True
                Case Else
                    Graph1.LabelYFormat = "##0,,"
                    Graph1.LeftTitle = "(Millions)"
                    ViewPointSetLeftTitle = True
            End Select
            ' The left title sits at the bottom and uses the same font size as font slot 2.
            Graph1.LeftTitleStyle = GraphsLib.LeftTitleStyleConstants.gslBottom
            Graph1.FSize(1) = Graph1.FSize(2)
        End If
    End Sub

    ''' <summary>
    ''' Shows which system, library and view the graph was drawn from. Nothing is shown when no data
    ''' source is attached.
    ''' </summary>
    Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)
        If DataSource IsNot Nothing Then
            MessageBox.Show(Me, "Graph of data from " & DataSource.SEQUELobject.SEQUELconnection.SystemName & "/" & _
                            DataSource.SEQUELobject.ViewLibrary & "/" & DataSource.SEQUELobject.viewName, "ViewPoint Graph", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Inside a dashboard the form is shown by tmrShowMe_Tick instead of at once.
    ''' </summary>
    Public Sub showGraph() Implements IFrmGrapher.showGraph
        If Not inDashboard Then
            MyBase.Show()
        Else
            tmrShowMe.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps titles to at most 80 characters. An 85-character title becomes its first 77 characters
    ''' plus "...", which is exactly 80.
    ''' </summary>
    Private Function SetGraphTitle(ByVal sText As String) As String
        Dim tmpTitle As String
        If Len(sText) > 80 Then
            tmpTitle = Mid(sText, 1, 77) & "..."
        Else
            tmpTitle = sText
        End If
        SetGraphTitle = tmpTitle
    End Function
#End Region

#Region "Form events"
    ''' <summary>
    ''' Unregisters this graph from its data source. When the data view itself is hidden or not
    ''' shown in the dashboard, it asks the source to check its remaining graphs. Errors are ignored
    ''' so the form always finishes closing.
    ''' </summary>
    Private Sub frmGrapher_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        If DataSource IsNot Nothing Then
            DataSource.DeleteAGraph(Me)
            If Not (DataSource.IsVisible) Or DataSource.HideDataViewInDashboard Then DataSource.CheckLoadedGraphs()
            DataSource = Nothing
        End If

        CursorReset()
        isLoaded = False
    End Sub



    ''' <summary>
    ''' Drill-down on a click. Only when GSMStatus returns 4 does it load the source's extra options
    ''' and drill into the clicked row. With row order the point is the row, and with column order
    ''' the set is the row, both counted from RowStart. For example, RowStart 10 with point 3 gives
    ''' row 12. The popup opens at the pointer only when drilling left items in it.
    ''' </summary>
    Private Sub Graph1_HotHit(ByVal eventSender As System.Object, ByVal eventArgs As AxGraphsLib._DGraphEvents_HotHitEvent) Handles Graph1.HotHit
        Dim crw As Integer
        Try
            If GSMStatus() = 4 Then
                DataSource.FillAdditionalOptions()
                bHotPending = True
                If SeriesOrder = SeriesOrderEnum.Row Then
                    crw = eventArgs.hitPoint - 1
                ElseIf SeriesOrder = SeriesOrderEnum.Column Then
                    crw = eventArgs.hitSet - 1
                End If
                DataSource.drill(Me, DataSourceRange.RowStart + crw)

                If popupOptions.Items.Count() > 0 Then
                    Me.popupOptions.Show(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y)
                End If

            End If
        Catch ex As Exception
            DebugPrint("Error in frmGrapher.Graph1_HotHit")
            DebugPrint(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Places a tooltip near the hovered point. The control's track coordinates are scaled to form
    ''' units by Graph1.Width over GSGetVXExt() and the matching Y extent. Y is subtracted from the
    ''' graph's bottom edge because track Y grows upward.
    ''' </summary>
    Private Sub Graph1_HotTrack(ByVal sender As System.Object, ByVal e As AxGraphsLib._DGraphEvents_HotTrackEvent) Handles Graph1.HotTrack
        Dim strText As String
        On Error GoTo ErrorHandler
        HotTrackEvent = True
        txtToolTip.Left = Graph1.Left + (Graph1.Width / GSGetVXExt() * e.trackX) + ((0.05 * txtToolTip.Width))
        txtToolTip.Top = Graph1.Top + Graph1.Height - (Graph1.Height / GSGetVYExt() * e.trackY) - (txtToolTip.Height + (0.05 * txtToolTip.Width))
        ' With a single source column the hit set and point index layer 1 directly. Otherwise the
        ' series order decides which of the hit point and hit set is the column.
        If DataSourceRange.ColStart = DataSourceRange.ColEnd Then
            strText = mvarGraphData(1, e.hitSet, e.hitPoint)
        Else
            Select Case SeriesOrder
                Case SeriesOrderEnum.Row
                    strText = mvarGraphData(1, e.hitPoint, e.hitSet)
                Case SeriesOrderEnum.Column
                    strText = mvarGraphData(1, e.hitSet, e.hitPoint)
            End Select
        End If
        Me.Graph1.ThisSet = e.hitSet
        Me.Graph1.ThisPoint = e.hitPoint

        txtToolTip.Text = " " & strText & " "
        ' The box is 1.2 times the text width so the padded text fits. The timer then checks every
        ' 2 seconds whether the pointer has left the graph.
        txtToolTip.Width = UpgradeSupport.TextWidth(Me, txtToolTip.Text) * 1.2
        txtToolTip.BringToFront()
        txtToolTip.Visible = True
        tmrToolTip.Interval = 2000
        tmrToolTip.Enabled = True
        Exit Sub
ErrorHandler:
        Dim msg As String = "Graph1_HotTrack error: " & Err.Number & " " & Err.Description & vbCrLf & _
            "HitSet=" & e.hitSet & " HitPoint=" & e.hitPoint & " Row=" & DataSourceRange.RowStart - 1 & _
                " Col=" & DataSourceRange.ColStart - 1
        DebugPrint(msg)
    End Sub

    ''' <summary>
    ''' Keeps ticking until the form is really visible. Setting TopMost on and then off brings it to
    ''' the front without leaving it pinned. Only then is the dashboard resized to take the shown
    ''' graph into account.
    ''' </summary>
    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
        On Error Resume Next
        Me.Visible = True
        Me.TopMost = True
        Me.TopMost = False
        If Me.Visible = True Then
            tmrShowMe.Enabled = False
            If inDashboard Then
                tmpDashboard.updateDashboardSize(False)
            End If
        End If
    End Sub

    Private Sub frmGrapher_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FormActivate()
    End Sub

    ''' <summary>
    ''' Turns hot points off when the chart sits inside a dashboard host control, and on otherwise.
    ''' Hot points drive both the tooltip and drill-down.
    ''' </summary>
    Private Sub FormActivate()
        Static inSizeChanged As Boolean
        If inSizeChanged = False Then
            If DataSource.SEQUELobject.DashboardHostControlHandle > 0 Then
                Graph1.Hot = GraphsLib.HotConstants.gphNotHot
            Else
                Graph1.Hot = GraphsLib.HotConstants.gphHotHouse
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins all point labels as "~A~B..." by reading indexes until the control raises an error.
    ''' The error jumps past the loop, so the text gathered so far is returned. For example, two
    ''' labels give "~A~B". The 32000 cap keeps the Short index below its overflow.
    ''' </summary>
    Private Function getLabels() As String
        On Error GoTo ErrorHandler
        Dim i As Short
        For i = 1 To 32000
            getLabels = getLabels & "~" & Graph1.Label(i)
        Next
ErrorHandler:
    End Function

    ''' <summary>
    ''' Same scheme as getLabels, over the legends.
    ''' </summary>
    Private Function getLegends() As String
        On Error GoTo ErrorHandler
        Dim i As Short
        For i = 1 To 32000
            getLegends = getLegends & "~" & Graph1.Legend(i)
        Next
ErrorHandler:

    End Function
    Private Function getTitle() As String
        getTitle = Graph1.GraphTitle
    End Function

    ''' <summary>
    ''' True once the user edited legends in the property pages; SetLegends then keeps them instead
    ''' of rebuilding. GetProperties saves it as Y or N.
    ''' </summary>
    Public Property useSavedLegends() As Boolean Implements IFrmGrapher.useSavedLegends
        Get
            useSavedLegends = mvaruseSavedLegends
        End Get
        Set(ByVal Value As Boolean)
            mvaruseSavedLegends = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as useSavedLegends, for point labels and SetLabels.
    ''' </summary>
    Public Property useSavedLabels() As Boolean Implements IFrmGrapher.useSavedLabels
        Get
            useSavedLabels = mvaruseSavedLabels
        End Get
        Set(ByVal Value As Boolean)
            mvaruseSavedLabels = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule, for the title and SetTitle.
    ''' </summary>
    Public Property useSavedTitle() As Boolean Implements IFrmGrapher.useSavedTitle
        Get
            useSavedTitle = mvaruseSavedTitle
        End Get
        Set(ByVal Value As Boolean)
            mvaruseSavedTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by pie style 2. SetLabels then labels pie points with the row headings instead of the
    ''' values.
    ''' </summary>
    Public Property PieLabelWithLegend() As Boolean Implements IFrmGrapher.PieLabelWithLegend
        Get
            PieLabelWithLegend = mvarPieLabelWithLegend
        End Get
        Set(ByVal Value As Boolean)
            mvarPieLabelWithLegend = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by the explode menu items. CreateGalrinorGraph uses it to explode every pie slice when
    ''' rebuilding a saved graph.
    ''' </summary>
    Public Property PieExploded() As Boolean
        Get
            PieExploded = mvarPieExploded
        End Get
        Set(ByVal Value As Boolean)
            mvarPieExploded = Value
        End Set
    End Property

#End Region
#Region "Menu Click functions"
    Private Sub miFileSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFileSaveImage.Click
        FileSaveImage()
    End Sub

    Private Sub miFilePrintG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFilePrintG.Click
        FilePrintG()
    End Sub

    Private Sub miFilePrintM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFilePrintM.Click
        FilePrintM()
    End Sub

    Private Sub miFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileExit.Click
        FileExit()
    End Sub

    Private Sub miCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCopy.Click
        EditCopy()
    End Sub

    Private Sub miCopyBmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopyBmp.Click
        EditCopyBmp()
    End Sub
    Private Sub miToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolbar.Click
        ChartToolBar()
    End Sub

    Private Sub miSeriesRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSeriesRow.Click
        ChartSeriesRow()
    End Sub

    Private Sub miSeriesCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSeriesCol.Click
        ChartSeriesCol()
    End Sub

    ''' <summary>
    ''' The type numbers match the menu items shown: 1 for 2-D pie, 2 for 3-D pie, 3 for 2-D bar, 4
    ''' for 3-D bar, 6 for line and 7 for log.
    ''' </summary>
    Private Sub miChartPie2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartPie2.Click
        ChartType(1)
    End Sub

    Private Sub miChartPie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartPie.Click
        ChartType(2)
    End Sub

    Private Sub miChartBar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartBar2.Click
        ChartType(3)
    End Sub

    Private Sub miChartBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartBar.Click
        ChartType(4)
    End Sub

    Private Sub miChartLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartLine.Click
        ChartType(6)
    End Sub

    Private Sub miChartLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miChartLog.Click
        ChartType(7)
    End Sub

    Private Sub miChartPie_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles miChartPie.DropDownOpening
    End Sub
    Private Sub miChartBar_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles miChartBar.DropDownOpening
    End Sub
    Private Sub miPieStyle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPieStyle1.Click
        ChartPieStyle(0, False)
    End Sub

    Private Sub miPieStyle2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPieStyle2.Click
        ChartPieStyle(1, False)
    End Sub

    Private Sub miPieStyle3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPieStyle3.Click
        ChartPieStyle(2, False)
    End Sub

    Private Sub miPie2Style1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPie2Style1.Click
        ChartPieStyle(0, True)
    End Sub

    Private Sub miPie2Style2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPie2Style2.Click
        ChartPieStyle(1, True)
    End Sub

    Private Sub miPie2Style3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPie2Style3.Click
        ChartPieStyle(2, True)
    End Sub



    ''' <summary>
    ''' Menu items map to graph style numbers that are not in order: items 3 to 8 pass 4, 5, 8, 9, 6
    ''' and 7.
    ''' </summary>
    Private Sub miBar2Style1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style1.Click
        ChartBar2Style(0)
    End Sub

    Private Sub miBar2Style2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style2.Click
        ChartBar2Style(1)
    End Sub

    Private Sub miBar2Style3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style3.Click
        ChartBar2Style(4)
    End Sub

    Private Sub miBar2Style4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style4.Click
        ChartBar2Style(5)
    End Sub

    Private Sub miBar2Style5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style5.Click
        ChartBar2Style(8)
    End Sub

    Private Sub miBar2Style6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style6.Click
        ChartBar2Style(9)
    End Sub

    Private Sub miBar2Style7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style7.Click
        ChartBar2Style(6)
    End Sub

    Private Sub miBar2Style8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBar2Style8.Click
        ChartBar2Style(7)
    End Sub

    ''' <summary>
    ''' Same item-to-style mapping as the 2-D bar menu.
    ''' </summary>
    Private Sub miBarStyle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle1.Click
        ChartBarStyle(0)
    End Sub

    Private Sub miBarStyle2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle2.Click
        ChartBarStyle(1)
    End Sub

    Private Sub miBarStyle3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle3.Click
        ChartBarStyle(4)
    End Sub

    Private Sub miBarStyle4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle4.Click
        ChartBarStyle(5)
    End Sub

    Private Sub miBarStyle5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle5.Click
        ChartBarStyle(8)
    End Sub

    Private Sub miBarStyle6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle6.Click
        ChartBarStyle(9)
    End Sub

    Private Sub miBarStyle7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle7.Click
        ChartBarStyle(6)
    End Sub

    Private Sub miBarStyle8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBarStyle8.Click
        ChartBarStyle(7)
    End Sub

    Private Sub miPieData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPieData.Click
        ChartPieData()
    End Sub

    Private Sub miPie2Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPie2Data.Click
        ChartPie2Data()
    End Sub

#End Region

#Region "Popup Menu surrogate"
    ''' <summary>
    ''' Tags that begin with "Opt" carry the option number after those three letters. Only option 0
    ''' is run with this form passed along; the others get Nothing. The "Regroup" tag regroups the
    ''' source's data for this graph.
    ''' </summary>
    Private Sub popupOptions_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles popupOptions.ItemClicked
        If e.ClickedItem.Tag.ToString.Substring(0, 3) = "Opt" Then
            If e.ClickedItem.Tag.ToString = "Opt0" Then
                DataSource.runOption(CType(e.ClickedItem.Tag.ToString.Substring(3), Short), Me)
            Else : DataSource.runOption(CType(e.ClickedItem.Tag.ToString.Substring(3), Short), Nothing)
            End If
        ElseIf e.ClickedItem.Tag.ToString = "Regroup" Then
            DataSource.regroupData(False, Me)
        End If
    End Sub

    ''' <summary>
    ''' Window handle as a 32-bit integer for the interface.
    ''' </summary>
    Public ReadOnly Property hWnd() As Integer Implements SEQUEL.Data.DrillDown.IFrmGrapher.hWnd
        Get
            Return Me.Handle.ToInt32
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements SEQUEL.Data.DrillDown.IFrmGrapher.Caption
        Get
            Return Me.Text
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Closes the startup form if it is still loaded, once this form has loaded.
    ''' </summary>
    Private Sub frmGrapher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        If startupFormLoaded Then frmStart.Close()
    End Sub


    ''' <summary>
    ''' Closes the form, then the startup form if it is still loaded.
    ''' </summary>
    Private Sub Close()
        MyBase.Close()
        If startupFormLoaded Then frmStart.Close()
    End Sub

    ''' <summary>
    ''' May be called from any thread. Off the UI thread the change is queued with BeginInvoke and
    ''' returns before the cursor changes.
    ''' </summary>
    Public Sub SetCursor(ByVal newCursor As Cursor)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetCursorDelegate(AddressOf InnerSetCursor), New Object() {newCursor})
        Else
            InnerSetCursor(newCursor)
        End If
    End Sub

    Private Sub InnerSetCursor(ByVal newCursor As Cursor)
        Me.Graph1.Cursor = newCursor
    End Sub

    ''' <summary>
    ''' Hides the tooltip once the pointer, in form client coordinates, lies outside the graph's
    ''' area.
    ''' </summary>
    Private Sub tmrToolTip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrToolTip.Tick
        Dim pointRelativeToGraph As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
        If pointRelativeToGraph.X < Graph1.Left Or _
            pointRelativeToGraph.X > Graph1.Width Or _
            pointRelativeToGraph.Y < Graph1.Top Or _
            pointRelativeToGraph.Y > Graph1.Height Then
            tmrToolTip.Enabled = False
            txtToolTip.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the flag and lets pending messages run, so a HotTrack raised for the same position
    ''' can set it again. If none did, the pointer is off any hot point and the tooltip is hidden.
    ''' </summary>
    Private Sub Graph1_SDKTrack(ByVal sender As Object, ByVal e As AxGraphsLib._DGraphEvents_SDKTrackEvent) Handles Graph1.SDKTrack
        HotTrackEvent = False
        Sleep(1)
        Application.DoEvents()
        If Not HotTrackEvent Then
            tmrToolTip.Enabled = False
            txtToolTip.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The source that supplies GraphData, drill-down, options and graph bookkeeping. Most handlers
    ''' expect it to be set.
    ''' </summary>
    Public Property DataSource() As IGraphDataSource
        Get
            Return mvarDataSource
        End Get
        Set(ByVal value As IGraphDataSource)
            mvarDataSource = value
        End Set
    End Property

    Public Property DataSourceRange() As SEQUEL.Data.modCommon.DataRangeStruct Implements DrillDown.IFrmGrapher.DataSourceRange
        Get
            DataSourceRange = mvarDataSourceRange
        End Get
        Set(ByVal value As SEQUEL.Data.modCommon.DataRangeStruct)
            mvarDataSourceRange = value
        End Set
    End Property
    ''' <summary>
    ''' Range as "RowStart|ColStart|RowEnd|ColEnd", with -1 for the end row when all rows are taken.
    ''' For example, rows 2 to 10 and columns 1 to 3 give "2|1|10|3".
    ''' </summary>
    Public ReadOnly Property DataSourceRangeString() As String
        Get
            Dim rowEnd As Integer = mvarDataSourceRange.RowEnd
            If mvarDataSourceRange.AllRows Then rowEnd = -1
            Return mvarDataSourceRange.RowStart & "|" & mvarDataSourceRange.ColStart & "|" & rowEnd & "|" & mvarDataSourceRange.ColEnd
        End Get
    End Property

    Public Property GraphData() As String(,,)
        Get
            Return mvarGraphData
        End Get
        Set(ByVal value As String(,,))
            mvarGraphData = value
        End Set
    End Property
    ''' <summary>
    ''' Upper bound of the row dimension. Row 0 holds headings, so this is the number of data rows.
    ''' </summary>
    Private ReadOnly Property GraphDataRowCount() As Integer
        Get
            Return mvarGraphData.GetUpperBound(2)
        End Get
    End Property

    ''' <summary>
    ''' Upper bound of the column dimension; column 0 holds headings.
    ''' </summary>
    Private ReadOnly Property GraphDataColCount() As Integer
        Get
            Return mvarGraphData.GetUpperBound(1)
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh graph. Values must be loaded first so GetHighValue and the text setters see
    ''' them. The type must be set before GraphAxisLabel and SetLabels, which both branch on it.
    ''' Fixed palette, background and 3-D look follow, and the chart fills the form.
    ''' </summary>
    Public Sub CreateNewGraph()
        SetActualGraphData()
        SetDefaultGraphType()
        Dim highValue As Double = GetHighValue()
        GraphAxisLabel(highValue)
        SetLabels()
        SetLegends()
        SetTitle()
        Graph1.Palette = GraphsLib.PaletteConstants.gscMedium
        Graph1.Background = 15
        Graph1.True3D = GraphsLib.True3DConstants.gsxRect3D

        Graph1.Dock = System.Windows.Forms.DockStyle.Fill
        Graph1.Visible = True
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' GraphType, when the caller set it, is the type a new graph opens with; otherwise 3-D bars.
    ''' </summary>
    Private Sub SetDefaultGraphType()
        ' GraphType 0 or less means none was chosen.
        If GraphType > 0 Then
            Graph1.GraphType = GraphType
        Else
            Graph1.GraphType = GraphsLib.GraphTypeConstants.gphBar3D
        End If
    End Sub

    ''' <summary>
    ''' Titles, labels and legends the user changed in the graph's property pages are kept from
    ''' then on, also when the data is refreshed or the graph is saved.
    ''' </summary>
    Private Sub Graph1_PropertiesSet(ByVal sender As Object, ByVal e As EventArgs)
        ' Each comparison uses the text recorded by the last SetLabels, SetLegends or SetTitle.
        ' Once a flag is set it stays set, so later refreshes keep the user's text.
        If getLabels() <> initialLabels Then mvaruseSavedLabels = True
        If getLegends() <> initialLegends Then mvaruseSavedLegends = True
        If getTitle() <> initialTitle Then mvaruseSavedTitle = True
    End Sub

    ''' <summary>
    ''' Builds a graph saved in a .galrinor file over the data in GraphData. The caller has read
    ''' its type and settings from the file (GraphFile, GraphName, gphReadProperties) and set the
    ''' saved options. initNum 0 shows the graph, 1 prints it, 2 writes its image to sSaveFile when
    ''' one is named (bmp, jpg and png are blitted first, as in FileSaveImage).
    ''' </summary>
    Public Sub CreateGalrinorGraph(ByVal initNum As Short, ByVal sSaveFile As String)
        SetActualGraphData()
        ' flipgraph(0) transposes the values but leaves the text alone and toggles the row and
        ' column menu checks. SetLabels and SetLegends then rebuild the text for the column order.
        If SeriesOrder = SeriesOrderEnum.Column Then flipgraph(0)
        GraphAxisLabel(GetHighValue())
        SetLabels()
        SetLegends()
        SetTitle()
        ' Restores the saved exploded state on every point and checks both explode menu items to
        ' match.
        If mvarPieExploded Then
            For I As Short = 1 To Graph1.NumPoints
                Graph1.ThisPoint = I
                Graph1.ExtraData = 1
            Next
            miPieData.Checked = True
            miPie2Data.Checked = True
        End If
        Graph1.Dock = System.Windows.Forms.DockStyle.Fill
        Graph1.Visible = True
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
        Select Case initNum
            Case 1
                FilePrintG()
            Case 2
                If Len(sSaveFile) > 0 Then
                    Graph1.ImageFile = sSaveFile
                    If UCase(System.IO.Path.GetExtension(sSaveFile)) <> ".WMF" Then Graph1.DrawMode = GraphsLib.DrawModeConstants.gphBlit
                    Graph1.DrawMode = GraphsLib.DrawModeConstants.gphWrite
                    Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the same range from the data source and redraws with the current type. The column
    ''' order is reapplied without toggling the menu checks, which already show it, and without
    ''' swapping text, which the setters below rebuild.
    ''' </summary>
    Public Sub RefreshGraphDataNew()
        mvaruseSavedLabels = useSavedLabels
        mvaruseSavedLegends = useSavedLegends
        mvaruseSavedTitle = useSavedTitle

        GraphData = DataSource.GetGraphData(DataSourceRange)
        SetActualGraphData()
        If SeriesOrder = SeriesOrderEnum.Column Then
            flipgraph(False, False)
        End If
        SetLabels()
        SetLegends()
        SetTitle()
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphDraw
    End Sub

    ''' <summary>
    ''' Loads layer 0 values into the chart as a QuickData string. Columns are separated by tabs and
    ''' rows by CRLF, so a 2 by 3 grid becomes "a b c", CRLF, "d e f" with tabs between cells. With
    ''' a single column, rows are joined by tabs instead, giving one line of points.
    ''' </summary>
    Private Sub SetActualGraphData()
        Graph1.NumPoints = GraphDataRowCount
        Dim qData As String
        Dim iRow, iCol As Integer
        Dim mvarQuickDelimiter As String
        If Me.GraphDataColCount = 1 Then
            mvarQuickDelimiter = vbTab
        Else
            mvarQuickDelimiter = vbCrLf
        End If
        For iRow = 1 To GraphDataRowCount
            If iRow > 1 Then qData = qData & mvarQuickDelimiter
            For iCol = 1 To GraphDataColCount
                If iCol > 1 Then qData = qData & vbTab
                qData = qData & mvarGraphData(0, iCol, iRow)
            Next
        Next
        ' No tab means exactly one cell. Its value is set directly as the only point, and a
        ' non-numeric value becomes 0.
        If InStr(qData, vbTab) = 0 Then
            If Not IsNumeric(qData) Then qData = 0
            Graph1.Data(1) = CSng(qData)
            Graph1.NumPoints = 1
        Else
            Graph1.QuickData = qData
        End If

        ' Empty row and column headings become a single space, so the later label, legend and
        ' title code always finds text.
        For iRow = 1 To GraphDataRowCount
            If mvarGraphData(0, 0, iRow) Is Nothing OrElse mvarGraphData(0, 0, iRow).Length = 0 Then
                mvarGraphData(0, 0, iRow) = " "
            End If
        Next
        For iCol = 1 To GraphDataColCount
            If mvarGraphData(0, iCol, 0) Is Nothing OrElse mvarGraphData(0, iCol, 0).Length = 0 Then
                mvarGraphData(0, iCol, 0) = " "
            End If
        Next
    End Sub

    ''' <summary>
    ''' Largest numeric layer-0 value, read through FormatNumber and back to Double. With no numeric
    ''' cells it returns 0. For example, 120, 4500 and 87 give 4500, which GraphAxisLabel turns into
    ''' a thousands axis.
    ''' </summary>
    Private Function GetHighValue() As Double
        Dim row, col As Integer
        Dim tmpHigh As Double
        For row = 1 To GraphDataRowCount()
            For col = 1 To GraphDataColCount()
                If IsNumeric(mvarGraphData(0, col, row)) Then
                    ' tmpHigh = 0 counts as not yet set, so the first numeric value is taken even
                    ' when it is negative.
                    If CDbl(FormatNumber(mvarGraphData(0, col, row))) > tmpHigh Or tmpHigh = 0 Then
                        tmpHigh = CDbl(FormatNumber(mvarGraphData(0, col, row)))
                    End If
                End If
            Next
        Next
        Return tmpHigh
    End Function

    ''' <summary>
    ''' Writes point labels unless the user's saved labels are kept; in that case it only records
    ''' them. With one column and several rows, bars and lines are labelled with row headings. Pies
    ''' are labelled with row headings when labelled with the legend, and with the value otherwise,
    ''' except for percent style where the graph labels itself. A single row gets no labels. For
    ''' larger grids the headings follow the series order.
    ''' </summary>
    Private Sub SetLabels()
        If mvaruseSavedLabels Then
            initialLabels = getLabels()    'Save original labels field
            Exit Sub
        End If
        Dim cnum As Integer
        Dim rnum As Integer
        Dim MaxLength As Integer = 0
        If GraphDataColCount = 1 And GraphDataRowCount > 1 Then
            For rnum = 1 To GraphDataRowCount
                Graph1.ThisPoint = rnum
                Select Case Graph1.GraphType
                    Case GraphsLib.GraphTypeConstants.gphBar2D, GraphsLib.GraphTypeConstants.gphBar3D, _
                        GraphsLib.GraphTypeConstants.gphLine
                        Graph1.LabelText = mvarGraphData(0, 0, rnum)
                    Case Else
                        If PieLabelWithLegend Then
                            Graph1.LabelText = mvarGraphData(0, 0, rnum)
                        Else
                            If Not Graph1.GraphStyle = GraphsLib.PieGraphStyleConstants.graphPercentLabels Then
                                Graph1.LabelText = mvarGraphData(0, GraphDataColCount, rnum)
                            End If
                        End If
                End Select
                If Graph1.LabelText.length > MaxLength Then MaxLength = Graph1.LabelText.length
            Next
        ElseIf GraphDataColCount > 1 And GraphDataRowCount = 1 Then
            '            No labels for one row...
        ElseIf GraphDataColCount = 1 And GraphDataRowCount = 1 Then
            Graph1.ThisPoint = 1
            Graph1.LabelText = mvarGraphData(0, 1, 1)
        Else
            Select Case SeriesOrder
                Case SeriesOrderEnum.Row
                    If SeriesOrder = SeriesOrderEnum.Row Then
                        For cnum = 1 To GraphDataColCount
                            Graph1.ThisPoint = cnum
                            Graph1.LabelText = mvarGraphData(0, cnum, 0)
                        Next
                    End If
                Case SeriesOrderEnum.Column
                    For rnum = 1 To GraphDataRowCount
                        Graph1.ThisPoint = rnum
                        Graph1.LabelText = mvarGraphData(0, 0, rnum)
                    Next
            End Select
        End If
        ' Long labels (over 5 characters, measured only in the one-column case) on 3-D bars are
        ' drawn orthogonally.
        If Graph1.GraphType = GraphsLib.GraphTypeConstants.gphBar3D And MaxLength > 5 Then
            Graph1.Labels = GraphsLib.LabelsConstants.gslOrthogonal
        End If
        initialLabels = getLabels()    'Save original labels field
    End Sub

    ''' <summary>
    ''' Writes legends unless the user's saved legends are kept, then records them for
    ''' Graph1_PropertiesSet. One column takes the row headings, and one row takes the column
    ''' headings. Larger grids take row headings in row order and column headings in column order.
    ''' </summary>
    Private Sub SetLegends()
        If mvaruseSavedLegends Then
            initialLegends = getLegends()   'Save original legends field
            Exit Sub
        End If
        Dim rnum, cnum As Integer
        If GraphDataColCount = 1 And GraphDataRowCount > 1 Then
            ' series order doesn't matter to graph legends if data is only one column
            For rnum = 1 To GraphDataRowCount
                Graph1.ThisPoint = rnum
                Graph1.LegendText = mvarGraphData(0, 0, rnum)
            Next
        ElseIf GraphDataColCount > 1 And GraphDataRowCount = 1 Then
            For cnum = 1 To GraphDataColCount
                Graph1.ThisPoint = cnum
                Graph1.LegendText = mvarGraphData(0, cnum, 0)
            Next
        ElseIf GraphDataColCount = 1 And GraphDataRowCount = 1 Then
            Graph1.ThisPoint = 1
            Graph1.LegendText = mvarGraphData(0, 0, 1)
        Else
            Select Case SeriesOrder
                Case SeriesOrderEnum.Row
                    For rnum = 1 To GraphDataRowCount
                        Graph1.ThisPoint = rnum
                        Graph1.LegendText = mvarGraphData(0, 0, rnum)
                    Next
                Case SeriesOrderEnum.Column
                    For cnum = 1 To GraphDataColCount
                        Graph1.ThisPoint = cnum
                        Graph1.LegendText = mvarGraphData(0, cnum, 0)
                    Next
            End Select
        End If
        initialLegends = getLegends()   'Save original legends field
    End Sub

    ''' <summary>
    ''' Builds the title unless the user's saved title is kept. "9999" in both the corner heading
    ''' and the first column heading marks a grid with no valid rows. One column gives "&lt;column
    ''' heading&gt; by &lt;corner heading&gt;". Otherwise it gives "Comparison by &lt;corner&gt;"
    ''' when there are several sets, or "Comparison for &lt;corner&gt; &lt;first row heading&gt;"
    ''' when there is one.
    ''' </summary>
    Private Sub SetTitle()
        If mvaruseSavedTitle Then
            initialTitle = getTitle()    'Save original title
            Exit Sub
        End If
        If GraphData(0, 0, 0) = "9999" And GraphData(0, 1, 0) = "9999" Then
            Graph1.GraphTitle = SetGraphTitle("Invalid rows graphed - no data")
        Else
            If mvaruseSavedTitle = False Then
                '      Set Graph Title
                Dim tmpTitle As String
                If GraphDataColCount = 1 And GraphDataRowCount > 1 Then
                    tmpTitle = GraphData(0, GraphDataColCount, 0)   'column heading
                    tmpTitle = tmpTitle & " by "
                    tmpTitle = tmpTitle & Trim(GraphData(0, 0, 0))   'first row of first column
                Else
                    tmpTitle = Trim(GraphData(0, 0, 0))
                    If Graph1.NumSets > 1 Then

                        tmpTitle = "Comparison by " & tmpTitle
                    Else
                        tmpTitle = "Comparison for " & Trim(tmpTitle) & " " & Trim(GraphData(0, 0, 1))
                    End If
                End If
                Graph1.GraphTitle = SetGraphTitle(tmpTitle)
            End If
        End If
        ' The window caption follows the chart title.
        Text = Graph1.GraphTitle
        initialTitle = getTitle()    'Save original title

    End Sub

#Region "Toolbar Functions"
    Public Property BorderShown() As Boolean
        Get
            Return mvarBorderShown
        End Get
        Set(ByVal value As Boolean)
            mvarBorderShown = value
        End Set
    End Property
    ''' <summary>
    ''' The setter runs synchronously on the UI thread with Invoke, so it can be set from other
    ''' threads.
    ''' </summary>
    Public Property ToolbarShown() As Boolean
        Get
            Return MenuStripGraph.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.Invoke(New ShowHideToolbarDelegate(AddressOf ShowHideToolbar), value)
        End Set
    End Property

    Private Sub ShowHideToolbar(ByVal visible As Boolean)
        Try
            MenuStripGraph.Visible = visible
            Me.Refresh()
        Catch ex As Exception
            DebugPrint("Error in ShowHideToolbar")
            DebugPrint(ex.Message)
        End Try

    End Sub
#End Region
#Region "Connect to Dashboard"
    Private Sub MainMenu1_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStripGraph.MenuActivate
        If inDashboard Then
            MenuTimer.Enabled = True
        End If
    End Sub

    Private Sub MainMenu1_MenuDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStripGraph.MenuDeactivate
        If inDashboard Then
            MenuTimer.Enabled = False
        End If
    End Sub

    Private Sub MenuTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTimer.Tick
        Try
            ' Any error stops the timer, so a failing check does not repeat on every tick.
            If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
                For Each mnuItem As ToolStripMenuItem In Me.MenuStripGraph.Items
                    mnuItem.HideDropDown()
                Next
            End If
        Catch ex As Exception
            MenuTimer.Enabled = False

        End Try
    End Sub
#End Region


#Region "ViewPoint 5 interface"
    ''' <summary>
    ''' Opens the chart's property pages. Edits made there are picked up by Graph1_PropertiesSet.
    ''' </summary>
    Public Sub ShowProperties()
        Graph1.PropertyPages = GraphsLib.PropertyPagesConstants.graphDisplayNow
    End Sub

    ''' <summary>
    ''' Exports the chart settings. The chart saves itself to a temporary .GSP file, whose lines
    ''' after the first are read as "key=value" pairs and then deleted. Extra entries follow: the
    ''' current point's ExtraData and RowOrder (1 when row order is checked, else 0). The three
    ''' useSaved flags are added as Y or N, PieLabelWithLegend is added only for 3-D pies, and
    ''' ShowToolbar is always "N".
    ''' </summary>
    Public Function GetProperties() As System.Collections.Generic.Dictionary(Of String, String)
        Dim tmpGraphFile As String = System.IO.Path.GetTempPath & Guid.NewGuid.ToString & ".GSP"
        Graph1.GraphFile = tmpGraphFile
        Graph1.DrawMode = GraphsLib.DrawModeConstants.gphSaveGraph
        Dim sfr As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(tmpGraphFile)
        sfr.ReadLine()        ' ignore first line
        Dim dProps As New System.Collections.Generic.Dictionary(Of String, String)
        Dim tAr() As String
        Do While sfr.Peek >= 0
            tAr = Split(sfr.ReadLine(), "=")
            dProps.Add(tAr(0), tAr(1))
        Loop
        sfr.Close()
        Try
            ' Failure to delete the temporary file is ignored; the properties are already read.
            System.IO.File.Delete(tmpGraphFile)
        Catch ex As Exception

        End Try
        dProps.Add("ExtraData", CStr(Graph1.ExtraData))
        dProps.Add("RowOrder", CStr(Math.Abs(CInt(miSeriesRow.Checked))))
        Dim tmpStr As String = "N"
        If useSavedLegends Then tmpStr = "Y"
        dProps.Add("UseSavedLegends", tmpStr)
        tmpStr = "N"
        If useSavedLabels Then tmpStr = "Y"
        dProps.Add("UseSavedLabels", tmpStr)
        tmpStr = "N"
        If useSavedTitle Then tmpStr = "Y"
        dProps.Add("UseSavedTitle", tmpStr)
        If PieLabelWithLegend And Graph1.GraphType = GraphsLib.GraphTypeConstants.gphPie3D Then
            tmpStr = "Y"
            dProps.Add("PieLabelWithLegend", tmpStr)
        End If
        dProps.Add("ShowToolbar", "N")
        Return dProps
    End Function
#End Region

End Class
