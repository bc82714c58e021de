Imports SEQUEL.Common.Images
Imports SEQUEL.Common.Images.SharedImagesModule
Imports SEQUEL.Common.Images.WorkerThreads

Partial Class frmViewer
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrShowMe = New System.Windows.Forms.Timer(Me.components)
        Me.tmrResize = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tmrView = New System.Windows.Forms.Timer(Me.components)
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.lblGrpText = New System.Windows.Forms.Label
        Me.lblGrpCol = New System.Windows.Forms.Label
        Me.lblGrpCalc = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem
        Me.miSaveResultsAs = New System.Windows.Forms.ToolStripMenuItem
        Me.miExportXLS = New System.Windows.Forms.ToolStripMenuItem
        Me.miSaveWindowDefinitions = New System.Windows.Forms.ToolStripMenuItem
        Me.miSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.miPageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.miPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.miAttributes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.miReprompt = New System.Windows.Forms.ToolStripMenuItem
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.miCopyWithHeadings = New System.Windows.Forms.ToolStripMenuItem
        Me.miView = New System.Windows.Forms.ToolStripMenuItem
        Me.miSort = New System.Windows.Forms.ToolStripMenuItem
        Me.miSortAscending = New System.Windows.Forms.ToolStripMenuItem
        Me.miSortDescending = New System.Windows.Forms.ToolStripMenuItem
        Me.miSortNone = New System.Windows.Forms.ToolStripMenuItem
        Me.miHideSelectedColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.miUnhideSelectedColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.miExpand = New System.Windows.Forms.ToolStripMenuItem
        Me.miCollapse = New System.Windows.Forms.ToolStripMenuItem
        Me.miSubtotals = New System.Windows.Forms.ToolStripMenuItem
        Me.miOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.miAdditionalOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.miReposition = New System.Windows.Forms.ToolStripMenuItem
        Me.miRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.miLibraryList = New System.Windows.Forms.ToolStripMenuItem
        Me.miOptionFile = New System.Windows.Forms.ToolStripMenuItem
        Me.miFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.miLayout = New System.Windows.Forms.ToolStripMenuItem
        Me.miWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.miCreateGraph = New System.Windows.Forms.ToolStripMenuItem
        Me.miViewJoblog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSessionJoblog = New System.Windows.Forms.ToolStripMenuItem
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.miContents = New System.Windows.Forms.ToolStripMenuItem
        Me.miAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.miDebug = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbSaveResultsAs = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPrintNow = New System.Windows.Forms.ToolStripButton
        Me.tsbPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbViewMode = New System.Windows.Forms.ToolStripButton
        Me.tsbNextRec = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevRec = New System.Windows.Forms.ToolStripButton
        Me.tsbAscending = New System.Windows.Forms.ToolStripButton
        Me.tsbDescending = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.tsbReprompt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCreateGraph = New System.Windows.Forms.ToolStripButton
        Me.tsbSubtotals = New System.Windows.Forms.ToolStripButton
        Me.tsbOptionDrop = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsbDrill = New System.Windows.Forms.ToolStripMenuItem
        Me.popupColumn = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popSort = New System.Windows.Forms.ToolStripMenuItem
        Me.popAscending = New System.Windows.Forms.ToolStripMenuItem
        Me.popDescending = New System.Windows.Forms.ToolStripMenuItem
        Me.popNone = New System.Windows.Forms.ToolStripMenuItem
        Me.popHideSelectedColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.popUnhideSelectedColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.popWordwrap = New System.Windows.Forms.ToolStripMenuItem
        Me.popupRow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BogusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grdView = New AxMidaVan.AxSGGrid
        Me.grdRow = New AxMidaVan.AxSGGrid
        Me.lblNoRecords = New System.Windows.Forms.Label
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.popupColumn.SuspendLayout()
        Me.popupRow.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrShowMe
        '
        Me.tmrShowMe.Interval = 200
        '
        'tmrResize
        '
        Me.tmrResize.Interval = 5
        '
        'tmrView
        '
        Me.tmrView.Interval = 500
        '
        'txtResult
        '
        Me.txtResult.AcceptsReturn = True
        Me.txtResult.BackColor = System.Drawing.SystemColors.Window
        Me.txtResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResult.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResult.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResult.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtResult.Location = New System.Drawing.Point(12, 335)
        Me.txtResult.MaxLength = 0
        Me.txtResult.Name = "txtResult"
        Me.txtResult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResult.Size = New System.Drawing.Size(85, 13)
        Me.txtResult.TabIndex = 0
        Me.txtResult.Visible = False
        '
        'lblGrpText
        '
        Me.lblGrpText.BackColor = System.Drawing.SystemColors.Control
        Me.lblGrpText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrpText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrpText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrpText.Location = New System.Drawing.Point(0, 248)
        Me.lblGrpText.Name = "lblGrpText"
        Me.lblGrpText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrpText.Size = New System.Drawing.Size(73, 17)
        Me.lblGrpText.TabIndex = 6
        Me.lblGrpText.Text = "lblGrpText"
        Me.lblGrpText.Visible = False
        '
        'lblGrpCol
        '
        Me.lblGrpCol.BackColor = System.Drawing.SystemColors.Control
        Me.lblGrpCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrpCol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrpCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrpCol.Location = New System.Drawing.Point(96, 248)
        Me.lblGrpCol.Name = "lblGrpCol"
        Me.lblGrpCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrpCol.Size = New System.Drawing.Size(73, 17)
        Me.lblGrpCol.TabIndex = 5
        Me.lblGrpCol.Text = "lblGrpCol"
        Me.lblGrpCol.Visible = False
        '
        'lblGrpCalc
        '
        Me.lblGrpCalc.BackColor = System.Drawing.SystemColors.Control
        Me.lblGrpCalc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrpCalc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrpCalc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrpCalc.Location = New System.Drawing.Point(0, 235)
        Me.lblGrpCalc.Name = "lblGrpCalc"
        Me.lblGrpCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrpCalc.Size = New System.Drawing.Size(73, 17)
        Me.lblGrpCalc.TabIndex = 4
        Me.lblGrpCalc.Text = "lblGrpCalc"
        Me.lblGrpCalc.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.Color.Transparent
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miView, Me.miOptions, Me.miFormat, Me.miWindow, Me.miHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(534, 24)
        Me.MainMenu1.TabIndex = 7
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSaveResultsAs, Me.miExportXLS, Me.miSaveWindowDefinitions, Me.miSave, Me.ToolStripSeparator1, Me.miPageSetup, Me.miPrintPreview, Me.miPrint, Me.miAttributes, Me.ToolStripSeparator2, Me.miReprompt, Me.miExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(37, 20)
        Me.miFile.Text = "&File"
        '
        'miSaveResultsAs
        '
        Me.miSaveResultsAs.Image = My.Resources.Resources.Save_16
        Me.miSaveResultsAs.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miSaveResultsAs.Name = "miSaveResultsAs"
        Me.miSaveResultsAs.Size = New System.Drawing.Size(190, 22)
        Me.miSaveResultsAs.Text = "Sa&ve Results As..."
        '
        'miExportXLS
        '
        Me.miExportXLS.Name = "miExportXLS"
        Me.miExportXLS.Size = New System.Drawing.Size(190, 22)
        Me.miExportXLS.Text = "Exp&ort To Excel"
        '
        'miSaveWindowDefinitions
        '
        Me.miSaveWindowDefinitions.Name = "miSaveWindowDefinitions"
        Me.miSaveWindowDefinitions.Size = New System.Drawing.Size(190, 22)
        Me.miSaveWindowDefinitions.Text = "Create &Shortcut..."
        '
        'miSave
        '
        Me.miSave.Name = "miSave"
        Me.miSave.Size = New System.Drawing.Size(190, 22)
        Me.miSave.Text = "S&ave View Definition..."
        Me.miSave.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'miPageSetup
        '
        Me.miPageSetup.Name = "miPageSetup"
        Me.miPageSetup.Size = New System.Drawing.Size(190, 22)
        Me.miPageSetup.Text = "Page &Setup..."
        '
        'miPrintPreview
        '
        Me.miPrintPreview.Image = My.Resources.Resources.PrintPreview_16
        Me.miPrintPreview.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miPrintPreview.Name = "miPrintPreview"
        Me.miPrintPreview.Size = New System.Drawing.Size(190, 22)
        Me.miPrintPreview.Text = "P&rint Preview..."
        '
        'miPrint
        '
        Me.miPrint.Image = My.Resources.Resources.PrintPC_16
        Me.miPrint.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.miPrint.Name = "miPrint"
        Me.miPrint.Size = New System.Drawing.Size(190, 22)
        Me.miPrint.Text = "&Print..."
        '
        'miAttributes
        '
        Me.miAttributes.Name = "miAttributes"
        Me.miAttributes.Size = New System.Drawing.Size(190, 22)
        Me.miAttributes.Text = "&Properties..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'miReprompt
        '
        Me.miReprompt.Image = My.Resources.Resources.miReprompt_16
        Me.miReprompt.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.miReprompt.Name = "miReprompt"
        Me.miReprompt.Size = New System.Drawing.Size(190, 22)
        Me.miReprompt.Text = "&Close && Reprompt"
        Me.miReprompt.Visible = False
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(190, 22)
        Me.miExit.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCopy, Me.miCopyWithHeadings})
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(39, 20)
        Me.miEdit.Text = "&Edit"
        '
        'miCopy
        '
        Me.miCopy.Name = "miCopy"
        Me.miCopy.Size = New System.Drawing.Size(183, 22)
        Me.miCopy.Text = "&Copy"
        '
        'miCopyWithHeadings
        '
        Me.miCopyWithHeadings.Name = "miCopyWithHeadings"
        Me.miCopyWithHeadings.Size = New System.Drawing.Size(183, 22)
        Me.miCopyWithHeadings.Text = "Copy With &Headings"
        '
        'miView
        '
        Me.miView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSort, Me.miHideSelectedColumns, Me.miUnhideSelectedColumns, Me.miExpand, Me.miCollapse, Me.miSubtotals})
        Me.miView.Name = "miView"
        Me.miView.Size = New System.Drawing.Size(44, 20)
        Me.miView.Text = "&View"
        '
        'miSort
        '
        Me.miSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSortAscending, Me.miSortDescending, Me.miSortNone})
        Me.miSort.Name = "miSort"
        Me.miSort.Size = New System.Drawing.Size(210, 22)
        Me.miSort.Text = "&Sort"
        '
        'miSortAscending
        '
        Me.miSortAscending.Name = "miSortAscending"
        Me.miSortAscending.Size = New System.Drawing.Size(136, 22)
        Me.miSortAscending.Text = "&Ascending"
        '
        'miSortDescending
        '
        Me.miSortDescending.Name = "miSortDescending"
        Me.miSortDescending.Size = New System.Drawing.Size(136, 22)
        Me.miSortDescending.Text = "&Descending"
        '
        'miSortNone
        '
        Me.miSortNone.Name = "miSortNone"
        Me.miSortNone.Size = New System.Drawing.Size(136, 22)
        Me.miSortNone.Text = "&None"
        '
        'miHideSelectedColumns
        '
        Me.miHideSelectedColumns.Name = "miHideSelectedColumns"
        Me.miHideSelectedColumns.Size = New System.Drawing.Size(210, 22)
        Me.miHideSelectedColumns.Text = "&Hide Selected Columns"
        '
        'miUnhideSelectedColumns
        '
        Me.miUnhideSelectedColumns.Name = "miUnhideSelectedColumns"
        Me.miUnhideSelectedColumns.Size = New System.Drawing.Size(210, 22)
        Me.miUnhideSelectedColumns.Text = "&Unhide Selected Columns"
        '
        'miExpand
        '
        Me.miExpand.Name = "miExpand"
        Me.miExpand.Size = New System.Drawing.Size(210, 22)
        Me.miExpand.Text = "&Expand All"
        '
        'miCollapse
        '
        Me.miCollapse.Name = "miCollapse"
        Me.miCollapse.Size = New System.Drawing.Size(210, 22)
        Me.miCollapse.Text = "&Collapse All"
        '
        'miSubtotals
        '
        Me.miSubtotals.Name = "miSubtotals"
        Me.miSubtotals.Size = New System.Drawing.Size(210, 22)
        Me.miSubtotals.Text = "&Subtotals"
        Me.miSubtotals.Visible = False
        '
        'miOptions
        '
        Me.miOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miAdditionalOptions, Me.miReposition, Me.miRefresh, Me.ToolStripSeparator3, Me.miLibraryList, Me.miOptionFile})
        Me.miOptions.Name = "miOptions"
        Me.miOptions.Size = New System.Drawing.Size(61, 20)
        Me.miOptions.Text = "&Options"
        '
        'miAdditionalOptions
        '
        Me.miAdditionalOptions.Name = "miAdditionalOptions"
        Me.miAdditionalOptions.Size = New System.Drawing.Size(174, 22)
        Me.miAdditionalOptions.Text = "&Additional Options"
        '
        'miReposition
        '
        Me.miReposition.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miReposition.Name = "miReposition"
        Me.miReposition.Size = New System.Drawing.Size(174, 22)
        Me.miReposition.Text = "&Reposition..."
        '
        'miRefresh
        '
        Me.miRefresh.Image = My.Resources.Resources.Refresh_16
        Me.miRefresh.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.miRefresh.Name = "miRefresh"
        Me.miRefresh.Size = New System.Drawing.Size(174, 22)
        Me.miRefresh.Text = "Refresh &Data"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(171, 6)
        '
        'miLibraryList
        '
        Me.miLibraryList.Image = My.Resources.Resources.LibraryList_16
        Me.miLibraryList.ImageTransparentColor = System.Drawing.SystemColors.Control
        Me.miLibraryList.Name = "miLibraryList"
        Me.miLibraryList.Size = New System.Drawing.Size(174, 22)
        Me.miLibraryList.Text = "&Library List..."
        '
        'miOptionFile
        '
        Me.miOptionFile.Image = My.Resources.Resources.miOptionFile_16
        Me.miOptionFile.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miOptionFile.Name = "miOptionFile"
        Me.miOptionFile.Size = New System.Drawing.Size(174, 22)
        Me.miOptionFile.Text = "&Option File..."
        '
        'miFormat
        '
        Me.miFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLayout})
        Me.miFormat.Name = "miFormat"
        Me.miFormat.Size = New System.Drawing.Size(57, 20)
        Me.miFormat.Text = "&Format"
        Me.miFormat.Visible = False
        '
        'miLayout
        '
        Me.miLayout.Name = "miLayout"
        Me.miLayout.Size = New System.Drawing.Size(119, 22)
        Me.miLayout.Text = "&Layout..."
        '
        'miWindow
        '
        Me.miWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCreateGraph, Me.miViewJoblog, Me.miSessionJoblog})
        Me.miWindow.Name = "miWindow"
        Me.miWindow.Size = New System.Drawing.Size(63, 20)
        Me.miWindow.Text = "&Window"
        '
        'miCreateGraph
        '
        Me.miCreateGraph.Image = My.Resources.Resources.tsbCreateGraph_16
        Me.miCreateGraph.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miCreateGraph.Name = "miCreateGraph"
        Me.miCreateGraph.Size = New System.Drawing.Size(160, 22)
        Me.miCreateGraph.Text = "&Create Graph..."
        '
        'miViewJoblog
        '
        Me.miViewJoblog.Name = "miViewJoblog"
        Me.miViewJoblog.Size = New System.Drawing.Size(160, 22)
        Me.miViewJoblog.Text = "View &Joblog..."
        '
        'miSessionJoblog
        '
        Me.miSessionJoblog.Name = "miSessionJoblog"
        Me.miSessionJoblog.Size = New System.Drawing.Size(160, 22)
        Me.miSessionJoblog.Text = "&Session Joblog..."
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miContents, Me.miAbout, Me.miDebug})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(44, 20)
        Me.miHelp.Text = "&Help"
        '
        'miContents
        '
        Me.miContents.Name = "miContents"
        Me.miContents.Size = New System.Drawing.Size(131, 22)
        Me.miContents.Text = "&Contents..."
        '
        'miAbout
        '
        Me.miAbout.Name = "miAbout"
        Me.miAbout.Size = New System.Drawing.Size(131, 22)
        Me.miAbout.Text = "&About..."
        '
        'miDebug
        '
        Me.miDebug.Name = "miDebug"
        Me.miDebug.Size = New System.Drawing.Size(131, 22)
        Me.miDebug.Text = "Debug"
        Me.miDebug.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveResultsAs, Me.ToolStripSeparator5, Me.tsbPrintNow, Me.tsbPrintPreview, Me.ToolStripSeparator6, Me.tsbViewMode, Me.tsbNextRec, Me.tsbPrevRec, Me.tsbAscending, Me.tsbDescending, Me.ToolStripSeparator7, Me.tsbRefresh, Me.tsbReprompt, Me.ToolStripSeparator8, Me.tsbCreateGraph, Me.tsbSubtotals, Me.tsbOptionDrop})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(534, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 10
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSaveResultsAs
        '
        Me.tsbSaveResultsAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveResultsAs.Image = My.Resources.Resources.Save_16
        Me.tsbSaveResultsAs.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbSaveResultsAs.Name = "tsbSaveResultsAs"
        Me.tsbSaveResultsAs.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveResultsAs.Text = "ToolStripButton1"
        Me.tsbSaveResultsAs.ToolTipText = "Save Results"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPrintNow
        '
        Me.tsbPrintNow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintNow.Image = My.Resources.Resources.PrintPC_16
        Me.tsbPrintNow.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbPrintNow.Name = "tsbPrintNow"
        Me.tsbPrintNow.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintNow.Text = "ToolStripButton2"
        Me.tsbPrintNow.ToolTipText = "Print"
        '
        'tsbPrintPreview
        '
        Me.tsbPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintPreview.Image = My.Resources.Resources.PrintPreview_16
        Me.tsbPrintPreview.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbPrintPreview.Name = "tsbPrintPreview"
        Me.tsbPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintPreview.Text = "ToolStripButton3"
        Me.tsbPrintPreview.ToolTipText = "Print Preview"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbViewMode
        '
        Me.tsbViewMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbViewMode.Image = My.Resources.Resources.tsbViewMode_sngle_16
        Me.tsbViewMode.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbViewMode.Name = "tsbViewMode"
        Me.tsbViewMode.Size = New System.Drawing.Size(23, 22)
        Me.tsbViewMode.Text = "ToolStripButton4"
        Me.tsbViewMode.ToolTipText = "View Single Record"
        '
        'tsbNextRec
        '
        Me.tsbNextRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextRec.Image = My.Resources.Resources.tsbNextRec_16
        Me.tsbNextRec.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbNextRec.Name = "tsbNextRec"
        Me.tsbNextRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbNextRec.Text = "ToolStripButton5"
        Me.tsbNextRec.ToolTipText = "Next Record"
        Me.tsbNextRec.Visible = False
        '
        'tsbPrevRec
        '
        Me.tsbPrevRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevRec.Image = My.Resources.Resources.tsbPrevRec_16
        Me.tsbPrevRec.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbPrevRec.Name = "tsbPrevRec"
        Me.tsbPrevRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrevRec.Text = "ToolStripButton6"
        Me.tsbPrevRec.ToolTipText = "Previous Record"
        Me.tsbPrevRec.Visible = False
        '
        'tsbAscending
        '
        Me.tsbAscending.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAscending.Image = My.Resources.Resources.tsbAscending_16
        Me.tsbAscending.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbAscending.Name = "tsbAscending"
        Me.tsbAscending.Size = New System.Drawing.Size(23, 22)
        Me.tsbAscending.Text = "ToolStripButton7"
        Me.tsbAscending.ToolTipText = "Sort Ascending"
        '
        'tsbDescending
        '
        Me.tsbDescending.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDescending.Image = My.Resources.Resources.tsbDescending_16
        Me.tsbDescending.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbDescending.Name = "tsbDescending"
        Me.tsbDescending.Size = New System.Drawing.Size(23, 22)
        Me.tsbDescending.Text = "ToolStripButton8"
        Me.tsbDescending.ToolTipText = "Sort Descending"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = My.Resources.Resources.Refresh_16
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefresh.Text = "ToolStripButton10"
        Me.tsbRefresh.ToolTipText = "Refresh Data"
        '
        'tsbReprompt
        '
        Me.tsbReprompt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReprompt.Image = My.Resources.Resources.miReprompt_16
        Me.tsbReprompt.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbReprompt.Name = "tsbReprompt"
        Me.tsbReprompt.Size = New System.Drawing.Size(23, 22)
        Me.tsbReprompt.Text = "ToolStripButton11"
        Me.tsbReprompt.ToolTipText = "Close And Reprompt View"
        Me.tsbReprompt.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCreateGraph
        '
        Me.tsbCreateGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCreateGraph.Image = My.Resources.Resources.tsbCreateGraph_16
        Me.tsbCreateGraph.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbCreateGraph.Name = "tsbCreateGraph"
        Me.tsbCreateGraph.Size = New System.Drawing.Size(23, 22)
        Me.tsbCreateGraph.Text = "ToolStripButton13"
        Me.tsbCreateGraph.ToolTipText = "Create Graph"
        '
        'tsbSubtotals
        '
        Me.tsbSubtotals.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSubtotals.Image = My.Resources.Resources.SumIcon_16
        Me.tsbSubtotals.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSubtotals.Name = "tsbSubtotals"
        Me.tsbSubtotals.Size = New System.Drawing.Size(23, 22)
        Me.tsbSubtotals.Text = "ToolStripButton1"
        Me.tsbSubtotals.ToolTipText = "Subtotals"
        Me.tsbSubtotals.Visible = False
        '
        'tsbOptionDrop
        '
        Me.tsbOptionDrop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOptionDrop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDrill})
        Me.tsbOptionDrop.Image = CType(resources.GetObject("tsbOptionDrop.Image"), System.Drawing.Image)
        Me.tsbOptionDrop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOptionDrop.Name = "tsbOptionDrop"
        Me.tsbOptionDrop.Size = New System.Drawing.Size(120, 22)
        Me.tsbOptionDrop.Text = "Drill Down Options"
        Me.tsbOptionDrop.ToolTipText = "Drill Down Options"
        Me.tsbOptionDrop.Visible = False
        '
        'tsbDrill
        '
        Me.tsbDrill.Name = "tsbDrill"
        Me.tsbDrill.Size = New System.Drawing.Size(112, 22)
        Me.tsbDrill.Text = "Drill To"
        Me.tsbDrill.Visible = False
        '
        'popupColumn
        '
        Me.popupColumn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popSort, Me.popHideSelectedColumns, Me.popUnhideSelectedColumns, Me.popWordwrap})
        Me.popupColumn.Name = "popupColumn"
        Me.popupColumn.Size = New System.Drawing.Size(211, 92)
        '
        'popSort
        '
        Me.popSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popAscending, Me.popDescending, Me.popNone})
        Me.popSort.Name = "popSort"
        Me.popSort.Size = New System.Drawing.Size(210, 22)
        Me.popSort.Text = "Sort"
        '
        'popAscending
        '
        Me.popAscending.Name = "popAscending"
        Me.popAscending.Size = New System.Drawing.Size(136, 22)
        Me.popAscending.Text = "&Ascending"
        '
        'popDescending
        '
        Me.popDescending.Name = "popDescending"
        Me.popDescending.Size = New System.Drawing.Size(136, 22)
        Me.popDescending.Text = "&Descending"
        '
        'popNone
        '
        Me.popNone.Name = "popNone"
        Me.popNone.Size = New System.Drawing.Size(136, 22)
        Me.popNone.Text = "&None"
        '
        'popHideSelectedColumns
        '
        Me.popHideSelectedColumns.Name = "popHideSelectedColumns"
        Me.popHideSelectedColumns.Size = New System.Drawing.Size(210, 22)
        Me.popHideSelectedColumns.Text = "&Hide Selected Columns"
        '
        'popUnhideSelectedColumns
        '
        Me.popUnhideSelectedColumns.Name = "popUnhideSelectedColumns"
        Me.popUnhideSelectedColumns.Size = New System.Drawing.Size(210, 22)
        Me.popUnhideSelectedColumns.Text = "&Unhide Selected Columns"
        '
        'popWordwrap
        '
        Me.popWordwrap.Name = "popWordwrap"
        Me.popWordwrap.Size = New System.Drawing.Size(210, 22)
        Me.popWordwrap.Text = "&Wordwrap"
        '
        'popupRow
        '
        Me.popupRow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BogusToolStripMenuItem})
        Me.popupRow.Name = "popupRow"
        Me.popupRow.Size = New System.Drawing.Size(108, 26)
        '
        'BogusToolStripMenuItem
        '
        Me.BogusToolStripMenuItem.Name = "BogusToolStripMenuItem"
        Me.BogusToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.BogusToolStripMenuItem.Text = "bogus"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 272)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(534, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.AutoSize = False
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(504, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel2
        '
        Me.StatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabel2.Name = "StatusLabel2"
        Me.StatusLabel2.Size = New System.Drawing.Size(4, 17)
        '
        'StatusLabel3
        '
        Me.StatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabel3.Margin = New System.Windows.Forms.Padding(2, 3, 5, 2)
        Me.StatusLabel3.Name = "StatusLabel3"
        Me.StatusLabel3.Size = New System.Drawing.Size(4, 17)
        Me.StatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdView
        '
        Me.grdView.DataSource = Nothing
        Me.grdView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdView.Location = New System.Drawing.Point(0, 0)
        Me.grdView.Name = "grdView"
        Me.grdView.OcxState = CType(resources.GetObject("grdView.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdView.Size = New System.Drawing.Size(0, 0)
        Me.grdView.TabIndex = 2
        '
        'grdRow
        '
        Me.grdRow.DataSource = Nothing
        Me.grdRow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRow.Location = New System.Drawing.Point(0, 0)
        Me.grdRow.Name = "grdRow"
        Me.grdRow.OcxState = CType(resources.GetObject("grdRow.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdRow.Size = New System.Drawing.Size(0, 0)
        Me.grdRow.TabIndex = 3
        Me.grdRow.Visible = False
        '
        'lblNoRecords
        '
        Me.lblNoRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoRecords.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoRecords.Location = New System.Drawing.Point(0, 0)
        Me.lblNoRecords.Name = "lblNoRecords"
        Me.lblNoRecords.Size = New System.Drawing.Size(534, 294)
        Me.lblNoRecords.TabIndex = 12
        Me.lblNoRecords.Text = "No Records Returned"
        Me.lblNoRecords.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNoRecords.Visible = False
        '
        'frmViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(534, 294)
        Me.Controls.Add(Me.grdView)
        Me.Controls.Add(Me.grdRow)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.lblGrpText)
        Me.Controls.Add(Me.lblGrpCol)
        Me.Controls.Add(Me.lblGrpCalc)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.lblNoRecords)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(11, 29)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmViewer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "View Results"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.popupColumn.ResumeLayout(False)
        Me.popupRow.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
