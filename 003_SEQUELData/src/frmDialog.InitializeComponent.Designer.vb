Partial Class frmDialog
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialog))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdRefresh = New System.Windows.Forms.Button
		Me.cmdUpLevel = New System.Windows.Forms.Button
		Me.chkView1 = New System.Windows.Forms.CheckBox
		Me.chkView0 = New System.Windows.Forms.CheckBox
		Me.cboSystem = New System.Windows.Forms.ComboBox
		Me.chkPhysical = New System.Windows.Forms.CheckBox
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.picFolder = New System.Windows.Forms.PictureBox
		Me.txtSaveIn = New System.Windows.Forms.TextBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.txtFileName = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cboPublicAut = New System.Windows.Forms.ComboBox
		Me.cboFormat = New System.Windows.Forms.ComboBox
		Me.cboMember = New System.Windows.Forms.ComboBox
		Me.lvwSaveIn = New System.Windows.Forms.ListView
		Me.colName = New System.Windows.Forms.ColumnHeader
		Me.colType = New System.Windows.Forms.ColumnHeader
		Me.colDescription = New System.Windows.Forms.ColumnHeader
		Me.ImgSaveAs = New System.Windows.Forms.ImageList(components)
		Me._lvwSaveIn_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lvwSaveIn_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me._lvwSaveIn_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
		Me._optOption_0 = New System.Windows.Forms.RadioButton
		Me.lblPublicAut = New System.Windows.Forms.Label
		Me.lblDescription = New System.Windows.Forms.Label
		Me.lblFormat = New System.Windows.Forms.Label
		Me.lblMember = New System.Windows.Forms.Label
		Me.lblName = New System.Windows.Forms.Label
		Me.lblLibrary = New System.Windows.Forms.Label
		Me.lblSystem = New System.Windows.Forms.Label
		Me.optOption = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.icboSaveIn = New ComboBoxEx
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		CType(Me.picFolder, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optOption, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdRefresh
		'
		Me.cmdRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdRefresh.BackColor = System.Drawing.Color.Transparent
		Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRefresh.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRefresh.Image = Global.SEQUEL.Data.My.Resources.Resources.Refresh_16
		Me.cmdRefresh.Location = New System.Drawing.Point(254, 4)
		Me.cmdRefresh.Name = "cmdRefresh"
		Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRefresh.Size = New System.Drawing.Size(23, 22)
		Me.cmdRefresh.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.cmdRefresh, "Refresh List")
		Me.cmdRefresh.UseVisualStyleBackColor = False
		Me.cmdRefresh.Visible = False
		'
		'cmdUpLevel
		'
		Me.cmdUpLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdUpLevel.BackColor = System.Drawing.Color.Transparent
		Me.cmdUpLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUpLevel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdUpLevel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUpLevel.Image = Global.SEQUEL.Data.My.Resources.Resources.cmdUpLevel_16
		Me.cmdUpLevel.Location = New System.Drawing.Point(229, 4)
		Me.cmdUpLevel.Name = "cmdUpLevel"
		Me.cmdUpLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUpLevel.Size = New System.Drawing.Size(23, 22)
		Me.cmdUpLevel.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.cmdUpLevel, "Up one level")
		Me.cmdUpLevel.UseVisualStyleBackColor = False
		'
		'chkView1
		'
		Me.chkView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkView1.Appearance = System.Windows.Forms.Appearance.Button
		Me.chkView1.BackColor = System.Drawing.Color.Transparent
		Me.chkView1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkView1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkView1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkView1.Image = CType(resources.GetObject("chkView1.Image"), System.Drawing.Image)
		Me.chkView1.Location = New System.Drawing.Point(493, 4)
		Me.chkView1.Name = "chkView1"
		Me.chkView1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkView1.Size = New System.Drawing.Size(24, 22)
		Me.chkView1.TabIndex = 8
		Me.chkView1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.chkView1, "Detail View")
		Me.chkView1.UseVisualStyleBackColor = False
		'
		'chkView0
		'
		Me.chkView0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkView0.Appearance = System.Windows.Forms.Appearance.Button
		Me.chkView0.BackColor = System.Drawing.Color.Transparent
		Me.chkView0.Checked = True
		Me.chkView0.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkView0.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkView0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkView0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkView0.Image = CType(resources.GetObject("chkView0.Image"), System.Drawing.Image)
		Me.chkView0.Location = New System.Drawing.Point(467, 4)
		Me.chkView0.Name = "chkView0"
		Me.chkView0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkView0.Size = New System.Drawing.Size(24, 22)
		Me.chkView0.TabIndex = 7
		Me.chkView0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.chkView0, "List View")
		Me.chkView0.UseVisualStyleBackColor = False
		'
		'cboSystem
		'
		Me.cboSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboSystem.BackColor = System.Drawing.SystemColors.Window
		Me.cboSystem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboSystem.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboSystem.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboSystem.Location = New System.Drawing.Point(328, 4)
		Me.cboSystem.Name = "cboSystem"
		Me.cboSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboSystem.Size = New System.Drawing.Size(133, 22)
		Me.cboSystem.TabIndex = 6
		Me.cboSystem.Visible = False
		'
		'chkPhysical
		'
		Me.chkPhysical.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkPhysical.BackColor = System.Drawing.SystemColors.Control
		Me.chkPhysical.Checked = True
		Me.chkPhysical.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkPhysical.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPhysical.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPhysical.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPhysical.Location = New System.Drawing.Point(304, 4)
		Me.chkPhysical.Name = "chkPhysical"
		Me.chkPhysical.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPhysical.Size = New System.Drawing.Size(137, 21)
		Me.chkPhysical.TabIndex = 5
		Me.chkPhysical.Text = "Show logical files"
		Me.chkPhysical.UseVisualStyleBackColor = False
		Me.chkPhysical.Visible = False
		'
		'txtDescription
		'
		Me.txtDescription.AcceptsReturn = True
		Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
		Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDescription.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDescription.Location = New System.Drawing.Point(116, 274)
		Me.txtDescription.MaxLength = 50
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDescription.Size = New System.Drawing.Size(229, 20)
		Me.txtDescription.TabIndex = 14
		Me.txtDescription.Visible = False
		'
		'picFolder
		'
		Me.picFolder.BackColor = System.Drawing.SystemColors.Window
		Me.picFolder.Cursor = System.Windows.Forms.Cursors.Default
		Me.picFolder.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picFolder.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picFolder.Image = Global.SEQUEL.Data.My.Resources.Resources.Folder_16
		Me.picFolder.Location = New System.Drawing.Point(91, 7)
		Me.picFolder.Name = "picFolder"
		Me.picFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picFolder.Size = New System.Drawing.Size(19, 16)
		Me.picFolder.TabIndex = 15
		Me.picFolder.TabStop = False
		Me.picFolder.Visible = False
		'
		'txtSaveIn
		'
		Me.txtSaveIn.AcceptsReturn = True
		Me.txtSaveIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSaveIn.BackColor = System.Drawing.SystemColors.Window
		Me.txtSaveIn.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtSaveIn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSaveIn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSaveIn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSaveIn.Location = New System.Drawing.Point(108, 7)
		Me.txtSaveIn.MaxLength = 0
		Me.txtSaveIn.Name = "txtSaveIn"
		Me.txtSaveIn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSaveIn.Size = New System.Drawing.Size(93, 13)
		Me.txtSaveIn.TabIndex = 1
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(433, 299)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(77, 24)
		Me.cmdCancel.TabIndex = 17
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'txtFileName
		'
		Me.txtFileName.AcceptsReturn = True
		Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtFileName.BackColor = System.Drawing.SystemColors.Window
		Me.txtFileName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFileName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFileName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFileName.Location = New System.Drawing.Point(116, 192)
		Me.txtFileName.MaxLength = 0
		Me.txtFileName.Name = "txtFileName"
		Me.txtFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFileName.Size = New System.Drawing.Size(157, 20)
		Me.txtFileName.TabIndex = 10
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.Color.Transparent
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(433, 270)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(77, 24)
		Me.cmdOK.TabIndex = 16
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cboPublicAut
		'
		Me.cboPublicAut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboPublicAut.BackColor = System.Drawing.SystemColors.Window
		Me.cboPublicAut.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboPublicAut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboPublicAut.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboPublicAut.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboPublicAut.Location = New System.Drawing.Point(116, 302)
		Me.cboPublicAut.Name = "cboPublicAut"
		Me.cboPublicAut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboPublicAut.Size = New System.Drawing.Size(157, 22)
		Me.cboPublicAut.TabIndex = 15
		Me.cboPublicAut.Visible = False
		'
		'cboFormat
		'
		Me.cboFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboFormat.BackColor = System.Drawing.SystemColors.Window
		Me.cboFormat.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboFormat.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboFormat.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboFormat.Location = New System.Drawing.Point(116, 246)
		Me.cboFormat.Name = "cboFormat"
		Me.cboFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboFormat.Size = New System.Drawing.Size(157, 22)
		Me.cboFormat.TabIndex = 13
		Me.cboFormat.Visible = False
		'
		'cboMember
		'
		Me.cboMember.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboMember.BackColor = System.Drawing.SystemColors.Window
		Me.cboMember.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboMember.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboMember.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboMember.Location = New System.Drawing.Point(116, 218)
		Me.cboMember.Name = "cboMember"
		Me.cboMember.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboMember.Size = New System.Drawing.Size(157, 22)
		Me.cboMember.TabIndex = 12
		Me.cboMember.Visible = False
		'
		'lvwSaveIn
		'
		Me.lvwSaveIn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwSaveIn.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colDescription})
		Me.lvwSaveIn.FullRowSelect = True
		Me.lvwSaveIn.HideSelection = False
		Me.lvwSaveIn.Location = New System.Drawing.Point(8, 36)
		Me.lvwSaveIn.MultiSelect = False
		Me.lvwSaveIn.Name = "lvwSaveIn"
		Me.lvwSaveIn.Size = New System.Drawing.Size(507, 143)
		Me.lvwSaveIn.SmallImageList = Me.ImgSaveAs
		Me.lvwSaveIn.TabIndex = 9
		Me.lvwSaveIn.UseCompatibleStateImageBehavior = False
		Me.lvwSaveIn.View = System.Windows.Forms.View.List
		'
		'colName
		'
		Me.colName.Text = "Name"
		Me.colName.Width = 120
		'
		'colType
		'
		Me.colType.Text = "Type"
		Me.colType.Width = 80
		'
		'colDescription
		'
		Me.colDescription.Text = "Description"
		Me.colDescription.Width = 240
		'
		'ImgSaveAs
		'
		Me.ImgSaveAs.ImageStream = CType(resources.GetObject("ImgSaveAs.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImgSaveAs.TransparentColor = System.Drawing.Color.White
		Me.ImgSaveAs.Images.SetKeyName(0, "Folder_16.png")
		Me.ImgSaveAs.Images.SetKeyName(1, "OpenFolder_16.png")
		Me.ImgSaveAs.Images.SetKeyName(2, "iSeries-Connected_16.png")
		Me.ImgSaveAs.Images.SetKeyName(3, "LibraryList_16.png")
		Me.ImgSaveAs.Images.SetKeyName(4, "View_16.ico")
		Me.ImgSaveAs.Images.SetKeyName(5, "TableView_16.png")
		Me.ImgSaveAs.Images.SetKeyName(6, "Report_16.png")
		Me.ImgSaveAs.Images.SetKeyName(7, "Script_16.png")
		Me.ImgSaveAs.Images.SetKeyName(8, "ClientReport_16.png")
		Me.ImgSaveAs.Images.SetKeyName(9, "table_16.png")
		Me.ImgSaveAs.Images.SetKeyName(10, "Application_16.png")
		Me.ImgSaveAs.Images.SetKeyName(11, "sortasc")
		Me.ImgSaveAs.Images.SetKeyName(12, "sortdesc")
		Me.ImgSaveAs.Images.SetKeyName(13, "ScriptView_16.png")
		Me.ImgSaveAs.Images.SetKeyName(14, "View_16.png")
		'
		'_lvwSaveIn_ColumnHeader_1
		'
		Me._lvwSaveIn_ColumnHeader_1.Name = "_lvwSaveIn_ColumnHeader_1"
		Me._lvwSaveIn_ColumnHeader_1.Text = "Name"
		Me._lvwSaveIn_ColumnHeader_1.Width = 3175
		'
		'_lvwSaveIn_ColumnHeader_2
		'
		Me._lvwSaveIn_ColumnHeader_2.Name = "_lvwSaveIn_ColumnHeader_2"
		Me._lvwSaveIn_ColumnHeader_2.Text = "Type"
		Me._lvwSaveIn_ColumnHeader_2.Width = 2646
		'
		'_lvwSaveIn_ColumnHeader_3
		'
		Me._lvwSaveIn_ColumnHeader_3.Name = "_lvwSaveIn_ColumnHeader_3"
		Me._lvwSaveIn_ColumnHeader_3.Text = "Description"
		Me._lvwSaveIn_ColumnHeader_3.Width = 4646
		'
		'_optOption_0
		'
		Me._optOption_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._optOption_0.BackColor = System.Drawing.SystemColors.Control
		Me._optOption_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optOption_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optOption_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optOption.SetIndex(Me._optOption_0, CType(0, Short))
		Me._optOption_0.Location = New System.Drawing.Point(279, 193)
		Me._optOption_0.Name = "_optOption_0"
		Me._optOption_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optOption_0.Size = New System.Drawing.Size(141, 16)
		Me._optOption_0.TabIndex = 11
		Me._optOption_0.TabStop = True
		Me._optOption_0.Text = "Dialog Option 1"
		Me._optOption_0.UseVisualStyleBackColor = False
		Me._optOption_0.Visible = False
		'
		'lblPublicAut
		'
		Me.lblPublicAut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPublicAut.BackColor = System.Drawing.SystemColors.Control
		Me.lblPublicAut.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPublicAut.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPublicAut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPublicAut.Location = New System.Drawing.Point(4, 302)
		Me.lblPublicAut.Name = "lblPublicAut"
		Me.lblPublicAut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPublicAut.Size = New System.Drawing.Size(157, 22)
		Me.lblPublicAut.TabIndex = 24
		Me.lblPublicAut.Text = "Public authority:"
		Me.lblPublicAut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblPublicAut.Visible = False
		'
		'lblDescription
		'
		Me.lblDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
		Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDescription.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDescription.Location = New System.Drawing.Point(4, 274)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDescription.Size = New System.Drawing.Size(217, 20)
		Me.lblDescription.TabIndex = 23
		Me.lblDescription.Text = "Description:"
		Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDescription.Visible = False
		'
		'lblFormat
		'
		Me.lblFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblFormat.BackColor = System.Drawing.SystemColors.Control
		Me.lblFormat.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFormat.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFormat.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFormat.Location = New System.Drawing.Point(4, 246)
		Me.lblFormat.Name = "lblFormat"
		Me.lblFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFormat.Size = New System.Drawing.Size(157, 22)
		Me.lblFormat.TabIndex = 22
		Me.lblFormat.Text = "Format:"
		Me.lblFormat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblFormat.Visible = False
		'
		'lblMember
		'
		Me.lblMember.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblMember.BackColor = System.Drawing.SystemColors.Control
		Me.lblMember.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMember.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMember.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMember.Location = New System.Drawing.Point(4, 218)
		Me.lblMember.Name = "lblMember"
		Me.lblMember.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMember.Size = New System.Drawing.Size(157, 22)
		Me.lblMember.TabIndex = 21
		Me.lblMember.Text = "Member:"
		Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblMember.Visible = False
		'
		'lblName
		'
		Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblName.BackColor = System.Drawing.SystemColors.Control
		Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblName.Location = New System.Drawing.Point(4, 190)
		Me.lblName.Name = "lblName"
		Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblName.Size = New System.Drawing.Size(157, 20)
		Me.lblName.TabIndex = 20
		Me.lblName.Text = "Object name:"
		Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblLibrary
		'
		Me.lblLibrary.BackColor = System.Drawing.SystemColors.Control
		Me.lblLibrary.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLibrary.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLibrary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLibrary.Location = New System.Drawing.Point(2, 8)
		Me.lblLibrary.Name = "lblLibrary"
		Me.lblLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLibrary.Size = New System.Drawing.Size(108, 17)
		Me.lblLibrary.TabIndex = 19
		Me.lblLibrary.Text = "Save in:"
		'
		'lblSystem
		'
		Me.lblSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblSystem.BackColor = System.Drawing.SystemColors.Control
		Me.lblSystem.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSystem.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSystem.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSystem.Location = New System.Drawing.Point(276, 8)
		Me.lblSystem.Name = "lblSystem"
		Me.lblSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSystem.Size = New System.Drawing.Size(97, 17)
		Me.lblSystem.TabIndex = 4
		Me.lblSystem.Text = "System:"
		Me.lblSystem.Visible = False
		'
		'icboSaveIn
		'
		Me.icboSaveIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.icboSaveIn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.icboSaveIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.icboSaveIn.FormattingEnabled = True
		Me.icboSaveIn.ImageList = Nothing
		Me.icboSaveIn.Location = New System.Drawing.Point(88, 4)
		Me.icboSaveIn.Name = "icboSaveIn"
		Me.icboSaveIn.Size = New System.Drawing.Size(137, 21)
		Me.icboSaveIn.TabIndex = 0
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
		'
		'frmDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(522, 329)
		Me.Controls.Add(Me.chkView1)
		Me.Controls.Add(Me.chkView0)
		Me.Controls.Add(Me.cboSystem)
		Me.Controls.Add(Me.chkPhysical)
		Me.Controls.Add(Me.txtDescription)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.txtFileName)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdRefresh)
		Me.Controls.Add(Me.cmdUpLevel)
		Me.Controls.Add(Me.cboPublicAut)
		Me.Controls.Add(Me.cboFormat)
		Me.Controls.Add(Me.cboMember)
		Me.Controls.Add(Me.lvwSaveIn)
		Me.Controls.Add(Me._optOption_0)
		Me.Controls.Add(Me.lblPublicAut)
		Me.Controls.Add(Me.lblDescription)
		Me.Controls.Add(Me.lblFormat)
		Me.Controls.Add(Me.lblMember)
		Me.Controls.Add(Me.lblName)
		Me.Controls.Add(Me.lblSystem)
		Me.Controls.Add(Me.txtSaveIn)
		Me.Controls.Add(Me.icboSaveIn)
		Me.Controls.Add(Me.lblLibrary)
		Me.Controls.Add(Me.picFolder)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpProvider1.SetHelpKeyword(Me, "1")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(530, 250)
		Me.Name = "frmDialog"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.Text = "Save As"
		CType(Me.picFolder, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optOption, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
