namespace SEQUEL.Dashboard
{
	partial class frmDesign
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.mnuMain = new System.Windows.Forms.MenuStrip();
			this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.newToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.openToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.pcFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.systemIObjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.openRepositoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.saveToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.saveAsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.pCFileToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.systemIObjectToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.saveToRepositoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.previewInBrowserToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
			this.propertiesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.refreshDataToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.repromptAllToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
			this.exitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.insertToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.sequelObjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.graphicToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.textToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.webPageToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ActionButtonToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.gaugeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.chartToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.hiddenDataToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.noHiddenDataMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.optionsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.snapToGridToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.gridSpacingToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.dashboardDefaultsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.tsChangeSystemMenu = new System.Windows.Forms.ToolStripMenuItem();
			this.tsSequelResultsModeMenu = new System.Windows.Forms.ToolStripMenuItem();
			this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.contentsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.indexToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.webCompatibilityToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ShowPropertiesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.contextMenuWorkspace = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.insertToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.sequelObjectToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.graphicToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.textToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.webPageToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.actionButtonToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.gaugeToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.chartToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripSeparator();
			this.pasteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.splitContainer = new System.Windows.Forms.SplitContainer();
			this.panel1 = new SEQUEL.Dashboard.frmDesign.ScrollPanel();
			this.PnlWorkSurface = new System.Windows.Forms.Panel();
			this.propertyGrid = new System.Windows.Forms.PropertyGrid();
			this.lblDebug = new System.Windows.Forms.Label();
			this.cboComponents = new System.Windows.Forms.ComboBox();
			this.lblProperties = new System.Windows.Forms.Label();
			this.contextMenuOnComponent = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.miBringToFront = new System.Windows.Forms.ToolStripMenuItem();
			this.miSendToBack = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem4 = new System.Windows.Forms.ToolStripSeparator();
			this.miCopy = new System.Windows.Forms.ToolStripMenuItem();
			this.miDelete = new System.Windows.Forms.ToolStripMenuItem();
			this.tmrBlink = new System.Windows.Forms.Timer(this.components);
			this.mnuMain.SuspendLayout();
			this.contextMenuWorkspace.SuspendLayout();
			this.splitContainer.Panel1.SuspendLayout();
			this.splitContainer.Panel2.SuspendLayout();
			this.splitContainer.SuspendLayout();
			this.panel1.SuspendLayout();
			this.contextMenuOnComponent.SuspendLayout();
			this.SuspendLayout();
			// 
			// mnuMain
			// 
			this.mnuMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.fileToolStripMenuItem,
			this.insertToolStripMenuItem,
			this.hiddenDataToolStripMenuItem,
			this.optionsToolStripMenuItem,
			this.helpToolStripMenuItem,
			this.ShowPropertiesToolStripMenuItem});
			this.mnuMain.Location = new System.Drawing.Point(0, 0);
			this.mnuMain.Name = "mnuMain";
			this.mnuMain.ShowItemToolTips = true;
			this.mnuMain.Size = new System.Drawing.Size(868, 24);
			this.mnuMain.TabIndex = 0;
			this.mnuMain.Text = "menuStrip1";
			// 
			// fileToolStripMenuItem
			// 
			this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.newToolStripMenuItem,
			this.openToolStripMenuItem,
			this.openRepositoryToolStripMenuItem,
			this.saveToolStripMenuItem,
			this.saveAsToolStripMenuItem,
			this.saveToRepositoryToolStripMenuItem,
			this.previewInBrowserToolStripMenuItem,
			this.toolStripMenuItem2,
			this.propertiesToolStripMenuItem,
			this.refreshDataToolStripMenuItem,
			this.repromptAllToolStripMenuItem,
			this.toolStripMenuItem1,
			this.exitToolStripMenuItem});
			this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
			this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
			this.fileToolStripMenuItem.Text = "File";
			this.fileToolStripMenuItem.DropDownClosed += new System.EventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.fileToolStripMenuItem.DropDownOpened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// newToolStripMenuItem
			// 
			this.newToolStripMenuItem.Name = "newToolStripMenuItem";
			this.newToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.newToolStripMenuItem.Text = "New";
			this.newToolStripMenuItem.Click += new System.EventHandler(this.newToolStripMenuItem_Click);
			// 
			// openToolStripMenuItem
			// 
			this.openToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.pcFileToolStripMenuItem,
			this.systemIObjectToolStripMenuItem});
			this.openToolStripMenuItem.Name = "openToolStripMenuItem";
			this.openToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.openToolStripMenuItem.Text = "Open";
			// 
			// pcFileToolStripMenuItem
			// 
			this.pcFileToolStripMenuItem.Name = "pcFileToolStripMenuItem";
			this.pcFileToolStripMenuItem.Size = new System.Drawing.Size(165, 22);
			this.pcFileToolStripMenuItem.Text = "PC File...";
			this.pcFileToolStripMenuItem.Click += new System.EventHandler(this.pcFileToolStripMenuItem_Click);
			// 
			// systemIObjectToolStripMenuItem
			// 
			this.systemIObjectToolStripMenuItem.Name = "systemIObjectToolStripMenuItem";
			this.systemIObjectToolStripMenuItem.Size = new System.Drawing.Size(165, 22);
			this.systemIObjectToolStripMenuItem.Text = "System i Object...";
			this.systemIObjectToolStripMenuItem.Click += new System.EventHandler(this.systemIObjectToolStripMenuItem_Click);
			// 
			// openRepositoryToolStripMenuItem
			// 
			this.openRepositoryToolStripMenuItem.Name = "openRepositoryToolStripMenuItem";
			this.openRepositoryToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.openRepositoryToolStripMenuItem.Text = "Open...";
			this.openRepositoryToolStripMenuItem.Visible = false;
			this.openRepositoryToolStripMenuItem.Click += new System.EventHandler(this.openRepositoryToolStripMenuItem_Click);
			// 
			// saveToolStripMenuItem
			// 
			this.saveToolStripMenuItem.Enabled = false;
			this.saveToolStripMenuItem.Name = "saveToolStripMenuItem";
			this.saveToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.saveToolStripMenuItem.Text = "Save";
			this.saveToolStripMenuItem.Click += new System.EventHandler(this.saveToolStripMenuItem_Click);
			// 
			// saveAsToolStripMenuItem
			// 
			this.saveAsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.pCFileToolStripMenuItem1,
			this.systemIObjectToolStripMenuItem1});
			this.saveAsToolStripMenuItem.Name = "saveAsToolStripMenuItem";
			this.saveAsToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.saveAsToolStripMenuItem.Text = "Save As";
			// 
			// pCFileToolStripMenuItem1
			// 
			this.pCFileToolStripMenuItem1.Name = "pCFileToolStripMenuItem1";
			this.pCFileToolStripMenuItem1.Size = new System.Drawing.Size(165, 22);
			this.pCFileToolStripMenuItem1.Text = "PC File...";
			this.pCFileToolStripMenuItem1.Click += new System.EventHandler(this.pCFileToolStripMenuItem1_Click);
			// 
			// systemIObjectToolStripMenuItem1
			// 
			this.systemIObjectToolStripMenuItem1.Name = "systemIObjectToolStripMenuItem1";
			this.systemIObjectToolStripMenuItem1.Size = new System.Drawing.Size(165, 22);
			this.systemIObjectToolStripMenuItem1.Text = "System i Object...";
			this.systemIObjectToolStripMenuItem1.Click += new System.EventHandler(this.systemIObjectToolStripMenuItem1_Click);
			// 
			// saveToRepositoryToolStripMenuItem
			// 
			this.saveToRepositoryToolStripMenuItem.Name = "saveToRepositoryToolStripMenuItem";
			this.saveToRepositoryToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.saveToRepositoryToolStripMenuItem.Text = "Save As...";
			this.saveToRepositoryToolStripMenuItem.Visible = false;
			this.saveToRepositoryToolStripMenuItem.Click += new System.EventHandler(this.saveToRepositoryToolStripMenuItem_Click);
			// 
			// previewInBrowserToolStripMenuItem
			// 
			this.previewInBrowserToolStripMenuItem.Name = "previewInBrowserToolStripMenuItem";
			this.previewInBrowserToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.previewInBrowserToolStripMenuItem.Text = "Preview in Browser";
			this.previewInBrowserToolStripMenuItem.Visible = false;
			this.previewInBrowserToolStripMenuItem.Click += new System.EventHandler(this.previewInBrowserToolStripMenuItem_Click);
			// 
			// toolStripMenuItem2
			// 
			this.toolStripMenuItem2.Name = "toolStripMenuItem2";
			this.toolStripMenuItem2.Size = new System.Drawing.Size(170, 6);
			// 
			// propertiesToolStripMenuItem
			// 
			this.propertiesToolStripMenuItem.Name = "propertiesToolStripMenuItem";
			this.propertiesToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.propertiesToolStripMenuItem.Text = "Properties";
			this.propertiesToolStripMenuItem.Click += new System.EventHandler(this.propertiesToolStripMenuItem_Click_1);
			// 
			// refreshDataToolStripMenuItem
			// 
			this.refreshDataToolStripMenuItem.Name = "refreshDataToolStripMenuItem";
			this.refreshDataToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.refreshDataToolStripMenuItem.Text = "Refresh Data";
			this.refreshDataToolStripMenuItem.Click += new System.EventHandler(this.refreshDataToolStripMenuItem_Click);
			// 
			// repromptAllToolStripMenuItem
			// 
			this.repromptAllToolStripMenuItem.Name = "repromptAllToolStripMenuItem";
			this.repromptAllToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.repromptAllToolStripMenuItem.Text = "Reprompt All";
			this.repromptAllToolStripMenuItem.Visible = false;
			this.repromptAllToolStripMenuItem.Click += new System.EventHandler(this.repromptAllToolStripMenuItem_Click);
			// 
			// toolStripMenuItem1
			// 
			this.toolStripMenuItem1.Name = "toolStripMenuItem1";
			this.toolStripMenuItem1.Size = new System.Drawing.Size(170, 6);
			// 
			// exitToolStripMenuItem
			// 
			this.exitToolStripMenuItem.Name = "exitToolStripMenuItem";
			this.exitToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.exitToolStripMenuItem.Text = "Exit";
			this.exitToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
			// 
			// insertToolStripMenuItem
			// 
			this.insertToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.sequelObjectToolStripMenuItem,
			this.graphicToolStripMenuItem,
			this.textToolStripMenuItem,
			this.webPageToolStripMenuItem,
			this.ActionButtonToolStripMenuItem,
			this.gaugeToolStripMenuItem,
			this.chartToolStripMenuItem});
			this.insertToolStripMenuItem.Name = "insertToolStripMenuItem";
			this.insertToolStripMenuItem.Size = new System.Drawing.Size(48, 20);
			this.insertToolStripMenuItem.Text = "Insert";
			this.insertToolStripMenuItem.DropDownClosed += new System.EventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.insertToolStripMenuItem.DropDownOpened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// sequelObjectToolStripMenuItem
			// 
			this.sequelObjectToolStripMenuItem.Name = "sequelObjectToolStripMenuItem";
			this.sequelObjectToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.sequelObjectToolStripMenuItem.Text = "Sequel Object...";
			this.sequelObjectToolStripMenuItem.Click += new System.EventHandler(this.sequelObjectToolStripMenuItem_Click);
			// 
			// graphicToolStripMenuItem
			// 
			this.graphicToolStripMenuItem.Name = "graphicToolStripMenuItem";
			this.graphicToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.graphicToolStripMenuItem.Text = "Graphic...";
			this.graphicToolStripMenuItem.Click += new System.EventHandler(this.GraphicToolStripMenuItem_Click);
			// 
			// textToolStripMenuItem
			// 
			this.textToolStripMenuItem.Name = "textToolStripMenuItem";
			this.textToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.textToolStripMenuItem.Text = "Text";
			this.textToolStripMenuItem.Click += new System.EventHandler(this.textToolStripMenuItem_Click);
			// 
			// webPageToolStripMenuItem
			// 
			this.webPageToolStripMenuItem.Name = "webPageToolStripMenuItem";
			this.webPageToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.webPageToolStripMenuItem.Text = "Web Page";
			this.webPageToolStripMenuItem.Click += new System.EventHandler(this.webPageToolStripMenuItem_Click);
			// 
			// ActionButtonToolStripMenuItem
			// 
			this.ActionButtonToolStripMenuItem.Name = "ActionButtonToolStripMenuItem";
			this.ActionButtonToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.ActionButtonToolStripMenuItem.Text = "Action Button";
			this.ActionButtonToolStripMenuItem.Click += new System.EventHandler(this.ActionButtonToolStripMenuItem_Click);
			// 
			// gaugeToolStripMenuItem
			// 
			this.gaugeToolStripMenuItem.Name = "gaugeToolStripMenuItem";
			this.gaugeToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.gaugeToolStripMenuItem.Text = "Gauge...";
			this.gaugeToolStripMenuItem.Click += new System.EventHandler(this.GaugeToolStripMenuItem_Click);
			// 
			// chartToolStripMenuItem
			// 
			this.chartToolStripMenuItem.Name = "chartToolStripMenuItem";
			this.chartToolStripMenuItem.Size = new System.Drawing.Size(156, 22);
			this.chartToolStripMenuItem.Text = "Chart...";
			this.chartToolStripMenuItem.Click += new System.EventHandler(this.chartToolStripMenuItem_Click);
			// 
			// hiddenDataToolStripMenuItem
			// 
			this.hiddenDataToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.noHiddenDataMenuItem});
			this.hiddenDataToolStripMenuItem.Name = "hiddenDataToolStripMenuItem";
			this.hiddenDataToolStripMenuItem.Size = new System.Drawing.Size(85, 20);
			this.hiddenDataToolStripMenuItem.Text = "Hidden Data";
			this.hiddenDataToolStripMenuItem.DropDownClosed += new System.EventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.hiddenDataToolStripMenuItem.DropDownOpening += new System.EventHandler(this.HiddenDataToolStripMenuItem_DropDownOpening);
			this.hiddenDataToolStripMenuItem.DropDownOpened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// noHiddenDataMenuItem
			// 
			this.noHiddenDataMenuItem.Name = "noHiddenDataMenuItem";
			this.noHiddenDataMenuItem.Size = new System.Drawing.Size(159, 22);
			this.noHiddenDataMenuItem.Text = "No Hidden Data";
			this.noHiddenDataMenuItem.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// optionsToolStripMenuItem
			// 
			this.optionsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.snapToGridToolStripMenuItem,
			this.gridSpacingToolStripMenuItem,
			this.dashboardDefaultsToolStripMenuItem,
			this.tsChangeSystemMenu,
			this.tsSequelResultsModeMenu});
			this.optionsToolStripMenuItem.Name = "optionsToolStripMenuItem";
			this.optionsToolStripMenuItem.Size = new System.Drawing.Size(61, 20);
			this.optionsToolStripMenuItem.Text = "Options";
			this.optionsToolStripMenuItem.DropDownClosed += new System.EventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.optionsToolStripMenuItem.DropDownOpened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// snapToGridToolStripMenuItem
			// 
			this.snapToGridToolStripMenuItem.Checked = true;
			this.snapToGridToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked;
			this.snapToGridToolStripMenuItem.Name = "snapToGridToolStripMenuItem";
			this.snapToGridToolStripMenuItem.Size = new System.Drawing.Size(295, 22);
			this.snapToGridToolStripMenuItem.Text = "Snap to Grid";
			this.snapToGridToolStripMenuItem.Visible = false;
			// 
			// gridSpacingToolStripMenuItem
			// 
			this.gridSpacingToolStripMenuItem.Name = "gridSpacingToolStripMenuItem";
			this.gridSpacingToolStripMenuItem.Size = new System.Drawing.Size(295, 22);
			this.gridSpacingToolStripMenuItem.Text = "Grid Spacing...";
			this.gridSpacingToolStripMenuItem.Visible = false;
			// 
			// dashboardDefaultsToolStripMenuItem
			// 
			this.dashboardDefaultsToolStripMenuItem.Name = "dashboardDefaultsToolStripMenuItem";
			this.dashboardDefaultsToolStripMenuItem.Size = new System.Drawing.Size(295, 22);
			this.dashboardDefaultsToolStripMenuItem.Text = "Dashboard Defaults...";
			this.dashboardDefaultsToolStripMenuItem.Click += new System.EventHandler(this.dashboardDefaultsToolStripMenuItem_Click);
			// 
			// tsChangeSystemMenu
			// 
			this.tsChangeSystemMenu.Name = "tsChangeSystemMenu";
			this.tsChangeSystemMenu.Size = new System.Drawing.Size(295, 22);
			this.tsChangeSystemMenu.Text = "Change Sequel Object(s) System/Library...";
			this.tsChangeSystemMenu.Click += new System.EventHandler(this.tsChangeSystemMenu_Click);
			// 
			// tsSequelResultsModeMenu
			// 
			this.tsSequelResultsModeMenu.Name = "tsSequelResultsModeMenu";
			this.tsSequelResultsModeMenu.Size = new System.Drawing.Size(295, 22);
			this.tsSequelResultsModeMenu.Text = "Enter Sequel Results Mode";
			this.tsSequelResultsModeMenu.Click += new System.EventHandler(this.tsSequelResultsModeMenu_Click);
			// 
			// helpToolStripMenuItem
			// 
			this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.contentsToolStripMenuItem,
			this.indexToolStripMenuItem,
			this.webCompatibilityToolStripMenuItem});
			this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
			this.helpToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
			this.helpToolStripMenuItem.Text = "Help";
			this.helpToolStripMenuItem.DropDownClosed += new System.EventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.helpToolStripMenuItem.DropDownOpened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// contentsToolStripMenuItem
			// 
			this.contentsToolStripMenuItem.Name = "contentsToolStripMenuItem";
			this.contentsToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.contentsToolStripMenuItem.Text = "Contents";
			this.contentsToolStripMenuItem.Click += new System.EventHandler(this.contentsToolStripMenuItem_Click);
			// 
			// indexToolStripMenuItem
			// 
			this.indexToolStripMenuItem.Name = "indexToolStripMenuItem";
			this.indexToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.indexToolStripMenuItem.Text = "Index";
			this.indexToolStripMenuItem.Click += new System.EventHandler(this.indexToolStripMenuItem_Click);
			// 
			// webCompatibilityToolStripMenuItem
			// 
			this.webCompatibilityToolStripMenuItem.Name = "webCompatibilityToolStripMenuItem";
			this.webCompatibilityToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.webCompatibilityToolStripMenuItem.Text = "Web Compatibility";
			this.webCompatibilityToolStripMenuItem.Click += new System.EventHandler(this.webCompatibilityToolStripMenuItem_Click);
			// 
			// ShowPropertiesToolStripMenuItem
			// 
			this.ShowPropertiesToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
			this.ShowPropertiesToolStripMenuItem.Name = "ShowPropertiesToolStripMenuItem";
			this.ShowPropertiesToolStripMenuItem.Size = new System.Drawing.Size(27, 20);
			this.ShowPropertiesToolStripMenuItem.Text = ">";
			this.ShowPropertiesToolStripMenuItem.ToolTipText = "Show/Hide Properties Panel";
			this.ShowPropertiesToolStripMenuItem.Click += new System.EventHandler(this.ShowPropertiesToolStripMenuItem_Click);
			// 
			// contextMenuWorkspace
			// 
			this.contextMenuWorkspace.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.insertToolStripMenuItem1,
			this.toolStripMenuItem3,
			this.pasteToolStripMenuItem});
			this.contextMenuWorkspace.Name = "contextMenuStripWorkspace";
			this.contextMenuWorkspace.Size = new System.Drawing.Size(104, 54);
			this.contextMenuWorkspace.Closed += new System.Windows.Forms.ToolStripDropDownClosedEventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.contextMenuWorkspace.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuWorkspace_Opening);
			this.contextMenuWorkspace.Opened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// insertToolStripMenuItem1
			// 
			this.insertToolStripMenuItem1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.sequelObjectToolStripMenuItem1,
			this.graphicToolStripMenuItem1,
			this.textToolStripMenuItem1,
			this.webPageToolStripMenuItem1,
			this.actionButtonToolStripMenuItem1,
			this.gaugeToolStripMenuItem1,
			this.chartToolStripMenuItem1});
			this.insertToolStripMenuItem1.Name = "insertToolStripMenuItem1";
			this.insertToolStripMenuItem1.Size = new System.Drawing.Size(103, 22);
			this.insertToolStripMenuItem1.Text = "Insert";
			// 
			// sequelObjectToolStripMenuItem1
			// 
			this.sequelObjectToolStripMenuItem1.Name = "sequelObjectToolStripMenuItem1";
			this.sequelObjectToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.sequelObjectToolStripMenuItem1.Text = "Sequel Object...";
			this.sequelObjectToolStripMenuItem1.Click += new System.EventHandler(this.SequelObjectToolStripMenuItem1_Click_1);
			// 
			// graphicToolStripMenuItem1
			// 
			this.graphicToolStripMenuItem1.Name = "graphicToolStripMenuItem1";
			this.graphicToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.graphicToolStripMenuItem1.Text = "Graphic...";
			this.graphicToolStripMenuItem1.Click += new System.EventHandler(this.GraphicToolStripMenuItem1_Click);
			// 
			// textToolStripMenuItem1
			// 
			this.textToolStripMenuItem1.Name = "textToolStripMenuItem1";
			this.textToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.textToolStripMenuItem1.Text = "Text";
			this.textToolStripMenuItem1.Click += new System.EventHandler(this.textToolStripMenuItem1_Click);
			// 
			// webPageToolStripMenuItem1
			// 
			this.webPageToolStripMenuItem1.Name = "webPageToolStripMenuItem1";
			this.webPageToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.webPageToolStripMenuItem1.Text = "Web Page";
			this.webPageToolStripMenuItem1.Click += new System.EventHandler(this.webPageToolStripMenuItem1_Click);
			// 
			// actionButtonToolStripMenuItem1
			// 
			this.actionButtonToolStripMenuItem1.Name = "actionButtonToolStripMenuItem1";
			this.actionButtonToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.actionButtonToolStripMenuItem1.Text = "Action Button";
			this.actionButtonToolStripMenuItem1.Click += new System.EventHandler(this.ActionButtonToolStripMenuItem1_Click);
			// 
			// gaugeToolStripMenuItem1
			// 
			this.gaugeToolStripMenuItem1.Name = "gaugeToolStripMenuItem1";
			this.gaugeToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.gaugeToolStripMenuItem1.Text = "Gauge...";
			this.gaugeToolStripMenuItem1.Click += new System.EventHandler(this.gaugeToolStripMenuItem1_Click);
			// 
			// chartToolStripMenuItem1
			// 
			this.chartToolStripMenuItem1.Name = "chartToolStripMenuItem1";
			this.chartToolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
			this.chartToolStripMenuItem1.Text = "Chart...";
			this.chartToolStripMenuItem1.Click += new System.EventHandler(this.chartToolStripMenuItem1_Click);
			// 
			// toolStripMenuItem3
			// 
			this.toolStripMenuItem3.Name = "toolStripMenuItem3";
			this.toolStripMenuItem3.Size = new System.Drawing.Size(100, 6);
			// 
			// pasteToolStripMenuItem
			// 
			this.pasteToolStripMenuItem.Name = "pasteToolStripMenuItem";
			this.pasteToolStripMenuItem.Size = new System.Drawing.Size(103, 22);
			this.pasteToolStripMenuItem.Text = "Paste";
			this.pasteToolStripMenuItem.Click += new System.EventHandler(this.pasteToolStripMenuItem_Click);
			// 
			// splitContainer
			// 
			this.splitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
			this.splitContainer.Location = new System.Drawing.Point(0, 24);
			this.splitContainer.Name = "splitContainer";
			// 
			// splitContainer.Panel1
			// 
			this.splitContainer.Panel1.Controls.Add(this.panel1);
			this.splitContainer.Panel1MinSize = 10;
			// 
			// splitContainer.Panel2
			// 
			this.splitContainer.Panel2.BackColor = System.Drawing.SystemColors.Control;
			this.splitContainer.Panel2.Controls.Add(this.propertyGrid);
			this.splitContainer.Panel2.Controls.Add(this.lblDebug);
			this.splitContainer.Panel2.Controls.Add(this.cboComponents);
			this.splitContainer.Panel2.Controls.Add(this.lblProperties);
			this.splitContainer.Panel2MinSize = 100;
			this.splitContainer.Size = new System.Drawing.Size(868, 470);
			this.splitContainer.SplitterDistance = 658;
			this.splitContainer.SplitterWidth = 8;
			this.splitContainer.TabIndex = 7;
			this.splitContainer.TabStop = false;
			this.splitContainer.SplitterMoving += new System.Windows.Forms.SplitterCancelEventHandler(this.splitContainer_SplitterMoving);
			this.splitContainer.SplitterMoved += new System.Windows.Forms.SplitterEventHandler(this.splitContainer_SplitterMoved);
			this.splitContainer.Resize += new System.EventHandler(this.splitContainer_Resize);
			// 
			// panel1
			// 
			this.panel1.AutoScroll = true;
			this.panel1.Controls.Add(this.PnlWorkSurface);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(658, 470);
			this.panel1.TabIndex = 1;
			this.panel1.Scroll += new System.Windows.Forms.ScrollEventHandler(this.panel1_Scroll);
			this.panel1.ClientSizeChanged += new System.EventHandler(this.panel1_ClientSizeChanged);
			// 
			// PnlWorkSurface
			// 
			this.PnlWorkSurface.AutoSize = true;
			this.PnlWorkSurface.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.PnlWorkSurface.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.PnlWorkSurface.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.PnlWorkSurface.Location = new System.Drawing.Point(0, 0);
			this.PnlWorkSurface.MinimumSize = new System.Drawing.Size(100, 100);
			this.PnlWorkSurface.Name = "PnlWorkSurface";
			this.PnlWorkSurface.Size = new System.Drawing.Size(100, 100);
			this.PnlWorkSurface.TabIndex = 4;
			this.PnlWorkSurface.LocationChanged += new System.EventHandler(this.PnlWorkSurface_LocationChanged);
			this.PnlWorkSurface.Paint += new System.Windows.Forms.PaintEventHandler(this.PnlWorkSurface_Paint);
			// 
			// propertyGrid
			// 
			this.propertyGrid.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.propertyGrid.Location = new System.Drawing.Point(0, 61);
			this.propertyGrid.Name = "propertyGrid";
			this.propertyGrid.Size = new System.Drawing.Size(202, 409);
			this.propertyGrid.TabIndex = 6;
			// 
			// lblDebug
			// 
			this.lblDebug.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.lblDebug.Location = new System.Drawing.Point(5, 432);
			this.lblDebug.Name = "lblDebug";
			this.lblDebug.Size = new System.Drawing.Size(187, 29);
			this.lblDebug.TabIndex = 5;
			// 
			// cboComponents
			// 
			this.cboComponents.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.cboComponents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboComponents.FormattingEnabled = true;
			this.cboComponents.Location = new System.Drawing.Point(0, 34);
			this.cboComponents.Name = "cboComponents";
			this.cboComponents.Size = new System.Drawing.Size(200, 21);
			this.cboComponents.TabIndex = 4;
			this.cboComponents.SelectionChangeCommitted += new System.EventHandler(this.cboComponents_SelectionChangeCommitted);
			// 
			// lblProperties
			// 
			this.lblProperties.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right)));
			this.lblProperties.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblProperties.Location = new System.Drawing.Point(0, 0);
			this.lblProperties.Name = "lblProperties";
			this.lblProperties.Size = new System.Drawing.Size(192, 31);
			this.lblProperties.TabIndex = 3;
			this.lblProperties.Text = "Properties";
			this.lblProperties.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// contextMenuOnComponent
			// 
			this.contextMenuOnComponent.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.miBringToFront,
			this.miSendToBack,
			this.toolStripMenuItem4,
			this.miCopy,
			this.miDelete});
			this.contextMenuOnComponent.Name = "contextMenuComponent";
			this.contextMenuOnComponent.Size = new System.Drawing.Size(148, 98);
			this.contextMenuOnComponent.Closed += new System.Windows.Forms.ToolStripDropDownClosedEventHandler(this.mnuMainMenuItem_DropDownClosed);
			this.contextMenuOnComponent.Opening += new System.ComponentModel.CancelEventHandler(this.ContextMenuOnControl_Opening);
			this.contextMenuOnComponent.Opened += new System.EventHandler(this.mnuMainMenuItem_DropDownOpened);
			// 
			// miBringToFront
			// 
			this.miBringToFront.Name = "miBringToFront";
			this.miBringToFront.Size = new System.Drawing.Size(147, 22);
			this.miBringToFront.Text = "Bring to Front";
			this.miBringToFront.Click += new System.EventHandler(this.miBringToFront_Click);
			// 
			// miSendToBack
			// 
			this.miSendToBack.Name = "miSendToBack";
			this.miSendToBack.Size = new System.Drawing.Size(147, 22);
			this.miSendToBack.Text = "Send to Back";
			this.miSendToBack.Click += new System.EventHandler(this.miSendToBack_Click);
			// 
			// toolStripMenuItem4
			// 
			this.toolStripMenuItem4.Name = "toolStripMenuItem4";
			this.toolStripMenuItem4.Size = new System.Drawing.Size(144, 6);
			// 
			// miCopy
			// 
			this.miCopy.Name = "miCopy";
			this.miCopy.Size = new System.Drawing.Size(147, 22);
			this.miCopy.Text = "Copy";
			this.miCopy.Click += new System.EventHandler(this.miCopy_Click);
			// 
			// miDelete
			// 
			this.miDelete.Name = "miDelete";
			this.miDelete.Size = new System.Drawing.Size(147, 22);
			this.miDelete.Text = "Delete";
			this.miDelete.Click += new System.EventHandler(this.miDelete_Click);
			// 
			// tmrBlink
			// 
			this.tmrBlink.Tick += new System.EventHandler(this.tmrBlink_Tick);
			// 
			// frmDesign
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(868, 494);
			this.Controls.Add(this.splitContainer);
			this.Controls.Add(this.mnuMain);
			this.MainMenuStrip = this.mnuMain;
			this.Name = "frmDesign";
			this.ShowIcon = false;
			this.Text = ".NET DASHBOARD PROJECT";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmDesign_FormClosing);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmDesign_FormClosed);
			this.Load += new System.EventHandler(this.frmDesign_Load);
			this.ResizeBegin += new System.EventHandler(this.frmDesign_ResizeBegin);
			this.Resize += new System.EventHandler(this.frmDesign_Resize);
			this.mnuMain.ResumeLayout(false);
			this.mnuMain.PerformLayout();
			this.contextMenuWorkspace.ResumeLayout(false);
			this.splitContainer.Panel1.ResumeLayout(false);
			this.splitContainer.Panel2.ResumeLayout(false);
			this.splitContainer.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.contextMenuOnComponent.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		#endregion

		private System.Windows.Forms.MenuStrip mnuMain;
		private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem newToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem openToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem pcFileToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem systemIObjectToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem saveToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem saveAsToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem pCFileToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem systemIObjectToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem saveToRepositoryToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem previewInBrowserToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItem2;
		private System.Windows.Forms.ToolStripMenuItem refreshDataToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem repromptAllToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem exitToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem insertToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem sequelObjectToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem graphicToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem textToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem webPageToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem ActionButtonToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem gaugeToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem hiddenDataToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem noHiddenDataMenuItem;
		private System.Windows.Forms.ToolStripMenuItem optionsToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem snapToGridToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem gridSpacingToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem contentsToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem indexToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem webCompatibilityToolStripMenuItem;
		private System.Windows.Forms.ContextMenuStrip contextMenuWorkspace;
		private System.Windows.Forms.ToolStripMenuItem pasteToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItem3;
		private System.Windows.Forms.ToolStripMenuItem insertToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem sequelObjectToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem graphicToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem textToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem webPageToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem actionButtonToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem gaugeToolStripMenuItem1;
		private System.Windows.Forms.SplitContainer splitContainer;
		private System.Windows.Forms.ComboBox cboComponents;
		private System.Windows.Forms.Label lblProperties;
		private System.Windows.Forms.Label lblDebug;
		private System.Windows.Forms.ContextMenuStrip contextMenuOnComponent;
		private System.Windows.Forms.ToolStripMenuItem miBringToFront;
		private System.Windows.Forms.ToolStripMenuItem miSendToBack;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItem4;
		private System.Windows.Forms.ToolStripMenuItem miCopy;
		private System.Windows.Forms.ToolStripMenuItem miDelete;
		private System.Windows.Forms.ToolStripMenuItem dashboardDefaultsToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem chartToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem chartToolStripMenuItem1;
		private System.Windows.Forms.ToolStripMenuItem openRepositoryToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem ShowPropertiesToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem propertiesToolStripMenuItem;
		private System.Windows.Forms.Timer tmrBlink;
		private System.Windows.Forms.PropertyGrid propertyGrid;
		private System.Windows.Forms.ToolStripMenuItem tsChangeSystemMenu;
		private System.Windows.Forms.ToolStripMenuItem tsSequelResultsModeMenu;
		private frmDesign.ScrollPanel panel1;
		public System.Windows.Forms.Panel PnlWorkSurface;
	}
}
