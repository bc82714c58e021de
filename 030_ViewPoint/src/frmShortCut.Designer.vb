<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmShortCut
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		LoadControlArrays()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents chkSwitch_Q As System.Windows.Forms.CheckBox
	Public WithEvents lblContainer As System.Windows.Forms.Label
	Public WithEvents lblHint As System.Windows.Forms.Label
	Public WithEvents _optSwitch_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_5 As System.Windows.Forms.RadioButton
	Public WithEvents _optSwitch_6 As System.Windows.Forms.RadioButton
	Public WithEvents txtWinTitle As System.Windows.Forms.TextBox
	Public WithEvents _lblOption_0 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_0 As System.Windows.Forms.Panel
	Public WithEvents cboOutQ As System.Windows.Forms.ComboBox
	Public WithEvents _lblOption_1 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_1 As System.Windows.Forms.Panel
	Public WithEvents chkSizeToPage As System.Windows.Forms.CheckBox
	Public WithEvents _optOrientation_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optOrientation_0 As System.Windows.Forms.RadioButton
	Public WithEvents cboPCPrinter As System.Windows.Forms.ComboBox
	Public WithEvents _lblOption_15 As System.Windows.Forms.Label
	Public WithEvents _lblOption_2 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_2 As System.Windows.Forms.Panel
	Public WithEvents cmdBrowse400 As System.Windows.Forms.Button
	Public WithEvents cboASFile As System.Windows.Forms.ComboBox
	Public WithEvents txtMemberName As System.Windows.Forms.TextBox
	Public WithEvents txtLibraryName As System.Windows.Forms.TextBox
	Public WithEvents txtMaxASRecs As System.Windows.Forms.TextBox
	Public WithEvents _lblOption_13 As System.Windows.Forms.Label
	Public WithEvents _lblOption_8 As System.Windows.Forms.Label
	Public WithEvents _lblOption_4 As System.Windows.Forms.Label
	Public WithEvents _lblOption_3 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_3 As System.Windows.Forms.Panel
	Public WithEvents _fraSwitch_6 As System.Windows.Forms.Panel
	Public WithEvents _optPCFile_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPCFile_0 As System.Windows.Forms.RadioButton
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents cboPCFileType As System.Windows.Forms.ComboBox
	Public WithEvents txtPCFile As System.Windows.Forms.TextBox
	Public WithEvents txtMaxPCRecs As System.Windows.Forms.TextBox
	Public WithEvents _lblOption_7 As System.Windows.Forms.Label
	Public WithEvents _lblOption_6 As System.Windows.Forms.Label
	Public WithEvents _lblOption_5 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_4 As System.Windows.Forms.Panel
	Public WithEvents txtEmailFileName As System.Windows.Forms.TextBox
	Public WithEvents cboEmailType As System.Windows.Forms.ComboBox
	Public WithEvents txtEmailText As System.Windows.Forms.TextBox
	Public WithEvents txtEmailSubj As System.Windows.Forms.TextBox
	Public WithEvents txtEmailAddr As System.Windows.Forms.TextBox
	Public WithEvents _lblOption_14 As System.Windows.Forms.Label
	Public WithEvents _lblOption_12 As System.Windows.Forms.Label
	Public WithEvents _lblOption_11 As System.Windows.Forms.Label
	Public WithEvents _lblOption_10 As System.Windows.Forms.Label
	Public WithEvents _lblOption_9 As System.Windows.Forms.Label
	Public WithEvents _fraSwitch_5 As System.Windows.Forms.Panel
	Public WithEvents _tabSwitches_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents tabSwitches As System.Windows.Forms.TabControl
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents OKButton As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShortCut))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkSwitch_Q = New System.Windows.Forms.CheckBox()
        Me.tabSwitches = New System.Windows.Forms.TabControl()
        Me._tabSwitches_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.lblContainer = New System.Windows.Forms.Label()
        Me._fraSwitch_1 = New System.Windows.Forms.Panel()
        Me.cboOutQ = New System.Windows.Forms.ComboBox()
        Me._lblOption_1 = New System.Windows.Forms.Label()
        Me._optSwitch_0 = New System.Windows.Forms.RadioButton()
        Me._optSwitch_1 = New System.Windows.Forms.RadioButton()
        Me._optSwitch_2 = New System.Windows.Forms.RadioButton()
        Me._optSwitch_3 = New System.Windows.Forms.RadioButton()
        Me._fraSwitch_6 = New System.Windows.Forms.Panel()
        Me._optSwitch_4 = New System.Windows.Forms.RadioButton()
        Me._fraSwitch_5 = New System.Windows.Forms.Panel()
        Me.txtEmailFileName = New System.Windows.Forms.TextBox()
        Me.cboEmailType = New System.Windows.Forms.ComboBox()
        Me.txtEmailText = New System.Windows.Forms.TextBox()
        Me.txtEmailSubj = New System.Windows.Forms.TextBox()
        Me.txtEmailAddr = New System.Windows.Forms.TextBox()
        Me._lblOption_14 = New System.Windows.Forms.Label()
        Me._lblOption_12 = New System.Windows.Forms.Label()
        Me._lblOption_11 = New System.Windows.Forms.Label()
        Me._lblOption_10 = New System.Windows.Forms.Label()
        Me._lblOption_9 = New System.Windows.Forms.Label()
        Me._fraSwitch_4 = New System.Windows.Forms.Panel()
        Me._optPCFile_1 = New System.Windows.Forms.RadioButton()
        Me._optPCFile_0 = New System.Windows.Forms.RadioButton()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cboPCFileType = New System.Windows.Forms.ComboBox()
        Me.txtPCFile = New System.Windows.Forms.TextBox()
        Me.txtMaxPCRecs = New System.Windows.Forms.TextBox()
        Me._lblOption_7 = New System.Windows.Forms.Label()
        Me._lblOption_6 = New System.Windows.Forms.Label()
        Me._lblOption_5 = New System.Windows.Forms.Label()
        Me._optSwitch_5 = New System.Windows.Forms.RadioButton()
        Me._optSwitch_6 = New System.Windows.Forms.RadioButton()
        Me._fraSwitch_0 = New System.Windows.Forms.Panel()
        Me.txtWinTitle = New System.Windows.Forms.TextBox()
        Me._lblOption_0 = New System.Windows.Forms.Label()
        Me._fraSwitch_2 = New System.Windows.Forms.Panel()
        Me.chkSizeToPage = New System.Windows.Forms.CheckBox()
        Me._optOrientation_1 = New System.Windows.Forms.RadioButton()
        Me._optOrientation_0 = New System.Windows.Forms.RadioButton()
        Me.cboPCPrinter = New System.Windows.Forms.ComboBox()
        Me._lblOption_15 = New System.Windows.Forms.Label()
        Me._lblOption_2 = New System.Windows.Forms.Label()
        Me._fraSwitch_3 = New System.Windows.Forms.Panel()
        Me.cmdBrowse400 = New System.Windows.Forms.Button()
        Me.cboASFile = New System.Windows.Forms.ComboBox()
        Me.txtMemberName = New System.Windows.Forms.TextBox()
        Me.txtLibraryName = New System.Windows.Forms.TextBox()
        Me.txtMaxASRecs = New System.Windows.Forms.TextBox()
        Me._lblOption_13 = New System.Windows.Forms.Label()
        Me._lblOption_8 = New System.Windows.Forms.Label()
        Me._lblOption_4 = New System.Windows.Forms.Label()
        Me._lblOption_3 = New System.Windows.Forms.Label()
        Me.CancelButton_Renamed = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tabSwitches.SuspendLayout()
        Me._tabSwitches_TabPage0.SuspendLayout()
        Me._fraSwitch_1.SuspendLayout()
        Me._fraSwitch_5.SuspendLayout()
        Me._fraSwitch_4.SuspendLayout()
        Me._fraSwitch_0.SuspendLayout()
        Me._fraSwitch_2.SuspendLayout()
        Me._fraSwitch_3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSwitch_Q
        '
        Me.chkSwitch_Q.BackColor = System.Drawing.SystemColors.Control
        Me.chkSwitch_Q.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSwitch_Q.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSwitch_Q.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSwitch_Q.Location = New System.Drawing.Point(8, 426)
        Me.chkSwitch_Q.Name = "chkSwitch_Q"
        Me.chkSwitch_Q.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSwitch_Q.Size = New System.Drawing.Size(430, 20)
        Me.chkSwitch_Q.TabIndex = 1
        Me.chkSwitch_Q.Text = "Quiet mode - no information/error messages will be shown"
        Me.chkSwitch_Q.UseVisualStyleBackColor = False
        '
        'tabSwitches
        '
        Me.tabSwitches.Controls.Add(Me._tabSwitches_TabPage0)
        Me.tabSwitches.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSwitches.ItemSize = New System.Drawing.Size(42, 14)
        Me.tabSwitches.Location = New System.Drawing.Point(8, 8)
        Me.tabSwitches.Name = "tabSwitches"
        Me.tabSwitches.SelectedIndex = 0
        Me.tabSwitches.Size = New System.Drawing.Size(576, 410)
        Me.tabSwitches.TabIndex = 0
        '
        '_tabSwitches_TabPage0
        '
        Me._tabSwitches_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._tabSwitches_TabPage0.Controls.Add(Me.lblHint)
        Me._tabSwitches_TabPage0.Controls.Add(Me.lblContainer)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_1)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_0)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_1)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_2)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_3)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_6)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_4)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_5)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_4)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_5)
        Me._tabSwitches_TabPage0.Controls.Add(Me._optSwitch_6)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_0)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_2)
        Me._tabSwitches_TabPage0.Controls.Add(Me._fraSwitch_3)
        Me._tabSwitches_TabPage0.Location = New System.Drawing.Point(4, 18)
        Me._tabSwitches_TabPage0.Name = "_tabSwitches_TabPage0"
        Me._tabSwitches_TabPage0.Size = New System.Drawing.Size(568, 388)
        Me._tabSwitches_TabPage0.TabIndex = 0
        Me._tabSwitches_TabPage0.Text = "Options"
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.SystemColors.Control
        Me.lblHint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHint.Location = New System.Drawing.Point(288, 40)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHint.Size = New System.Drawing.Size(256, 151)
        Me.lblHint.TabIndex = 52
        '
        'lblContainer
        '
        Me.lblContainer.BackColor = System.Drawing.SystemColors.Control
        Me.lblContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContainer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblContainer.Location = New System.Drawing.Point(280, 32)
        Me.lblContainer.Name = "lblContainer"
        Me.lblContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContainer.Size = New System.Drawing.Size(273, 169)
        Me.lblContainer.TabIndex = 51
        '
        '_fraSwitch_1
        '
        Me._fraSwitch_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_1.Controls.Add(Me.cboOutQ)
        Me._fraSwitch_1.Controls.Add(Me._lblOption_1)
        Me._fraSwitch_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_1.Location = New System.Drawing.Point(566, 447)
        Me._fraSwitch_1.Name = "_fraSwitch_1"
        Me._fraSwitch_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_1.Size = New System.Drawing.Size(513, 75)
        Me._fraSwitch_1.TabIndex = 11
        Me._fraSwitch_1.TabStop = True
        Me._fraSwitch_1.Visible = False
        '
        'cboOutQ
        '
        Me.cboOutQ.BackColor = System.Drawing.SystemColors.Window
        Me.cboOutQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboOutQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutQ.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOutQ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOutQ.FormattingEnabled = True
        Me.cboOutQ.Location = New System.Drawing.Point(154, 27)
        Me.cboOutQ.Name = "cboOutQ"
        Me.cboOutQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboOutQ.Size = New System.Drawing.Size(200, 22)
        Me.cboOutQ.TabIndex = 0
        '
        '_lblOption_1
        '
        Me._lblOption_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_1.Location = New System.Drawing.Point(14, 27)
        Me._lblOption_1.Name = "_lblOption_1"
        Me._lblOption_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_1.Size = New System.Drawing.Size(106, 17)
        Me._lblOption_1.TabIndex = 36
        Me._lblOption_1.Text = "System i output queue:"
        '
        '_optSwitch_0
        '
        Me._optSwitch_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_0.Checked = True
        Me._optSwitch_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_0.Location = New System.Drawing.Point(24, 32)
        Me._optSwitch_0.Name = "_optSwitch_0"
        Me._optSwitch_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_0.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_0.TabIndex = 0
        Me._optSwitch_0.TabStop = True
        Me._optSwitch_0.Text = "Display view directly in a new window"
        Me._optSwitch_0.UseVisualStyleBackColor = False
        '
        '_optSwitch_1
        '
        Me._optSwitch_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_1.Location = New System.Drawing.Point(24, 56)
        Me._optSwitch_1.Name = "_optSwitch_1"
        Me._optSwitch_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_1.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_1.TabIndex = 1
        Me._optSwitch_1.Text = "Print to a System i output queue"
        Me._optSwitch_1.UseVisualStyleBackColor = False
        '
        '_optSwitch_2
        '
        Me._optSwitch_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_2.Location = New System.Drawing.Point(24, 80)
        Me._optSwitch_2.Name = "_optSwitch_2"
        Me._optSwitch_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_2.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_2.TabIndex = 2
        Me._optSwitch_2.Text = "Print to a PC printer"
        Me._optSwitch_2.UseVisualStyleBackColor = False
        '
        '_optSwitch_3
        '
        Me._optSwitch_3.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_3.Location = New System.Drawing.Point(24, 104)
        Me._optSwitch_3.Name = "_optSwitch_3"
        Me._optSwitch_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_3.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_3.TabIndex = 3
        Me._optSwitch_3.Text = "Create a System i physical file"
        Me._optSwitch_3.UseVisualStyleBackColor = False
        '
        '_fraSwitch_6
        '
        Me._fraSwitch_6.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_6.Location = New System.Drawing.Point(566, 615)
        Me._fraSwitch_6.Name = "_fraSwitch_6"
        Me._fraSwitch_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_6.Size = New System.Drawing.Size(529, 81)
        Me._fraSwitch_6.TabIndex = 13
        Me._fraSwitch_6.TabStop = True
        Me._fraSwitch_6.Visible = False
        '
        '_optSwitch_4
        '
        Me._optSwitch_4.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_4.Location = New System.Drawing.Point(24, 128)
        Me._optSwitch_4.Name = "_optSwitch_4"
        Me._optSwitch_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_4.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_4.TabIndex = 4
        Me._optSwitch_4.Text = "Create a PC file"
        Me._optSwitch_4.UseVisualStyleBackColor = False
        '
        '_fraSwitch_5
        '
        Me._fraSwitch_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_5.Controls.Add(Me.txtEmailFileName)
        Me._fraSwitch_5.Controls.Add(Me.cboEmailType)
        Me._fraSwitch_5.Controls.Add(Me.txtEmailText)
        Me._fraSwitch_5.Controls.Add(Me.txtEmailSubj)
        Me._fraSwitch_5.Controls.Add(Me.txtEmailAddr)
        Me._fraSwitch_5.Controls.Add(Me._lblOption_14)
        Me._fraSwitch_5.Controls.Add(Me._lblOption_12)
        Me._fraSwitch_5.Controls.Add(Me._lblOption_11)
        Me._fraSwitch_5.Controls.Add(Me._lblOption_10)
        Me._fraSwitch_5.Controls.Add(Me._lblOption_9)
        Me._fraSwitch_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_5.Location = New System.Drawing.Point(582, 127)
        Me._fraSwitch_5.Name = "_fraSwitch_5"
        Me._fraSwitch_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_5.Size = New System.Drawing.Size(529, 161)
        Me._fraSwitch_5.TabIndex = 9
        Me._fraSwitch_5.TabStop = True
        Me._fraSwitch_5.Visible = False
        '
        'txtEmailFileName
        '
        Me.txtEmailFileName.AcceptsReturn = True
        Me.txtEmailFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailFileName.Location = New System.Drawing.Point(154, 96)
        Me.txtEmailFileName.MaxLength = 0
        Me.txtEmailFileName.Name = "txtEmailFileName"
        Me.txtEmailFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailFileName.Size = New System.Drawing.Size(130, 20)
        Me.txtEmailFileName.TabIndex = 3
        '
        'cboEmailType
        '
        Me.cboEmailType.BackColor = System.Drawing.SystemColors.Window
        Me.cboEmailType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEmailType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmailType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEmailType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboEmailType.FormattingEnabled = True
        Me.cboEmailType.Location = New System.Drawing.Point(154, 123)
        Me.cboEmailType.Name = "cboEmailType"
        Me.cboEmailType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboEmailType.Size = New System.Drawing.Size(240, 22)
        Me.cboEmailType.TabIndex = 4
        '
        'txtEmailText
        '
        Me.txtEmailText.AcceptsReturn = True
        Me.txtEmailText.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailText.Location = New System.Drawing.Point(154, 69)
        Me.txtEmailText.MaxLength = 0
        Me.txtEmailText.Name = "txtEmailText"
        Me.txtEmailText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailText.Size = New System.Drawing.Size(363, 20)
        Me.txtEmailText.TabIndex = 2
        '
        'txtEmailSubj
        '
        Me.txtEmailSubj.AcceptsReturn = True
        Me.txtEmailSubj.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailSubj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailSubj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubj.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailSubj.Location = New System.Drawing.Point(154, 43)
        Me.txtEmailSubj.MaxLength = 0
        Me.txtEmailSubj.Name = "txtEmailSubj"
        Me.txtEmailSubj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailSubj.Size = New System.Drawing.Size(363, 20)
        Me.txtEmailSubj.TabIndex = 1
        '
        'txtEmailAddr
        '
        Me.txtEmailAddr.AcceptsReturn = True
        Me.txtEmailAddr.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailAddr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailAddr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailAddr.Location = New System.Drawing.Point(154, 16)
        Me.txtEmailAddr.MaxLength = 0
        Me.txtEmailAddr.Name = "txtEmailAddr"
        Me.txtEmailAddr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailAddr.Size = New System.Drawing.Size(363, 20)
        Me.txtEmailAddr.TabIndex = 0
        '
        '_lblOption_14
        '
        Me._lblOption_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_14.Location = New System.Drawing.Point(14, 96)
        Me._lblOption_14.Name = "_lblOption_14"
        Me._lblOption_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_14.Size = New System.Drawing.Size(106, 20)
        Me._lblOption_14.TabIndex = 56
        Me._lblOption_14.Text = "Attachment file name:"
        '
        '_lblOption_12
        '
        Me._lblOption_12.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_12.Location = New System.Drawing.Point(14, 123)
        Me._lblOption_12.Name = "_lblOption_12"
        Me._lblOption_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_12.Size = New System.Drawing.Size(137, 20)
        Me._lblOption_12.TabIndex = 53
        Me._lblOption_12.Text = "File type to e-mail:"
        '
        '_lblOption_11
        '
        Me._lblOption_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_11.Location = New System.Drawing.Point(14, 69)
        Me._lblOption_11.Name = "_lblOption_11"
        Me._lblOption_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_11.Size = New System.Drawing.Size(106, 20)
        Me._lblOption_11.TabIndex = 49
        Me._lblOption_11.Text = "Message text:"
        '
        '_lblOption_10
        '
        Me._lblOption_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_10.Location = New System.Drawing.Point(14, 43)
        Me._lblOption_10.Name = "_lblOption_10"
        Me._lblOption_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_10.Size = New System.Drawing.Size(106, 20)
        Me._lblOption_10.TabIndex = 48
        Me._lblOption_10.Text = "Subject line:"
        '
        '_lblOption_9
        '
        Me._lblOption_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_9.Location = New System.Drawing.Point(14, 16)
        Me._lblOption_9.Name = "_lblOption_9"
        Me._lblOption_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_9.Size = New System.Drawing.Size(106, 20)
        Me._lblOption_9.TabIndex = 47
        Me._lblOption_9.Text = "E-mail address(es):"
        '
        '_fraSwitch_4
        '
        Me._fraSwitch_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_4.Controls.Add(Me._optPCFile_1)
        Me._fraSwitch_4.Controls.Add(Me._optPCFile_0)
        Me._fraSwitch_4.Controls.Add(Me.cmdBrowse)
        Me._fraSwitch_4.Controls.Add(Me.cboPCFileType)
        Me._fraSwitch_4.Controls.Add(Me.txtPCFile)
        Me._fraSwitch_4.Controls.Add(Me.txtMaxPCRecs)
        Me._fraSwitch_4.Controls.Add(Me._lblOption_7)
        Me._fraSwitch_4.Controls.Add(Me._lblOption_6)
        Me._fraSwitch_4.Controls.Add(Me._lblOption_5)
        Me._fraSwitch_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_4.Location = New System.Drawing.Point(582, 294)
        Me._fraSwitch_4.Name = "_fraSwitch_4"
        Me._fraSwitch_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_4.Size = New System.Drawing.Size(529, 147)
        Me._fraSwitch_4.TabIndex = 10
        Me._fraSwitch_4.TabStop = True
        Me._fraSwitch_4.Visible = False
        '
        '_optPCFile_1
        '
        Me._optPCFile_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPCFile_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPCFile_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPCFile_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPCFile_1.Location = New System.Drawing.Point(154, 80)
        Me._optPCFile_1.Name = "_optPCFile_1"
        Me._optPCFile_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPCFile_1.Size = New System.Drawing.Size(121, 17)
        Me._optPCFile_1.TabIndex = 4
        Me._optPCFile_1.Text = "Create on System i"
        Me._optPCFile_1.UseVisualStyleBackColor = False
        '
        '_optPCFile_0
        '
        Me._optPCFile_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPCFile_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPCFile_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPCFile_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPCFile_0.Location = New System.Drawing.Point(14, 80)
        Me._optPCFile_0.Name = "_optPCFile_0"
        Me._optPCFile_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPCFile_0.Size = New System.Drawing.Size(97, 17)
        Me._optPCFile_0.TabIndex = 3
        Me._optPCFile_0.Text = "Create on PC"
        Me._optPCFile_0.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowse.Location = New System.Drawing.Point(456, 24)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(57, 25)
        Me.cmdBrowse.TabIndex = 1
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'cboPCFileType
        '
        Me.cboPCFileType.BackColor = System.Drawing.SystemColors.Window
        Me.cboPCFileType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPCFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPCFileType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPCFileType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPCFileType.FormattingEnabled = True
        Me.cboPCFileType.Location = New System.Drawing.Point(154, 54)
        Me.cboPCFileType.Name = "cboPCFileType"
        Me.cboPCFileType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPCFileType.Size = New System.Drawing.Size(240, 22)
        Me.cboPCFileType.TabIndex = 2
        '
        'txtPCFile
        '
        Me.txtPCFile.AcceptsReturn = True
        Me.txtPCFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtPCFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPCFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPCFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPCFile.Location = New System.Drawing.Point(154, 27)
        Me.txtPCFile.MaxLength = 0
        Me.txtPCFile.Name = "txtPCFile"
        Me.txtPCFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPCFile.Size = New System.Drawing.Size(290, 20)
        Me.txtPCFile.TabIndex = 0
        '
        'txtMaxPCRecs
        '
        Me.txtMaxPCRecs.AcceptsReturn = True
        Me.txtMaxPCRecs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxPCRecs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxPCRecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxPCRecs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxPCRecs.Location = New System.Drawing.Point(154, 107)
        Me.txtMaxPCRecs.MaxLength = 0
        Me.txtMaxPCRecs.Name = "txtMaxPCRecs"
        Me.txtMaxPCRecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxPCRecs.Size = New System.Drawing.Size(40, 20)
        Me.txtMaxPCRecs.TabIndex = 5
        Me.txtMaxPCRecs.Text = "0"
        '
        '_lblOption_7
        '
        Me._lblOption_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_7.Location = New System.Drawing.Point(14, 54)
        Me._lblOption_7.Name = "_lblOption_7"
        Me._lblOption_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_7.Size = New System.Drawing.Size(137, 17)
        Me._lblOption_7.TabIndex = 45
        Me._lblOption_7.Text = "File type to create:"
        '
        '_lblOption_6
        '
        Me._lblOption_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_6.Location = New System.Drawing.Point(14, 27)
        Me._lblOption_6.Name = "_lblOption_6"
        Me._lblOption_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_6.Size = New System.Drawing.Size(106, 17)
        Me._lblOption_6.TabIndex = 44
        Me._lblOption_6.Text = "File to create:"
        '
        '_lblOption_5
        '
        Me._lblOption_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_5.Location = New System.Drawing.Point(14, 107)
        Me._lblOption_5.Name = "_lblOption_5"
        Me._lblOption_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_5.Size = New System.Drawing.Size(145, 17)
        Me._lblOption_5.TabIndex = 43
        Me._lblOption_5.Text = "Max. # of records to create:"
        '
        '_optSwitch_5
        '
        Me._optSwitch_5.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_5.Location = New System.Drawing.Point(24, 152)
        Me._optSwitch_5.Name = "_optSwitch_5"
        Me._optSwitch_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_5.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_5.TabIndex = 5
        Me._optSwitch_5.Text = "E-mail the view results"
        Me._optSwitch_5.UseVisualStyleBackColor = False
        '
        '_optSwitch_6
        '
        Me._optSwitch_6.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optSwitch_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_6.Location = New System.Drawing.Point(24, 176)
        Me._optSwitch_6.Name = "_optSwitch_6"
        Me._optSwitch_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_6.Size = New System.Drawing.Size(250, 20)
        Me._optSwitch_6.TabIndex = 6
        Me._optSwitch_6.Text = "Open the view in design mode"
        Me._optSwitch_6.UseVisualStyleBackColor = False
        '
        '_fraSwitch_0
        '
        Me._fraSwitch_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_0.Controls.Add(Me.txtWinTitle)
        Me._fraSwitch_0.Controls.Add(Me._lblOption_0)
        Me._fraSwitch_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_0.Location = New System.Drawing.Point(566, 528)
        Me._fraSwitch_0.Name = "_fraSwitch_0"
        Me._fraSwitch_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_0.Size = New System.Drawing.Size(529, 81)
        Me._fraSwitch_0.TabIndex = 12
        Me._fraSwitch_0.TabStop = True
        Me._fraSwitch_0.Visible = False
        '
        'txtWinTitle
        '
        Me.txtWinTitle.AcceptsReturn = True
        Me.txtWinTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtWinTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWinTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWinTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWinTitle.Location = New System.Drawing.Point(154, 27)
        Me.txtWinTitle.MaxLength = 0
        Me.txtWinTitle.Name = "txtWinTitle"
        Me.txtWinTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWinTitle.Size = New System.Drawing.Size(371, 20)
        Me.txtWinTitle.TabIndex = 0
        '
        '_lblOption_0
        '
        Me._lblOption_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_0.Location = New System.Drawing.Point(14, 27)
        Me._lblOption_0.Name = "_lblOption_0"
        Me._lblOption_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_0.Size = New System.Drawing.Size(106, 17)
        Me._lblOption_0.TabIndex = 34
        Me._lblOption_0.Text = "Window title caption:"
        '
        '_fraSwitch_2
        '
        Me._fraSwitch_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_2.Controls.Add(Me.chkSizeToPage)
        Me._fraSwitch_2.Controls.Add(Me._optOrientation_1)
        Me._fraSwitch_2.Controls.Add(Me._optOrientation_0)
        Me._fraSwitch_2.Controls.Add(Me.cboPCPrinter)
        Me._fraSwitch_2.Controls.Add(Me._lblOption_15)
        Me._fraSwitch_2.Controls.Add(Me._lblOption_2)
        Me._fraSwitch_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_2.Location = New System.Drawing.Point(582, 3)
        Me._fraSwitch_2.Name = "_fraSwitch_2"
        Me._fraSwitch_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_2.Size = New System.Drawing.Size(529, 120)
        Me._fraSwitch_2.TabIndex = 8
        Me._fraSwitch_2.TabStop = True
        Me._fraSwitch_2.Visible = False
        '
        'chkSizeToPage
        '
        Me.chkSizeToPage.BackColor = System.Drawing.SystemColors.Control
        Me.chkSizeToPage.Checked = True
        Me.chkSizeToPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSizeToPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSizeToPage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSizeToPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSizeToPage.Location = New System.Drawing.Point(14, 80)
        Me.chkSizeToPage.Name = "chkSizeToPage"
        Me.chkSizeToPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSizeToPage.Size = New System.Drawing.Size(289, 17)
        Me.chkSizeToPage.TabIndex = 3
        Me.chkSizeToPage.Text = "Size view results to fit the page"
        Me.chkSizeToPage.UseVisualStyleBackColor = False
        '
        '_optOrientation_1
        '
        Me._optOrientation_1.BackColor = System.Drawing.SystemColors.Control
        Me._optOrientation_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrientation_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrientation_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrientation_1.Location = New System.Drawing.Point(240, 54)
        Me._optOrientation_1.Name = "_optOrientation_1"
        Me._optOrientation_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrientation_1.Size = New System.Drawing.Size(97, 17)
        Me._optOrientation_1.TabIndex = 2
        Me._optOrientation_1.Text = "Landscape"
        Me._optOrientation_1.UseVisualStyleBackColor = False
        '
        '_optOrientation_0
        '
        Me._optOrientation_0.BackColor = System.Drawing.SystemColors.Control
        Me._optOrientation_0.Checked = True
        Me._optOrientation_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrientation_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrientation_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrientation_0.Location = New System.Drawing.Point(154, 54)
        Me._optOrientation_0.Name = "_optOrientation_0"
        Me._optOrientation_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrientation_0.Size = New System.Drawing.Size(88, 17)
        Me._optOrientation_0.TabIndex = 1
        Me._optOrientation_0.TabStop = True
        Me._optOrientation_0.Text = "Portrait"
        Me._optOrientation_0.UseVisualStyleBackColor = False
        '
        'cboPCPrinter
        '
        Me.cboPCPrinter.BackColor = System.Drawing.SystemColors.Window
        Me.cboPCPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPCPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPCPrinter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPCPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPCPrinter.FormattingEnabled = True
        Me.cboPCPrinter.Location = New System.Drawing.Point(154, 27)
        Me.cboPCPrinter.Name = "cboPCPrinter"
        Me.cboPCPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPCPrinter.Size = New System.Drawing.Size(200, 22)
        Me.cboPCPrinter.TabIndex = 0
        '
        '_lblOption_15
        '
        Me._lblOption_15.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_15.Location = New System.Drawing.Point(14, 54)
        Me._lblOption_15.Name = "_lblOption_15"
        Me._lblOption_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_15.Size = New System.Drawing.Size(106, 17)
        Me._lblOption_15.TabIndex = 57
        Me._lblOption_15.Text = "Page orientation:"
        '
        '_lblOption_2
        '
        Me._lblOption_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_2.Location = New System.Drawing.Point(14, 27)
        Me._lblOption_2.Name = "_lblOption_2"
        Me._lblOption_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_2.Size = New System.Drawing.Size(106, 17)
        Me._lblOption_2.TabIndex = 38
        Me._lblOption_2.Text = "PC printer to use:"
        '
        '_fraSwitch_3
        '
        Me._fraSwitch_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraSwitch_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._fraSwitch_3.Controls.Add(Me.cmdBrowse400)
        Me._fraSwitch_3.Controls.Add(Me.cboASFile)
        Me._fraSwitch_3.Controls.Add(Me.txtMemberName)
        Me._fraSwitch_3.Controls.Add(Me.txtLibraryName)
        Me._fraSwitch_3.Controls.Add(Me.txtMaxASRecs)
        Me._fraSwitch_3.Controls.Add(Me._lblOption_13)
        Me._fraSwitch_3.Controls.Add(Me._lblOption_8)
        Me._fraSwitch_3.Controls.Add(Me._lblOption_4)
        Me._fraSwitch_3.Controls.Add(Me._lblOption_3)
        Me._fraSwitch_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraSwitch_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSwitch_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSwitch_3.Location = New System.Drawing.Point(15, 210)
        Me._fraSwitch_3.Name = "_fraSwitch_3"
        Me._fraSwitch_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSwitch_3.Size = New System.Drawing.Size(529, 142)
        Me._fraSwitch_3.TabIndex = 7
        Me._fraSwitch_3.TabStop = True
        Me._fraSwitch_3.Visible = False
        '
        'cmdBrowse400
        '
        Me.cmdBrowse400.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowse400.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse400.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse400.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowse400.Location = New System.Drawing.Point(344, 52)
        Me.cmdBrowse400.Name = "cmdBrowse400"
        Me.cmdBrowse400.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse400.Size = New System.Drawing.Size(80, 25)
        Me.cmdBrowse400.TabIndex = 2
        Me.cmdBrowse400.Text = "Browse..."
        Me.cmdBrowse400.UseVisualStyleBackColor = False
        '
        'cboASFile
        '
        Me.cboASFile.BackColor = System.Drawing.SystemColors.Window
        Me.cboASFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboASFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboASFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboASFile.FormattingEnabled = True
        Me.cboASFile.Location = New System.Drawing.Point(168, 50)
        Me.cboASFile.Name = "cboASFile"
        Me.cboASFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboASFile.Size = New System.Drawing.Size(160, 22)
        Me.cboASFile.TabIndex = 1
        Me.cboASFile.Text = "Combo1"
        '
        'txtMemberName
        '
        Me.txtMemberName.AcceptsReturn = True
        Me.txtMemberName.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemberName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMemberName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMemberName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMemberName.Location = New System.Drawing.Point(168, 76)
        Me.txtMemberName.MaxLength = 0
        Me.txtMemberName.Name = "txtMemberName"
        Me.txtMemberName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMemberName.Size = New System.Drawing.Size(160, 20)
        Me.txtMemberName.TabIndex = 3
        '
        'txtLibraryName
        '
        Me.txtLibraryName.AcceptsReturn = True
        Me.txtLibraryName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLibraryName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLibraryName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLibraryName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLibraryName.Location = New System.Drawing.Point(168, 25)
        Me.txtLibraryName.MaxLength = 0
        Me.txtLibraryName.Name = "txtLibraryName"
        Me.txtLibraryName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLibraryName.Size = New System.Drawing.Size(160, 20)
        Me.txtLibraryName.TabIndex = 0
        '
        'txtMaxASRecs
        '
        Me.txtMaxASRecs.AcceptsReturn = True
        Me.txtMaxASRecs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxASRecs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxASRecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxASRecs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxASRecs.Location = New System.Drawing.Point(201, 101)
        Me.txtMaxASRecs.MaxLength = 0
        Me.txtMaxASRecs.Name = "txtMaxASRecs"
        Me.txtMaxASRecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxASRecs.Size = New System.Drawing.Size(40, 20)
        Me.txtMaxASRecs.TabIndex = 4
        Me.txtMaxASRecs.Text = "0"
        '
        '_lblOption_13
        '
        Me._lblOption_13.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_13.Location = New System.Drawing.Point(14, 80)
        Me._lblOption_13.Name = "_lblOption_13"
        Me._lblOption_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_13.Size = New System.Drawing.Size(180, 17)
        Me._lblOption_13.TabIndex = 55
        Me._lblOption_13.Text = "Member Name"
        '
        '_lblOption_8
        '
        Me._lblOption_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_8.Location = New System.Drawing.Point(14, 27)
        Me._lblOption_8.Name = "_lblOption_8"
        Me._lblOption_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_8.Size = New System.Drawing.Size(193, 17)
        Me._lblOption_8.TabIndex = 1
        Me._lblOption_8.Text = "Library Name"
        '
        '_lblOption_4
        '
        Me._lblOption_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_4.Location = New System.Drawing.Point(14, 107)
        Me._lblOption_4.Name = "_lblOption_4"
        Me._lblOption_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_4.Size = New System.Drawing.Size(193, 17)
        Me._lblOption_4.TabIndex = 41
        Me._lblOption_4.Text = "Max. # of records to create"
        '
        '_lblOption_3
        '
        Me._lblOption_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblOption_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOption_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOption_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOption_3.Location = New System.Drawing.Point(14, 54)
        Me._lblOption_3.Name = "_lblOption_3"
        Me._lblOption_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOption_3.Size = New System.Drawing.Size(193, 17)
        Me._lblOption_3.TabIndex = 40
        Me._lblOption_3.Text = "Physical file to create"
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(503, 424)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(81, 25)
        Me.CancelButton_Renamed.TabIndex = 3
        Me.CancelButton_Renamed.Text = "Cancel"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.Color.Transparent
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(416, 424)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(81, 25)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualS" & _
            "tudio\8.0\ProjectAssemblies\eyl4gxob01\viewpoint.chm"
        '
        'frmShortCut
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelButton_Renamed
        Me.ClientSize = New System.Drawing.Size(589, 461)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.chkSwitch_Q)
        Me.Controls.Add(Me.tabSwitches)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "33")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShortCut"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shortcut Options"
        Me.tabSwitches.ResumeLayout(False)
        Me._tabSwitches_TabPage0.ResumeLayout(False)
        Me._fraSwitch_1.ResumeLayout(False)
        Me._fraSwitch_5.ResumeLayout(False)
        Me._fraSwitch_5.PerformLayout()
        Me._fraSwitch_4.ResumeLayout(False)
        Me._fraSwitch_4.PerformLayout()
        Me._fraSwitch_0.ResumeLayout(False)
        Me._fraSwitch_0.PerformLayout()
        Me._fraSwitch_2.ResumeLayout(False)
        Me._fraSwitch_3.ResumeLayout(False)
        Me._fraSwitch_3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region 
End Class
