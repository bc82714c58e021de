<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SequelDesignMenu
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SequelDesignMenu))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELView = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELClientTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELClientReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveToRepository = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQRYDFN = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQMQRY = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQMFORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDisplayResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayResultsInExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayResultsInPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveResultsAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPCFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400PhysicalFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400PCDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400RmtTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSendResultsTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEmailRecipient = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrinterSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAttributes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPrintSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditText = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFormatSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAutoJoin = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPreviousSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNextSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSQLwizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.miReorderFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.miClearSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExpEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowVariables = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowClientTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowClientReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewJoblog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolbars = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTbResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTbDesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowAvailableFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowFieldNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.miProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowSubstitutedSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsertAllClauses = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAddUnion = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAddDatabaseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeparatorInsert = New System.Windows.Forms.ToolStripSeparator()
        Me.miInsertLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsertField = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsertText = New System.Windows.Forms.ToolStripMenuItem()
        Me.miInsExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCalculatedFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGroupFooterEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.miClientWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditLibraryList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewPointOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisableSyntaxCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.miContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAboutSEQUELViewPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.barResults = New System.Windows.Forms.ToolStrip()
        Me.miNewDropDownTS = New System.Windows.Forms.ToolStripSplitButton()
        Me.miSEQUELViewTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELTableTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELClientTableTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELReportTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELClientReportTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSEQUELScriptTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenTS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.miSaveTS = New System.Windows.Forms.ToolStripButton()
        Me.miCutTS = New System.Windows.Forms.ToolStripButton()
        Me.miCopyTS = New System.Windows.Forms.ToolStripButton()
        Me.miPasteTS = New System.Windows.Forms.ToolStripButton()
        Me.miFormatSQLTS = New System.Windows.Forms.ToolStripButton()
        Me.miAutoJoinTS = New System.Windows.Forms.ToolStripButton()
        Me.miAddDatabaseFileTS = New System.Windows.Forms.ToolStripButton()
        Me.miFindFieldsTS = New System.Windows.Forms.ToolStripButton()
        Me.miExpEditorTS = New System.Windows.Forms.ToolStripButton()
        Me.miSQLwizardTS = New System.Windows.Forms.ToolStripButton()
        Me.miPreviousSelectTS = New System.Windows.Forms.ToolStripButton()
        Me.miNextSelectTS = New System.Windows.Forms.ToolStripButton()
        Me.miClientReportWizardTS = New System.Windows.Forms.ToolStripButton()
        Me.miClientTableWizardTS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miViewBuilderTS = New System.Windows.Forms.ToolStripButton()
        Me.miDisplayTS = New System.Windows.Forms.ToolStripSplitButton()
        Me.miDisplayResultsTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayResultsInExcelTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayResultsInPDFTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveResultsTS = New System.Windows.Forms.ToolStripSplitButton()
        Me.miPCFileTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400PhysicalFileTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400PCDocumentTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400RmtTableTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEmailRecipientTS = New System.Windows.Forms.ToolStripButton()
        Me.miPrintTS = New System.Windows.Forms.ToolStripSplitButton()
        Me.miPCTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAS400TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1.SuspendLayout()
        Me.barResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuInsert, Me.mnuFormat, Me.mnuTools, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(811, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNew, Me.miOpen, Me.miSave, Me.miSaveAs, Me.miSaveToRepository, Me.miImport, Me.ToolStripMenuItem1, Me.miDisplayResults, Me.miDisplayResultsInExcel, Me.miDisplayResultsInPDF, Me.miSaveResultsAs, Me.miSendResultsTo, Me.miPrinterSetup, Me.miPrint, Me.ToolStripSeparator2, Me.miAttributes, Me.ToolStripSeparator3, Me.miPrintSQL, Me.miExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'miNew
        '
        Me.miNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSEQUELView, Me.miSEQUELTable, Me.miSEQUELClientTable, Me.miSEQUELReport, Me.miSEQUELClientReport, Me.miSEQUELScript})
        Me.miNew.Image = CType(resources.GetObject("miNew.Image"), System.Drawing.Image)
        Me.miNew.Name = "miNew"
        Me.miNew.Size = New System.Drawing.Size(195, 22)
        Me.miNew.Text = "&New"
        '
        'miSEQUELView
        '
        Me.miSEQUELView.Name = "miSEQUELView"
        Me.miSEQUELView.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELView.Text = "SEQUEL &View"
        '
        'miSEQUELTable
        '
        Me.miSEQUELTable.Enabled = False
        Me.miSEQUELTable.Name = "miSEQUELTable"
        Me.miSEQUELTable.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELTable.Text = "SEQUEL &Table"
        '
        'miSEQUELClientTable
        '
        Me.miSEQUELClientTable.Name = "miSEQUELClientTable"
        Me.miSEQUELClientTable.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELClientTable.Text = "SEQUEL C&lient Table"
        '
        'miSEQUELReport
        '
        Me.miSEQUELReport.Enabled = False
        Me.miSEQUELReport.Name = "miSEQUELReport"
        Me.miSEQUELReport.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELReport.Text = "SEQUEL &Report"
        '
        'miSEQUELClientReport
        '
        Me.miSEQUELClientReport.Enabled = False
        Me.miSEQUELClientReport.Name = "miSEQUELClientReport"
        Me.miSEQUELClientReport.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELClientReport.Text = "SEQUEL &Client Report"
        '
        'miSEQUELScript
        '
        Me.miSEQUELScript.Enabled = False
        Me.miSEQUELScript.Name = "miSEQUELScript"
        Me.miSEQUELScript.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELScript.Text = "SEQUEL &Script"
        '
        'miOpen
        '
        Me.miOpen.Image = CType(resources.GetObject("miOpen.Image"), System.Drawing.Image)
        Me.miOpen.Name = "miOpen"
        Me.miOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.miOpen.Size = New System.Drawing.Size(195, 22)
        Me.miOpen.Text = "&Open"
        '
        'miSave
        '
        Me.miSave.Image = CType(resources.GetObject("miSave.Image"), System.Drawing.Image)
        Me.miSave.Name = "miSave"
        Me.miSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.miSave.Size = New System.Drawing.Size(195, 22)
        Me.miSave.Text = "&Save"
        '
        'miSaveAs
        '
        Me.miSaveAs.Name = "miSaveAs"
        Me.miSaveAs.Size = New System.Drawing.Size(195, 22)
        Me.miSaveAs.Text = "Save &As..."
        '
        'miSaveToRepository
        '
        Me.miSaveToRepository.Name = "miSaveToRepository"
        Me.miSaveToRepository.Size = New System.Drawing.Size(195, 22)
        Me.miSaveToRepository.Text = "Save to Repository"
        '
        'miImport
        '
        Me.miImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miImportQRYDFN, Me.miImportQMQRY, Me.miImportQMFORM})
        Me.miImport.Name = "miImport"
        Me.miImport.Size = New System.Drawing.Size(195, 22)
        Me.miImport.Text = "&Import"
        '
        'miImportQRYDFN
        '
        Me.miImportQRYDFN.Name = "miImportQRYDFN"
        Me.miImportQRYDFN.Size = New System.Drawing.Size(213, 22)
        Me.miImportQRYDFN.Text = "AS/400 &Query Definition"
        '
        'miImportQMQRY
        '
        Me.miImportQMQRY.Name = "miImportQMQRY"
        Me.miImportQMQRY.Size = New System.Drawing.Size(213, 22)
        Me.miImportQMQRY.Text = "Query &Management query"
        '
        'miImportQMFORM
        '
        Me.miImportQMFORM.Name = "miImportQMFORM"
        Me.miImportQMFORM.Size = New System.Drawing.Size(213, 22)
        Me.miImportQMFORM.Text = "Query Management &Form"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(192, 6)
        '
        'miDisplayResults
        '
        Me.miDisplayResults.Image = CType(resources.GetObject("miDisplayResults.Image"), System.Drawing.Image)
        Me.miDisplayResults.Name = "miDisplayResults"
        Me.miDisplayResults.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.miDisplayResults.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResults.Text = "&Display Results"
        '
        'miDisplayResultsInExcel
        '
        Me.miDisplayResultsInExcel.Image = CType(resources.GetObject("miDisplayResultsInExcel.Image"), System.Drawing.Image)
        Me.miDisplayResultsInExcel.Name = "miDisplayResultsInExcel"
        Me.miDisplayResultsInExcel.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResultsInExcel.Text = "Display Results in Excel"
        '
        'miDisplayResultsInPDF
        '
        Me.miDisplayResultsInPDF.Image = My.Resources.Resources.Display_in_PDF
        Me.miDisplayResultsInPDF.Name = "miDisplayResultsInPDF"
        Me.miDisplayResultsInPDF.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResultsInPDF.Text = "Display Results in PDF"
        '
        'miSaveResultsAs
        '
        Me.miSaveResultsAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPCFile, Me.miAS400PhysicalFile, Me.miAS400PCDocument, Me.miAS400RmtTable})
        Me.miSaveResultsAs.Image = My.Resources.Resources.Save
        Me.miSaveResultsAs.Name = "miSaveResultsAs"
        Me.miSaveResultsAs.Size = New System.Drawing.Size(195, 22)
        Me.miSaveResultsAs.Text = "Sa&ve Results"
        '
        'miPCFile
        '
        Me.miPCFile.Image = My.Resources.Resources.PCFile
        Me.miPCFile.Name = "miPCFile"
        Me.miPCFile.Size = New System.Drawing.Size(228, 22)
        Me.miPCFile.Text = "as a PC &File..."
        '
        'miAS400PhysicalFile
        '
        Me.miAS400PhysicalFile.Image = My.Resources.Resources.PhysicalFile
        Me.miAS400PhysicalFile.Name = "miAS400PhysicalFile"
        Me.miAS400PhysicalFile.Size = New System.Drawing.Size(228, 22)
        Me.miAS400PhysicalFile.Text = "as a &Physical File..."
        '
        'miAS400PCDocument
        '
        Me.miAS400PCDocument.Image = My.Resources.Resources.IFS_File
        Me.miAS400PCDocument.Name = "miAS400PCDocument"
        Me.miAS400PCDocument.Size = New System.Drawing.Size(228, 22)
        Me.miAS400PCDocument.Text = "as an &IFS Document..."
        '
        'miAS400RmtTable
        '
        Me.miAS400RmtTable.Image = My.Resources.Resources.Remote_DB_Table
        Me.miAS400RmtTable.Name = "miAS400RmtTable"
        Me.miAS400RmtTable.Size = New System.Drawing.Size(228, 22)
        Me.miAS400RmtTable.Text = "as a &Remote Database Table..."
        '
        'miSendResultsTo
        '
        Me.miSendResultsTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miEmailRecipient})
        Me.miSendResultsTo.Image = My.Resources.Resources.Email
        Me.miSendResultsTo.Name = "miSendResultsTo"
        Me.miSendResultsTo.Size = New System.Drawing.Size(195, 22)
        Me.miSendResultsTo.Text = "Send Results &To"
        '
        'miEmailRecipient
        '
        Me.miEmailRecipient.Name = "miEmailRecipient"
        Me.miEmailRecipient.Size = New System.Drawing.Size(164, 22)
        Me.miEmailRecipient.Text = "&Email Recipient..."
        '
        'miPrinterSetup
        '
        Me.miPrinterSetup.Enabled = False
        Me.miPrinterSetup.Name = "miPrinterSetup"
        Me.miPrinterSetup.Size = New System.Drawing.Size(195, 22)
        Me.miPrinterSetup.Text = "Printer Set&up..."
        Me.miPrinterSetup.Visible = False
        '
        'miPrint
        '
        Me.miPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPC, Me.miAS400})
        Me.miPrint.Image = My.Resources.Resources.Print
        Me.miPrint.Name = "miPrint"
        Me.miPrint.Size = New System.Drawing.Size(195, 22)
        Me.miPrint.Text = "&Print"
        '
        'miPC
        '
        Me.miPC.Image = My.Resources.Resources.Print_SQL
        Me.miPC.Name = "miPC"
        Me.miPC.Size = New System.Drawing.Size(206, 22)
        Me.miPC.Text = "P&C Printer..."
        '
        'miAS400
        '
        Me.miAS400.Image = My.Resources.Resources.System_i_Output
        Me.miAS400.Name = "miAS400"
        Me.miAS400.Size = New System.Drawing.Size(206, 22)
        Me.miAS400.Text = "&System i Output Queue..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(192, 6)
        '
        'miAttributes
        '
        Me.miAttributes.Name = "miAttributes"
        Me.miAttributes.Size = New System.Drawing.Size(195, 22)
        Me.miAttributes.Text = "Prop&erties..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(192, 6)
        '
        'miPrintSQL
        '
        Me.miPrintSQL.Image = My.Resources.Resources.Print_SQL
        Me.miPrintSQL.Name = "miPrintSQL"
        Me.miPrintSQL.Size = New System.Drawing.Size(195, 22)
        Me.miPrintSQL.Text = "Print S&QL Statement..."
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(195, 22)
        Me.miExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miUndo, Me.miRedo, Me.ToolStripMenuItem2, Me.miCut, Me.miCopy, Me.miPaste, Me.miDelete, Me.miSelectAll, Me.miFind, Me.miFindNext, Me.miReplace, Me.miEditText, Me.miFormatSQL, Me.miAutoJoin, Me.miPreviousSelect, Me.miNextSelect, Me.miSQLwizard, Me.miReorderFiles, Me.miClearSelected, Me.miExpEditor})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'miUndo
        '
        Me.miUndo.Enabled = False
        Me.miUndo.Name = "miUndo"
        Me.miUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.miUndo.Size = New System.Drawing.Size(313, 22)
        Me.miUndo.Text = "&Undo"
        '
        'miRedo
        '
        Me.miRedo.Enabled = False
        Me.miRedo.Name = "miRedo"
        Me.miRedo.Size = New System.Drawing.Size(313, 22)
        Me.miRedo.Text = "&Redo"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(310, 6)
        '
        'miCut
        '
        Me.miCut.Image = My.Resources.Resources.Cut
        Me.miCut.Name = "miCut"
        Me.miCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.miCut.Size = New System.Drawing.Size(313, 22)
        Me.miCut.Text = "Cu&t"
        '
        'miCopy
        '
        Me.miCopy.Image = My.Resources.Resources.Copy
        Me.miCopy.Name = "miCopy"
        Me.miCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.miCopy.Size = New System.Drawing.Size(313, 22)
        Me.miCopy.Text = "&Copy"
        '
        'miPaste
        '
        Me.miPaste.Image = My.Resources.Resources.Paste
        Me.miPaste.Name = "miPaste"
        Me.miPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.miPaste.Size = New System.Drawing.Size(313, 22)
        Me.miPaste.Text = "&Paste"
        '
        'miDelete
        '
        Me.miDelete.Name = "miDelete"
        Me.miDelete.Size = New System.Drawing.Size(313, 22)
        Me.miDelete.Text = "&Delete"
        '
        'miSelectAll
        '
        Me.miSelectAll.Name = "miSelectAll"
        Me.miSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.miSelectAll.Size = New System.Drawing.Size(313, 22)
        Me.miSelectAll.Text = "Select &All"
        '
        'miFind
        '
        Me.miFind.Image = My.Resources.Resources.Find
        Me.miFind.Name = "miFind"
        Me.miFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.miFind.Size = New System.Drawing.Size(313, 22)
        Me.miFind.Text = "&Find..."
        '
        'miFindNext
        '
        Me.miFindNext.Image = My.Resources.Resources.FindNext
        Me.miFindNext.Name = "miFindNext"
        Me.miFindNext.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.miFindNext.Size = New System.Drawing.Size(313, 22)
        Me.miFindNext.Text = "Find &Next"
        '
        'miReplace
        '
        Me.miReplace.Name = "miReplace"
        Me.miReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.miReplace.Size = New System.Drawing.Size(313, 22)
        Me.miReplace.Text = "&Replace..."
        '
        'miEditText
        '
        Me.miEditText.Name = "miEditText"
        Me.miEditText.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.miEditText.Size = New System.Drawing.Size(313, 22)
        Me.miEditText.Text = "Edit Te&xt"
        '
        'miFormatSQL
        '
        Me.miFormatSQL.Image = My.Resources.Resources.FormatSQL
        Me.miFormatSQL.Name = "miFormatSQL"
        Me.miFormatSQL.Size = New System.Drawing.Size(313, 22)
        Me.miFormatSQL.Text = "Format S&QL Statement"
        '
        'miAutoJoin
        '
        Me.miAutoJoin.Image = My.Resources.Resources.AutoJoin
        Me.miAutoJoin.Name = "miAutoJoin"
        Me.miAutoJoin.Size = New System.Drawing.Size(313, 22)
        Me.miAutoJoin.Text = "Auto &Join"
        '
        'miPreviousSelect
        '
        Me.miPreviousSelect.Image = My.Resources.Resources.UpArrow
        Me.miPreviousSelect.Name = "miPreviousSelect"
        Me.miPreviousSelect.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.miPreviousSelect.Size = New System.Drawing.Size(313, 22)
        Me.miPreviousSelect.Text = "Step &Out of Current Select Statement"
        '
        'miNextSelect
        '
        Me.miNextSelect.Image = My.Resources.Resources.DownArrow
        Me.miNextSelect.Name = "miNextSelect"
        Me.miNextSelect.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.miNextSelect.Size = New System.Drawing.Size(313, 22)
        Me.miNextSelect.Text = "Step &Into Select Statement"
        '
        'miSQLwizard
        '
        Me.miSQLwizard.Name = "miSQLwizard"
        Me.miSQLwizard.Size = New System.Drawing.Size(313, 22)
        Me.miSQLwizard.Text = "SQL &Wizard"
        Me.miSQLwizard.Visible = False
        '
        'miReorderFiles
        '
        Me.miReorderFiles.Name = "miReorderFiles"
        Me.miReorderFiles.Size = New System.Drawing.Size(313, 22)
        Me.miReorderFiles.Text = "Reorder &Selected Files..."
        '
        'miClearSelected
        '
        Me.miClearSelected.Name = "miClearSelected"
        Me.miClearSelected.Size = New System.Drawing.Size(313, 22)
        Me.miClearSelected.Text = "Cl&ear All Fields"
        '
        'miExpEditor
        '
        Me.miExpEditor.Image = My.Resources.Resources.ExpressionEditor
        Me.miExpEditor.Name = "miExpEditor"
        Me.miExpEditor.Size = New System.Drawing.Size(313, 22)
        Me.miExpEditor.Text = "&Expression Editor..."
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miShowSQL, Me.miShowSelected, Me.miShowVariables, Me.miShowTable, Me.miShowClientTable, Me.miShowReport, Me.miShowClientReport, Me.miViewJoblog, Me.mnuToolbars, Me.miShowGrid, Me.miShowAvailableFields, Me.miShowFieldNames, Me.miProperties, Me.miShowSubstitutedSQL})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'miShowSQL
        '
        Me.miShowSQL.Name = "miShowSQL"
        Me.miShowSQL.Size = New System.Drawing.Size(190, 22)
        Me.miShowSQL.Text = "&SQL Statement"
        '
        'miShowSelected
        '
        Me.miShowSelected.Name = "miShowSelected"
        Me.miShowSelected.Size = New System.Drawing.Size(190, 22)
        Me.miShowSelected.Text = "Selected &Files && Fields"
        '
        'miShowVariables
        '
        Me.miShowVariables.Name = "miShowVariables"
        Me.miShowVariables.Size = New System.Drawing.Size(190, 22)
        Me.miShowVariables.Text = "&Variables"
        '
        'miShowTable
        '
        Me.miShowTable.Name = "miShowTable"
        Me.miShowTable.Size = New System.Drawing.Size(190, 22)
        Me.miShowTable.Text = "Ta&ble"
        '
        'miShowClientTable
        '
        Me.miShowClientTable.Name = "miShowClientTable"
        Me.miShowClientTable.Size = New System.Drawing.Size(190, 22)
        Me.miShowClientTable.Text = "Client Ta&ble"
        '
        'miShowReport
        '
        Me.miShowReport.Name = "miShowReport"
        Me.miShowReport.Size = New System.Drawing.Size(190, 22)
        Me.miShowReport.Text = "&Report"
        '
        'miShowClientReport
        '
        Me.miShowClientReport.Name = "miShowClientReport"
        Me.miShowClientReport.Size = New System.Drawing.Size(190, 22)
        Me.miShowClientReport.Text = "&Client Report"
        '
        'miViewJoblog
        '
        Me.miViewJoblog.Name = "miViewJoblog"
        Me.miViewJoblog.Size = New System.Drawing.Size(190, 22)
        Me.miViewJoblog.Text = "&Joblog..."
        '
        'mnuToolbars
        '
        Me.mnuToolbars.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTbResults, Me.miTbDesign})
        Me.mnuToolbars.Name = "mnuToolbars"
        Me.mnuToolbars.Size = New System.Drawing.Size(190, 22)
        Me.mnuToolbars.Text = "&Toolbars"
        '
        'miTbResults
        '
        Me.miTbResults.Checked = True
        Me.miTbResults.CheckOnClick = True
        Me.miTbResults.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miTbResults.Name = "miTbResults"
        Me.miTbResults.Size = New System.Drawing.Size(111, 22)
        Me.miTbResults.Text = "&Results"
        '
        'miTbDesign
        '
        Me.miTbDesign.Checked = True
        Me.miTbDesign.CheckOnClick = True
        Me.miTbDesign.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miTbDesign.Name = "miTbDesign"
        Me.miTbDesign.Size = New System.Drawing.Size(111, 22)
        Me.miTbDesign.Text = "&Design"
        '
        'miShowGrid
        '
        Me.miShowGrid.Name = "miShowGrid"
        Me.miShowGrid.Size = New System.Drawing.Size(190, 22)
        Me.miShowGrid.Text = "Show &Grid"
        '
        'miShowAvailableFields
        '
        Me.miShowAvailableFields.Name = "miShowAvailableFields"
        Me.miShowAvailableFields.Size = New System.Drawing.Size(190, 22)
        Me.miShowAvailableFields.Text = "Show &Available Fields"
        '
        'miShowFieldNames
        '
        Me.miShowFieldNames.Name = "miShowFieldNames"
        Me.miShowFieldNames.Size = New System.Drawing.Size(190, 22)
        Me.miShowFieldNames.Text = "Show Field &Names"
        '
        'miProperties
        '
        Me.miProperties.Enabled = False
        Me.miProperties.Name = "miProperties"
        Me.miProperties.Size = New System.Drawing.Size(190, 22)
        Me.miProperties.Text = "&Properties..."
        '
        'miShowSubstitutedSQL
        '
        Me.miShowSubstitutedSQL.Name = "miShowSubstitutedSQL"
        Me.miShowSubstitutedSQL.Size = New System.Drawing.Size(190, 22)
        Me.miShowSubstitutedSQL.Text = "Substituted SQL"
        '
        'mnuInsert
        '
        Me.mnuInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miInsertAllClauses, Me.miAddUnion, Me.miAddDatabaseFile, Me.miFindFields, Me.miSeparatorInsert, Me.miInsertLine, Me.miInsertField, Me.miInsertText, Me.miInsExp})
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuInsert.Size = New System.Drawing.Size(48, 20)
        Me.mnuInsert.Text = "&Insert"
        '
        'miInsertAllClauses
        '
        Me.miInsertAllClauses.Name = "miInsertAllClauses"
        Me.miInsertAllClauses.Size = New System.Drawing.Size(180, 22)
        Me.miInsertAllClauses.Text = "All SQL &Clauses"
        '
        'miAddUnion
        '
        Me.miAddUnion.Name = "miAddUnion"
        Me.miAddUnion.Size = New System.Drawing.Size(180, 22)
        Me.miAddUnion.Text = "&Union"
        '
        'miAddDatabaseFile
        '
        Me.miAddDatabaseFile.Image = My.Resources.Resources.DBFile
        Me.miAddDatabaseFile.Name = "miAddDatabaseFile"
        Me.miAddDatabaseFile.Size = New System.Drawing.Size(180, 22)
        Me.miAddDatabaseFile.Text = "&Database Files..."
        '
        'miFindFields
        '
        Me.miFindFields.Image = My.Resources.Resources.FindFields_Files
        Me.miFindFields.Name = "miFindFields"
        Me.miFindFields.Size = New System.Drawing.Size(180, 22)
        Me.miFindFields.Text = "&Find Fields && Files..."
        '
        'miSeparatorInsert
        '
        Me.miSeparatorInsert.Name = "miSeparatorInsert"
        Me.miSeparatorInsert.Size = New System.Drawing.Size(177, 6)
        '
        'miInsertLine
        '
        Me.miInsertLine.Name = "miInsertLine"
        Me.miInsertLine.Size = New System.Drawing.Size(180, 22)
        Me.miInsertLine.Text = "&Line"
        '
        'miInsertField
        '
        Me.miInsertField.Name = "miInsertField"
        Me.miInsertField.Size = New System.Drawing.Size(180, 22)
        Me.miInsertField.Text = "&Field"
        '
        'miInsertText
        '
        Me.miInsertText.Name = "miInsertText"
        Me.miInsertText.Size = New System.Drawing.Size(180, 22)
        Me.miInsertText.Text = "&Text"
        '
        'miInsExp
        '
        Me.miInsExp.Enabled = False
        Me.miInsExp.Image = My.Resources.Resources.ExpressionEditor
        Me.miInsExp.Name = "miInsExp"
        Me.miInsExp.Size = New System.Drawing.Size(180, 22)
        Me.miInsExp.Text = "&Expression"
        '
        'mnuFormat
        '
        Me.mnuFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLayout, Me.miMarkers, Me.miCalculatedFields, Me.miGroupFooterEditor, Me.miClientWizard})
        Me.mnuFormat.Name = "mnuFormat"
        Me.mnuFormat.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuFormat.Size = New System.Drawing.Size(57, 20)
        Me.mnuFormat.Text = "Fo&rmat"
        Me.mnuFormat.Visible = False
        '
        'miLayout
        '
        Me.miLayout.Image = My.Resources.Resources.Layout
        Me.miLayout.Name = "miLayout"
        Me.miLayout.Size = New System.Drawing.Size(187, 22)
        Me.miLayout.Text = "&Layout..."
        '
        'miMarkers
        '
        Me.miMarkers.Image = My.Resources.Resources.DataMarkers
        Me.miMarkers.Name = "miMarkers"
        Me.miMarkers.Size = New System.Drawing.Size(187, 22)
        Me.miMarkers.Text = "&Data Markers..."
        '
        'miCalculatedFields
        '
        Me.miCalculatedFields.Image = My.Resources.Resources.ExpressionEditor
        Me.miCalculatedFields.Name = "miCalculatedFields"
        Me.miCalculatedFields.Size = New System.Drawing.Size(187, 22)
        Me.miCalculatedFields.Text = "&Calculated Fields..."
        '
        'miGroupFooterEditor
        '
        Me.miGroupFooterEditor.Name = "miGroupFooterEditor"
        Me.miGroupFooterEditor.Size = New System.Drawing.Size(187, 22)
        Me.miGroupFooterEditor.Text = "&Group Footer Editor..."
        '
        'miClientWizard
        '
        Me.miClientWizard.Image = My.Resources.Resources.Wizard
        Me.miClientWizard.Name = "miClientWizard"
        Me.miClientWizard.Size = New System.Drawing.Size(187, 22)
        Me.miClientWizard.Text = "Restart Wizard..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miEditLibraryList, Me.ToolStripSeparator5, Me.miFont, Me.miViewPointOptions, Me.miDefaults, Me.miDisableSyntaxCheck})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuTools.Size = New System.Drawing.Size(61, 20)
        Me.mnuTools.Text = "&Options"
        '
        'miEditLibraryList
        '
        Me.miEditLibraryList.Image = My.Resources.Resources.EditLib
        Me.miEditLibraryList.Name = "miEditLibraryList"
        Me.miEditLibraryList.Size = New System.Drawing.Size(203, 22)
        Me.miEditLibraryList.Text = "Edit &Library List..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(200, 6)
        '
        'miFont
        '
        Me.miFont.Image = My.Resources.Resources.Font
        Me.miFont.Name = "miFont"
        Me.miFont.Size = New System.Drawing.Size(203, 22)
        Me.miFont.Text = "&Font..."
        '
        'miViewPointOptions
        '
        Me.miViewPointOptions.Name = "miViewPointOptions"
        Me.miViewPointOptions.Size = New System.Drawing.Size(203, 22)
        Me.miViewPointOptions.Text = "ViewPoint &Options..."
        '
        'miDefaults
        '
        Me.miDefaults.Name = "miDefaults"
        Me.miDefaults.Size = New System.Drawing.Size(203, 22)
        Me.miDefaults.Text = "SEQUEL D&efaults..."
        '
        'miDisableSyntaxCheck
        '
        Me.miDisableSyntaxCheck.Name = "miDisableSyntaxCheck"
        Me.miDisableSyntaxCheck.Size = New System.Drawing.Size(203, 22)
        Me.miDisableSyntaxCheck.Text = "Disable Syntax Checking"
        Me.miDisableSyntaxCheck.Visible = False
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miContents, Me.miAboutSEQUELViewPoint})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'miContents
        '
        Me.miContents.Name = "miContents"
        Me.miContents.Size = New System.Drawing.Size(216, 22)
        Me.miContents.Text = "&Contents..."
        '
        'miAboutSEQUELViewPoint
        '
        Me.miAboutSEQUELViewPoint.Name = "miAboutSEQUELViewPoint"
        Me.miAboutSEQUELViewPoint.Size = New System.Drawing.Size(216, 22)
        Me.miAboutSEQUELViewPoint.Text = "&About SEQUEL ViewPoint..."
        '
        'barResults
        '
        Me.barResults.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNewDropDownTS, Me.miOpenTS, Me.ToolStripLabel1, Me.miSaveTS, Me.miCutTS, Me.miCopyTS, Me.miPasteTS, Me.miFormatSQLTS, Me.miAutoJoinTS, Me.miAddDatabaseFileTS, Me.miFindFieldsTS, Me.miExpEditorTS, Me.miSQLwizardTS, Me.miPreviousSelectTS, Me.miNextSelectTS, Me.miClientReportWizardTS, Me.miClientTableWizardTS, Me.ToolStripSeparator1, Me.miViewBuilderTS, Me.miDisplayTS, Me.miSaveResultsTS, Me.miEmailRecipientTS, Me.miPrintTS})
        Me.barResults.Location = New System.Drawing.Point(0, 24)
        Me.barResults.Name = "barResults"
        Me.barResults.Size = New System.Drawing.Size(811, 25)
        Me.barResults.TabIndex = 1
        Me.barResults.Text = "ToolStrip1"
        '
        'miNewDropDownTS
        '
        Me.miNewDropDownTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miNewDropDownTS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSEQUELViewTS, Me.miSEQUELTableTS, Me.miSEQUELClientTableTS, Me.miSEQUELReportTS, Me.miSEQUELClientReportTS, Me.miSEQUELScriptTS})
        Me.miNewDropDownTS.Image = My.Resources.Resources.SEQUELScript
        Me.miNewDropDownTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miNewDropDownTS.Name = "miNewDropDownTS"
        Me.miNewDropDownTS.Size = New System.Drawing.Size(32, 22)
        Me.miNewDropDownTS.Text = "ToolStripSplitButton1"
        Me.miNewDropDownTS.ToolTipText = " "
        '
        'miSEQUELViewTS
        '
        Me.miSEQUELViewTS.Name = "miSEQUELViewTS"
        Me.miSEQUELViewTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELViewTS.Text = "SEQUEL &View"
        '
        'miSEQUELTableTS
        '
        Me.miSEQUELTableTS.Enabled = False
        Me.miSEQUELTableTS.Name = "miSEQUELTableTS"
        Me.miSEQUELTableTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELTableTS.Text = "SEQUEL &Table"
        '
        'miSEQUELClientTableTS
        '
        Me.miSEQUELClientTableTS.Name = "miSEQUELClientTableTS"
        Me.miSEQUELClientTableTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELClientTableTS.Text = "SEQUEL C&lient Table"
        '
        'miSEQUELReportTS
        '
        Me.miSEQUELReportTS.Enabled = False
        Me.miSEQUELReportTS.Name = "miSEQUELReportTS"
        Me.miSEQUELReportTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELReportTS.Text = "SEQUEL &Report"
        '
        'miSEQUELClientReportTS
        '
        Me.miSEQUELClientReportTS.Enabled = False
        Me.miSEQUELClientReportTS.Name = "miSEQUELClientReportTS"
        Me.miSEQUELClientReportTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELClientReportTS.Text = "SEQUEL &Client Report"
        '
        'miSEQUELScriptTS
        '
        Me.miSEQUELScriptTS.Enabled = False
        Me.miSEQUELScriptTS.Name = "miSEQUELScriptTS"
        Me.miSEQUELScriptTS.Size = New System.Drawing.Size(187, 22)
        Me.miSEQUELScriptTS.Text = "SEQUEL &Script"
        '
        'miOpenTS
        '
        Me.miOpenTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miOpenTS.Image = My.Resources.Resources.Open
        Me.miOpenTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miOpenTS.Name = "miOpenTS"
        Me.miOpenTS.Size = New System.Drawing.Size(23, 22)
        Me.miOpenTS.Text = "ToolStripButton1"
        Me.miOpenTS.ToolTipText = "Open"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(0, 22)
        '
        'miSaveTS
        '
        Me.miSaveTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miSaveTS.Image = My.Resources.Resources.Save
        Me.miSaveTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSaveTS.Name = "miSaveTS"
        Me.miSaveTS.Size = New System.Drawing.Size(23, 22)
        Me.miSaveTS.Text = "ToolStripButton2"
        Me.miSaveTS.ToolTipText = "Save"
        '
        'miCutTS
        '
        Me.miCutTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miCutTS.Image = My.Resources.Resources.Cut
        Me.miCutTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCutTS.Name = "miCutTS"
        Me.miCutTS.Size = New System.Drawing.Size(23, 22)
        Me.miCutTS.Text = "ToolStripButton3"
        Me.miCutTS.ToolTipText = "Cut"
        '
        'miCopyTS
        '
        Me.miCopyTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miCopyTS.Image = My.Resources.Resources.Copy
        Me.miCopyTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCopyTS.Name = "miCopyTS"
        Me.miCopyTS.Size = New System.Drawing.Size(23, 22)
        Me.miCopyTS.Text = "ToolStripButton4"
        Me.miCopyTS.ToolTipText = "Copy"
        '
        'miPasteTS
        '
        Me.miPasteTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miPasteTS.Enabled = False
        Me.miPasteTS.Image = My.Resources.Resources.Paste
        Me.miPasteTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miPasteTS.Name = "miPasteTS"
        Me.miPasteTS.Size = New System.Drawing.Size(23, 22)
        Me.miPasteTS.Text = "ToolStripButton1"
        Me.miPasteTS.ToolTipText = "Paste"
        '
        'miFormatSQLTS
        '
        Me.miFormatSQLTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFormatSQLTS.Image = My.Resources.Resources.FormatSQL
        Me.miFormatSQLTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatSQLTS.Name = "miFormatSQLTS"
        Me.miFormatSQLTS.Size = New System.Drawing.Size(23, 22)
        Me.miFormatSQLTS.Text = "ToolStripButton5"
        Me.miFormatSQLTS.ToolTipText = "Format SQL Statement"
        '
        'miAutoJoinTS
        '
        Me.miAutoJoinTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miAutoJoinTS.Image = My.Resources.Resources.AutoJoin
        Me.miAutoJoinTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miAutoJoinTS.Name = "miAutoJoinTS"
        Me.miAutoJoinTS.Size = New System.Drawing.Size(23, 22)
        Me.miAutoJoinTS.Text = "ToolStripButton6"
        Me.miAutoJoinTS.ToolTipText = "Automatically join selected files"
        '
        'miAddDatabaseFileTS
        '
        Me.miAddDatabaseFileTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miAddDatabaseFileTS.Image = My.Resources.Resources.DBFile
        Me.miAddDatabaseFileTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miAddDatabaseFileTS.Name = "miAddDatabaseFileTS"
        Me.miAddDatabaseFileTS.Size = New System.Drawing.Size(23, 22)
        Me.miAddDatabaseFileTS.Text = "ToolStripButton7"
        Me.miAddDatabaseFileTS.ToolTipText = "Add Database File"
        '
        'miFindFieldsTS
        '
        Me.miFindFieldsTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFindFieldsTS.Image = My.Resources.Resources.FindFields_Files
        Me.miFindFieldsTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFindFieldsTS.Name = "miFindFieldsTS"
        Me.miFindFieldsTS.Size = New System.Drawing.Size(23, 22)
        Me.miFindFieldsTS.Text = "ToolStripButton8"
        Me.miFindFieldsTS.ToolTipText = "Find Fields && Files"
        '
        'miExpEditorTS
        '
        Me.miExpEditorTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miExpEditorTS.Image = My.Resources.Resources.ExpressionEditor
        Me.miExpEditorTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miExpEditorTS.Name = "miExpEditorTS"
        Me.miExpEditorTS.Size = New System.Drawing.Size(23, 22)
        Me.miExpEditorTS.Text = "ToolStripButton9"
        Me.miExpEditorTS.ToolTipText = "Expression Editor"
        '
        'miSQLwizardTS
        '
        Me.miSQLwizardTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miSQLwizardTS.Image = My.Resources.Resources.Wizard
        Me.miSQLwizardTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSQLwizardTS.Name = "miSQLwizardTS"
        Me.miSQLwizardTS.Size = New System.Drawing.Size(23, 22)
        Me.miSQLwizardTS.Text = "ToolStripButton10"
        Me.miSQLwizardTS.ToolTipText = "SQL Wizard"
        Me.miSQLwizardTS.Visible = False
        '
        'miPreviousSelectTS
        '
        Me.miPreviousSelectTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miPreviousSelectTS.Enabled = False
        Me.miPreviousSelectTS.Image = My.Resources.Resources.UpArrow
        Me.miPreviousSelectTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miPreviousSelectTS.Name = "miPreviousSelectTS"
        Me.miPreviousSelectTS.Size = New System.Drawing.Size(23, 22)
        Me.miPreviousSelectTS.Text = "ToolStripButton10"
        Me.miPreviousSelectTS.ToolTipText = "Step Out of Current Select Statement"
        '
        'miNextSelectTS
        '
        Me.miNextSelectTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miNextSelectTS.Enabled = False
        Me.miNextSelectTS.Image = My.Resources.Resources.DownArrow
        Me.miNextSelectTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miNextSelectTS.Name = "miNextSelectTS"
        Me.miNextSelectTS.Size = New System.Drawing.Size(23, 22)
        Me.miNextSelectTS.Text = "ToolStripButton10"
        Me.miNextSelectTS.ToolTipText = "Step Into Select Statement"
        '
        'miClientReportWizardTS
        '
        Me.miClientReportWizardTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miClientReportWizardTS.Image = My.Resources.Resources.Wizard
        Me.miClientReportWizardTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miClientReportWizardTS.Name = "miClientReportWizardTS"
        Me.miClientReportWizardTS.Size = New System.Drawing.Size(23, 22)
        Me.miClientReportWizardTS.Text = "ToolStripButton10"
        Me.miClientReportWizardTS.ToolTipText = "Restart the Client Report Wizard"
        Me.miClientReportWizardTS.Visible = False
        '
        'miClientTableWizardTS
        '
        Me.miClientTableWizardTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miClientTableWizardTS.Image = My.Resources.Resources.Wizard1
        Me.miClientTableWizardTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miClientTableWizardTS.Name = "miClientTableWizardTS"
        Me.miClientTableWizardTS.Size = New System.Drawing.Size(23, 22)
        Me.miClientTableWizardTS.Text = "ToolStripButton10"
        Me.miClientTableWizardTS.ToolTipText = "Restart the Client Table Wizard"
        Me.miClientTableWizardTS.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'miViewBuilderTS
        '
        Me.miViewBuilderTS.Image = My.Resources.Resources.ViewBuilder
        Me.miViewBuilderTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miViewBuilderTS.Name = "miViewBuilderTS"
        Me.miViewBuilderTS.Size = New System.Drawing.Size(92, 22)
        Me.miViewBuilderTS.Text = "View Builder"
        '
        'miDisplayTS
        '
        Me.miDisplayTS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miDisplayResultsTS, Me.miDisplayResultsInExcelTS, Me.miDisplayResultsInPDFTS})
        Me.miDisplayTS.Image = My.Resources.Resources.Display
        Me.miDisplayTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miDisplayTS.Name = "miDisplayTS"
        Me.miDisplayTS.Size = New System.Drawing.Size(77, 22)
        Me.miDisplayTS.Text = "&Display"
        Me.miDisplayTS.ToolTipText = "Display Results"
        '
        'miDisplayResultsTS
        '
        Me.miDisplayResultsTS.Image = My.Resources.Resources.Display
        Me.miDisplayResultsTS.Name = "miDisplayResultsTS"
        Me.miDisplayResultsTS.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResultsTS.Text = "&Display Results"
        Me.miDisplayResultsTS.ToolTipText = "Display Results"
        '
        'miDisplayResultsInExcelTS
        '
        Me.miDisplayResultsInExcelTS.Image = My.Resources.Resources.Display_in_Excel
        Me.miDisplayResultsInExcelTS.Name = "miDisplayResultsInExcelTS"
        Me.miDisplayResultsInExcelTS.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResultsInExcelTS.Text = "Display Results in Excel"
        Me.miDisplayResultsInExcelTS.ToolTipText = "Display Results in Excel"
        '
        'miDisplayResultsInPDFTS
        '
        Me.miDisplayResultsInPDFTS.Image = My.Resources.Resources.Display_in_PDF
        Me.miDisplayResultsInPDFTS.Name = "miDisplayResultsInPDFTS"
        Me.miDisplayResultsInPDFTS.Size = New System.Drawing.Size(195, 22)
        Me.miDisplayResultsInPDFTS.Text = "Display Results in PDF"
        Me.miDisplayResultsInPDFTS.ToolTipText = "Display Results in PDF"
        '
        'miSaveResultsTS
        '
        Me.miSaveResultsTS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPCFileTS, Me.miAS400PhysicalFileTS, Me.miAS400PCDocumentTS, Me.miAS400RmtTableTS})
        Me.miSaveResultsTS.Image = My.Resources.Resources.Save
        Me.miSaveResultsTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSaveResultsTS.Name = "miSaveResultsTS"
        Me.miSaveResultsTS.Size = New System.Drawing.Size(103, 22)
        Me.miSaveResultsTS.Text = "Save Results"
        '
        'miPCFileTS
        '
        Me.miPCFileTS.Image = My.Resources.Resources.PCFile
        Me.miPCFileTS.Name = "miPCFileTS"
        Me.miPCFileTS.Size = New System.Drawing.Size(228, 22)
        Me.miPCFileTS.Text = "as a PC &File..."
        Me.miPCFileTS.ToolTipText = "Save Results as a PC File"
        '
        'miAS400PhysicalFileTS
        '
        Me.miAS400PhysicalFileTS.Image = My.Resources.Resources.PhysicalFile
        Me.miAS400PhysicalFileTS.Name = "miAS400PhysicalFileTS"
        Me.miAS400PhysicalFileTS.Size = New System.Drawing.Size(228, 22)
        Me.miAS400PhysicalFileTS.Text = "as a &Physical File..."
        Me.miAS400PhysicalFileTS.ToolTipText = "Save Results as an AS400 Physical File"
        '
        'miAS400PCDocumentTS
        '
        Me.miAS400PCDocumentTS.Image = My.Resources.Resources.IFS_File
        Me.miAS400PCDocumentTS.Name = "miAS400PCDocumentTS"
        Me.miAS400PCDocumentTS.Size = New System.Drawing.Size(228, 22)
        Me.miAS400PCDocumentTS.Text = "as an &IFS Document..."
        Me.miAS400PCDocumentTS.ToolTipText = "Save Results as an AS400 PC Document"
        '
        'miAS400RmtTableTS
        '
        Me.miAS400RmtTableTS.Image = My.Resources.Resources.Remote_DB_Table
        Me.miAS400RmtTableTS.Name = "miAS400RmtTableTS"
        Me.miAS400RmtTableTS.Size = New System.Drawing.Size(228, 22)
        Me.miAS400RmtTableTS.Text = "as a &Remote Database Table..."
        '
        'miEmailRecipientTS
        '
        Me.miEmailRecipientTS.Image = My.Resources.Resources.Email
        Me.miEmailRecipientTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miEmailRecipientTS.Name = "miEmailRecipientTS"
        Me.miEmailRecipientTS.Size = New System.Drawing.Size(56, 22)
        Me.miEmailRecipientTS.Text = "Email"
        Me.miEmailRecipientTS.ToolTipText = "Send Results to an Email Recipient"
        '
        'miPrintTS
        '
        Me.miPrintTS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPCTS, Me.miAS400TS})
        Me.miPrintTS.Image = My.Resources.Resources.Print
        Me.miPrintTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miPrintTS.Name = "miPrintTS"
        Me.miPrintTS.Size = New System.Drawing.Size(64, 22)
        Me.miPrintTS.Text = "Print"
        '
        'miPCTS
        '
        Me.miPCTS.Image = My.Resources.Resources.Print_SQL
        Me.miPCTS.Name = "miPCTS"
        Me.miPCTS.Size = New System.Drawing.Size(206, 22)
        Me.miPCTS.Text = "P&C Printer..."
        Me.miPCTS.ToolTipText = "Send Results to PC Printer"
        '
        'miAS400TS
        '
        Me.miAS400TS.Image = My.Resources.Resources.System_i_Output
        Me.miAS400TS.Name = "miAS400TS"
        Me.miAS400TS.Size = New System.Drawing.Size(206, 22)
        Me.miAS400TS.Text = "&System i Output Queue..."
        Me.miAS400TS.ToolTipText = "Send Results to AS400 Printer"
        '
        'BackgroundWorker1
        '
        '
        'SequelDesignMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barResults)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "SequelDesignMenu"
        Me.Size = New System.Drawing.Size(811, 55)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.barResults.ResumeLayout(False)
        Me.barResults.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents barResults As System.Windows.Forms.ToolStrip
    Friend WithEvents miOpenTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miCutTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miCopyTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSEQUELView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveToRepository As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miImportQRYDFN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miImportQMQRY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELClientTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELClientReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miImportQMFORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayResults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayResultsInExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayResultsInPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveResultsAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPCFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400PhysicalFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400PCDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400RmtTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSendResultsTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEmailRecipient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miAttributes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miPrintSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAboutSEQUELViewPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFindNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEditText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFormatSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAutoJoin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPreviousSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNextSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSQLwizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miReorderFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miClearSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miExpEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowVariables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowClientTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowClientReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miViewJoblog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolbars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTbResults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTbDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowAvailableFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowFieldNames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miShowSubstitutedSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsertAllClauses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAddUnion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAddDatabaseFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFindFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeparatorInsert As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miInsertLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsertField As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsertText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miInsExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miMarkers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCalculatedFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miGroupFooterEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miClientWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEditLibraryList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miViewPointOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDefaults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPasteTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFormatSQLTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAutoJoinTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAddDatabaseFileTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFindFieldsTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miExpEditorTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSQLwizardTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miPreviousSelectTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miNextSelectTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miClientReportWizardTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miClientTableWizardTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miViewBuilderTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miEmailRecipientTS As System.Windows.Forms.ToolStripButton
    Friend WithEvents miPrinterSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miNewDropDownTS As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents miSEQUELViewTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELTableTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELClientTableTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELReportTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELClientReportTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSEQUELScriptTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayTS As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents miDisplayResultsTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayResultsInExcelTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisplayResultsInPDFTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveResultsTS As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents miPCFileTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400PhysicalFileTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400PCDocumentTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400RmtTableTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPrintTS As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents miPCTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAS400TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDisableSyntaxCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

End Class
