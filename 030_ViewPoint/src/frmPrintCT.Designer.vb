<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents tmrShowMe As System.Windows.Forms.Timer
    Public WithEvents DCube As AxDynamiCubeLib.AxDCube
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintCT))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrShowMe = New System.Windows.Forms.Timer(Me.components)
        Me.DCube = New AxDynamiCubeLib.AxDCube()
        Me.miContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miExpand = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCollapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDrill = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSendTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShortcut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopyHeadings = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCreateGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewJoblog = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSessionJoblog = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.mnuExportXLS = New System.Windows.Forms.ToolStripButton()
        Me.mnuExportHTML = New System.Windows.Forms.ToolStripButton()
        Me.mnuPrintPreview1 = New System.Windows.Forms.ToolStripButton()
        Me.mnuPrint1 = New System.Windows.Forms.ToolStripButton()
        Me.mnuCopy = New System.Windows.Forms.ToolStripButton()
        Me.mnuCreateGraph = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.DCube, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.miContext.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrShowMe
        '
        Me.tmrShowMe.Interval = 200
        '
        'DCube
        '
        Me.DCube.ContextMenuStrip = Me.miContext
        Me.DCube.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DCube.Enabled = True
        Me.DCube.Location = New System.Drawing.Point(0, 49)
        Me.DCube.Name = "DCube"
        Me.DCube.OcxState = CType(resources.GetObject("DCube.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DCube.Size = New System.Drawing.Size(718, 537)
        Me.DCube.TabIndex = 0
        '
        'miContext
        '
        Me.miContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExpand, Me.miCollapse, Me.miDrill})
        Me.miContext.Name = "ContextMenuStrip1"
        Me.miContext.Size = New System.Drawing.Size(154, 70)
        '
        'miExpand
        '
        Me.miExpand.Name = "miExpand"
        Me.miExpand.Size = New System.Drawing.Size(153, 22)
        Me.miExpand.Text = "&Expand All"
        '
        'miCollapse
        '
        Me.miCollapse.Name = "miCollapse"
        Me.miCollapse.Size = New System.Drawing.Size(153, 22)
        Me.miCollapse.Text = "&Collapse All"
        '
        'miDrill
        '
        Me.miDrill.Name = "miDrill"
        Me.miDrill.Size = New System.Drawing.Size(153, 22)
        Me.miDrill.Text = "&Show Detail..."
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miWindow, Me.miHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(718, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExport, Me.miSendTo, Me.mnuShortcut, Me.mnuPageSetup, Me.mnuPrintPreview, Me.mnuPrint, Me.ToolStripSeparator1, Me.mnuClose})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(35, 20)
        Me.miFile.Text = "&File"
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(174, 22)
        Me.mnuExport.Text = "&Export..."
        '
        'miSendTo
        '
        Me.miSendTo.Name = "miSendTo"
        Me.miSendTo.Size = New System.Drawing.Size(174, 22)
        Me.miSendTo.Text = "&Send To..."
        '
        'mnuShortcut
        '
        Me.mnuShortcut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuShortcut.Name = "mnuShortcut"
        Me.mnuShortcut.Size = New System.Drawing.Size(174, 22)
        Me.mnuShortcut.Text = "Create Shortc&ut..."
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Name = "mnuPageSetup"
        Me.mnuPageSetup.Size = New System.Drawing.Size(174, 22)
        Me.mnuPageSetup.Text = "P&age Setup..."
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Image = My.Resources.Resources.PrintPreview_16
        Me.mnuPrintPreview.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Size = New System.Drawing.Size(174, 22)
        Me.mnuPrintPreview.Text = "Print Previe&w..."
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = My.Resources.Resources.PrintPC_16
        Me.mnuPrint.ImageTransparentColor = System.Drawing.Color.LightGray
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(174, 22)
        Me.mnuPrint.Text = "&Print..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(174, 22)
        Me.mnuClose.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCopy, Me.miCopyHeadings})
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(37, 20)
        Me.miEdit.Text = "&Edit"
        '
        'miCopy
        '
        Me.miCopy.Name = "miCopy"
        Me.miCopy.Size = New System.Drawing.Size(180, 22)
        Me.miCopy.Text = "&Copy"
        '
        'miCopyHeadings
        '
        Me.miCopyHeadings.Name = "miCopyHeadings"
        Me.miCopyHeadings.Size = New System.Drawing.Size(180, 22)
        Me.miCopyHeadings.Text = "Copy with &Headings"
        '
        'miWindow
        '
        Me.miWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCreateGraph, Me.miViewJoblog, Me.miSessionJoblog})
        Me.miWindow.Name = "miWindow"
        Me.miWindow.Size = New System.Drawing.Size(57, 20)
        Me.miWindow.Text = "&Window"
        '
        'miCreateGraph
        '
        Me.miCreateGraph.Image = My.Resources.Resources.tsbCreateGraph_16
        Me.miCreateGraph.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miCreateGraph.Name = "miCreateGraph"
        Me.miCreateGraph.Size = New System.Drawing.Size(167, 22)
        Me.miCreateGraph.Text = "&Create Graph..."
        '
        'miViewJoblog
        '
        Me.miViewJoblog.Name = "miViewJoblog"
        Me.miViewJoblog.Size = New System.Drawing.Size(167, 22)
        Me.miViewJoblog.Text = "View &Joblog..."
        '
        'miSessionJoblog
        '
        Me.miSessionJoblog.Name = "miSessionJoblog"
        Me.miSessionJoblog.Size = New System.Drawing.Size(167, 22)
        Me.miSessionJoblog.Text = "&Session Joblog..."
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(40, 20)
        Me.miHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.Size = New System.Drawing.Size(141, 22)
        Me.mnuHelpContents.Text = "&Contents..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportXLS, Me.mnuExportHTML, Me.mnuPrintPreview1, Me.mnuPrint1, Me.mnuCopy, Me.mnuCreateGraph})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(718, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'mnuExportXLS
        '
        Me.mnuExportXLS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuExportXLS.Image = CType(resources.GetObject("mnuExportXLS.Image"), System.Drawing.Image)
        Me.mnuExportXLS.ImageTransparentColor = System.Drawing.Color.LightGray
        Me.mnuExportXLS.Name = "mnuExportXLS"
        Me.mnuExportXLS.Size = New System.Drawing.Size(23, 22)
        Me.mnuExportXLS.Text = "ToolStripButton1"
        Me.mnuExportXLS.ToolTipText = "Export to Excel"
        '
        'mnuExportHTML
        '
        Me.mnuExportHTML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuExportHTML.Image = My.Resources.Resources.mnuExportHTML_16
        Me.mnuExportHTML.ImageTransparentColor = System.Drawing.Color.LightGray
        Me.mnuExportHTML.Name = "mnuExportHTML"
        Me.mnuExportHTML.Size = New System.Drawing.Size(23, 22)
        Me.mnuExportHTML.Text = "ToolStripButton2"
        Me.mnuExportHTML.ToolTipText = "Export to HTML"
        '
        'mnuPrintPreview1
        '
        Me.mnuPrintPreview1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuPrintPreview1.Image = My.Resources.Resources.PrintPreview_16
        Me.mnuPrintPreview1.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnuPrintPreview1.Name = "mnuPrintPreview1"
        Me.mnuPrintPreview1.Size = New System.Drawing.Size(23, 22)
        Me.mnuPrintPreview1.Text = "ToolStripButton3"
        Me.mnuPrintPreview1.ToolTipText = "Print Preview"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuPrint1.Image = My.Resources.Resources.PrintPC_16
        Me.mnuPrint1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuPrint1.Name = "mnuPrint1"
        Me.mnuPrint1.Size = New System.Drawing.Size(23, 22)
        Me.mnuPrint1.Text = "ToolStripButton4"
        Me.mnuPrint1.ToolTipText = "Print"
        '
        'mnuCopy
        '
        Me.mnuCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuCopy.Image = My.Resources.Resources.miCopy_16
        Me.mnuCopy.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(23, 22)
        Me.mnuCopy.Text = "ToolStripButton5"
        Me.mnuCopy.ToolTipText = "Copy to Clipboard"
        '
        'mnuCreateGraph
        '
        Me.mnuCreateGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuCreateGraph.Image = My.Resources.Resources.tsbCreateGraph_16
        Me.mnuCreateGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCreateGraph.Name = "mnuCreateGraph"
        Me.mnuCreateGraph.Size = New System.Drawing.Size(23, 22)
        Me.mnuCreateGraph.Text = "ToolStripButton6"
        Me.mnuCreateGraph.ToolTipText = "Create a Graph"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 586)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(718, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.AutoSize = False
        Me.StatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(703, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmPrintCT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(718, 608)
        Me.Controls.Add(Me.DCube)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(51, 104)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmPrintCT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "PC Print Preview"
        Me.Text = "Client Table Viewer"
        CType(Me.DCube, System.ComponentModel.ISupportInitialize).EndInit()
        Me.miContext.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSendTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShortcut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents miContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCopyHeadings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCreateGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miViewJoblog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSessionJoblog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportXLS As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuExportHTML As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPrintPreview1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPrint1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuCreateGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents miExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDrill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
