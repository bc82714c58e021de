Partial Class frmExplorer
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmsObjDescPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsSortAsc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSortDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDescription As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOwner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCreator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCreateDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSaveDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRestoreDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLastUsed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDaysUsed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCreateSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLibraryFilter As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsLibraryLIBL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsLibraryUSRLIBL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsLibraryALLUSR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsLibraryALL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsLibraryCustom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents fileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewClientTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewClientReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewScript As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewScriptView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewDashboard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewApplication As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miUseTemplate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewWarehouseWizard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miNewScriptSet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOpenUnderlying As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDisplay As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDisplayInExcel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDisplayInPDF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRunScriptNow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRunScriptBatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSaveResultsAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPCFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miiSeriesPhysicalFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miiSeriesPCDocument As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miiSeriesRmtTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miEmailRecipient As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPrintPC As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPrintiSeries As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miCreateShortcut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDelete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRename As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miProperties As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miImport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miImportQRYDFN As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miImportQMQRY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miImportQMFORM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miImportSeparator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miImportShowCaseObjects As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents editToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miSelectAll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents viewStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miToolbars As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miLargeIcons As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miViewList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miViewDetails As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miArrange As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miDetails As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRefresh As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miLogging As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOpenVPlog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miVPlogging As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSendVPLog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miDisplayJoblog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miViewJoblog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miiSeriesLogging As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRecordError As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOpenError As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRecordTrace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOpenTrace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSendLogs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miEditLibraryList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miFont As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miViewPointOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDefaults As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miAdmin As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miDebug As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents helpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miContents As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miIndex As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents miAboutSEQUELViewPoint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miUseMapTemplate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripExplorer As System.Windows.Forms.ToolStrip
    Public WithEvents tsNewDropdown As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents tsNewView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewClientTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewClientReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewScript As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewScriptView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewDashboard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewApplication As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewWarehouseWizard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsNewScriptSet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsUseTemplate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsUseMapTemplate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsOpen As System.Windows.Forms.ToolStripButton
    Public WithEvents tsDisplay As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents tsDisplayResults As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsDisplayInExcel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsDisplayInPDF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsSaveAs As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents tsPCFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsiSeriesPhysicalFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsiSeriesPCDocument As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsiSeriesRmtTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsEmail As System.Windows.Forms.ToolStripButton
    Public WithEvents tsPrint As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents tsPrintPC As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsPrintiSeries As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsView As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents tsViewList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsViewDetails As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Public WithEvents tsHelp As System.Windows.Forms.ToolStripButton
    Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Public WithEvents lvwObjects As System.Windows.Forms.ListView
    Public WithEvents lvwObjects_a As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_e As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_f As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_m As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_c As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_i As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_d As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_g As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_h As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_k As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_l As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_j As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_ds As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_gs As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_hs As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_ks As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_ms As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwObjects_ls As System.Windows.Forms.ColumnHeader
    Public WithEvents tvwAS400 As System.Windows.Forms.TreeView
    Public WithEvents tabExplorer As System.Windows.Forms.TabControl
    Private WithEvents _tabExplorer_TabPage0 As System.Windows.Forms.TabPage
    Private WithEvents _tabExplorer_TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents _tabExplorer_TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmsNoObjectPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsLibraryPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsObjectPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDisplayInExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDisplayInPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOpenUnderlying As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewClientTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewClientReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewScriptView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewDashboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewApplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUseTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUseMapTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsNewScriptSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSaveResultsAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPCfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiSeriesPhysicalFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiSeriesPCDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiSeriesRmtTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsEmailRecipient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPrintPC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPrintiSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRunScriptNow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRunScriptBatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsCreateShortcut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsRecoverView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLibraryPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents miMoveHere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCopyHere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCancelObjDrag As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tmrSplash As System.Windows.Forms.Timer
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmsNonGalrinorFilePopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDownloadFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDeleteNonGALRINOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRepoFolderMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsRepoCreateFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRepoCopyFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRepoDeleteFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRepoPasteFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRepoRenameFolder As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExplorer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsObjDescPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsSortAsc = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSortDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsName = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsType = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDescription = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsOwner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCreator = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCreateDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSaveDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRestoreDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsLastUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDaysUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCreateSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgListLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsLibraryFilter = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsLibraryLIBL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLibraryUSRLIBL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLibraryALLUSR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLibraryALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLibraryCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.fileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewView = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewClientTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewClientReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewScriptView = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewDashboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewApplication = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUseTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewWarehouseWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewScriptSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenUnderlying = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayInExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDisplayInPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRunScriptNow = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRunScriptBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveResultsAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPCFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miiSeriesPhysicalFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miiSeriesPCDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.miiSeriesRmtTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.miEmailRecipient = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrintPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrintiSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCreateShortcut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.miProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQRYDFN = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQMQRY = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportQMFORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.miImportShowCaseObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.editToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.viewStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToolbars = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLargeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.miViewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.miArrange = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenVPlog = New System.Windows.Forms.ToolStripMenuItem()
        Me.miVPlogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSendVPLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.miDisplayJoblog = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewJoblog = New System.Windows.Forms.ToolStripMenuItem()
        Me.miiSeriesLogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecordError = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenError = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRecordTrace = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpenTrace = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSendLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditLibraryList = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.miViewPointOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.helpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.miIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAboutSEQUELViewPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUseMapTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripExplorer = New System.Windows.Forms.ToolStrip()
        Me.tsNewDropdown = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsNewView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewClientTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewClientReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewScriptView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewDashboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewApplication = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewWarehouseWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsNewScriptSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsUseTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsUseMapTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsDisplay = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsDisplayResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDisplayInExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDisplayInPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSaveAs = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsPCFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiSeriesPhysicalFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiSeriesPCDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiSeriesRmtTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsEmail = New System.Windows.Forms.ToolStripButton()
        Me.tsPrint = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsPrintPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPrintiSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsView = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsViewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsHelp = New System.Windows.Forms.ToolStripButton()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lvwObjects = New System.Windows.Forms.ListView()
        Me.lvwObjects_a = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_e = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_f = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_m = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_c = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_i = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_d = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_g = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_h = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_k = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_l = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_j = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_ds = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_gs = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_hs = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_ks = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_ms = New System.Windows.Forms.ColumnHeader()
        Me.lvwObjects_ls = New System.Windows.Forms.ColumnHeader()
        Me.tvwAS400 = New System.Windows.Forms.TreeView()
        Me.tabExplorer = New System.Windows.Forms.TabControl()
        Me._tabExplorer_TabPage0 = New System.Windows.Forms.TabPage()
        Me.splitRepo = New System.Windows.Forms.SplitContainer()
        Me.cmdSwsLogin = New System.Windows.Forms.Button()
        Me.tvwRepo = New System.Windows.Forms.TreeView()
        Me.lvwObjectsRepo = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colDateCrt = New System.Windows.Forms.ColumnHeader()
        Me.colLastMod = New System.Windows.Forms.ColumnHeader()
        Me.pnlRepo = New System.Windows.Forms.Panel()
        Me.splitExplorer = New System.Windows.Forms.SplitContainer()
        Me.cboRepoType = New System.Windows.Forms.ComboBox()
        Me.txtExplorerMessage = New System.Windows.Forms.TextBox()
        Me.pnlExplorer = New System.Windows.Forms.Panel()
        Me.lblRepoSelection = New System.Windows.Forms.TextBox()
        Me.lblRepoType = New System.Windows.Forms.Label()
        Me.lblCurRepoSelLabel = New System.Windows.Forms.Label()
        Me.lblLib = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.cboLibrary = New System.Windows.Forms.ComboBox()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.txtView = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me._tabExplorer_TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlRecentRepo = New System.Windows.Forms.Panel()
        Me.cboRecentRepository = New System.Windows.Forms.ComboBox()
        Me.lblRepositoryRepo = New System.Windows.Forms.Label()
        Me.lvwRecentRepo = New System.Windows.Forms.ListView()
        Me.lvwRecentRepo_a = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecentRepo_b = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecentRepo_c = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecentRepo_d = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecentRepo_e = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecentRepo_f = New System.Windows.Forms.ColumnHeader()
        Me.pnlRecent = New System.Windows.Forms.Panel()
        Me.cboRecentHost = New System.Windows.Forms.ComboBox()
        Me.lvwRecent = New System.Windows.Forms.ListView()
        Me.lvwRecent_a = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecent_b = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecent_c = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecent_d = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecent_e = New System.Windows.Forms.ColumnHeader()
        Me.lvwRecent_f = New System.Windows.Forms.ColumnHeader()
        Me._Label1_4 = New System.Windows.Forms.Label()
        Me._tabExplorer_TabPage2 = New System.Windows.Forms.TabPage()
        Me.lvwNew = New System.Windows.Forms.ListView()
        Me.cmsNoObjectPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsLibraryPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsObjectPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDisplayInExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDisplayInPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsOpenUnderlying = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewView = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewClientTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewClientReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewScriptView = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewDashboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewApplication = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsUseTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsUseMapTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsNewScriptSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsSaveResultsAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPCfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiSeriesPhysicalFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiSeriesPCDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiSeriesRmtTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsEmailRecipient = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPrintPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPrintiSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRunScriptNow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRunScriptBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsCreateShortcut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsRecoverView = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsLibraryPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miMoveHere = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopyHere = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCancelObjDrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrSplash = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsNonGalrinorFilePopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDownloadFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDeleteNonGALRINOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRepoFolderMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsRepoCreateFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRepoCopyFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRepoDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRepoPasteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRepoRenameFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsObjDescPopup.SuspendLayout()
        Me.cmsLibraryFilter.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripExplorer.SuspendLayout()
        Me.tabExplorer.SuspendLayout()
        Me._tabExplorer_TabPage0.SuspendLayout()
        CType(Me.splitRepo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitRepo.Panel1.SuspendLayout()
        Me.splitRepo.Panel2.SuspendLayout()
        Me.splitRepo.SuspendLayout()
        CType(Me.splitExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitExplorer.Panel1.SuspendLayout()
        Me.splitExplorer.Panel2.SuspendLayout()
        Me.splitExplorer.SuspendLayout()
        Me.pnlExplorer.SuspendLayout()
        Me._tabExplorer_TabPage1.SuspendLayout()
        Me.pnlRecentRepo.SuspendLayout()
        Me.pnlRecent.SuspendLayout()
        Me._tabExplorer_TabPage2.SuspendLayout()
        Me.cmsNoObjectPopup.SuspendLayout()
        Me.cmsObjectPopup.SuspendLayout()
        Me.cmsLibraryPopup.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.cmsNonGalrinorFilePopup.SuspendLayout()
        Me.cmsRepoFolderMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Folder_16.png")
        Me.ImageList1.Images.SetKeyName(1, "OpenFolder_16.png")
        Me.ImageList1.Images.SetKeyName(2, "iSeriesConnected16.png")
        Me.ImageList1.Images.SetKeyName(3, "view16.png")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "iSeriesDisconnected16.png")
        Me.ImageList1.Images.SetKeyName(6, "sun.png")
        Me.ImageList1.Images.SetKeyName(7, "script16.png")
        Me.ImageList1.Images.SetKeyName(8, "report16.png")
        Me.ImageList1.Images.SetKeyName(9, "table16.png")
        Me.ImageList1.Images.SetKeyName(10, "clientreport16.png")
        Me.ImageList1.Images.SetKeyName(11, "application16.png")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "clienttable16.png")
        Me.ImageList1.Images.SetKeyName(15, "sortAsc")
        Me.ImageList1.Images.SetKeyName(16, "sortDesc")
        Me.ImageList1.Images.SetKeyName(17, "dashboard16.png")
        Me.ImageList1.Images.SetKeyName(18, "scriptview16.png")
        '
        'cmsObjDescPopup
        '
        Me.cmsObjDescPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsSortAsc, Me.cmsSortDesc, Me.ToolStripSeparator15, Me.cmsName, Me.cmsType, Me.cmsDescription, Me.ToolStripSeparator16, Me.cmsSize, Me.cmsOwner, Me.cmsCreator, Me.cmsCreateDate, Me.cmsSaveDate, Me.cmsRestoreDate, Me.cmsLastUsed, Me.cmsDaysUsed, Me.cmsCreateSystem})
        Me.cmsObjDescPopup.Name = "cmsObjDescPopup"
        Me.cmsObjDescPopup.ShowCheckMargin = True
        Me.cmsObjDescPopup.ShowImageMargin = False
        Me.cmsObjDescPopup.Size = New System.Drawing.Size(161, 324)
        '
        'cmsSortAsc
        '
        Me.cmsSortAsc.Name = "cmsSortAsc"
        Me.cmsSortAsc.Size = New System.Drawing.Size(160, 22)
        Me.cmsSortAsc.Text = "Sort Ascending"
        Me.cmsSortAsc.Visible = False
        '
        'cmsSortDesc
        '
        Me.cmsSortDesc.Name = "cmsSortDesc"
        Me.cmsSortDesc.Size = New System.Drawing.Size(160, 22)
        Me.cmsSortDesc.Text = "Sort Descending"
        Me.cmsSortDesc.Visible = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(157, 6)
        Me.ToolStripSeparator15.Visible = False
        '
        'cmsName
        '
        Me.cmsName.Name = "cmsName"
        Me.cmsName.Size = New System.Drawing.Size(160, 22)
        Me.cmsName.Text = "Name"
        '
        'cmsType
        '
        Me.cmsType.CheckOnClick = True
        Me.cmsType.Name = "cmsType"
        Me.cmsType.Size = New System.Drawing.Size(160, 22)
        Me.cmsType.Text = "Type"
        '
        'cmsDescription
        '
        Me.cmsDescription.CheckOnClick = True
        Me.cmsDescription.Name = "cmsDescription"
        Me.cmsDescription.Size = New System.Drawing.Size(160, 22)
        Me.cmsDescription.Text = "Description"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(157, 6)
        '
        'cmsSize
        '
        Me.cmsSize.CheckOnClick = True
        Me.cmsSize.Name = "cmsSize"
        Me.cmsSize.Size = New System.Drawing.Size(160, 22)
        Me.cmsSize.Text = "Size"
        '
        'cmsOwner
        '
        Me.cmsOwner.CheckOnClick = True
        Me.cmsOwner.Name = "cmsOwner"
        Me.cmsOwner.Size = New System.Drawing.Size(160, 22)
        Me.cmsOwner.Text = "Owner"
        '
        'cmsCreator
        '
        Me.cmsCreator.CheckOnClick = True
        Me.cmsCreator.Name = "cmsCreator"
        Me.cmsCreator.Size = New System.Drawing.Size(160, 22)
        Me.cmsCreator.Text = "Creator"
        '
        'cmsCreateDate
        '
        Me.cmsCreateDate.CheckOnClick = True
        Me.cmsCreateDate.Name = "cmsCreateDate"
        Me.cmsCreateDate.Size = New System.Drawing.Size(160, 22)
        Me.cmsCreateDate.Text = "Create Date"
        '
        'cmsSaveDate
        '
        Me.cmsSaveDate.CheckOnClick = True
        Me.cmsSaveDate.Name = "cmsSaveDate"
        Me.cmsSaveDate.Size = New System.Drawing.Size(160, 22)
        Me.cmsSaveDate.Text = "Save Date"
        '
        'cmsRestoreDate
        '
        Me.cmsRestoreDate.CheckOnClick = True
        Me.cmsRestoreDate.Name = "cmsRestoreDate"
        Me.cmsRestoreDate.Size = New System.Drawing.Size(160, 22)
        Me.cmsRestoreDate.Text = "Restore Date"
        '
        'cmsLastUsed
        '
        Me.cmsLastUsed.CheckOnClick = True
        Me.cmsLastUsed.Name = "cmsLastUsed"
        Me.cmsLastUsed.Size = New System.Drawing.Size(160, 22)
        Me.cmsLastUsed.Text = "Last used"
        '
        'cmsDaysUsed
        '
        Me.cmsDaysUsed.CheckOnClick = True
        Me.cmsDaysUsed.Name = "cmsDaysUsed"
        Me.cmsDaysUsed.Size = New System.Drawing.Size(160, 22)
        Me.cmsDaysUsed.Text = "Days Used"
        '
        'cmsCreateSystem
        '
        Me.cmsCreateSystem.CheckOnClick = True
        Me.cmsCreateSystem.Name = "cmsCreateSystem"
        Me.cmsCreateSystem.Size = New System.Drawing.Size(160, 22)
        Me.cmsCreateSystem.Text = "Create System"
        '
        'imgListLarge
        '
        Me.imgListLarge.ImageStream = CType(resources.GetObject("imgListLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListLarge.TransparentColor = System.Drawing.Color.White
        Me.imgListLarge.Images.SetKeyName(0, "view32.png")
        Me.imgListLarge.Images.SetKeyName(1, "report32.png")
        Me.imgListLarge.Images.SetKeyName(2, "table32.png")
        Me.imgListLarge.Images.SetKeyName(3, "clientReport32.png")
        Me.imgListLarge.Images.SetKeyName(4, "script32.png")
        Me.imgListLarge.Images.SetKeyName(5, "dashboard32.png")
        Me.imgListLarge.Images.SetKeyName(6, "application32.png")
        Me.imgListLarge.Images.SetKeyName(7, "clientTable32.png")
        Me.imgListLarge.Images.SetKeyName(8, "scriptView32.png")
        Me.imgListLarge.Images.SetKeyName(9, "data_copy_32.png")
        Me.imgListLarge.Images.SetKeyName(10, "script_set_32.png")
        '
        'cmsLibraryFilter
        '
        Me.cmsLibraryFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLibraryLIBL, Me.tsLibraryUSRLIBL, Me.tsLibraryALLUSR, Me.tsLibraryALL, Me.tsLibraryCustom})
        Me.cmsLibraryFilter.Name = "cmsLibraryFilter"
        Me.cmsLibraryFilter.Size = New System.Drawing.Size(127, 114)
        '
        'tsLibraryLIBL
        '
        Me.tsLibraryLIBL.Name = "tsLibraryLIBL"
        Me.tsLibraryLIBL.Size = New System.Drawing.Size(126, 22)
        Me.tsLibraryLIBL.Text = "*LIBL"
        '
        'tsLibraryUSRLIBL
        '
        Me.tsLibraryUSRLIBL.Name = "tsLibraryUSRLIBL"
        Me.tsLibraryUSRLIBL.Size = New System.Drawing.Size(126, 22)
        Me.tsLibraryUSRLIBL.Text = "*USRLIBL"
        '
        'tsLibraryALLUSR
        '
        Me.tsLibraryALLUSR.Name = "tsLibraryALLUSR"
        Me.tsLibraryALLUSR.Size = New System.Drawing.Size(126, 22)
        Me.tsLibraryALLUSR.Text = "*ALLUSR"
        '
        'tsLibraryALL
        '
        Me.tsLibraryALL.Name = "tsLibraryALL"
        Me.tsLibraryALL.Size = New System.Drawing.Size(126, 22)
        Me.tsLibraryALL.Text = "*ALL"
        '
        'tsLibraryCustom
        '
        Me.tsLibraryCustom.Name = "tsLibraryCustom"
        Me.tsLibraryCustom.Size = New System.Drawing.Size(126, 22)
        Me.tsLibraryCustom.Text = "*CUSTOM"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fileToolStripMenuItem, Me.editToolStripMenuItem, Me.viewStripMenuItem, Me.toolsToolStripMenuItem, Me.helpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(954, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'fileToolStripMenuItem
        '
        Me.fileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNew, Me.miOpen, Me.miOpenUnderlying, Me.miDisplay, Me.miDisplayInExcel, Me.miDisplayInPDF, Me.miRunScriptNow, Me.miRunScriptBatch, Me.miSaveResultsAs, Me.toolStripSeparator, Me.miEmailRecipient, Me.miPrint, Me.toolStripSeparator1, Me.miCreateShortcut, Me.miDelete, Me.miRename, Me.miProperties, Me.miImport, Me.ToolStripSeparator2, Me.miExit})
        Me.fileToolStripMenuItem.Name = "fileToolStripMenuItem"
        Me.fileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.fileToolStripMenuItem.Text = "&File"
        '
        'miNew
        '
        Me.miNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNewView, Me.miNewTable, Me.miNewClientTable, Me.miNewReport, Me.miNewClientReport, Me.miNewScript, Me.miNewScriptView, Me.miNewDashboard, Me.miNewApplication, Me.miUseTemplate, Me.miUseMapTemplate, Me.miNewWarehouseWizard, Me.miNewScriptSet})
        Me.miNew.Enabled = False
        Me.miNew.Image = CType(resources.GetObject("miNew.Image"), System.Drawing.Image)
        Me.miNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miNew.Name = "miNew"
        Me.miNew.ShortcutKeys = System.Windows.Forms.Keys.N Or System.Windows.Forms.Keys.Control
        Me.miNew.Size = New System.Drawing.Size(199, 22)
        Me.miNew.Text = "&New"
        '
        'miNewView
        '
        Me.miNewView.Image = CType(resources.GetObject("miNewView.Image"), System.Drawing.Image)
        Me.miNewView.Name = "miNewView"
        Me.miNewView.Size = New System.Drawing.Size(228, 22)
        Me.miNewView.Text = "&View"
        '
        'miNewTable
        '
        Me.miNewTable.Image = CType(resources.GetObject("miNewTable.Image"), System.Drawing.Image)
        Me.miNewTable.Name = "miNewTable"
        Me.miNewTable.Size = New System.Drawing.Size(228, 22)
        Me.miNewTable.Text = "&Table"
        '
        'miNewClientTable
        '
        Me.miNewClientTable.Image = CType(resources.GetObject("miNewClientTable.Image"), System.Drawing.Image)
        Me.miNewClientTable.Name = "miNewClientTable"
        Me.miNewClientTable.Size = New System.Drawing.Size(228, 22)
        Me.miNewClientTable.Text = "C&lient Table"
        '
        'miNewReport
        '
        Me.miNewReport.Image = CType(resources.GetObject("miNewReport.Image"), System.Drawing.Image)
        Me.miNewReport.Name = "miNewReport"
        Me.miNewReport.Size = New System.Drawing.Size(228, 22)
        Me.miNewReport.Text = "&Report"
        '
        'miNewClientReport
        '
        Me.miNewClientReport.Image = CType(resources.GetObject("miNewClientReport.Image"), System.Drawing.Image)
        Me.miNewClientReport.Name = "miNewClientReport"
        Me.miNewClientReport.Size = New System.Drawing.Size(228, 22)
        Me.miNewClientReport.Text = "&Client Report"
        '
        'miNewScript
        '
        Me.miNewScript.Image = CType(resources.GetObject("miNewScript.Image"), System.Drawing.Image)
        Me.miNewScript.Name = "miNewScript"
        Me.miNewScript.Size = New System.Drawing.Size(228, 22)
        Me.miNewScript.Text = "&Script"
        '
        'miNewScriptView
        '
        Me.miNewScriptView.Image = CType(resources.GetObject("miNewScriptView.Image"), System.Drawing.Image)
        Me.miNewScriptView.Name = "miNewScriptView"
        Me.miNewScriptView.Size = New System.Drawing.Size(228, 22)
        Me.miNewScriptView.Text = "Scri&pt View"
        '
        'miNewDashboard
        '
        Me.miNewDashboard.Image = CType(resources.GetObject("miNewDashboard.Image"), System.Drawing.Image)
        Me.miNewDashboard.Name = "miNewDashboard"
        Me.miNewDashboard.Size = New System.Drawing.Size(228, 22)
        Me.miNewDashboard.Text = "&Dashboard"
        '
        'miNewApplication
        '
        Me.miNewApplication.Image = CType(resources.GetObject("miNewApplication.Image"), System.Drawing.Image)
        Me.miNewApplication.Name = "miNewApplication"
        Me.miNewApplication.Size = New System.Drawing.Size(228, 22)
        Me.miNewApplication.Text = "&Application"
        '
        'miUseTemplate
        '
        Me.miUseTemplate.Image = CType(resources.GetObject("miUseTemplate.Image"), System.Drawing.Image)
        Me.miUseTemplate.Name = "miUseTemplate"
        Me.miUseTemplate.Size = New System.Drawing.Size(228, 22)
        Me.miUseTemplate.Text = "&Use This View as a Template"
        Me.miUseTemplate.Visible = False
        '
        'miNewWarehouseWizard
        '
        Me.miNewWarehouseWizard.Image = CType(resources.GetObject("miNewWarehouseWizard.Image"), System.Drawing.Image)
        Me.miNewWarehouseWizard.Name = "miNewWarehouseWizard"
        Me.miNewWarehouseWizard.Size = New System.Drawing.Size(228, 22)
        Me.miNewWarehouseWizard.Text = "&Warehouse Builder Definition"
        '
        'miNewScriptSet
        '
        Me.miNewScriptSet.Image = CType(resources.GetObject("miNewScriptSet.Image"), System.Drawing.Image)
        Me.miNewScriptSet.Name = "miNewScriptSet"
        Me.miNewScriptSet.Size = New System.Drawing.Size(228, 22)
        Me.miNewScriptSet.Text = "Warehouse Builder Set"
        '
        'miOpen
        '
        Me.miOpen.Enabled = False
        Me.miOpen.Image = CType(resources.GetObject("miOpen.Image"), System.Drawing.Image)
        Me.miOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miOpen.Name = "miOpen"
        Me.miOpen.ShortcutKeys = System.Windows.Forms.Keys.O Or System.Windows.Forms.Keys.Control
        Me.miOpen.Size = New System.Drawing.Size(199, 22)
        Me.miOpen.Text = "&Design"
        '
        'miOpenUnderlying
        '
        Me.miOpenUnderlying.Enabled = False
        Me.miOpenUnderlying.Name = "miOpenUnderlying"
        Me.miOpenUnderlying.Size = New System.Drawing.Size(199, 22)
        Me.miOpenUnderlying.Text = "Design &Underlying View"
        '
        'miDisplay
        '
        Me.miDisplay.Image = CType(resources.GetObject("miDisplay.Image"), System.Drawing.Image)
        Me.miDisplay.Name = "miDisplay"
        Me.miDisplay.Size = New System.Drawing.Size(199, 22)
        Me.miDisplay.Text = "D&isplay Results"
        '
        'miDisplayInExcel
        '
        Me.miDisplayInExcel.Image = CType(resources.GetObject("miDisplayInExcel.Image"), System.Drawing.Image)
        Me.miDisplayInExcel.Name = "miDisplayInExcel"
        Me.miDisplayInExcel.Size = New System.Drawing.Size(199, 22)
        Me.miDisplayInExcel.Text = "Display Results in Excel"
        '
        'miDisplayInPDF
        '
        Me.miDisplayInPDF.Image = CType(resources.GetObject("miDisplayInPDF.Image"), System.Drawing.Image)
        Me.miDisplayInPDF.Name = "miDisplayInPDF"
        Me.miDisplayInPDF.Size = New System.Drawing.Size(199, 22)
        Me.miDisplayInPDF.Text = "Display Results in PDF"
        '
        'miRunScriptNow
        '
        Me.miRunScriptNow.Enabled = False
        Me.miRunScriptNow.Name = "miRunScriptNow"
        Me.miRunScriptNow.Size = New System.Drawing.Size(199, 22)
        Me.miRunScriptNow.Text = "Run Scr&ipt"
        Me.miRunScriptNow.Visible = False
        '
        'miRunScriptBatch
        '
        Me.miRunScriptBatch.Enabled = False
        Me.miRunScriptBatch.Name = "miRunScriptBatch"
        Me.miRunScriptBatch.Size = New System.Drawing.Size(199, 22)
        Me.miRunScriptBatch.Text = "S&ubmit Script"
        Me.miRunScriptBatch.Visible = False
        '
        'miSaveResultsAs
        '
        Me.miSaveResultsAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPCFile, Me.miiSeriesPhysicalFile, Me.miiSeriesPCDocument, Me.miiSeriesRmtTable})
        Me.miSaveResultsAs.Image = CType(resources.GetObject("miSaveResultsAs.Image"), System.Drawing.Image)
        Me.miSaveResultsAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miSaveResultsAs.Name = "miSaveResultsAs"
        Me.miSaveResultsAs.ShortcutKeys = System.Windows.Forms.Keys.S Or System.Windows.Forms.Keys.Control
        Me.miSaveResultsAs.Size = New System.Drawing.Size(199, 22)
        Me.miSaveResultsAs.Text = "&Save Results As"
        '
        'miPCFile
        '
        Me.miPCFile.Image = CType(resources.GetObject("miPCFile.Image"), System.Drawing.Image)
        Me.miPCFile.Name = "miPCFile"
        Me.miPCFile.Size = New System.Drawing.Size(205, 22)
        Me.miPCFile.Text = "PC &File..."
        '
        'miiSeriesPhysicalFile
        '
        Me.miiSeriesPhysicalFile.Image = CType(resources.GetObject("miiSeriesPhysicalFile.Image"), System.Drawing.Image)
        Me.miiSeriesPhysicalFile.Name = "miiSeriesPhysicalFile"
        Me.miiSeriesPhysicalFile.Size = New System.Drawing.Size(205, 22)
        Me.miiSeriesPhysicalFile.Text = "&Physical File..."
        '
        'miiSeriesPCDocument
        '
        Me.miiSeriesPCDocument.Image = CType(resources.GetObject("miiSeriesPCDocument.Image"), System.Drawing.Image)
        Me.miiSeriesPCDocument.Name = "miiSeriesPCDocument"
        Me.miiSeriesPCDocument.Size = New System.Drawing.Size(205, 22)
        Me.miiSeriesPCDocument.Text = "IFS &Document..."
        '
        'miiSeriesRmtTable
        '
        Me.miiSeriesRmtTable.Enabled = False
        Me.miiSeriesRmtTable.Image = CType(resources.GetObject("miiSeriesRmtTable.Image"), System.Drawing.Image)
        Me.miiSeriesRmtTable.Name = "miiSeriesRmtTable"
        Me.miiSeriesRmtTable.Size = New System.Drawing.Size(205, 22)
        Me.miiSeriesRmtTable.Text = "&Remote Database Table..."
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(196, 6)
        '
        'miEmailRecipient
        '
        Me.miEmailRecipient.Image = CType(resources.GetObject("miEmailRecipient.Image"), System.Drawing.Image)
        Me.miEmailRecipient.Name = "miEmailRecipient"
        Me.miEmailRecipient.Size = New System.Drawing.Size(199, 22)
        Me.miEmailRecipient.Text = "E&mail"
        '
        'miPrint
        '
        Me.miPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miPrintPC, Me.miPrintiSeries})
        Me.miPrint.Image = CType(resources.GetObject("miPrint.Image"), System.Drawing.Image)
        Me.miPrint.Name = "miPrint"
        Me.miPrint.Size = New System.Drawing.Size(199, 22)
        Me.miPrint.Text = "&Print"
        '
        'miPrintPC
        '
        Me.miPrintPC.Image = CType(resources.GetObject("miPrintPC.Image"), System.Drawing.Image)
        Me.miPrintPC.Name = "miPrintPC"
        Me.miPrintPC.Size = New System.Drawing.Size(157, 22)
        Me.miPrintPC.Text = "&PC..."
        '
        'miPrintiSeries
        '
        Me.miPrintiSeries.Image = CType(resources.GetObject("miPrintiSeries.Image"), System.Drawing.Image)
        Me.miPrintiSeries.Name = "miPrintiSeries"
        Me.miPrintiSeries.Size = New System.Drawing.Size(157, 22)
        Me.miPrintiSeries.Text = "&Output queue..."
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'miCreateShortcut
        '
        Me.miCreateShortcut.Enabled = False
        Me.miCreateShortcut.Name = "miCreateShortcut"
        Me.miCreateShortcut.Size = New System.Drawing.Size(199, 22)
        Me.miCreateShortcut.Text = "&Create Shortcut..."
        '
        'miDelete
        '
        Me.miDelete.Enabled = False
        Me.miDelete.Name = "miDelete"
        Me.miDelete.Size = New System.Drawing.Size(199, 22)
        Me.miDelete.Text = "De&lete"
        '
        'miRename
        '
        Me.miRename.Enabled = False
        Me.miRename.Name = "miRename"
        Me.miRename.Size = New System.Drawing.Size(199, 22)
        Me.miRename.Text = "&Rename"
        '
        'miProperties
        '
        Me.miProperties.Name = "miProperties"
        Me.miProperties.Size = New System.Drawing.Size(199, 22)
        Me.miProperties.Text = "P&roperties..."
        '
        'miImport
        '
        Me.miImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miImportQRYDFN, Me.miImportQMQRY, Me.miImportQMFORM, Me.miImportSeparator, Me.miImportShowCaseObjects})
        Me.miImport.Enabled = False
        Me.miImport.Name = "miImport"
        Me.miImport.Size = New System.Drawing.Size(199, 22)
        Me.miImport.Text = "&Import"
        '
        'miImportQRYDFN
        '
        Me.miImportQRYDFN.Name = "miImportQRYDFN"
        Me.miImportQRYDFN.Size = New System.Drawing.Size(218, 22)
        Me.miImportQRYDFN.Text = "&Query Definition"
        '
        'miImportQMQRY
        '
        Me.miImportQMQRY.Name = "miImportQMQRY"
        Me.miImportQMQRY.Size = New System.Drawing.Size(218, 22)
        Me.miImportQMQRY.Text = "Query &Management Query"
        '
        'miImportQMFORM
        '
        Me.miImportQMFORM.Name = "miImportQMFORM"
        Me.miImportQMFORM.Size = New System.Drawing.Size(218, 22)
        Me.miImportQMFORM.Text = "Query Management &Form"
        '
        'miImportSeparator
        '
        Me.miImportSeparator.Name = "miImportSeparator"
        Me.miImportSeparator.Size = New System.Drawing.Size(215, 6)
        '
        'miImportShowCaseObjects
        '
        Me.miImportShowCaseObjects.Name = "miImportShowCaseObjects"
        Me.miImportShowCaseObjects.Size = New System.Drawing.Size(218, 22)
        Me.miImportShowCaseObjects.Text = "Import ShowCase Object(s)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(199, 22)
        Me.miExit.Text = "E&xit"
        '
        'editToolStripMenuItem
        '
        Me.editToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCut, Me.miCopy, Me.miPaste, Me.toolStripSeparator4, Me.miSelectAll})
        Me.editToolStripMenuItem.Name = "editToolStripMenuItem"
        Me.editToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.editToolStripMenuItem.Text = "&Edit"
        '
        'miCut
        '
        Me.miCut.Image = CType(resources.GetObject("miCut.Image"), System.Drawing.Image)
        Me.miCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCut.Name = "miCut"
        Me.miCut.ShortcutKeys = System.Windows.Forms.Keys.X Or System.Windows.Forms.Keys.Control
        Me.miCut.Size = New System.Drawing.Size(164, 22)
        Me.miCut.Text = "Cu&t"
        '
        'miCopy
        '
        Me.miCopy.Image = CType(resources.GetObject("miCopy.Image"), System.Drawing.Image)
        Me.miCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCopy.Name = "miCopy"
        Me.miCopy.ShortcutKeys = System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Control
        Me.miCopy.Size = New System.Drawing.Size(164, 22)
        Me.miCopy.Text = "&Copy"
        '
        'miPaste
        '
        Me.miPaste.Image = CType(resources.GetObject("miPaste.Image"), System.Drawing.Image)
        Me.miPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miPaste.Name = "miPaste"
        Me.miPaste.ShortcutKeys = System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Control
        Me.miPaste.Size = New System.Drawing.Size(164, 22)
        Me.miPaste.Text = "&Paste"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(161, 6)
        '
        'miSelectAll
        '
        Me.miSelectAll.Name = "miSelectAll"
        Me.miSelectAll.ShortcutKeys = System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Control
        Me.miSelectAll.Size = New System.Drawing.Size(164, 22)
        Me.miSelectAll.Text = "Select &All"
        '
        'viewStripMenuItem
        '
        Me.viewStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miToolbars, Me.miLargeIcons, Me.ToolStripSeparator8, Me.miViewList, Me.miViewDetails, Me.ToolStripSeparator9, Me.miArrange, Me.ToolStripSeparator10, Me.miDetails, Me.miRefresh})
        Me.viewStripMenuItem.Name = "viewStripMenuItem"
        Me.viewStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.viewStripMenuItem.Text = "&View"
        '
        'miToolbars
        '
        Me.miToolbars.Checked = True
        Me.miToolbars.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miToolbars.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miToolbars.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miToolbars.Name = "miToolbars"
        Me.miToolbars.Size = New System.Drawing.Size(163, 22)
        Me.miToolbars.Text = "Show &Toolbar"
        '
        'miLargeIcons
        '
        Me.miLargeIcons.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miLargeIcons.Name = "miLargeIcons"
        Me.miLargeIcons.Size = New System.Drawing.Size(163, 22)
        Me.miLargeIcons.Text = "Use Large &Icons"
        Me.miLargeIcons.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(160, 6)
        '
        'miViewList
        '
        Me.miViewList.Name = "miViewList"
        Me.miViewList.Size = New System.Drawing.Size(163, 22)
        Me.miViewList.Text = "&List"
        '
        'miViewDetails
        '
        Me.miViewDetails.Checked = True
        Me.miViewDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miViewDetails.Name = "miViewDetails"
        Me.miViewDetails.Size = New System.Drawing.Size(163, 22)
        Me.miViewDetails.Text = "&Details"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(160, 6)
        Me.ToolStripSeparator9.Visible = False
        '
        'miArrange
        '
        Me.miArrange.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.miArrange.Name = "miArrange"
        Me.miArrange.Size = New System.Drawing.Size(163, 22)
        Me.miArrange.Text = "Arrange &Icons By"
        Me.miArrange.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem1.Text = "Placeholder"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(160, 6)
        '
        'miDetails
        '
        Me.miDetails.ImageTransparentColor = System.Drawing.Color.White
        Me.miDetails.Name = "miDetails"
        Me.miDetails.Size = New System.Drawing.Size(163, 22)
        Me.miDetails.Text = "&Choose Details..."
        Me.miDetails.Visible = False
        '
        'miRefresh
        '
        Me.miRefresh.ImageTransparentColor = System.Drawing.Color.White
        Me.miRefresh.Name = "miRefresh"
        Me.miRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.miRefresh.ShowShortcutKeys = False
        Me.miRefresh.Size = New System.Drawing.Size(163, 22)
        Me.miRefresh.Text = "&Refresh"
        '
        'toolsToolStripMenuItem
        '
        Me.toolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLogging, Me.miEditLibraryList, Me.miFont, Me.miViewPointOptions, Me.miDefaults, Me.miAdmin, Me.miDebug})
        Me.toolsToolStripMenuItem.Name = "toolsToolStripMenuItem"
        Me.toolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.toolsToolStripMenuItem.Text = "&Tools"
        '
        'miLogging
        '
        Me.miLogging.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miOpenVPlog, Me.miVPlogging, Me.miSendVPLog, Me.ToolStripSeparator11, Me.miDisplayJoblog, Me.miViewJoblog, Me.miiSeriesLogging})
        Me.miLogging.Name = "miLogging"
        Me.miLogging.Size = New System.Drawing.Size(212, 22)
        Me.miLogging.Text = "Loggi&ng"
        '
        'miOpenVPlog
        '
        Me.miOpenVPlog.ImageTransparentColor = System.Drawing.Color.White
        Me.miOpenVPlog.Name = "miOpenVPlog"
        Me.miOpenVPlog.Size = New System.Drawing.Size(241, 22)
        Me.miOpenVPlog.Text = "&Open ViewPoint Log..."
        '
        'miVPlogging
        '
        Me.miVPlogging.Name = "miVPlogging"
        Me.miVPlogging.Size = New System.Drawing.Size(241, 22)
        Me.miVPlogging.Text = "&Record ViewPoint Log"
        '
        'miSendVPLog
        '
        Me.miSendVPLog.Name = "miSendVPLog"
        Me.miSendVPLog.Size = New System.Drawing.Size(241, 22)
        Me.miSendVPLog.Text = "&Send ViewPoint Log To..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(238, 6)
        '
        'miDisplayJoblog
        '
        Me.miDisplayJoblog.Name = "miDisplayJoblog"
        Me.miDisplayJoblog.Size = New System.Drawing.Size(241, 22)
        Me.miDisplayJoblog.Text = "&Create System i Joblog"
        '
        'miViewJoblog
        '
        Me.miViewJoblog.Name = "miViewJoblog"
        Me.miViewJoblog.Size = New System.Drawing.Size(241, 22)
        Me.miViewJoblog.Text = "Display System i &job summary..."
        '
        'miiSeriesLogging
        '
        Me.miiSeriesLogging.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miRecordError, Me.miOpenError, Me.miRecordTrace, Me.miOpenTrace, Me.miSendLogs})
        Me.miiSeriesLogging.Name = "miiSeriesLogging"
        Me.miiSeriesLogging.Size = New System.Drawing.Size(241, 22)
        Me.miiSeriesLogging.Text = ".&NET Provider Logging"
        '
        'miRecordError
        '
        Me.miRecordError.Name = "miRecordError"
        Me.miRecordError.Size = New System.Drawing.Size(165, 22)
        Me.miRecordError.Text = "&Record Error Log"
        '
        'miOpenError
        '
        Me.miOpenError.ImageTransparentColor = System.Drawing.Color.White
        Me.miOpenError.Name = "miOpenError"
        Me.miOpenError.Size = New System.Drawing.Size(165, 22)
        Me.miOpenError.Text = "&Open Error Log..."
        '
        'miRecordTrace
        '
        Me.miRecordTrace.Name = "miRecordTrace"
        Me.miRecordTrace.Size = New System.Drawing.Size(165, 22)
        Me.miRecordTrace.Text = "Record &Trace Log"
        '
        'miOpenTrace
        '
        Me.miOpenTrace.Name = "miOpenTrace"
        Me.miOpenTrace.Size = New System.Drawing.Size(165, 22)
        Me.miOpenTrace.Text = "Open Trace &Log..."
        '
        'miSendLogs
        '
        Me.miSendLogs.Name = "miSendLogs"
        Me.miSendLogs.Size = New System.Drawing.Size(165, 22)
        Me.miSendLogs.Text = "Send Logs..."
        '
        'miEditLibraryList
        '
        Me.miEditLibraryList.Name = "miEditLibraryList"
        Me.miEditLibraryList.Size = New System.Drawing.Size(212, 22)
        Me.miEditLibraryList.Text = "Edit &Library List..."
        '
        'miFont
        '
        Me.miFont.Name = "miFont"
        Me.miFont.Size = New System.Drawing.Size(212, 22)
        Me.miFont.Text = "Font"
        '
        'miViewPointOptions
        '
        Me.miViewPointOptions.Name = "miViewPointOptions"
        Me.miViewPointOptions.Size = New System.Drawing.Size(212, 22)
        Me.miViewPointOptions.Text = "ViewPoint &Options..."
        '
        'miDefaults
        '
        Me.miDefaults.Name = "miDefaults"
        Me.miDefaults.Size = New System.Drawing.Size(212, 22)
        Me.miDefaults.Text = "SEQUEL &Defaults..."
        '
        'miAdmin
        '
        Me.miAdmin.Name = "miAdmin"
        Me.miAdmin.Size = New System.Drawing.Size(212, 22)
        Me.miAdmin.Text = "ViewPoint &Administrator..."
        Me.miAdmin.Visible = False
        '
        'miDebug
        '
        Me.miDebug.Name = "miDebug"
        Me.miDebug.Size = New System.Drawing.Size(212, 22)
        Me.miDebug.Text = "Debug"
        Me.miDebug.Visible = False
        '
        'helpToolStripMenuItem
        '
        Me.helpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miContents, Me.miIndex, Me.toolStripSeparator5, Me.miAboutSEQUELViewPoint})
        Me.helpToolStripMenuItem.Name = "helpToolStripMenuItem"
        Me.helpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.helpToolStripMenuItem.Text = "&Help"
        '
        'miContents
        '
        Me.miContents.Name = "miContents"
        Me.miContents.Size = New System.Drawing.Size(122, 22)
        Me.miContents.Text = "&Contents"
        '
        'miIndex
        '
        Me.miIndex.Name = "miIndex"
        Me.miIndex.Size = New System.Drawing.Size(122, 22)
        Me.miIndex.Text = "&Index"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(119, 6)
        '
        'miAboutSEQUELViewPoint
        '
        Me.miAboutSEQUELViewPoint.Name = "miAboutSEQUELViewPoint"
        Me.miAboutSEQUELViewPoint.Size = New System.Drawing.Size(122, 22)
        Me.miAboutSEQUELViewPoint.Text = "&About..."
        '
        'miUseMapTemplate
        '
        Me.miUseMapTemplate.Name = "miUseMapTemplate"
        Me.miUseMapTemplate.Size = New System.Drawing.Size(243, 22)
        Me.miUseMapTemplate.Text = "Use This View as a Map Template"
        Me.miUseMapTemplate.Visible = False
        '
        'ToolStripExplorer
        '
        Me.ToolStripExplorer.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripExplorer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripExplorer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsNewDropdown, Me.tsOpen, Me.tsDisplay, Me.tsSaveAs, Me.ToolStripSeparator3, Me.tsEmail, Me.tsPrint, Me.toolStripSeparator6, Me.tsView, Me.tsRefresh, Me.tsHelp})
        Me.ToolStripExplorer.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripExplorer.Name = "ToolStripExplorer"
        Me.ToolStripExplorer.Size = New System.Drawing.Size(954, 25)
        Me.ToolStripExplorer.TabIndex = 4
        Me.ToolStripExplorer.Text = "ToolStrip1"
        '
        'tsNewDropdown
        '
        Me.tsNewDropdown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsNewView, Me.tsNewTable, Me.tsNewClientTable, Me.tsNewReport, Me.tsNewClientReport, Me.tsNewScript, Me.tsNewScriptView, Me.tsNewDashboard, Me.tsNewApplication, Me.tsNewWarehouseWizard, Me.tsNewScriptSet, Me.tsUseTemplate, Me.tsUseMapTemplate})
        Me.tsNewDropdown.Image = CType(resources.GetObject("tsNewDropdown.Image"), System.Drawing.Image)
        Me.tsNewDropdown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNewDropdown.Name = "tsNewDropdown"
        Me.tsNewDropdown.Size = New System.Drawing.Size(63, 22)
        Me.tsNewDropdown.Text = "&New"
        '
        'tsNewView
        '
        Me.tsNewView.Image = CType(resources.GetObject("tsNewView.Image"), System.Drawing.Image)
        Me.tsNewView.Name = "tsNewView"
        Me.tsNewView.Size = New System.Drawing.Size(246, 22)
        Me.tsNewView.Text = "&View"
        '
        'tsNewTable
        '
        Me.tsNewTable.Image = CType(resources.GetObject("tsNewTable.Image"), System.Drawing.Image)
        Me.tsNewTable.Name = "tsNewTable"
        Me.tsNewTable.Size = New System.Drawing.Size(246, 22)
        Me.tsNewTable.Text = "&Table"
        '
        'tsNewClientTable
        '
        Me.tsNewClientTable.Image = CType(resources.GetObject("tsNewClientTable.Image"), System.Drawing.Image)
        Me.tsNewClientTable.Name = "tsNewClientTable"
        Me.tsNewClientTable.Size = New System.Drawing.Size(246, 22)
        Me.tsNewClientTable.Text = "&Client Table"
        '
        'tsNewReport
        '
        Me.tsNewReport.Image = CType(resources.GetObject("tsNewReport.Image"), System.Drawing.Image)
        Me.tsNewReport.Name = "tsNewReport"
        Me.tsNewReport.Size = New System.Drawing.Size(246, 22)
        Me.tsNewReport.Text = "&Report"
        '
        'tsNewClientReport
        '
        Me.tsNewClientReport.Image = CType(resources.GetObject("tsNewClientReport.Image"), System.Drawing.Image)
        Me.tsNewClientReport.Name = "tsNewClientReport"
        Me.tsNewClientReport.Size = New System.Drawing.Size(246, 22)
        Me.tsNewClientReport.Text = "Clie&nt Report"
        '
        'tsNewScript
        '
        Me.tsNewScript.Image = CType(resources.GetObject("tsNewScript.Image"), System.Drawing.Image)
        Me.tsNewScript.Name = "tsNewScript"
        Me.tsNewScript.Size = New System.Drawing.Size(246, 22)
        Me.tsNewScript.Text = "&Script"
        '
        'tsNewScriptView
        '
        Me.tsNewScriptView.Image = CType(resources.GetObject("tsNewScriptView.Image"), System.Drawing.Image)
        Me.tsNewScriptView.Name = "tsNewScriptView"
        Me.tsNewScriptView.Size = New System.Drawing.Size(246, 22)
        Me.tsNewScriptView.Text = "Script View"
        '
        'tsNewDashboard
        '
        Me.tsNewDashboard.Image = CType(resources.GetObject("tsNewDashboard.Image"), System.Drawing.Image)
        Me.tsNewDashboard.Name = "tsNewDashboard"
        Me.tsNewDashboard.Size = New System.Drawing.Size(246, 22)
        Me.tsNewDashboard.Text = "&Dashboard"
        '
        'tsNewApplication
        '
        Me.tsNewApplication.Image = CType(resources.GetObject("tsNewApplication.Image"), System.Drawing.Image)
        Me.tsNewApplication.Name = "tsNewApplication"
        Me.tsNewApplication.Size = New System.Drawing.Size(246, 22)
        Me.tsNewApplication.Text = "&Application"
        '
        'tsNewWarehouseWizard
        '
        Me.tsNewWarehouseWizard.Image = CType(resources.GetObject("tsNewWarehouseWizard.Image"), System.Drawing.Image)
        Me.tsNewWarehouseWizard.Name = "tsNewWarehouseWizard"
        Me.tsNewWarehouseWizard.Size = New System.Drawing.Size(246, 22)
        Me.tsNewWarehouseWizard.Text = "&Warehouse Builder Definition"
        '
        'tsNewScriptSet
        '
        Me.tsNewScriptSet.Image = CType(resources.GetObject("tsNewScriptSet.Image"), System.Drawing.Image)
        Me.tsNewScriptSet.Name = "tsNewScriptSet"
        Me.tsNewScriptSet.Size = New System.Drawing.Size(246, 22)
        Me.tsNewScriptSet.Text = "Warehouse Builder Set"
        '
        'tsUseTemplate
        '
        Me.tsUseTemplate.Image = CType(resources.GetObject("tsUseTemplate.Image"), System.Drawing.Image)
        Me.tsUseTemplate.Name = "tsUseTemplate"
        Me.tsUseTemplate.Size = New System.Drawing.Size(246, 22)
        Me.tsUseTemplate.Text = "Use this View as a Template"
        Me.tsUseTemplate.Visible = False
        '
        'tsUseMapTemplate
        '
        Me.tsUseMapTemplate.Name = "tsUseMapTemplate"
        Me.tsUseMapTemplate.Size = New System.Drawing.Size(246, 22)
        Me.tsUseMapTemplate.Text = "Use This View as a Map Template"
        Me.tsUseMapTemplate.Visible = False
        '
        'tsOpen
        '
        Me.tsOpen.Image = CType(resources.GetObject("tsOpen.Image"), System.Drawing.Image)
        Me.tsOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOpen.Name = "tsOpen"
        Me.tsOpen.Size = New System.Drawing.Size(63, 22)
        Me.tsOpen.Text = "&Design"
        '
        'tsDisplay
        '
        Me.tsDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsDisplayResults, Me.tsDisplayInExcel, Me.tsDisplayInPDF})
        Me.tsDisplay.Image = CType(resources.GetObject("tsDisplay.Image"), System.Drawing.Image)
        Me.tsDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDisplay.Name = "tsDisplay"
        Me.tsDisplay.Size = New System.Drawing.Size(77, 22)
        Me.tsDisplay.Text = "D&isplay"
        Me.tsDisplay.ToolTipText = "Display Results"
        '
        'tsDisplayResults
        '
        Me.tsDisplayResults.Image = CType(resources.GetObject("tsDisplayResults.Image"), System.Drawing.Image)
        Me.tsDisplayResults.Name = "tsDisplayResults"
        Me.tsDisplayResults.Size = New System.Drawing.Size(195, 22)
        Me.tsDisplayResults.Text = "Display Results"
        '
        'tsDisplayInExcel
        '
        Me.tsDisplayInExcel.Image = CType(resources.GetObject("tsDisplayInExcel.Image"), System.Drawing.Image)
        Me.tsDisplayInExcel.Name = "tsDisplayInExcel"
        Me.tsDisplayInExcel.Size = New System.Drawing.Size(195, 22)
        Me.tsDisplayInExcel.Text = "Display Results in Excel"
        '
        'tsDisplayInPDF
        '
        Me.tsDisplayInPDF.Image = CType(resources.GetObject("tsDisplayInPDF.Image"), System.Drawing.Image)
        Me.tsDisplayInPDF.Name = "tsDisplayInPDF"
        Me.tsDisplayInPDF.Size = New System.Drawing.Size(195, 22)
        Me.tsDisplayInPDF.Text = "Display Results in PDF"
        '
        'tsSaveAs
        '
        Me.tsSaveAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPCFile, Me.tsiSeriesPhysicalFile, Me.tsiSeriesPCDocument, Me.tsiSeriesRmtTable})
        Me.tsSaveAs.Image = CType(resources.GetObject("tsSaveAs.Image"), System.Drawing.Image)
        Me.tsSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSaveAs.Name = "tsSaveAs"
        Me.tsSaveAs.Size = New System.Drawing.Size(103, 22)
        Me.tsSaveAs.Text = "&Save Results"
        '
        'tsPCFile
        '
        Me.tsPCFile.Image = CType(resources.GetObject("tsPCFile.Image"), System.Drawing.Image)
        Me.tsPCFile.Name = "tsPCFile"
        Me.tsPCFile.Size = New System.Drawing.Size(228, 22)
        Me.tsPCFile.Text = "as a PC &File..."
        '
        'tsiSeriesPhysicalFile
        '
        Me.tsiSeriesPhysicalFile.Image = CType(resources.GetObject("tsiSeriesPhysicalFile.Image"), System.Drawing.Image)
        Me.tsiSeriesPhysicalFile.Name = "tsiSeriesPhysicalFile"
        Me.tsiSeriesPhysicalFile.Size = New System.Drawing.Size(228, 22)
        Me.tsiSeriesPhysicalFile.Text = "as a &Physical File..."
        '
        'tsiSeriesPCDocument
        '
        Me.tsiSeriesPCDocument.Image = CType(resources.GetObject("tsiSeriesPCDocument.Image"), System.Drawing.Image)
        Me.tsiSeriesPCDocument.Name = "tsiSeriesPCDocument"
        Me.tsiSeriesPCDocument.Size = New System.Drawing.Size(228, 22)
        Me.tsiSeriesPCDocument.Text = "as an &IFS Document..."
        '
        'tsiSeriesRmtTable
        '
        Me.tsiSeriesRmtTable.Image = CType(resources.GetObject("tsiSeriesRmtTable.Image"), System.Drawing.Image)
        Me.tsiSeriesRmtTable.Name = "tsiSeriesRmtTable"
        Me.tsiSeriesRmtTable.Size = New System.Drawing.Size(228, 22)
        Me.tsiSeriesRmtTable.Text = "as a &Remote Database Table..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsEmail
        '
        Me.tsEmail.Image = CType(resources.GetObject("tsEmail.Image"), System.Drawing.Image)
        Me.tsEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEmail.Name = "tsEmail"
        Me.tsEmail.Size = New System.Drawing.Size(56, 22)
        Me.tsEmail.Text = "E&mail"
        '
        'tsPrint
        '
        Me.tsPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPrintPC, Me.tsPrintiSeries})
        Me.tsPrint.Image = CType(resources.GetObject("tsPrint.Image"), System.Drawing.Image)
        Me.tsPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(64, 22)
        Me.tsPrint.Text = "&Print"
        '
        'tsPrintPC
        '
        Me.tsPrintPC.Image = CType(resources.GetObject("tsPrintPC.Image"), System.Drawing.Image)
        Me.tsPrintPC.Name = "tsPrintPC"
        Me.tsPrintPC.Size = New System.Drawing.Size(206, 22)
        Me.tsPrintPC.Text = "P&C Printer..."
        '
        'tsPrintiSeries
        '
        Me.tsPrintiSeries.Image = CType(resources.GetObject("tsPrintiSeries.Image"), System.Drawing.Image)
        Me.tsPrintiSeries.Name = "tsPrintiSeries"
        Me.tsPrintiSeries.Size = New System.Drawing.Size(206, 22)
        Me.tsPrintiSeries.Text = "&System i Output Queue..."
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsView
        '
        Me.tsView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsViewList, Me.tsViewDetails})
        Me.tsView.Image = CType(resources.GetObject("tsView.Image"), System.Drawing.Image)
        Me.tsView.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsView.Name = "tsView"
        Me.tsView.Size = New System.Drawing.Size(29, 22)
        Me.tsView.Text = "Views"
        '
        'tsViewList
        '
        Me.tsViewList.Name = "tsViewList"
        Me.tsViewList.Size = New System.Drawing.Size(109, 22)
        Me.tsViewList.Text = "List"
        '
        'tsViewDetails
        '
        Me.tsViewDetails.Checked = True
        Me.tsViewDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsViewDetails.Name = "tsViewDetails"
        Me.tsViewDetails.Size = New System.Drawing.Size(109, 22)
        Me.tsViewDetails.Text = "Details"
        '
        'tsRefresh
        '
        Me.tsRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsRefresh.Image = CType(resources.GetObject("tsRefresh.Image"), System.Drawing.Image)
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsRefresh.Text = "ToolStripButton1"
        Me.tsRefresh.ToolTipText = "Refresh List"
        '
        'tsHelp
        '
        Me.tsHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsHelp.Image = CType(resources.GetObject("tsHelp.Image"), System.Drawing.Image)
        Me.tsHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsHelp.Text = "ToolStripButton1"
        Me.tsHelp.ToolTipText = "Help"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'lvwObjects
        '
        Me.lvwObjects.AllowColumnReorder = True
        Me.lvwObjects.AllowDrop = True
        Me.lvwObjects.BackColor = System.Drawing.SystemColors.Window
        Me.lvwObjects.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwObjects_a, Me.lvwObjects_e, Me.lvwObjects_f, Me.lvwObjects_m, Me.lvwObjects_c, Me.lvwObjects_i, Me.lvwObjects_d, Me.lvwObjects_g, Me.lvwObjects_h, Me.lvwObjects_k, Me.lvwObjects_l, Me.lvwObjects_j, Me.lvwObjects_ds, Me.lvwObjects_gs, Me.lvwObjects_hs, Me.lvwObjects_ks, Me.lvwObjects_ms, Me.lvwObjects_ls})
        Me.lvwObjects.ContextMenuStrip = Me.cmsObjDescPopup
        Me.lvwObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwObjects.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwObjects.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwObjects.FullRowSelect = True
        Me.HelpProvider1.SetHelpKeyword(Me.lvwObjects, "11")
        Me.HelpProvider1.SetHelpNavigator(Me.lvwObjects, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me.lvwObjects, "")
        Me.lvwObjects.HideSelection = False
        Me.lvwObjects.LabelEdit = True
        Me.lvwObjects.LargeImageList = Me.ImageList1
        Me.lvwObjects.Location = New System.Drawing.Point(1, 1)
        Me.lvwObjects.Name = "lvwObjects"
        Me.HelpProvider1.SetShowHelp(Me.lvwObjects, False)
        Me.lvwObjects.Size = New System.Drawing.Size(206, 392)
        Me.lvwObjects.SmallImageList = Me.ImageList1
        Me.lvwObjects.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwObjects.TabIndex = 21
        Me.lvwObjects.UseCompatibleStateImageBehavior = False
        Me.lvwObjects.View = System.Windows.Forms.View.Details
        '
        'lvwObjects_a
        '
        Me.lvwObjects_a.Tag = "236"
        Me.lvwObjects_a.Text = "Name"
        Me.lvwObjects_a.Width = 120
        '
        'lvwObjects_e
        '
        Me.lvwObjects_e.Tag = "170"
        Me.lvwObjects_e.Text = "Type"
        Me.lvwObjects_e.Width = 162
        '
        'lvwObjects_f
        '
        Me.lvwObjects_f.Tag = "353"
        Me.lvwObjects_f.Text = "Description"
        Me.lvwObjects_f.Width = 353
        '
        'lvwObjects_m
        '
        Me.lvwObjects_m.Tag = "150"
        Me.lvwObjects_m.Text = "Size"
        Me.lvwObjects_m.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwObjects_m.Width = 0
        '
        'lvwObjects_c
        '
        Me.lvwObjects_c.Tag = "150"
        Me.lvwObjects_c.Text = "Owner"
        Me.lvwObjects_c.Width = 0
        '
        'lvwObjects_i
        '
        Me.lvwObjects_i.Tag = "150"
        Me.lvwObjects_i.Text = "Creator"
        Me.lvwObjects_i.Width = 0
        '
        'lvwObjects_d
        '
        Me.lvwObjects_d.Tag = "150"
        Me.lvwObjects_d.Text = "Create Date"
        Me.lvwObjects_d.Width = 0
        '
        'lvwObjects_g
        '
        Me.lvwObjects_g.Tag = "150"
        Me.lvwObjects_g.Text = "Save Date"
        Me.lvwObjects_g.Width = 0
        '
        'lvwObjects_h
        '
        Me.lvwObjects_h.Tag = "150"
        Me.lvwObjects_h.Text = "Restore Date"
        Me.lvwObjects_h.Width = 0
        '
        'lvwObjects_k
        '
        Me.lvwObjects_k.Tag = "150"
        Me.lvwObjects_k.Text = "Last Used"
        Me.lvwObjects_k.Width = 0
        '
        'lvwObjects_l
        '
        Me.lvwObjects_l.Tag = "150"
        Me.lvwObjects_l.Text = "Days Used"
        Me.lvwObjects_l.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwObjects_l.Width = 0
        '
        'lvwObjects_j
        '
        Me.lvwObjects_j.Tag = "150"
        Me.lvwObjects_j.Text = "Create System"
        Me.lvwObjects_j.Width = 0
        '
        'lvwObjects_ds
        '
        Me.lvwObjects_ds.Tag = "150"
        Me.lvwObjects_ds.Text = "Numeric Create Date"
        Me.lvwObjects_ds.Width = 0
        '
        'lvwObjects_gs
        '
        Me.lvwObjects_gs.Tag = "150"
        Me.lvwObjects_gs.Text = "Numeric Save Date"
        Me.lvwObjects_gs.Width = 0
        '
        'lvwObjects_hs
        '
        Me.lvwObjects_hs.Tag = "150"
        Me.lvwObjects_hs.Text = "Numeric Restore Date"
        Me.lvwObjects_hs.Width = 0
        '
        'lvwObjects_ks
        '
        Me.lvwObjects_ks.Tag = "150"
        Me.lvwObjects_ks.Text = "Numeric Last Used"
        Me.lvwObjects_ks.Width = 0
        '
        'lvwObjects_ms
        '
        Me.lvwObjects_ms.Tag = "150"
        Me.lvwObjects_ms.Text = "Size Padded"
        Me.lvwObjects_ms.Width = 0
        '
        'lvwObjects_ls
        '
        Me.lvwObjects_ls.Tag = "150"
        Me.lvwObjects_ls.Text = "Days Used Padded"
        Me.lvwObjects_ls.Width = 0
        '
        'tvwAS400
        '
        Me.tvwAS400.AllowDrop = True
        Me.tvwAS400.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAS400.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.tvwAS400, "11")
        Me.HelpProvider1.SetHelpNavigator(Me.tvwAS400, System.Windows.Forms.HelpNavigator.TopicId)
        Me.tvwAS400.HideSelection = False
        Me.tvwAS400.ImageIndex = 0
        Me.tvwAS400.ImageList = Me.ImageList1
        Me.tvwAS400.Indent = 12
        Me.tvwAS400.Location = New System.Drawing.Point(1, 1)
        Me.tvwAS400.Name = "tvwAS400"
        Me.tvwAS400.SelectedImageIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tvwAS400, False)
        Me.tvwAS400.Size = New System.Drawing.Size(175, 392)
        Me.tvwAS400.Sorted = True
        Me.tvwAS400.TabIndex = 20
        '
        'tabExplorer
        '
        Me.tabExplorer.Controls.Add(Me._tabExplorer_TabPage0)
        Me.tabExplorer.Controls.Add(Me._tabExplorer_TabPage1)
        Me.tabExplorer.Controls.Add(Me._tabExplorer_TabPage2)
        Me.tabExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabExplorer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.tabExplorer, "11")
        Me.HelpProvider1.SetHelpNavigator(Me.tabExplorer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.tabExplorer.ItemSize = New System.Drawing.Size(42, 21)
        Me.tabExplorer.Location = New System.Drawing.Point(0, 49)
        Me.tabExplorer.Name = "tabExplorer"
        Me.tabExplorer.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tabExplorer, False)
        Me.tabExplorer.Size = New System.Drawing.Size(954, 549)
        Me.tabExplorer.TabIndex = 2
        '
        '_tabExplorer_TabPage0
        '
        Me._tabExplorer_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._tabExplorer_TabPage0.Controls.Add(Me.splitRepo)
        Me._tabExplorer_TabPage0.Controls.Add(Me.pnlRepo)
        Me._tabExplorer_TabPage0.Controls.Add(Me.splitExplorer)
        Me._tabExplorer_TabPage0.Controls.Add(Me.pnlExplorer)
        Me._tabExplorer_TabPage0.Location = New System.Drawing.Point(4, 25)
        Me._tabExplorer_TabPage0.Name = "_tabExplorer_TabPage0"
        Me._tabExplorer_TabPage0.Size = New System.Drawing.Size(946, 520)
        Me._tabExplorer_TabPage0.TabIndex = 0
        Me._tabExplorer_TabPage0.Text = "Existing"
        '
        'splitRepo
        '
        Me.splitRepo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.splitRepo.Location = New System.Drawing.Point(557, 0)
        Me.splitRepo.Name = "splitRepo"
        '
        'splitRepo.Panel1
        '
        Me.splitRepo.Panel1.Controls.Add(Me.cmdSwsLogin)
        Me.splitRepo.Panel1.Controls.Add(Me.tvwRepo)
        '
        'splitRepo.Panel2
        '
        Me.splitRepo.Panel2.Controls.Add(Me.lvwObjectsRepo)
        Me.splitRepo.Size = New System.Drawing.Size(389, 434)
        Me.splitRepo.SplitterDistance = 128
        Me.splitRepo.TabIndex = 30
        Me.splitRepo.Text = "SplitContainer1"
        '
        'cmdSwsLogin
        '
        Me.cmdSwsLogin.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdSwsLogin.Location = New System.Drawing.Point(3, 8)
        Me.cmdSwsLogin.Name = "cmdSwsLogin"
        Me.cmdSwsLogin.Size = New System.Drawing.Size(122, 23)
        Me.cmdSwsLogin.TabIndex = 1
        Me.cmdSwsLogin.Text = "Log on to SWS"
        Me.cmdSwsLogin.UseVisualStyleBackColor = True
        Me.cmdSwsLogin.Visible = False
        '
        'tvwRepo
        '
        Me.tvwRepo.Cursor = System.Windows.Forms.Cursors.Default
        Me.tvwRepo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwRepo.ImageIndex = 5
        Me.tvwRepo.ImageList = Me.ImageList1
        Me.tvwRepo.Indent = 12
        Me.tvwRepo.Location = New System.Drawing.Point(0, 0)
        Me.tvwRepo.Name = "tvwRepo"
        Me.tvwRepo.SelectedImageIndex = 1
        Me.tvwRepo.Size = New System.Drawing.Size(128, 434)
        Me.tvwRepo.TabIndex = 0
        '
        'lvwObjectsRepo
        '
        Me.lvwObjectsRepo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colDateCrt, Me.colLastMod})
        Me.lvwObjectsRepo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwObjectsRepo.HideSelection = False
        Me.lvwObjectsRepo.Location = New System.Drawing.Point(0, 0)
        Me.lvwObjectsRepo.Name = "lvwObjectsRepo"
        Me.lvwObjectsRepo.Size = New System.Drawing.Size(257, 434)
        Me.lvwObjectsRepo.TabIndex = 0
        Me.lvwObjectsRepo.UseCompatibleStateImageBehavior = False
        Me.lvwObjectsRepo.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 375
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 120
        '
        'colDateCrt
        '
        Me.colDateCrt.Text = "Date Created"
        Me.colDateCrt.Width = 120
        '
        'colLastMod
        '
        Me.colLastMod.Text = "Last Accessed"
        Me.colLastMod.Width = 100
        '
        'pnlRepo
        '
        Me.pnlRepo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlRepo.Location = New System.Drawing.Point(557, 0)
        Me.pnlRepo.Name = "pnlRepo"
        Me.pnlRepo.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlRepo.Size = New System.Drawing.Size(389, 40)
        Me.pnlRepo.TabIndex = 29
        '
        'splitExplorer
        '
        Me.splitExplorer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitExplorer.Location = New System.Drawing.Point(0, 40)
        Me.splitExplorer.Name = "splitExplorer"
        '
        'splitExplorer.Panel1
        '
        Me.splitExplorer.Panel1.Controls.Add(Me.tvwAS400)
        Me.splitExplorer.Panel1.Padding = New System.Windows.Forms.Padding(1)
        '
        'splitExplorer.Panel2
        '
        Me.splitExplorer.Panel2.Controls.Add(Me.cboRepoType)
        Me.splitExplorer.Panel2.Controls.Add(Me.txtExplorerMessage)
        Me.splitExplorer.Panel2.Controls.Add(Me.lvwObjects)
        Me.splitExplorer.Panel2.Padding = New System.Windows.Forms.Padding(1)
        Me.splitExplorer.Size = New System.Drawing.Size(389, 394)
        Me.splitExplorer.SplitterDistance = 177
        Me.splitExplorer.TabIndex = 27
        Me.splitExplorer.Text = "SplitContainer1"
        '
        'cboRepoType
        '
        Me.cboRepoType.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cboRepoType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRepoType.FormattingEnabled = True
        Me.cboRepoType.Items.AddRange(New Object() {"Viewpoint objects and output files", "Viewpoint objects ", "Views", "Host Reports", "Client Reports", "Scripts", "Client Tables", "Host Tables", "Applications", "Dashboards", "Excel Files", "PDF Files", "Text Files", "HTML Files"})
        Me.cboRepoType.Location = New System.Drawing.Point(-13, -14)
        Me.cboRepoType.Name = "cboRepoType"
        Me.cboRepoType.Size = New System.Drawing.Size(187, 22)
        Me.cboRepoType.TabIndex = 32
        Me.cboRepoType.Visible = False
        '
        'txtExplorerMessage
        '
        Me.txtExplorerMessage.AcceptsReturn = True
        Me.txtExplorerMessage.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtExplorerMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtExplorerMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExplorerMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExplorerMessage.Enabled = False
        Me.txtExplorerMessage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExplorerMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExplorerMessage.Location = New System.Drawing.Point(4, 38)
        Me.txtExplorerMessage.MaxLength = 0
        Me.txtExplorerMessage.Name = "txtExplorerMessage"
        Me.txtExplorerMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExplorerMessage.Size = New System.Drawing.Size(200, 13)
        Me.txtExplorerMessage.TabIndex = 22
        Me.txtExplorerMessage.Text = "ViewPoint Explorer Message"
        Me.txtExplorerMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtExplorerMessage.Visible = False
        '
        'pnlExplorer
        '
        Me.pnlExplorer.Controls.Add(Me.cboLibrary)
        Me.pnlExplorer.Controls.Add(Me.lblRepoSelection)
        Me.pnlExplorer.Controls.Add(Me.lblRepoType)
        Me.pnlExplorer.Controls.Add(Me.lblCurRepoSelLabel)
        Me.pnlExplorer.Controls.Add(Me.lblLib)
        Me.pnlExplorer.Controls.Add(Me.cboType)
        Me.pnlExplorer.Controls.Add(Me.lblFile)
        Me.pnlExplorer.Controls.Add(Me.txtView)
        Me.pnlExplorer.Controls.Add(Me.lblType)
        Me.pnlExplorer.Location = New System.Drawing.Point(0, 0)
        Me.pnlExplorer.Name = "pnlExplorer"
        Me.pnlExplorer.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlExplorer.Size = New System.Drawing.Size(389, 40)
        Me.pnlExplorer.TabIndex = 28
        '
        'lblRepoSelection
        '
        Me.lblRepoSelection.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRepoSelection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRepoSelection.Location = New System.Drawing.Point(163, 20)
        Me.lblRepoSelection.Name = "lblRepoSelection"
        Me.lblRepoSelection.Size = New System.Drawing.Size(28, 13)
        Me.lblRepoSelection.TabIndex = 34
        Me.lblRepoSelection.Visible = False
        '
        'lblRepoType
        '
        Me.lblRepoType.AutoSize = True
        Me.lblRepoType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepoType.Location = New System.Drawing.Point(87, 30)
        Me.lblRepoType.Name = "lblRepoType"
        Me.lblRepoType.Size = New System.Drawing.Size(64, 14)
        Me.lblRepoType.TabIndex = 33
        Me.lblRepoType.Text = "Apply Filter:"
        Me.lblRepoType.Visible = False
        '
        'lblCurRepoSelLabel
        '
        Me.lblCurRepoSelLabel.AutoSize = True
        Me.lblCurRepoSelLabel.Location = New System.Drawing.Point(3, 30)
        Me.lblCurRepoSelLabel.Name = "lblCurRepoSelLabel"
        Me.lblCurRepoSelLabel.Size = New System.Drawing.Size(79, 14)
        Me.lblCurRepoSelLabel.TabIndex = 32
        Me.lblCurRepoSelLabel.Text = "Current Folder:"
        Me.lblCurRepoSelLabel.Visible = False
        '
        'lblLib
        '
        Me.lblLib.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.lblLib.AutoSize = True
        Me.lblLib.BackColor = System.Drawing.Color.Transparent
        Me.lblLib.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLib.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLib.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLib.Location = New System.Drawing.Point(0, 10)
        Me.lblLib.Name = "lblLib"
        Me.lblLib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLib.Size = New System.Drawing.Size(44, 14)
        Me.lblLib.TabIndex = 1
        Me.lblLib.Text = "Library:"
        '
        'cboType
        '
        Me.cboType.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.cboType.BackColor = System.Drawing.SystemColors.Window
        Me.cboType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboType.FormattingEnabled = True
        Me.cboType.Items.AddRange(New Object() {"all SEQUEL Objects", "SEQUEL Views", "SEQUEL Reports", "SEQUEL Client Reports", "SEQUEL Scripts", "SEQUEL Tables", "SEQUEL Client Tables", "SEQUEL Applications", "SEQUEL Dashboards"})
        Me.cboType.Location = New System.Drawing.Point(396, 7)
        Me.cboType.MaxDropDownItems = 10
        Me.cboType.Name = "cboType"
        Me.cboType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboType.Size = New System.Drawing.Size(140, 22)
        Me.cboType.TabIndex = 6
        '
        'cboLibrary
        '
        Me.cboLibrary.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.cboLibrary.BackColor = System.Drawing.SystemColors.Window
        Me.cboLibrary.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLibrary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLibrary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLibrary.FormattingEnabled = True
        Me.cboLibrary.Items.AddRange(New Object() {"*LIBL", "*USRLIBL", "*ALLUSR", "*ALL", "*CUSTOM"})
        Me.cboLibrary.Location = New System.Drawing.Point(55, 5)
        Me.cboLibrary.Name = "cboLibrary"
        Me.cboLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLibrary.Size = New System.Drawing.Size(107, 22)
        Me.cboLibrary.TabIndex = 2
        '
        'lblFile
        '
        Me.lblFile.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.lblFile.AutoSize = True
        Me.lblFile.BackColor = System.Drawing.Color.Transparent
        Me.lblFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFile.Location = New System.Drawing.Point(182, 10)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFile.Size = New System.Drawing.Size(37, 14)
        Me.lblFile.TabIndex = 3
        Me.lblFile.Text = "Name:"
        '
        'txtView
        '
        Me.txtView.AcceptsReturn = True
        Me.txtView.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.txtView.BackColor = System.Drawing.SystemColors.Window
        Me.txtView.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtView.Location = New System.Drawing.Point(225, 7)
        Me.txtView.MaxLength = 0
        Me.txtView.Name = "txtView"
        Me.txtView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtView.Size = New System.Drawing.Size(107, 20)
        Me.txtView.TabIndex = 4
        '
        'lblType
        '
        Me.lblType.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.lblType.AutoSize = True
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblType.Location = New System.Drawing.Point(356, 10)
        Me.lblType.Name = "lblType"
        Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblType.Size = New System.Drawing.Size(33, 14)
        Me.lblType.TabIndex = 5
        Me.lblType.Text = "Type:"
        '
        '_tabExplorer_TabPage1
        '
        Me._tabExplorer_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me._tabExplorer_TabPage1.Controls.Add(Me.pnlRecentRepo)
        Me._tabExplorer_TabPage1.Controls.Add(Me.pnlRecent)
        Me._tabExplorer_TabPage1.Location = New System.Drawing.Point(4, 25)
        Me._tabExplorer_TabPage1.Name = "_tabExplorer_TabPage1"
        Me._tabExplorer_TabPage1.Size = New System.Drawing.Size(946, 520)
        Me._tabExplorer_TabPage1.TabIndex = 1
        Me._tabExplorer_TabPage1.Text = "Recent"
        '
        'pnlRecentRepo
        '
        Me.pnlRecentRepo.Controls.Add(Me.cboRecentRepository)
        Me.pnlRecentRepo.Controls.Add(Me.lblRepositoryRepo)
        Me.pnlRecentRepo.Controls.Add(Me.lvwRecentRepo)
        Me.pnlRecentRepo.Location = New System.Drawing.Point(346, 2)
        Me.pnlRecentRepo.Name = "pnlRecentRepo"
        Me.pnlRecentRepo.Size = New System.Drawing.Size(432, 430)
        Me.pnlRecentRepo.TabIndex = 28
        '
        'cboRecentRepository
        '
        Me.cboRecentRepository.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecentRepository.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRecentRepository.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecentRepository.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRecentRepository.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRecentRepository.FormattingEnabled = True
        Me.cboRecentRepository.Location = New System.Drawing.Point(74, 3)
        Me.cboRecentRepository.Name = "cboRecentRepository"
        Me.cboRecentRepository.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRecentRepository.Size = New System.Drawing.Size(236, 22)
        Me.cboRecentRepository.Sorted = True
        Me.cboRecentRepository.TabIndex = 30
        '
        'lblRepositoryRepo
        '
        Me.lblRepositoryRepo.AutoSize = True
        Me.lblRepositoryRepo.BackColor = System.Drawing.Color.Transparent
        Me.lblRepositoryRepo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRepositoryRepo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepositoryRepo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepositoryRepo.Location = New System.Drawing.Point(6, 6)
        Me.lblRepositoryRepo.Name = "lblRepositoryRepo"
        Me.lblRepositoryRepo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRepositoryRepo.Size = New System.Drawing.Size(62, 14)
        Me.lblRepositoryRepo.TabIndex = 31
        Me.lblRepositoryRepo.Text = "Repository:"
        '
        'lvwRecentRepo
        '
        Me.lvwRecentRepo.AllowColumnReorder = True
        Me.lvwRecentRepo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lvwRecentRepo.BackColor = System.Drawing.SystemColors.Window
        Me.lvwRecentRepo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwRecentRepo_a, Me.lvwRecentRepo_b, Me.lvwRecentRepo_c, Me.lvwRecentRepo_d, Me.lvwRecentRepo_e, Me.lvwRecentRepo_f})
        Me.lvwRecentRepo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRecentRepo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwRecentRepo.FullRowSelect = True
        Me.lvwRecentRepo.HideSelection = False
        Me.lvwRecentRepo.LargeImageList = Me.imgListLarge
        Me.lvwRecentRepo.Location = New System.Drawing.Point(-2, 31)
        Me.lvwRecentRepo.Name = "lvwRecentRepo"
        Me.lvwRecentRepo.Size = New System.Drawing.Size(434, 397)
        Me.lvwRecentRepo.SmallImageList = Me.ImageList1
        Me.lvwRecentRepo.TabIndex = 28
        Me.lvwRecentRepo.UseCompatibleStateImageBehavior = False
        Me.lvwRecentRepo.View = System.Windows.Forms.View.Details
        '
        'lvwRecentRepo_a
        '
        Me.lvwRecentRepo_a.Tag = "0"
        Me.lvwRecentRepo_a.Text = "Name"
        Me.lvwRecentRepo_a.Width = 177
        '
        'lvwRecentRepo_b
        '
        Me.lvwRecentRepo_b.DisplayIndex = 2
        Me.lvwRecentRepo_b.Tag = "0"
        Me.lvwRecentRepo_b.Text = "Type"
        Me.lvwRecentRepo_b.Width = 142
        '
        'lvwRecentRepo_c
        '
        Me.lvwRecentRepo_c.DisplayIndex = 3
        Me.lvwRecentRepo_c.Tag = "0"
        Me.lvwRecentRepo_c.Text = "Accessed"
        Me.lvwRecentRepo_c.Width = 236
        '
        'lvwRecentRepo_d
        '
        Me.lvwRecentRepo_d.DisplayIndex = 4
        Me.lvwRecentRepo_d.Tag = "0"
        Me.lvwRecentRepo_d.Text = "Description"
        Me.lvwRecentRepo_d.Width = 353
        '
        'lvwRecentRepo_e
        '
        Me.lvwRecentRepo_e.DisplayIndex = 1
        Me.lvwRecentRepo_e.Text = "Folder"
        Me.lvwRecentRepo_e.Width = 177
        '
        'lvwRecentRepo_f
        '
        Me.lvwRecentRepo_f.Text = "NumericDateAccessed"
        Me.lvwRecentRepo_f.Width = 0
        '
        'pnlRecent
        '
        Me.pnlRecent.Controls.Add(Me.cboRecentHost)
        Me.pnlRecent.Controls.Add(Me.lvwRecent)
        Me.pnlRecent.Controls.Add(Me._Label1_4)
        Me.pnlRecent.Location = New System.Drawing.Point(3, 2)
        Me.pnlRecent.Name = "pnlRecent"
        Me.pnlRecent.Size = New System.Drawing.Size(267, 430)
        Me.pnlRecent.TabIndex = 27
        '
        'cboRecentHost
        '
        Me.cboRecentHost.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecentHost.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRecentHost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecentHost.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRecentHost.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRecentHost.FormattingEnabled = True
        Me.cboRecentHost.Location = New System.Drawing.Point(56, 3)
        Me.cboRecentHost.Name = "cboRecentHost"
        Me.cboRecentHost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRecentHost.Size = New System.Drawing.Size(171, 22)
        Me.cboRecentHost.Sorted = True
        Me.cboRecentHost.TabIndex = 27
        '
        'lvwRecent
        '
        Me.lvwRecent.AllowColumnReorder = True
        Me.lvwRecent.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lvwRecent.BackColor = System.Drawing.SystemColors.Window
        Me.lvwRecent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwRecent_a, Me.lvwRecent_b, Me.lvwRecent_c, Me.lvwRecent_d, Me.lvwRecent_e, Me.lvwRecent_f})
        Me.lvwRecent.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRecent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwRecent.FullRowSelect = True
        Me.lvwRecent.HideSelection = False
        Me.lvwRecent.LargeImageList = Me.imgListLarge
        Me.lvwRecent.Location = New System.Drawing.Point(-2, 31)
        Me.lvwRecent.Name = "lvwRecent"
        Me.lvwRecent.Size = New System.Drawing.Size(271, 397)
        Me.lvwRecent.SmallImageList = Me.ImageList1
        Me.lvwRecent.TabIndex = 28
        Me.lvwRecent.UseCompatibleStateImageBehavior = False
        Me.lvwRecent.View = System.Windows.Forms.View.Details
        '
        'lvwRecent_a
        '
        Me.lvwRecent_a.Tag = "0"
        Me.lvwRecent_a.Text = "Name"
        Me.lvwRecent_a.Width = 177
        '
        'lvwRecent_b
        '
        Me.lvwRecent_b.Tag = "0"
        Me.lvwRecent_b.Text = "Type"
        Me.lvwRecent_b.Width = 142
        '
        'lvwRecent_c
        '
        Me.lvwRecent_c.Tag = "0"
        Me.lvwRecent_c.Text = "Accessed"
        Me.lvwRecent_c.Width = 236
        '
        'lvwRecent_d
        '
        Me.lvwRecent_d.Tag = "0"
        Me.lvwRecent_d.Text = "Description"
        Me.lvwRecent_d.Width = 353
        '
        'lvwRecent_e
        '
        Me.lvwRecent_e.Tag = "0"
        Me.lvwRecent_e.Text = "Library"
        Me.lvwRecent_e.Width = 170
        '
        'lvwRecent_f
        '
        Me.lvwRecent_f.Text = "NumericDateAccessed"
        Me.lvwRecent_f.Width = 0
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(6, 6)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(46, 14)
        Me._Label1_4.TabIndex = 29
        Me._Label1_4.Text = "System:"
        '
        '_tabExplorer_TabPage2
        '
        Me._tabExplorer_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me._tabExplorer_TabPage2.Controls.Add(Me.lvwNew)
        Me._tabExplorer_TabPage2.Location = New System.Drawing.Point(4, 25)
        Me._tabExplorer_TabPage2.Name = "_tabExplorer_TabPage2"
        Me._tabExplorer_TabPage2.Size = New System.Drawing.Size(946, 520)
        Me._tabExplorer_TabPage2.TabIndex = 2
        Me._tabExplorer_TabPage2.Text = "New"
        '
        'lvwNew
        '
        Me.lvwNew.BackColor = System.Drawing.SystemColors.Window
        Me.lvwNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwNew.HideSelection = False
        Me.lvwNew.LargeImageList = Me.imgListLarge
        Me.lvwNew.Location = New System.Drawing.Point(0, 0)
        Me.lvwNew.Name = "lvwNew"
        Me.lvwNew.Size = New System.Drawing.Size(946, 520)
        Me.lvwNew.TabIndex = 18
        Me.lvwNew.UseCompatibleStateImageBehavior = False
        Me.lvwNew.View = System.Windows.Forms.View.Tile
        '
        'cmsNoObjectPopup
        '
        Me.cmsNoObjectPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsLibraryPaste})
        Me.cmsNoObjectPopup.Name = "cmsLibrary"
        Me.cmsNoObjectPopup.Size = New System.Drawing.Size(103, 26)
        '
        'cmsLibraryPaste
        '
        Me.cmsLibraryPaste.Name = "cmsLibraryPaste"
        Me.cmsLibraryPaste.Size = New System.Drawing.Size(102, 22)
        Me.cmsLibraryPaste.Text = "&Paste"
        '
        'cmsObjectPopup
        '
        Me.cmsObjectPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDisplay, Me.cmsDisplayInExcel, Me.cmsDisplayInPDF, Me.cmsOpen, Me.cmsOpenUnderlying, Me.ToolStripSeparator18, Me.cmsNew, Me.ToolStripSeparator7, Me.cmsSaveResultsAs, Me.cmsEmailRecipient, Me.cmsPrint, Me.cmsRunScriptNow, Me.cmsRunScriptBatch, Me.ToolStripSeparator12, Me.cmsCut, Me.cmsCopy, Me.cmsPaste, Me.ToolStripSeparator14, Me.cmsCreateShortcut, Me.cmsDelete, Me.cmsRename, Me.ToolStripSeparator13, Me.cmsRecoverView, Me.cmsProperties})
        Me.cmsObjectPopup.Name = "cmsObjectPopup"
        Me.cmsObjectPopup.Size = New System.Drawing.Size(196, 452)
        '
        'cmsDisplay
        '
        Me.cmsDisplay.Image = CType(resources.GetObject("cmsDisplay.Image"), System.Drawing.Image)
        Me.cmsDisplay.Name = "cmsDisplay"
        Me.cmsDisplay.Size = New System.Drawing.Size(195, 22)
        Me.cmsDisplay.Text = "&Display Results"
        '
        'cmsDisplayInExcel
        '
        Me.cmsDisplayInExcel.Image = CType(resources.GetObject("cmsDisplayInExcel.Image"), System.Drawing.Image)
        Me.cmsDisplayInExcel.Name = "cmsDisplayInExcel"
        Me.cmsDisplayInExcel.Size = New System.Drawing.Size(195, 22)
        Me.cmsDisplayInExcel.Text = "Display Results In Excel"
        '
        'cmsDisplayInPDF
        '
        Me.cmsDisplayInPDF.Image = CType(resources.GetObject("cmsDisplayInPDF.Image"), System.Drawing.Image)
        Me.cmsDisplayInPDF.Name = "cmsDisplayInPDF"
        Me.cmsDisplayInPDF.Size = New System.Drawing.Size(195, 22)
        Me.cmsDisplayInPDF.Text = "Display Results in PDF"
        '
        'cmsOpen
        '
        Me.cmsOpen.Enabled = False
        Me.cmsOpen.Image = CType(resources.GetObject("cmsOpen.Image"), System.Drawing.Image)
        Me.cmsOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsOpen.Name = "cmsOpen"
        Me.cmsOpen.ShortcutKeys = System.Windows.Forms.Keys.O Or System.Windows.Forms.Keys.Control
        Me.cmsOpen.Size = New System.Drawing.Size(195, 22)
        Me.cmsOpen.Text = "&Design"
        '
        'cmsOpenUnderlying
        '
        Me.cmsOpenUnderlying.Enabled = False
        Me.cmsOpenUnderlying.Name = "cmsOpenUnderlying"
        Me.cmsOpenUnderlying.Size = New System.Drawing.Size(195, 22)
        Me.cmsOpenUnderlying.Text = "Open &Underlying View"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(192, 6)
        '
        'cmsNew
        '
        Me.cmsNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsNewView, Me.cmsNewTable, Me.cmsNewClientTable, Me.cmsNewReport, Me.cmsNewClientReport, Me.cmsNewScript, Me.cmsNewScriptView, Me.cmsNewDashboard, Me.cmsNewApplication, Me.cmsUseTemplate, Me.cmsUseMapTemplate, Me.cmsNewScriptSet})
        Me.cmsNew.Enabled = False
        Me.cmsNew.Image = CType(resources.GetObject("cmsNew.Image"), System.Drawing.Image)
        Me.cmsNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsNew.Name = "cmsNew"
        Me.cmsNew.ShortcutKeys = System.Windows.Forms.Keys.N Or System.Windows.Forms.Keys.Control
        Me.cmsNew.Size = New System.Drawing.Size(195, 22)
        Me.cmsNew.Text = "&New"
        '
        'cmsNewView
        '
        Me.cmsNewView.Image = CType(resources.GetObject("cmsNewView.Image"), System.Drawing.Image)
        Me.cmsNewView.Name = "cmsNewView"
        Me.cmsNewView.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewView.Text = "&View"
        '
        'cmsNewTable
        '
        Me.cmsNewTable.Image = CType(resources.GetObject("cmsNewTable.Image"), System.Drawing.Image)
        Me.cmsNewTable.Name = "cmsNewTable"
        Me.cmsNewTable.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewTable.Text = "&Table"
        '
        'cmsNewClientTable
        '
        Me.cmsNewClientTable.Image = CType(resources.GetObject("cmsNewClientTable.Image"), System.Drawing.Image)
        Me.cmsNewClientTable.Name = "cmsNewClientTable"
        Me.cmsNewClientTable.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewClientTable.Text = "C&lient Table"
        '
        'cmsNewReport
        '
        Me.cmsNewReport.Image = CType(resources.GetObject("cmsNewReport.Image"), System.Drawing.Image)
        Me.cmsNewReport.Name = "cmsNewReport"
        Me.cmsNewReport.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewReport.Text = "&Report"
        '
        'cmsNewClientReport
        '
        Me.cmsNewClientReport.Image = CType(resources.GetObject("cmsNewClientReport.Image"), System.Drawing.Image)
        Me.cmsNewClientReport.Name = "cmsNewClientReport"
        Me.cmsNewClientReport.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewClientReport.Text = "&Client Report"
        '
        'cmsNewScript
        '
        Me.cmsNewScript.Image = CType(resources.GetObject("cmsNewScript.Image"), System.Drawing.Image)
        Me.cmsNewScript.Name = "cmsNewScript"
        Me.cmsNewScript.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewScript.Text = "&Script"
        '
        'cmsNewScriptView
        '
        Me.cmsNewScriptView.Image = CType(resources.GetObject("cmsNewScriptView.Image"), System.Drawing.Image)
        Me.cmsNewScriptView.Name = "cmsNewScriptView"
        Me.cmsNewScriptView.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewScriptView.Text = "Scri&pt View"
        '
        'cmsNewDashboard
        '
        Me.cmsNewDashboard.Image = CType(resources.GetObject("cmsNewDashboard.Image"), System.Drawing.Image)
        Me.cmsNewDashboard.Name = "cmsNewDashboard"
        Me.cmsNewDashboard.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewDashboard.Text = "&Dashboard"
        '
        'cmsNewApplication
        '
        Me.cmsNewApplication.Image = CType(resources.GetObject("cmsNewApplication.Image"), System.Drawing.Image)
        Me.cmsNewApplication.Name = "cmsNewApplication"
        Me.cmsNewApplication.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewApplication.Text = "&Application"
        '
        'cmsUseTemplate
        '
        Me.cmsUseTemplate.Image = CType(resources.GetObject("cmsUseTemplate.Image"), System.Drawing.Image)
        Me.cmsUseTemplate.Name = "cmsUseTemplate"
        Me.cmsUseTemplate.Size = New System.Drawing.Size(246, 22)
        Me.cmsUseTemplate.Text = "&Use This View as a Template"
        Me.cmsUseTemplate.Visible = False
        '
        'cmsUseMapTemplate
        '
        Me.cmsUseMapTemplate.Name = "cmsUseMapTemplate"
        Me.cmsUseMapTemplate.Size = New System.Drawing.Size(246, 22)
        Me.cmsUseMapTemplate.Text = "Use This View as a Map Template"
        Me.cmsUseMapTemplate.Visible = False
        '
        'cmsNewScriptSet
        '
        Me.cmsNewScriptSet.Image = CType(resources.GetObject("cmsNewScriptSet.Image"), System.Drawing.Image)
        Me.cmsNewScriptSet.Name = "cmsNewScriptSet"
        Me.cmsNewScriptSet.Size = New System.Drawing.Size(246, 22)
        Me.cmsNewScriptSet.Text = "Warehouse Builder Set"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(192, 6)
        '
        'cmsSaveResultsAs
        '
        Me.cmsSaveResultsAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsPCfile, Me.cmsiSeriesPhysicalFile, Me.cmsiSeriesPCDocument, Me.cmsiSeriesRmtTable})
        Me.cmsSaveResultsAs.Image = CType(resources.GetObject("cmsSaveResultsAs.Image"), System.Drawing.Image)
        Me.cmsSaveResultsAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsSaveResultsAs.Name = "cmsSaveResultsAs"
        Me.cmsSaveResultsAs.ShortcutKeys = System.Windows.Forms.Keys.S Or System.Windows.Forms.Keys.Control
        Me.cmsSaveResultsAs.Size = New System.Drawing.Size(195, 22)
        Me.cmsSaveResultsAs.Text = "&Save Results"
        '
        'cmsPCfile
        '
        Me.cmsPCfile.Image = CType(resources.GetObject("cmsPCfile.Image"), System.Drawing.Image)
        Me.cmsPCfile.Name = "cmsPCfile"
        Me.cmsPCfile.Size = New System.Drawing.Size(205, 22)
        Me.cmsPCfile.Text = "PC &File..."
        '
        'cmsiSeriesPhysicalFile
        '
        Me.cmsiSeriesPhysicalFile.Image = CType(resources.GetObject("cmsiSeriesPhysicalFile.Image"), System.Drawing.Image)
        Me.cmsiSeriesPhysicalFile.Name = "cmsiSeriesPhysicalFile"
        Me.cmsiSeriesPhysicalFile.Size = New System.Drawing.Size(205, 22)
        Me.cmsiSeriesPhysicalFile.Text = "&Physical File..."
        '
        'cmsiSeriesPCDocument
        '
        Me.cmsiSeriesPCDocument.Image = CType(resources.GetObject("cmsiSeriesPCDocument.Image"), System.Drawing.Image)
        Me.cmsiSeriesPCDocument.Name = "cmsiSeriesPCDocument"
        Me.cmsiSeriesPCDocument.Size = New System.Drawing.Size(205, 22)
        Me.cmsiSeriesPCDocument.Text = "IFS &Document..."
        '
        'cmsiSeriesRmtTable
        '
        Me.cmsiSeriesRmtTable.Enabled = False
        Me.cmsiSeriesRmtTable.Image = CType(resources.GetObject("cmsiSeriesRmtTable.Image"), System.Drawing.Image)
        Me.cmsiSeriesRmtTable.Name = "cmsiSeriesRmtTable"
        Me.cmsiSeriesRmtTable.Size = New System.Drawing.Size(205, 22)
        Me.cmsiSeriesRmtTable.Text = "&Remote Database Table..."
        '
        'cmsEmailRecipient
        '
        Me.cmsEmailRecipient.Image = CType(resources.GetObject("cmsEmailRecipient.Image"), System.Drawing.Image)
        Me.cmsEmailRecipient.Name = "cmsEmailRecipient"
        Me.cmsEmailRecipient.Size = New System.Drawing.Size(195, 22)
        Me.cmsEmailRecipient.Text = "E&mail"
        '
        'cmsPrint
        '
        Me.cmsPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsPrintPC, Me.cmsPrintiSeries})
        Me.cmsPrint.Image = CType(resources.GetObject("cmsPrint.Image"), System.Drawing.Image)
        Me.cmsPrint.Name = "cmsPrint"
        Me.cmsPrint.Size = New System.Drawing.Size(195, 22)
        Me.cmsPrint.Text = "&Print"
        '
        'cmsPrintPC
        '
        Me.cmsPrintPC.Image = CType(resources.GetObject("cmsPrintPC.Image"), System.Drawing.Image)
        Me.cmsPrintPC.Name = "cmsPrintPC"
        Me.cmsPrintPC.Size = New System.Drawing.Size(157, 22)
        Me.cmsPrintPC.Text = "&PC..."
        '
        'cmsPrintiSeries
        '
        Me.cmsPrintiSeries.Image = CType(resources.GetObject("cmsPrintiSeries.Image"), System.Drawing.Image)
        Me.cmsPrintiSeries.Name = "cmsPrintiSeries"
        Me.cmsPrintiSeries.Size = New System.Drawing.Size(157, 22)
        Me.cmsPrintiSeries.Text = "&Output queue..."
        '
        'cmsRunScriptNow
        '
        Me.cmsRunScriptNow.Enabled = False
        Me.cmsRunScriptNow.Name = "cmsRunScriptNow"
        Me.cmsRunScriptNow.Size = New System.Drawing.Size(195, 22)
        Me.cmsRunScriptNow.Text = "Run Scr&ipt"
        Me.cmsRunScriptNow.Visible = False
        '
        'cmsRunScriptBatch
        '
        Me.cmsRunScriptBatch.Enabled = False
        Me.cmsRunScriptBatch.Name = "cmsRunScriptBatch"
        Me.cmsRunScriptBatch.Size = New System.Drawing.Size(195, 22)
        Me.cmsRunScriptBatch.Text = "S&ubmit Script"
        Me.cmsRunScriptBatch.Visible = False
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(192, 6)
        '
        'cmsCut
        '
        Me.cmsCut.Image = CType(resources.GetObject("cmsCut.Image"), System.Drawing.Image)
        Me.cmsCut.Name = "cmsCut"
        Me.cmsCut.Size = New System.Drawing.Size(195, 22)
        Me.cmsCut.Text = "Cu&t"
        '
        'cmsCopy
        '
        Me.cmsCopy.Image = CType(resources.GetObject("cmsCopy.Image"), System.Drawing.Image)
        Me.cmsCopy.Name = "cmsCopy"
        Me.cmsCopy.Size = New System.Drawing.Size(195, 22)
        Me.cmsCopy.Text = "C&opy"
        '
        'cmsPaste
        '
        Me.cmsPaste.Image = CType(resources.GetObject("cmsPaste.Image"), System.Drawing.Image)
        Me.cmsPaste.Name = "cmsPaste"
        Me.cmsPaste.Size = New System.Drawing.Size(195, 22)
        Me.cmsPaste.Text = "P&aste"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(192, 6)
        '
        'cmsCreateShortcut
        '
        Me.cmsCreateShortcut.Enabled = False
        Me.cmsCreateShortcut.Name = "cmsCreateShortcut"
        Me.cmsCreateShortcut.Size = New System.Drawing.Size(195, 22)
        Me.cmsCreateShortcut.Text = "&Create Shortcut..."
        '
        'cmsDelete
        '
        Me.cmsDelete.Enabled = False
        Me.cmsDelete.Name = "cmsDelete"
        Me.cmsDelete.Size = New System.Drawing.Size(195, 22)
        Me.cmsDelete.Text = "De&lete"
        '
        'cmsRename
        '
        Me.cmsRename.Enabled = False
        Me.cmsRename.Name = "cmsRename"
        Me.cmsRename.Size = New System.Drawing.Size(195, 22)
        Me.cmsRename.Text = "Rena&me"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(192, 6)
        '
        'cmsRecoverView
        '
        Me.cmsRecoverView.Name = "cmsRecoverView"
        Me.cmsRecoverView.Size = New System.Drawing.Size(195, 22)
        Me.cmsRecoverView.Text = "Recover View"
        '
        'cmsProperties
        '
        Me.cmsProperties.Name = "cmsProperties"
        Me.cmsProperties.Size = New System.Drawing.Size(195, 22)
        Me.cmsProperties.Text = "P&roperties..."
        '
        'cmsLibraryPopup
        '
        Me.cmsLibraryPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miMoveHere, Me.miCopyHere, Me.ToolStripSeparator17, Me.miCancelObjDrag})
        Me.cmsLibraryPopup.Name = "cmsLibraryPopup"
        Me.cmsLibraryPopup.Size = New System.Drawing.Size(133, 76)
        '
        'miMoveHere
        '
        Me.miMoveHere.Name = "miMoveHere"
        Me.miMoveHere.Size = New System.Drawing.Size(132, 22)
        Me.miMoveHere.Text = "&Move Here"
        '
        'miCopyHere
        '
        Me.miCopyHere.Name = "miCopyHere"
        Me.miCopyHere.Size = New System.Drawing.Size(132, 22)
        Me.miCopyHere.Text = "&Copy Here"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(129, 6)
        '
        'miCancelObjDrag
        '
        Me.miCancelObjDrag.Name = "miCancelObjDrag"
        Me.miCancelObjDrag.Size = New System.Drawing.Size(132, 22)
        Me.miCancelObjDrag.Text = "C&ancel"
        '
        'tmrSplash
        '
        Me.tmrSplash.Interval = 500
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 598)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(954, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "Test"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(939, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmsNonGalrinorFilePopup
        '
        Me.cmsNonGalrinorFilePopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDownloadFile, Me.cmsOpenFile, Me.cmsDeleteNonGALRINOR})
        Me.cmsNonGalrinorFilePopup.Name = "cmsLibrary"
        Me.cmsNonGalrinorFilePopup.Size = New System.Drawing.Size(129, 70)
        '
        'cmsDownloadFile
        '
        Me.cmsDownloadFile.Name = "cmsDownloadFile"
        Me.cmsDownloadFile.Size = New System.Drawing.Size(128, 22)
        Me.cmsDownloadFile.Text = "&Download"
        '
        'cmsOpenFile
        '
        Me.cmsOpenFile.Name = "cmsOpenFile"
        Me.cmsOpenFile.Size = New System.Drawing.Size(128, 22)
        Me.cmsOpenFile.Text = "&Open"
        '
        'cmsDeleteNonGALRINOR
        '
        Me.cmsDeleteNonGALRINOR.Name = "cmsDeleteNonGALRINOR"
        Me.cmsDeleteNonGALRINOR.Size = New System.Drawing.Size(128, 22)
        Me.cmsDeleteNonGALRINOR.Text = "De&lete"
        '
        'cmsRepoFolderMenu
        '
        Me.cmsRepoFolderMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsRepoCreateFolder, Me.cmsRepoCopyFolder, Me.cmsRepoDeleteFolder, Me.cmsRepoPasteFolder, Me.cmsRepoRenameFolder})
        Me.cmsRepoFolderMenu.Name = "cmsRepoFolderMenu"
        Me.cmsRepoFolderMenu.Size = New System.Drawing.Size(118, 114)
        '
        'cmsRepoCreateFolder
        '
        Me.cmsRepoCreateFolder.Name = "cmsRepoCreateFolder"
        Me.cmsRepoCreateFolder.Size = New System.Drawing.Size(117, 22)
        Me.cmsRepoCreateFolder.Text = "Create"
        '
        'cmsRepoCopyFolder
        '
        Me.cmsRepoCopyFolder.Name = "cmsRepoCopyFolder"
        Me.cmsRepoCopyFolder.Size = New System.Drawing.Size(117, 22)
        Me.cmsRepoCopyFolder.Text = "Copy"
        '
        'cmsRepoDeleteFolder
        '
        Me.cmsRepoDeleteFolder.Name = "cmsRepoDeleteFolder"
        Me.cmsRepoDeleteFolder.Size = New System.Drawing.Size(117, 22)
        Me.cmsRepoDeleteFolder.Text = "Delete"
        '
        'cmsRepoPasteFolder
        '
        Me.cmsRepoPasteFolder.Name = "cmsRepoPasteFolder"
        Me.cmsRepoPasteFolder.Size = New System.Drawing.Size(117, 22)
        Me.cmsRepoPasteFolder.Text = "Paste"
        '
        'cmsRepoRenameFolder
        '
        Me.cmsRepoRenameFolder.Name = "cmsRepoRenameFolder"
        Me.cmsRepoRenameFolder.Size = New System.Drawing.Size(117, 22)
        Me.cmsRepoRenameFolder.Text = "Rename"
        '
        'frmExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 620)
        Me.Controls.Add(Me.tabExplorer)
        Me.Controls.Add(Me.ToolStripExplorer)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "15011")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 11)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(375, 335)
        Me.Name = "frmExplorer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Tag = "ViewPoint Explorer"
        Me.Text = "ViewPoint"
        Me.cmsObjDescPopup.ResumeLayout(False)
        Me.cmsLibraryFilter.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripExplorer.ResumeLayout(False)
        Me.ToolStripExplorer.PerformLayout()
        Me.tabExplorer.ResumeLayout(False)
        Me._tabExplorer_TabPage0.ResumeLayout(False)
        Me.splitRepo.Panel1.ResumeLayout(False)
        Me.splitRepo.Panel2.ResumeLayout(False)
        CType(Me.splitRepo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitRepo.ResumeLayout(False)
        Me.splitExplorer.Panel1.ResumeLayout(False)
        Me.splitExplorer.Panel2.ResumeLayout(False)
        Me.splitExplorer.Panel2.PerformLayout()
        CType(Me.splitExplorer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitExplorer.ResumeLayout(False)
        Me.pnlExplorer.ResumeLayout(False)
        Me.pnlExplorer.PerformLayout()
        Me._tabExplorer_TabPage1.ResumeLayout(False)
        Me.pnlRecentRepo.ResumeLayout(False)
        Me.pnlRecentRepo.PerformLayout()
        Me.pnlRecent.ResumeLayout(False)
        Me.pnlRecent.PerformLayout()
        Me._tabExplorer_TabPage2.ResumeLayout(False)
        Me.cmsNoObjectPopup.ResumeLayout(False)
        Me.cmsObjectPopup.ResumeLayout(False)
        Me.cmsLibraryPopup.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.cmsNonGalrinorFilePopup.ResumeLayout(False)
        Me.cmsRepoFolderMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
