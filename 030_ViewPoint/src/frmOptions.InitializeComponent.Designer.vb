Partial Friend Class frmOptions
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.cboProdLib = New System.Windows.Forms.ComboBox
        Me._Label1_6 = New System.Windows.Forms.Label
        Me.txtSwsUrl = New System.Windows.Forms.TextBox
        Me.chkrepomode = New System.Windows.Forms.CheckBox
        Me.lblKeepAlive = New System.Windows.Forms.Label
        Me.txtKeepAlive = New System.Windows.Forms.TextBox
        Me.chkKeepAlive = New System.Windows.Forms.CheckBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.cboSystems = New System.Windows.Forms.ComboBox
        Me.nudRecent = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Line1_1 = New System.Windows.Forms.Label
        Me.chkEmail = New System.Windows.Forms.CheckBox
        Me.cmdClearRecent = New System.Windows.Forms.Button
        Me.cmdShowCustom = New System.Windows.Forms.Button
        Me.cmdAnimation = New System.Windows.Forms.Button
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.chkApplyToAll = New System.Windows.Forms.CheckBox
        Me.cmdFavorites = New System.Windows.Forms.Button
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me._optQualification_1 = New System.Windows.Forms.RadioButton
        Me._optQualification_0 = New System.Windows.Forms.RadioButton
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me._chkJoinOpt_1 = New System.Windows.Forms.CheckBox
        Me._chkJoinOpt_0 = New System.Windows.Forms.CheckBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._optQualifier_2 = New System.Windows.Forms.RadioButton
        Me._optQualifier_1 = New System.Windows.Forms.RadioButton
        Me._optQualifier_0 = New System.Windows.Forms.RadioButton
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._chkFieldProp_11 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_10 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_9 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_0 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_1 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_2 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_3 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_4 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_5 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_6 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_7 = New System.Windows.Forms.CheckBox
        Me._chkFieldProp_8 = New System.Windows.Forms.CheckBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.chkPhysicalOnly = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._optSort_4 = New System.Windows.Forms.RadioButton
        Me._optSort_3 = New System.Windows.Forms.RadioButton
        Me._optSort_0 = New System.Windows.Forms.RadioButton
        Me._optSort_1 = New System.Windows.Forms.RadioButton
        Me._optSort_2 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._chkShow_3 = New System.Windows.Forms.CheckBox
        Me._chkShow_0 = New System.Windows.Forms.CheckBox
        Me._chkShow_1 = New System.Windows.Forms.CheckBox
        Me._chkShow_2 = New System.Windows.Forms.CheckBox
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.grdView = New AxMidaVan.AxSGGrid
        Me.cmdLayout = New System.Windows.Forms.Button
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
        Me.fraCRO = New System.Windows.Forms.GroupBox
        Me._optHTML_1 = New System.Windows.Forms.RadioButton
        Me.FramePlus2 = New System.Windows.Forms.GroupBox
        Me._optExcel_1 = New System.Windows.Forms.RadioButton
        Me._optExcel_0 = New System.Windows.Forms.RadioButton
        Me._fraSuppress_1 = New System.Windows.Forms.GroupBox
        Me._optGrpHdr_1 = New System.Windows.Forms.RadioButton
        Me._optGrpHdr_0 = New System.Windows.Forms.RadioButton
        Me._fraSuppress_0 = New System.Windows.Forms.GroupBox
        Me._optRptHdr_1 = New System.Windows.Forms.RadioButton
        Me._optRptHdr_0 = New System.Windows.Forms.RadioButton
        Me.lblFont = New System.Windows.Forms.Label
        Me._lblFieldLabel_1 = New System.Windows.Forms.Label
        Me.cmdFont = New System.Windows.Forms.Button
        Me._lblFieldLabel_3 = New System.Windows.Forms.Label
        Me.cboPaperSize = New System.Windows.Forms.ComboBox
        Me._lblFieldLabel_2 = New System.Windows.Forms.Label
        Me.cboPaperOrientation = New System.Windows.Forms.ComboBox
        Me._lblFieldLabel_4 = New System.Windows.Forms.Label
        Me._lblFieldLabel_0 = New System.Windows.Forms.Label
        Me.txtMaxRecs = New System.Windows.Forms.TextBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        CType(Me.nudRecent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCRO.SuspendLayout()
        Me.FramePlus2.SuspendLayout()
        Me._fraSuppress_1.SuspendLayout()
        Me._fraSuppress_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(163, 403)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(81, 25)
        Me.cmdHelp.TabIndex = 0
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(250, 403)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(341, 403)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(454, 397)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._SSTab1_TabPage0.Controls.Add(Me.cboProdLib)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_6)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtSwsUrl)
        Me._SSTab1_TabPage0.Controls.Add(Me.chkrepomode)
        Me._SSTab1_TabPage0.Controls.Add(Me.lblKeepAlive)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtKeepAlive)
        Me._SSTab1_TabPage0.Controls.Add(Me.chkKeepAlive)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtEmail)
        Me._SSTab1_TabPage0.Controls.Add(Me.cboSystems)
        Me._SSTab1_TabPage0.Controls.Add(Me.nudRecent)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label4)
        Me._SSTab1_TabPage0.Controls.Add(Me.Line4)
        Me._SSTab1_TabPage0.Controls.Add(Me.Line2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Line1_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._Line1_1)
        Me._SSTab1_TabPage0.Controls.Add(Me.chkEmail)
        Me._SSTab1_TabPage0.Controls.Add(Me.cmdClearRecent)
        Me._SSTab1_TabPage0.Controls.Add(Me.cmdShowCustom)
        Me._SSTab1_TabPage0.Controls.Add(Me.cmdAnimation)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(446, 371)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "General"
        '
        'cboProdLib
        '
        Me.cboProdLib.BackColor = System.Drawing.SystemColors.Window
        Me.cboProdLib.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboProdLib.DropDownHeight = 108
        Me.cboProdLib.Enabled = False
        Me.cboProdLib.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProdLib.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboProdLib.FormattingEnabled = True
        Me.cboProdLib.IntegralHeight = False
        Me.cboProdLib.Location = New System.Drawing.Point(200, 79)
        Me.cboProdLib.Name = "cboProdLib"
        Me.cboProdLib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboProdLib.Size = New System.Drawing.Size(189, 22)
        Me.cboProdLib.TabIndex = 85
        '
        '_Label1_6
        '
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(42, 83)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(177, 18)
        Me._Label1_6.TabIndex = 86
        Me._Label1_6.Text = "Product installation library"
        '
        'txtSwsUrl
        '
        Me.txtSwsUrl.AcceptsReturn = True
        Me.txtSwsUrl.BackColor = System.Drawing.SystemColors.Window
        Me.txtSwsUrl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSwsUrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSwsUrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSwsUrl.Location = New System.Drawing.Point(159, 15)
        Me.txtSwsUrl.MaxLength = 0
        Me.txtSwsUrl.Name = "txtSwsUrl"
        Me.txtSwsUrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSwsUrl.Size = New System.Drawing.Size(230, 20)
        Me.txtSwsUrl.TabIndex = 63
        Me.txtSwsUrl.Text = "http://devhost.example/sequel/sws"
        Me.txtSwsUrl.Visible = False
        '
        'chkrepomode
        '
        Me.chkrepomode.AutoSize = True
        Me.chkrepomode.Location = New System.Drawing.Point(22, 17)
        Me.chkrepomode.Name = "chkrepomode"
        Me.chkrepomode.Size = New System.Drawing.Size(107, 18)
        Me.chkrepomode.TabIndex = 62
        Me.chkrepomode.Text = "Repository Mode"
        Me.chkrepomode.UseVisualStyleBackColor = True
        Me.chkrepomode.Visible = False
        '
        'lblKeepAlive
        '
        Me.lblKeepAlive.BackColor = System.Drawing.SystemColors.Control
        Me.lblKeepAlive.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKeepAlive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeepAlive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKeepAlive.Location = New System.Drawing.Point(200, 271)
        Me.lblKeepAlive.Name = "lblKeepAlive"
        Me.lblKeepAlive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKeepAlive.Size = New System.Drawing.Size(117, 16)
        Me.lblKeepAlive.TabIndex = 61
        Me.lblKeepAlive.Text = "Frequency (seconds)"
        Me.lblKeepAlive.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblKeepAlive.Visible = False
        '
        'txtKeepAlive
        '
        Me.txtKeepAlive.AcceptsReturn = True
        Me.txtKeepAlive.BackColor = System.Drawing.SystemColors.Window
        Me.txtKeepAlive.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKeepAlive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeepAlive.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKeepAlive.Location = New System.Drawing.Point(323, 268)
        Me.txtKeepAlive.MaxLength = 0
        Me.txtKeepAlive.Name = "txtKeepAlive"
        Me.txtKeepAlive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKeepAlive.Size = New System.Drawing.Size(66, 20)
        Me.txtKeepAlive.TabIndex = 60
        Me.txtKeepAlive.Visible = False
        '
        'chkKeepAlive
        '
        Me.chkKeepAlive.AutoSize = True
        Me.chkKeepAlive.Location = New System.Drawing.Point(22, 270)
        Me.chkKeepAlive.Name = "chkKeepAlive"
        Me.chkKeepAlive.Size = New System.Drawing.Size(171, 18)
        Me.chkKeepAlive.TabIndex = 59
        Me.chkKeepAlive.Text = "Enable connection Keep Alive."
        Me.chkKeepAlive.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail.Location = New System.Drawing.Point(159, 157)
        Me.txtEmail.MaxLength = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(230, 20)
        Me.txtEmail.TabIndex = 3
        '
        'cboSystems
        '
        Me.cboSystems.BackColor = System.Drawing.SystemColors.Window
        Me.cboSystems.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSystems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSystems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSystems.Location = New System.Drawing.Point(159, 45)
        Me.cboSystems.Name = "cboSystems"
        Me.cboSystems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSystems.Size = New System.Drawing.Size(230, 22)
        Me.cboSystems.TabIndex = 1
        '
        'nudRecent
        '
        Me.nudRecent.Location = New System.Drawing.Point(259, 215)
        Me.nudRecent.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudRecent.Name = "nudRecent"
        Me.nudRecent.Size = New System.Drawing.Size(43, 20)
        Me.nudRecent.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(19, 217)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(238, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Number of recent objects to retain"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line4.Location = New System.Drawing.Point(6, 197)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(434, 1)
        Me.Line4.TabIndex = 54
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(6, 117)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(434, 1)
        Me.Line2.TabIndex = 55
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(42, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(208, 16)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Default System"
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_0.Location = New System.Drawing.Point(7, 255)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(434, 1)
        Me._Line1_0.TabIndex = 56
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(42, 161)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(208, 16)
        Me._Label1_0.TabIndex = 51
        Me._Label1_0.Text = "Email Address"
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_1.Location = New System.Drawing.Point(7, 309)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(434, 1)
        Me._Line1_1.TabIndex = 13
        '
        'chkEmail
        '
        Me.chkEmail.BackColor = System.Drawing.SystemColors.Control
        Me.chkEmail.Checked = True
        Me.chkEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmail.Location = New System.Drawing.Point(22, 129)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmail.Size = New System.Drawing.Size(396, 20)
        Me.chkEmail.TabIndex = 2
        Me.chkEmail.Text = "Email batch job completion messages (ESEND license required)"
        Me.chkEmail.UseVisualStyleBackColor = False
        '
        'cmdClearRecent
        '
        Me.cmdClearRecent.BackColor = System.Drawing.Color.Transparent
        Me.cmdClearRecent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearRecent.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearRecent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearRecent.Location = New System.Drawing.Point(308, 213)
        Me.cmdClearRecent.Name = "cmdClearRecent"
        Me.cmdClearRecent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearRecent.Size = New System.Drawing.Size(81, 25)
        Me.cmdClearRecent.TabIndex = 5
        Me.cmdClearRecent.Text = "Clear"
        Me.cmdClearRecent.UseVisualStyleBackColor = False
        '
        'cmdShowCustom
        '
        Me.cmdShowCustom.BackColor = System.Drawing.Color.Transparent
        Me.cmdShowCustom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowCustom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowCustom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowCustom.Location = New System.Drawing.Point(10, 324)
        Me.cmdShowCustom.Name = "cmdShowCustom"
        Me.cmdShowCustom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowCustom.Size = New System.Drawing.Size(219, 25)
        Me.cmdShowCustom.TabIndex = 10
        Me.cmdShowCustom.Text = "Edit &Custom Library List"
        Me.cmdShowCustom.UseVisualStyleBackColor = False
        '
        'cmdAnimation
        '
        Me.cmdAnimation.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnimation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnimation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnimation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnimation.Location = New System.Drawing.Point(259, 324)
        Me.cmdAnimation.Name = "cmdAnimation"
        Me.cmdAnimation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnimation.Size = New System.Drawing.Size(159, 25)
        Me.cmdAnimation.TabIndex = 11
        Me.cmdAnimation.Text = "Change &Animation"
        Me.cmdAnimation.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me._SSTab1_TabPage1.Controls.Add(Me.chkApplyToAll)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdFavorites)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame7)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame6)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame5)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame3)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(446, 371)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Design"
        '
        'chkApplyToAll
        '
        Me.chkApplyToAll.BackColor = System.Drawing.SystemColors.Control
        Me.chkApplyToAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkApplyToAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyToAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApplyToAll.Location = New System.Drawing.Point(259, 243)
        Me.chkApplyToAll.Name = "chkApplyToAll"
        Me.chkApplyToAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkApplyToAll.Size = New System.Drawing.Size(179, 20)
        Me.chkApplyToAll.TabIndex = 6
        Me.chkApplyToAll.Text = "Apply to loaded files"
        Me.chkApplyToAll.UseVisualStyleBackColor = False
        '
        'cmdFavorites
        '
        Me.cmdFavorites.BackColor = System.Drawing.Color.Transparent
        Me.cmdFavorites.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFavorites.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFavorites.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFavorites.Location = New System.Drawing.Point(11, 327)
        Me.cmdFavorites.Name = "cmdFavorites"
        Me.cmdFavorites.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFavorites.Size = New System.Drawing.Size(229, 25)
        Me.cmdFavorites.TabIndex = 8
        Me.cmdFavorites.Text = "Edit &Favorite Files List"
        Me.cmdFavorites.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._optQualification_1)
        Me.Frame7.Controls.Add(Me._optQualification_0)
        Me.Frame7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(251, 95)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(192, 61)
        Me.Frame7.TabIndex = 4
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Qualification"
        '
        '_optQualification_1
        '
        Me._optQualification_1.BackColor = System.Drawing.SystemColors.Control
        Me._optQualification_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optQualification_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optQualification_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optQualification_1.Location = New System.Drawing.Point(8, 40)
        Me._optQualification_1.Name = "_optQualification_1"
        Me._optQualification_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optQualification_1.Size = New System.Drawing.Size(125, 18)
        Me._optQualification_1.TabIndex = 1
        Me._optQualification_1.TabStop = True
        Me._optQualification_1.Text = "File . Field"
        Me._optQualification_1.UseVisualStyleBackColor = False
        '
        '_optQualification_0
        '
        Me._optQualification_0.BackColor = System.Drawing.SystemColors.Control
        Me._optQualification_0.Checked = True
        Me._optQualification_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optQualification_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optQualification_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optQualification_0.Location = New System.Drawing.Point(8, 20)
        Me._optQualification_0.Name = "_optQualification_0"
        Me._optQualification_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optQualification_0.Size = New System.Drawing.Size(125, 18)
        Me._optQualification_0.TabIndex = 0
        Me._optQualification_0.TabStop = True
        Me._optQualification_0.Text = "Field . File"
        Me._optQualification_0.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._chkJoinOpt_1)
        Me.Frame6.Controls.Add(Me._chkJoinOpt_0)
        Me.Frame6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(251, 159)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(192, 81)
        Me.Frame6.TabIndex = 5
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "File Join Options"
        '
        '_chkJoinOpt_1
        '
        Me._chkJoinOpt_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkJoinOpt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJoinOpt_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkJoinOpt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJoinOpt_1.Location = New System.Drawing.Point(8, 48)
        Me._chkJoinOpt_1.Name = "_chkJoinOpt_1"
        Me._chkJoinOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJoinOpt_1.Size = New System.Drawing.Size(178, 20)
        Me._chkJoinOpt_1.TabIndex = 1
        Me._chkJoinOpt_1.Text = "Enable auto joining"
        Me._chkJoinOpt_1.UseVisualStyleBackColor = False
        '
        '_chkJoinOpt_0
        '
        Me._chkJoinOpt_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkJoinOpt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkJoinOpt_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkJoinOpt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkJoinOpt_0.Location = New System.Drawing.Point(8, 20)
        Me._chkJoinOpt_0.Name = "_chkJoinOpt_0"
        Me._chkJoinOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkJoinOpt_0.Size = New System.Drawing.Size(179, 20)
        Me._chkJoinOpt_0.TabIndex = 0
        Me._chkJoinOpt_0.Text = "Ensure files are joined"
        Me._chkJoinOpt_0.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._optQualifier_2)
        Me.Frame5.Controls.Add(Me._optQualifier_1)
        Me.Frame5.Controls.Add(Me._optQualifier_0)
        Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(251, 7)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(192, 85)
        Me.Frame5.TabIndex = 3
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "File Qualifier"
        '
        '_optQualifier_2
        '
        Me._optQualifier_2.BackColor = System.Drawing.SystemColors.Control
        Me._optQualifier_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optQualifier_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optQualifier_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optQualifier_2.Location = New System.Drawing.Point(8, 60)
        Me._optQualifier_2.Name = "_optQualifier_2"
        Me._optQualifier_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optQualifier_2.Size = New System.Drawing.Size(127, 18)
        Me._optQualifier_2.TabIndex = 2
        Me._optQualifier_2.TabStop = True
        Me._optQualifier_2.Text = "File Number"
        Me._optQualifier_2.UseVisualStyleBackColor = False
        '
        '_optQualifier_1
        '
        Me._optQualifier_1.BackColor = System.Drawing.SystemColors.Control
        Me._optQualifier_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optQualifier_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optQualifier_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optQualifier_1.Location = New System.Drawing.Point(8, 40)
        Me._optQualifier_1.Name = "_optQualifier_1"
        Me._optQualifier_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optQualifier_1.Size = New System.Drawing.Size(127, 18)
        Me._optQualifier_1.TabIndex = 1
        Me._optQualifier_1.TabStop = True
        Me._optQualifier_1.Text = "File Name"
        Me._optQualifier_1.UseVisualStyleBackColor = False
        '
        '_optQualifier_0
        '
        Me._optQualifier_0.BackColor = System.Drawing.SystemColors.Control
        Me._optQualifier_0.Checked = True
        Me._optQualifier_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optQualifier_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optQualifier_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optQualifier_0.Location = New System.Drawing.Point(8, 20)
        Me._optQualifier_0.Name = "_optQualifier_0"
        Me._optQualifier_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optQualifier_0.Size = New System.Drawing.Size(133, 18)
        Me._optQualifier_0.TabIndex = 0
        Me._optQualifier_0.TabStop = True
        Me._optQualifier_0.Text = "None"
        Me._optQualifier_0.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._chkFieldProp_11)
        Me.Frame4.Controls.Add(Me._chkFieldProp_10)
        Me.Frame4.Controls.Add(Me._chkFieldProp_9)
        Me.Frame4.Controls.Add(Me._chkFieldProp_0)
        Me.Frame4.Controls.Add(Me._chkFieldProp_1)
        Me.Frame4.Controls.Add(Me._chkFieldProp_2)
        Me.Frame4.Controls.Add(Me._chkFieldProp_3)
        Me.Frame4.Controls.Add(Me._chkFieldProp_4)
        Me.Frame4.Controls.Add(Me._chkFieldProp_5)
        Me.Frame4.Controls.Add(Me._chkFieldProp_6)
        Me.Frame4.Controls.Add(Me._chkFieldProp_7)
        Me.Frame4.Controls.Add(Me._chkFieldProp_8)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(119, 7)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(130, 257)
        Me.Frame4.TabIndex = 2
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Show Properties"
        '
        '_chkFieldProp_11
        '
        Me._chkFieldProp_11.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_11.Location = New System.Drawing.Point(12, 16)
        Me._chkFieldProp_11.Name = "_chkFieldProp_11"
        Me._chkFieldProp_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_11.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_11.TabIndex = 0
        Me._chkFieldProp_11.Text = "Field Name"
        Me._chkFieldProp_11.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_10
        '
        Me._chkFieldProp_10.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_10.Location = New System.Drawing.Point(12, 216)
        Me._chkFieldProp_10.Name = "_chkFieldProp_10"
        Me._chkFieldProp_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_10.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_10.TabIndex = 10
        Me._chkFieldProp_10.Text = "CCSID"
        Me._chkFieldProp_10.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_9
        '
        Me._chkFieldProp_9.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_9.Location = New System.Drawing.Point(12, 36)
        Me._chkFieldProp_9.Name = "_chkFieldProp_9"
        Me._chkFieldProp_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_9.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_9.TabIndex = 1
        Me._chkFieldProp_9.Text = "Alias"
        Me._chkFieldProp_9.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_0
        '
        Me._chkFieldProp_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_0.Location = New System.Drawing.Point(12, 76)
        Me._chkFieldProp_0.Name = "_chkFieldProp_0"
        Me._chkFieldProp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_0.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_0.TabIndex = 3
        Me._chkFieldProp_0.Text = "File"
        Me._chkFieldProp_0.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_1
        '
        Me._chkFieldProp_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_1.Location = New System.Drawing.Point(12, 96)
        Me._chkFieldProp_1.Name = "_chkFieldProp_1"
        Me._chkFieldProp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_1.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_1.TabIndex = 4
        Me._chkFieldProp_1.Text = "Type"
        Me._chkFieldProp_1.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_2
        '
        Me._chkFieldProp_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_2.Location = New System.Drawing.Point(12, 116)
        Me._chkFieldProp_2.Name = "_chkFieldProp_2"
        Me._chkFieldProp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_2.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_2.TabIndex = 5
        Me._chkFieldProp_2.Text = "Length"
        Me._chkFieldProp_2.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_3
        '
        Me._chkFieldProp_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_3.Location = New System.Drawing.Point(12, 136)
        Me._chkFieldProp_3.Name = "_chkFieldProp_3"
        Me._chkFieldProp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_3.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_3.TabIndex = 6
        Me._chkFieldProp_3.Text = "Headers"
        Me._chkFieldProp_3.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_4
        '
        Me._chkFieldProp_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_4.Location = New System.Drawing.Point(12, 156)
        Me._chkFieldProp_4.Name = "_chkFieldProp_4"
        Me._chkFieldProp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_4.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_4.TabIndex = 7
        Me._chkFieldProp_4.Text = "Editing"
        Me._chkFieldProp_4.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_5
        '
        Me._chkFieldProp_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_5.Location = New System.Drawing.Point(12, 56)
        Me._chkFieldProp_5.Name = "_chkFieldProp_5"
        Me._chkFieldProp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_5.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_5.TabIndex = 2
        Me._chkFieldProp_5.Text = "Alt Name"
        Me._chkFieldProp_5.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_6
        '
        Me._chkFieldProp_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_6.Location = New System.Drawing.Point(12, 176)
        Me._chkFieldProp_6.Name = "_chkFieldProp_6"
        Me._chkFieldProp_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_6.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_6.TabIndex = 8
        Me._chkFieldProp_6.Text = "Description"
        Me._chkFieldProp_6.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_7
        '
        Me._chkFieldProp_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_7.Location = New System.Drawing.Point(12, 196)
        Me._chkFieldProp_7.Name = "_chkFieldProp_7"
        Me._chkFieldProp_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_7.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_7.TabIndex = 9
        Me._chkFieldProp_7.Text = "Default"
        Me._chkFieldProp_7.UseVisualStyleBackColor = False
        '
        '_chkFieldProp_8
        '
        Me._chkFieldProp_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkFieldProp_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFieldProp_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFieldProp_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFieldProp_8.Location = New System.Drawing.Point(12, 236)
        Me._chkFieldProp_8.Name = "_chkFieldProp_8"
        Me._chkFieldProp_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFieldProp_8.Size = New System.Drawing.Size(109, 20)
        Me._chkFieldProp_8.TabIndex = 11
        Me._chkFieldProp_8.Text = "Sorting"
        Me._chkFieldProp_8.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.chkPhysicalOnly)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(7, 275)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(237, 45)
        Me.Frame3.TabIndex = 7
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "When adding database files"
        '
        'chkPhysicalOnly
        '
        Me.chkPhysicalOnly.BackColor = System.Drawing.SystemColors.Control
        Me.chkPhysicalOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPhysicalOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPhysicalOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPhysicalOnly.Location = New System.Drawing.Point(12, 20)
        Me.chkPhysicalOnly.Name = "chkPhysicalOnly"
        Me.chkPhysicalOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPhysicalOnly.Size = New System.Drawing.Size(213, 20)
        Me.chkPhysicalOnly.TabIndex = 0
        Me.chkPhysicalOnly.Text = "Hide logical file references"
        Me.chkPhysicalOnly.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._optSort_4)
        Me.Frame2.Controls.Add(Me._optSort_3)
        Me.Frame2.Controls.Add(Me._optSort_0)
        Me.Frame2.Controls.Add(Me._optSort_1)
        Me.Frame2.Controls.Add(Me._optSort_2)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(7, 131)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(109, 133)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Sort List By"
        '
        '_optSort_4
        '
        Me._optSort_4.BackColor = System.Drawing.SystemColors.Control
        Me._optSort_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSort_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_4.Location = New System.Drawing.Point(12, 100)
        Me._optSort_4.Name = "_optSort_4"
        Me._optSort_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_4.Size = New System.Drawing.Size(91, 18)
        Me._optSort_4.TabIndex = 4
        Me._optSort_4.TabStop = True
        Me._optSort_4.Tag = "4"
        Me._optSort_4.Text = "Position"
        Me._optSort_4.UseVisualStyleBackColor = False
        '
        '_optSort_3
        '
        Me._optSort_3.BackColor = System.Drawing.SystemColors.Control
        Me._optSort_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSort_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_3.Location = New System.Drawing.Point(12, 40)
        Me._optSort_3.Name = "_optSort_3"
        Me._optSort_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_3.Size = New System.Drawing.Size(91, 18)
        Me._optSort_3.TabIndex = 1
        Me._optSort_3.TabStop = True
        Me._optSort_3.Tag = "5"
        Me._optSort_3.Text = "Alias"
        Me._optSort_3.UseVisualStyleBackColor = False
        '
        '_optSort_0
        '
        Me._optSort_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSort_0.Checked = True
        Me._optSort_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSort_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_0.Location = New System.Drawing.Point(12, 20)
        Me._optSort_0.Name = "_optSort_0"
        Me._optSort_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_0.Size = New System.Drawing.Size(91, 18)
        Me._optSort_0.TabIndex = 0
        Me._optSort_0.TabStop = True
        Me._optSort_0.Tag = "1"
        Me._optSort_0.Text = "Name"
        Me._optSort_0.UseVisualStyleBackColor = False
        '
        '_optSort_1
        '
        Me._optSort_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSort_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSort_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_1.Location = New System.Drawing.Point(12, 80)
        Me._optSort_1.Name = "_optSort_1"
        Me._optSort_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_1.Size = New System.Drawing.Size(91, 18)
        Me._optSort_1.TabIndex = 3
        Me._optSort_1.TabStop = True
        Me._optSort_1.Tag = "2"
        Me._optSort_1.Text = "Text"
        Me._optSort_1.UseVisualStyleBackColor = False
        '
        '_optSort_2
        '
        Me._optSort_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSort_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSort_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_2.Location = New System.Drawing.Point(12, 60)
        Me._optSort_2.Name = "_optSort_2"
        Me._optSort_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_2.Size = New System.Drawing.Size(91, 18)
        Me._optSort_2.TabIndex = 2
        Me._optSort_2.TabStop = True
        Me._optSort_2.Tag = "3"
        Me._optSort_2.Text = "Attributes"
        Me._optSort_2.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._chkShow_3)
        Me.Frame1.Controls.Add(Me._chkShow_0)
        Me.Frame1.Controls.Add(Me._chkShow_1)
        Me.Frame1.Controls.Add(Me._chkShow_2)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 7)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(109, 113)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Show in List"
        '
        '_chkShow_3
        '
        Me._chkShow_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkShow_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkShow_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkShow_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkShow_3.Location = New System.Drawing.Point(12, 40)
        Me._chkShow_3.Name = "_chkShow_3"
        Me._chkShow_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkShow_3.Size = New System.Drawing.Size(91, 20)
        Me._chkShow_3.TabIndex = 1
        Me._chkShow_3.Text = "Alias"
        Me._chkShow_3.UseVisualStyleBackColor = False
        '
        '_chkShow_0
        '
        Me._chkShow_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkShow_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkShow_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkShow_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkShow_0.Location = New System.Drawing.Point(12, 20)
        Me._chkShow_0.Name = "_chkShow_0"
        Me._chkShow_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkShow_0.Size = New System.Drawing.Size(91, 20)
        Me._chkShow_0.TabIndex = 0
        Me._chkShow_0.Text = "Name"
        Me._chkShow_0.UseVisualStyleBackColor = False
        '
        '_chkShow_1
        '
        Me._chkShow_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkShow_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkShow_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkShow_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkShow_1.Location = New System.Drawing.Point(12, 80)
        Me._chkShow_1.Name = "_chkShow_1"
        Me._chkShow_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkShow_1.Size = New System.Drawing.Size(91, 20)
        Me._chkShow_1.TabIndex = 3
        Me._chkShow_1.Text = "Text"
        Me._chkShow_1.UseVisualStyleBackColor = False
        '
        '_chkShow_2
        '
        Me._chkShow_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkShow_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkShow_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkShow_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkShow_2.Location = New System.Drawing.Point(12, 60)
        Me._chkShow_2.Name = "_chkShow_2"
        Me._chkShow_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkShow_2.Size = New System.Drawing.Size(91, 20)
        Me._chkShow_2.TabIndex = 2
        Me._chkShow_2.Text = "Attributes"
        Me._chkShow_2.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me._SSTab1_TabPage2.Controls.Add(Me.grdView)
        Me._SSTab1_TabPage2.Controls.Add(Me.cmdLayout)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(446, 371)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "View Layout"
        '
        'grdView
        '
        Me.grdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdView.CausesValidation = False
        Me.grdView.DataSource = Nothing
        Me.grdView.Location = New System.Drawing.Point(0, 0)
        Me.grdView.Name = "grdView"
        Me.grdView.OcxState = CType(resources.GetObject("grdView.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdView.Size = New System.Drawing.Size(0, 0)
        Me.grdView.TabIndex = 1
        '
        'cmdLayout
        '
        Me.cmdLayout.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdLayout.BackColor = System.Drawing.Color.Transparent
        Me.cmdLayout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLayout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLayout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLayout.Location = New System.Drawing.Point(136, 335)
        Me.cmdLayout.Name = "cmdLayout"
        Me.cmdLayout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLayout.Size = New System.Drawing.Size(145, 21)
        Me.cmdLayout.TabIndex = 0
        Me.cmdLayout.Text = "Format Layout"
        Me.cmdLayout.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me._SSTab1_TabPage3.Controls.Add(Me.fraCRO)
        Me._SSTab1_TabPage3.Controls.Add(Me._lblFieldLabel_4)
        Me._SSTab1_TabPage3.Controls.Add(Me._lblFieldLabel_0)
        Me._SSTab1_TabPage3.Controls.Add(Me.txtMaxRecs)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(446, 371)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Client Report/Table"
        '
        'fraCRO
        '
        Me.fraCRO.Controls.Add(Me._optHTML_1)
        Me.fraCRO.Controls.Add(Me.FramePlus2)
        Me.fraCRO.Controls.Add(Me._fraSuppress_1)
        Me.fraCRO.Controls.Add(Me._fraSuppress_0)
        Me.fraCRO.Controls.Add(Me.lblFont)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_1)
        Me.fraCRO.Controls.Add(Me.cmdFont)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_3)
        Me.fraCRO.Controls.Add(Me.cboPaperSize)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_2)
        Me.fraCRO.Controls.Add(Me.cboPaperOrientation)
        Me.fraCRO.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCRO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCRO.Location = New System.Drawing.Point(11, 50)
        Me.fraCRO.Name = "fraCRO"
        Me.fraCRO.Size = New System.Drawing.Size(432, 315)
        Me.fraCRO.TabIndex = 62
        Me.fraCRO.TabStop = False
        Me.fraCRO.Text = " Client Report Only "
        '
        '_optHTML_1
        '
        Me._optHTML_1.BackColor = System.Drawing.SystemColors.Control
        Me._optHTML_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHTML_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optHTML_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optHTML_1.Location = New System.Drawing.Point(227, 232)
        Me._optHTML_1.Name = "_optHTML_1"
        Me._optHTML_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHTML_1.Size = New System.Drawing.Size(164, 20)
        Me._optHTML_1.TabIndex = 95
        Me._optHTML_1.Text = "HTML 4.0 (DHTML)"
        Me._optHTML_1.UseVisualStyleBackColor = False
        Me._optHTML_1.Visible = False
        '
        'FramePlus2
        '
        Me.FramePlus2.BackColor = System.Drawing.SystemColors.Control
        Me.FramePlus2.Controls.Add(Me._optExcel_1)
        Me.FramePlus2.Controls.Add(Me._optExcel_0)
        Me.FramePlus2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePlus2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePlus2.Location = New System.Drawing.Point(5, 245)
        Me.FramePlus2.Name = "FramePlus2"
        Me.FramePlus2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePlus2.Size = New System.Drawing.Size(187, 49)
        Me.FramePlus2.TabIndex = 7
        Me.FramePlus2.TabStop = False
        Me.FramePlus2.Text = "Excel Exporting"
        '
        '_optExcel_1
        '
        Me._optExcel_1.BackColor = System.Drawing.SystemColors.Control
        Me._optExcel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExcel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExcel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExcel_1.Location = New System.Drawing.Point(118, 23)
        Me._optExcel_1.Name = "_optExcel_1"
        Me._optExcel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExcel_1.Size = New System.Drawing.Size(63, 20)
        Me._optExcel_1.TabIndex = 1
        Me._optExcel_1.Text = "Retain Formatting"
        Me._optExcel_1.UseVisualStyleBackColor = False
        '
        '_optExcel_0
        '
        Me._optExcel_0.BackColor = System.Drawing.SystemColors.Control
        Me._optExcel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExcel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExcel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExcel_0.Location = New System.Drawing.Point(16, 23)
        Me._optExcel_0.Name = "_optExcel_0"
        Me._optExcel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExcel_0.Size = New System.Drawing.Size(182, 20)
        Me._optExcel_0.TabIndex = 0
        Me._optExcel_0.Text = "Data Only"
        Me._optExcel_0.UseVisualStyleBackColor = False
        '
        '_fraSuppress_1
        '
        Me._fraSuppress_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraSuppress_1.Controls.Add(Me._optGrpHdr_1)
        Me._fraSuppress_1.Controls.Add(Me._optGrpHdr_0)
        Me._fraSuppress_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSuppress_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSuppress_1.Location = New System.Drawing.Point(212, 177)
        Me._fraSuppress_1.Name = "_fraSuppress_1"
        Me._fraSuppress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSuppress_1.Size = New System.Drawing.Size(187, 49)
        Me._fraSuppress_1.TabIndex = 3
        Me._fraSuppress_1.TabStop = False
        Me._fraSuppress_1.Text = " Suppress group headers"
        '
        '_optGrpHdr_1
        '
        Me._optGrpHdr_1.BackColor = System.Drawing.SystemColors.Control
        Me._optGrpHdr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optGrpHdr_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optGrpHdr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optGrpHdr_1.Location = New System.Drawing.Point(88, 24)
        Me._optGrpHdr_1.Name = "_optGrpHdr_1"
        Me._optGrpHdr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optGrpHdr_1.Size = New System.Drawing.Size(49, 20)
        Me._optGrpHdr_1.TabIndex = 1
        Me._optGrpHdr_1.Text = "No"
        Me._optGrpHdr_1.UseVisualStyleBackColor = False
        '
        '_optGrpHdr_0
        '
        Me._optGrpHdr_0.BackColor = System.Drawing.SystemColors.Control
        Me._optGrpHdr_0.Checked = True
        Me._optGrpHdr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optGrpHdr_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optGrpHdr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optGrpHdr_0.Location = New System.Drawing.Point(16, 24)
        Me._optGrpHdr_0.Name = "_optGrpHdr_0"
        Me._optGrpHdr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optGrpHdr_0.Size = New System.Drawing.Size(66, 20)
        Me._optGrpHdr_0.TabIndex = 0
        Me._optGrpHdr_0.TabStop = True
        Me._optGrpHdr_0.Text = "Yes"
        Me._optGrpHdr_0.UseVisualStyleBackColor = False
        '
        '_fraSuppress_0
        '
        Me._fraSuppress_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraSuppress_0.Controls.Add(Me._optRptHdr_1)
        Me._fraSuppress_0.Controls.Add(Me._optRptHdr_0)
        Me._fraSuppress_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSuppress_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSuppress_0.Location = New System.Drawing.Point(5, 177)
        Me._fraSuppress_0.Name = "_fraSuppress_0"
        Me._fraSuppress_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSuppress_0.Size = New System.Drawing.Size(187, 49)
        Me._fraSuppress_0.TabIndex = 2
        Me._fraSuppress_0.TabStop = False
        Me._fraSuppress_0.Text = " Suppress report header"
        '
        '_optRptHdr_1
        '
        Me._optRptHdr_1.BackColor = System.Drawing.SystemColors.Control
        Me._optRptHdr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRptHdr_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRptHdr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRptHdr_1.Location = New System.Drawing.Point(88, 24)
        Me._optRptHdr_1.Name = "_optRptHdr_1"
        Me._optRptHdr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRptHdr_1.Size = New System.Drawing.Size(49, 20)
        Me._optRptHdr_1.TabIndex = 1
        Me._optRptHdr_1.Text = "No"
        Me._optRptHdr_1.UseVisualStyleBackColor = False
        '
        '_optRptHdr_0
        '
        Me._optRptHdr_0.BackColor = System.Drawing.SystemColors.Control
        Me._optRptHdr_0.Checked = True
        Me._optRptHdr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRptHdr_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRptHdr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRptHdr_0.Location = New System.Drawing.Point(16, 24)
        Me._optRptHdr_0.Name = "_optRptHdr_0"
        Me._optRptHdr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRptHdr_0.Size = New System.Drawing.Size(66, 20)
        Me._optRptHdr_0.TabIndex = 0
        Me._optRptHdr_0.TabStop = True
        Me._optRptHdr_0.Text = "Yes"
        Me._optRptHdr_0.UseVisualStyleBackColor = False
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.SystemColors.Control
        Me.lblFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFont.Location = New System.Drawing.Point(5, 113)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFont.Size = New System.Drawing.Size(187, 25)
        Me.lblFont.TabIndex = 4
        Me.lblFont.Text = "Arial, 10pt"
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblFieldLabel_1
        '
        Me._lblFieldLabel_1.AutoSize = True
        Me._lblFieldLabel_1.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_1.Location = New System.Drawing.Point(7, 80)
        Me._lblFieldLabel_1.Name = "_lblFieldLabel_1"
        Me._lblFieldLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_1.Size = New System.Drawing.Size(63, 14)
        Me._lblFieldLabel_1.TabIndex = 94
        Me._lblFieldLabel_1.Text = "Report Font"
        '
        'cmdFont
        '
        Me.cmdFont.BackColor = System.Drawing.Color.Transparent
        Me.cmdFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFont.Location = New System.Drawing.Point(212, 110)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFont.Size = New System.Drawing.Size(34, 28)
        Me.cmdFont.TabIndex = 5
        Me.cmdFont.Text = "..."
        Me.cmdFont.UseVisualStyleBackColor = False
        '
        '_lblFieldLabel_3
        '
        Me._lblFieldLabel_3.AutoSize = True
        Me._lblFieldLabel_3.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_3.Location = New System.Drawing.Point(212, 26)
        Me._lblFieldLabel_3.Name = "_lblFieldLabel_3"
        Me._lblFieldLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_3.Size = New System.Drawing.Size(59, 14)
        Me._lblFieldLabel_3.TabIndex = 91
        Me._lblFieldLabel_3.Text = "Paper Size"
        Me._lblFieldLabel_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboPaperSize
        '
        Me.cboPaperSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboPaperSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPaperSize.DropDownHeight = 108
        Me.cboPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaperSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPaperSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPaperSize.FormattingEnabled = True
        Me.cboPaperSize.IntegralHeight = False
        Me.cboPaperSize.Location = New System.Drawing.Point(212, 43)
        Me.cboPaperSize.Name = "cboPaperSize"
        Me.cboPaperSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPaperSize.Size = New System.Drawing.Size(185, 24)
        Me.cboPaperSize.TabIndex = 1
        '
        '_lblFieldLabel_2
        '
        Me._lblFieldLabel_2.AutoSize = True
        Me._lblFieldLabel_2.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_2.Location = New System.Drawing.Point(10, 26)
        Me._lblFieldLabel_2.Name = "_lblFieldLabel_2"
        Me._lblFieldLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_2.Size = New System.Drawing.Size(90, 14)
        Me._lblFieldLabel_2.TabIndex = 59
        Me._lblFieldLabel_2.Text = "Paper Orientation"
        Me._lblFieldLabel_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboPaperOrientation
        '
        Me.cboPaperOrientation.BackColor = System.Drawing.SystemColors.Window
        Me.cboPaperOrientation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPaperOrientation.DropDownHeight = 108
        Me.cboPaperOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaperOrientation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPaperOrientation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPaperOrientation.FormattingEnabled = True
        Me.cboPaperOrientation.IntegralHeight = False
        Me.cboPaperOrientation.Location = New System.Drawing.Point(5, 43)
        Me.cboPaperOrientation.Name = "cboPaperOrientation"
        Me.cboPaperOrientation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPaperOrientation.Size = New System.Drawing.Size(187, 24)
        Me.cboPaperOrientation.TabIndex = 0
        '
        '_lblFieldLabel_4
        '
        Me._lblFieldLabel_4.AutoSize = True
        Me._lblFieldLabel_4.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_4.Location = New System.Drawing.Point(13, 11)
        Me._lblFieldLabel_4.Name = "_lblFieldLabel_4"
        Me._lblFieldLabel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_4.Size = New System.Drawing.Size(166, 14)
        Me._lblFieldLabel_4.TabIndex = 61
        Me._lblFieldLabel_4.Text = "Maximum records for previewing"
        '
        '_lblFieldLabel_0
        '
        Me._lblFieldLabel_0.AutoSize = True
        Me._lblFieldLabel_0.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_0.Location = New System.Drawing.Point(277, 11)
        Me._lblFieldLabel_0.Name = "_lblFieldLabel_0"
        Me._lblFieldLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_0.Size = New System.Drawing.Size(141, 14)
        Me._lblFieldLabel_0.TabIndex = 60
        Me._lblFieldLabel_0.Text = "(0 means show all records)"
        '
        'txtMaxRecs
        '
        Me.txtMaxRecs.AcceptsReturn = True
        Me.txtMaxRecs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxRecs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxRecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxRecs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxRecs.Location = New System.Drawing.Point(223, 11)
        Me.txtMaxRecs.MaxLength = 0
        Me.txtMaxRecs.Name = "txtMaxRecs"
        Me.txtMaxRecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxRecs.Size = New System.Drawing.Size(41, 20)
        Me.txtMaxRecs.TabIndex = 59
        Me.txtMaxRecs.Text = "0"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(454, 437)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "48")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(462, 464)
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ViewPoint Options"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage0.PerformLayout()
        CType(Me.nudRecent, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage3.PerformLayout()
        Me.fraCRO.ResumeLayout(False)
        Me.fraCRO.PerformLayout()
        Me.FramePlus2.ResumeLayout(False)
        Me._fraSuppress_1.ResumeLayout(False)
        Me._fraSuppress_0.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
