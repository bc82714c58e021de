<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrapher
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents tmrShowMe As System.Windows.Forms.Timer
    Public WithEvents tmrToolTip As System.Windows.Forms.Timer
    Public WithEvents txtToolTip As System.Windows.Forms.TextBox
    Public WithEvents Graph1 As AxGraphsLib.AxGraph
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrapher))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrShowMe = New System.Windows.Forms.Timer(Me.components)
        Me.tmrToolTip = New System.Windows.Forms.Timer(Me.components)
        Me.txtToolTip = New System.Windows.Forms.TextBox()
        Me.Graph1 = New AxGraphsLib.AxGraph()
        Me.MenuStripGraph = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileSaveImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFilePrintG = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFilePrintM = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopyBmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeriesRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeriesCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartType = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartPie2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPie2Style1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPie2Style2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPie2Style3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPie2Data = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartPie = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPieStyle1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPieStyle2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPieStyle3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPieData = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartBar2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBar2Style8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBarStyle8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChartLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.popupOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.Graph1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStripGraph.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrShowMe
        '
        Me.tmrShowMe.Interval = 200
        '
        'tmrToolTip
        '
        Me.tmrToolTip.Interval = 200
        '
        'txtToolTip
        '
        Me.txtToolTip.AcceptsReturn = True
        Me.txtToolTip.BackColor = System.Drawing.Color.LightYellow
        Me.txtToolTip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtToolTip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToolTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtToolTip.Location = New System.Drawing.Point(68, 221)
        Me.txtToolTip.MaxLength = 0
        Me.txtToolTip.Name = "txtToolTip"
        Me.txtToolTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtToolTip.Size = New System.Drawing.Size(25, 20)
        Me.txtToolTip.Visible = False
        '
        'Graph1
        '
        Me.Graph1.Location = New System.Drawing.Point(1000, 100)
        Me.Graph1.Name = "Graph1"
        Me.Graph1.OcxState = CType(resources.GetObject("Graph1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Graph1.Size = New System.Drawing.Size(313, 185)
        Me.Graph1.TabIndex = 1
        '
        'MenuStripGraph
        '
        Me.MenuStripGraph.BackColor = System.Drawing.Color.Transparent
        Me.MenuStripGraph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miChart})
        Me.MenuStripGraph.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripGraph.Name = "MenuStripGraph"
        Me.MenuStripGraph.Size = New System.Drawing.Size(404, 24)
        Me.MenuStripGraph.TabIndex = 2
        Me.MenuStripGraph.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFileSaveImage, Me.ToolStripSeparator1, Me.miFilePrintG, Me.miFilePrintM, Me.miFileExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(35, 20)
        Me.miFile.Text = "&File"
        '
        'miFileSaveImage
        '
        Me.miFileSaveImage.Name = "miFileSaveImage"
        Me.miFileSaveImage.Size = New System.Drawing.Size(186, 22)
        Me.miFileSaveImage.Text = "Save Graph &Image..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'miFilePrintG
        '
        Me.miFilePrintG.Name = "miFilePrintG"
        Me.miFilePrintG.Size = New System.Drawing.Size(186, 22)
        Me.miFilePrintG.Text = "&Print"
        '
        'miFilePrintM
        '
        Me.miFilePrintM.Name = "miFilePrintM"
        Me.miFilePrintM.Size = New System.Drawing.Size(186, 22)
        Me.miFilePrintM.Text = "Print (&Monochrome)"
        '
        'miFileExit
        '
        Me.miFileExit.Name = "miFileExit"
        Me.miFileExit.Size = New System.Drawing.Size(186, 22)
        Me.miFileExit.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCopy, Me.miCopyBmp})
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(37, 20)
        Me.miEdit.Text = "&Edit"
        '
        'miCopy
        '
        Me.miCopy.Name = "miCopy"
        Me.miCopy.Size = New System.Drawing.Size(159, 22)
        Me.miCopy.Text = "&Copy"
        '
        'miCopyBmp
        '
        Me.miCopyBmp.Name = "miCopyBmp"
        Me.miCopyBmp.Size = New System.Drawing.Size(159, 22)
        Me.miCopyBmp.Text = "Copy as &Bitmap"
        '
        'miChart
        '
        Me.miChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miToolbar, Me.miSeries, Me.miChartType})
        Me.miChart.Name = "miChart"
        Me.miChart.Size = New System.Drawing.Size(46, 20)
        Me.miChart.Text = "&Chart"
        '
        'miToolbar
        '
        Me.miToolbar.CheckOnClick = True
        Me.miToolbar.Name = "miToolbar"
        Me.miToolbar.Size = New System.Drawing.Size(145, 22)
        Me.miToolbar.Text = "&Toolbar"
        '
        'miSeries
        '
        Me.miSeries.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSeriesRow, Me.miSeriesCol})
        Me.miSeries.Name = "miSeries"
        Me.miSeries.Size = New System.Drawing.Size(145, 22)
        Me.miSeries.Text = "Series &Order"
        '
        'miSeriesRow
        '
        Me.miSeriesRow.Checked = True
        Me.miSeriesRow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miSeriesRow.Name = "miSeriesRow"
        Me.miSeriesRow.Size = New System.Drawing.Size(151, 22)
        Me.miSeriesRow.Text = "&Row Order"
        '
        'miSeriesCol
        '
        Me.miSeriesCol.Name = "miSeriesCol"
        Me.miSeriesCol.Size = New System.Drawing.Size(151, 22)
        Me.miSeriesCol.Text = "&Column Order"
        '
        'miChartType
        '
        Me.miChartType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miChartPie2, Me.miChartPie, Me.miChartBar2, Me.miChartBar, Me.miChartLine, Me.miChartLog})
        Me.miChartType.Name = "miChartType"
        Me.miChartType.Size = New System.Drawing.Size(145, 22)
        Me.miChartType.Text = "&Graph Type"
        '
        'miChartPie2
        '
        Me.miChartPie2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPie2Style1, Me.miPie2Style2, Me.miPie2Style3, Me.miPie2Data})
        Me.miChartPie2.Name = "miChartPie2"
        Me.miChartPie2.Size = New System.Drawing.Size(139, 22)
        Me.miChartPie2.Text = "2-D &Pie"
        '
        'miPie2Style1
        '
        Me.miPie2Style1.Name = "miPie2Style1"
        Me.miPie2Style1.Size = New System.Drawing.Size(196, 22)
        Me.miPie2Style1.Text = "Label with &Values"
        '
        'miPie2Style2
        '
        Me.miPie2Style2.Name = "miPie2Style2"
        Me.miPie2Style2.Size = New System.Drawing.Size(196, 22)
        Me.miPie2Style2.Text = "Label with &Percentages"
        '
        'miPie2Style3
        '
        Me.miPie2Style3.Name = "miPie2Style3"
        Me.miPie2Style3.Size = New System.Drawing.Size(196, 22)
        Me.miPie2Style3.Text = "Label with Legend &Text"
        '
        'miPie2Data
        '
        Me.miPie2Data.Name = "miPie2Data"
        Me.miPie2Data.Size = New System.Drawing.Size(196, 22)
        Me.miPie2Data.Text = "&Exploded Slices"
        '
        'miChartPie
        '
        Me.miChartPie.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPieStyle1, Me.miPieStyle2, Me.miPieStyle3, Me.miPieData})
        Me.miChartPie.Name = "miChartPie"
        Me.miChartPie.Size = New System.Drawing.Size(139, 22)
        Me.miChartPie.Text = "3-D &Pie"
        '
        'miPieStyle1
        '
        Me.miPieStyle1.Name = "miPieStyle1"
        Me.miPieStyle1.Size = New System.Drawing.Size(196, 22)
        Me.miPieStyle1.Text = "Label with &Values"
        '
        'miPieStyle2
        '
        Me.miPieStyle2.Name = "miPieStyle2"
        Me.miPieStyle2.Size = New System.Drawing.Size(196, 22)
        Me.miPieStyle2.Text = "Label with &Percentages"
        '
        'miPieStyle3
        '
        Me.miPieStyle3.Name = "miPieStyle3"
        Me.miPieStyle3.Size = New System.Drawing.Size(196, 22)
        Me.miPieStyle3.Text = "Label with Legend &Text"
        '
        'miPieData
        '
        Me.miPieData.Name = "miPieData"
        Me.miPieData.Size = New System.Drawing.Size(196, 22)
        Me.miPieData.Text = "&Exploded Slices"
        '
        'miChartBar2
        '
        Me.miChartBar2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miBar2Style1, Me.miBar2Style2, Me.miBar2Style3, Me.miBar2Style4, Me.miBar2Style5, Me.miBar2Style6, Me.miBar2Style7, Me.miBar2Style8})
        Me.miChartBar2.Name = "miChartBar2"
        Me.miChartBar2.Size = New System.Drawing.Size(139, 22)
        Me.miChartBar2.Text = "2-D &Bar"
        '
        'miBar2Style1
        '
        Me.miBar2Style1.Name = "miBar2Style1"
        Me.miBar2Style1.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style1.Text = "&Vertical"
        '
        'miBar2Style2
        '
        Me.miBar2Style2.Name = "miBar2Style2"
        Me.miBar2Style2.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style2.Text = "&Horizontal"
        '
        'miBar2Style3
        '
        Me.miBar2Style3.Name = "miBar2Style3"
        Me.miBar2Style3.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style3.Text = "Stacked V&ertical"
        '
        'miBar2Style4
        '
        Me.miBar2Style4.Name = "miBar2Style4"
        Me.miBar2Style4.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style4.Text = "Stacked H&orizontal"
        '
        'miBar2Style5
        '
        Me.miBar2Style5.Name = "miBar2Style5"
        Me.miBar2Style5.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style5.Text = "Stacked Ver&tical (%)"
        '
        'miBar2Style6
        '
        Me.miBar2Style6.Name = "miBar2Style6"
        Me.miBar2Style6.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style6.Text = "Stacked Hor&izontal (%)"
        '
        'miBar2Style7
        '
        Me.miBar2Style7.Name = "miBar2Style7"
        Me.miBar2Style7.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style7.Text = "2-D Vie&w"
        '
        'miBar2Style8
        '
        Me.miBar2Style8.Name = "miBar2Style8"
        Me.miBar2Style8.Size = New System.Drawing.Size(196, 22)
        Me.miBar2Style8.Text = "2-D Horizont&al"
        '
        'miChartBar
        '
        Me.miChartBar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miBarStyle1, Me.miBarStyle2, Me.miBarStyle3, Me.miBarStyle4, Me.miBarStyle5, Me.miBarStyle6, Me.miBarStyle7, Me.miBarStyle8})
        Me.miChartBar.Name = "miChartBar"
        Me.miChartBar.Size = New System.Drawing.Size(139, 22)
        Me.miChartBar.Text = "3-D &Bar"
        '
        'miBarStyle1
        '
        Me.miBarStyle1.Name = "miBarStyle1"
        Me.miBarStyle1.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle1.Text = "&Vertical"
        '
        'miBarStyle2
        '
        Me.miBarStyle2.Name = "miBarStyle2"
        Me.miBarStyle2.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle2.Text = "&Horizontal"
        '
        'miBarStyle3
        '
        Me.miBarStyle3.Name = "miBarStyle3"
        Me.miBarStyle3.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle3.Text = "Stacked V&ertical"
        '
        'miBarStyle4
        '
        Me.miBarStyle4.Name = "miBarStyle4"
        Me.miBarStyle4.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle4.Text = "Stacked H&orizontal"
        '
        'miBarStyle5
        '
        Me.miBarStyle5.Name = "miBarStyle5"
        Me.miBarStyle5.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle5.Text = "Stacked Ver&tical (%)"
        '
        'miBarStyle6
        '
        Me.miBarStyle6.Name = "miBarStyle6"
        Me.miBarStyle6.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle6.Text = "Stacked Hor&izontal (%)"
        '
        'miBarStyle7
        '
        Me.miBarStyle7.Name = "miBarStyle7"
        Me.miBarStyle7.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle7.Text = "3-D Vie&w"
        '
        'miBarStyle8
        '
        Me.miBarStyle8.Name = "miBarStyle8"
        Me.miBarStyle8.Size = New System.Drawing.Size(196, 22)
        Me.miBarStyle8.Text = "3-D Horizont&al"
        '
        'miChartLine
        '
        Me.miChartLine.Name = "miChartLine"
        Me.miChartLine.Size = New System.Drawing.Size(139, 22)
        Me.miChartLine.Text = "&Line"
        '
        'miChartLog
        '
        Me.miChartLog.Name = "miChartLog"
        Me.miChartLog.Size = New System.Drawing.Size(139, 22)
        Me.miChartLog.Text = "L&ogarithmic"
        '
        'popupOptions
        '
        Me.popupOptions.Name = "popupOptions"
        Me.popupOptions.Size = New System.Drawing.Size(61, 4)
        '
        'frmGrapher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(404, 267)
        Me.Controls.Add(Me.Graph1)
        Me.Controls.Add(Me.txtToolTip)
        Me.Controls.Add(Me.MenuStripGraph)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = New System.Drawing.Icon(Me.GetType(), "column-chart.ico")
        Me.Location = New System.Drawing.Point(11, 30)
        Me.MainMenuStrip = Me.MenuStripGraph
        Me.Name = "frmGrapher"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Graph"
        CType(Me.Graph1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStripGraph.ResumeLayout(False)
        Me.MenuStripGraph.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStripGraph As System.Windows.Forms.MenuStrip
    Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFilePrintG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFilePrintM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFileSaveImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCopyBmp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeriesRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeriesCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartPie2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartPie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartBar2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miChartLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPie2Style1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPie2Style2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPie2Style3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPie2Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPieStyle1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPieStyle2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPieStyle3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPieData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBar2Style8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miBarStyle8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupOptions As System.Windows.Forms.ContextMenuStrip
End Class
