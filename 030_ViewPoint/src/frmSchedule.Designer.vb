<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSchedule
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchedule))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me._chkDay_3 = New System.Windows.Forms.CheckBox()
        Me._chkDay_6 = New System.Windows.Forms.CheckBox()
        Me._chkDay_0 = New System.Windows.Forms.CheckBox()
        Me._chkDay_5 = New System.Windows.Forms.CheckBox()
        Me._chkDay_4 = New System.Windows.Forms.CheckBox()
        Me._chkDay_2 = New System.Windows.Forms.CheckBox()
        Me._chkDay_1 = New System.Windows.Forms.CheckBox()
        Me._chkMonthDay_0 = New System.Windows.Forms.CheckBox()
        Me._chkMonthDay_1 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_5 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_4 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_3 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_2 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_1 = New System.Windows.Forms.CheckBox()
        Me._chkRelDay_0 = New System.Windows.Forms.CheckBox()
        Me._optFrequency_2 = New System.Windows.Forms.RadioButton()
        Me._optFrequency_1 = New System.Windows.Forms.RadioButton()
        Me._optFrequency_0 = New System.Windows.Forms.RadioButton()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tabSchedule = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cboRecovery = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkRetain = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.DTPickTime1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTPickDate1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grpRbtTimes = New System.Windows.Forms.GroupBox()
        Me.dtpRbtTime7 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime6 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime5 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime4 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime3 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime2 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpRbtTime0 = New System.Windows.Forms.DateTimePicker()
        Me.grpRbtDays = New System.Windows.Forms.GroupBox()
        Me.RbtFrequencyControl7 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl6 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl5 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl4 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl3 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl2 = New ViewPoint.rbtFrequencyControl()
        Me.RbtFrequencyControl1 = New ViewPoint.rbtFrequencyControl()
        Me.lblDescChars = New System.Windows.Forms.Label()
        Me.txtRbtDesc = New System.Windows.Forms.TextBox()
        Me.txtRbtName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.tabSchedule.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.grpRbtTimes.SuspendLayout()
        Me.grpRbtDays.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(327, 432)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(65, 25)
        Me.btnHelp.TabIndex = 10
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 467)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(408, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 23
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(0, 17)
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(393, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(253, 432)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(65, 25)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(180, 432)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(65, 25)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        '_chkDay_3
        '
        Me._chkDay_3.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_3.Location = New System.Drawing.Point(278, 40)
        Me._chkDay_3.Name = "_chkDay_3"
        Me._chkDay_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_3.Size = New System.Drawing.Size(110, 20)
        Me._chkDay_3.TabIndex = 5
        Me._chkDay_3.Text = "Wednesday"
        Me._chkDay_3.UseVisualStyleBackColor = False
        '
        '_chkDay_6
        '
        Me._chkDay_6.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_6.Location = New System.Drawing.Point(188, 64)
        Me._chkDay_6.Name = "_chkDay_6"
        Me._chkDay_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_6.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_6.TabIndex = 8
        Me._chkDay_6.Text = "Saturday"
        Me._chkDay_6.UseVisualStyleBackColor = False
        '
        '_chkDay_0
        '
        Me._chkDay_0.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_0.Location = New System.Drawing.Point(8, 40)
        Me._chkDay_0.Name = "_chkDay_0"
        Me._chkDay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_0.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_0.TabIndex = 2
        Me._chkDay_0.Text = "Sunday"
        Me._chkDay_0.UseVisualStyleBackColor = False
        '
        '_chkDay_5
        '
        Me._chkDay_5.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_5.Location = New System.Drawing.Point(98, 63)
        Me._chkDay_5.Name = "_chkDay_5"
        Me._chkDay_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_5.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_5.TabIndex = 7
        Me._chkDay_5.Text = "Friday"
        Me._chkDay_5.UseVisualStyleBackColor = False
        '
        '_chkDay_4
        '
        Me._chkDay_4.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_4.Location = New System.Drawing.Point(8, 64)
        Me._chkDay_4.Name = "_chkDay_4"
        Me._chkDay_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_4.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_4.TabIndex = 6
        Me._chkDay_4.Text = "Thursday"
        Me._chkDay_4.UseVisualStyleBackColor = False
        '
        '_chkDay_2
        '
        Me._chkDay_2.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_2.Location = New System.Drawing.Point(188, 40)
        Me._chkDay_2.Name = "_chkDay_2"
        Me._chkDay_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_2.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_2.TabIndex = 4
        Me._chkDay_2.Text = "Tuesday"
        Me._chkDay_2.UseVisualStyleBackColor = False
        '
        '_chkDay_1
        '
        Me._chkDay_1.BackColor = System.Drawing.Color.Transparent
        Me._chkDay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDay_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDay_1.Location = New System.Drawing.Point(98, 40)
        Me._chkDay_1.Name = "_chkDay_1"
        Me._chkDay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDay_1.Size = New System.Drawing.Size(100, 20)
        Me._chkDay_1.TabIndex = 3
        Me._chkDay_1.Text = "Monday"
        Me._chkDay_1.UseVisualStyleBackColor = False
        '
        '_chkMonthDay_0
        '
        Me._chkMonthDay_0.BackColor = System.Drawing.Color.Transparent
        Me._chkMonthDay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkMonthDay_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkMonthDay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkMonthDay_0.Location = New System.Drawing.Point(8, 16)
        Me._chkMonthDay_0.Name = "_chkMonthDay_0"
        Me._chkMonthDay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkMonthDay_0.Size = New System.Drawing.Size(153, 20)
        Me._chkMonthDay_0.TabIndex = 0
        Me._chkMonthDay_0.Text = "Beginning of month"
        Me._chkMonthDay_0.UseVisualStyleBackColor = False
        '
        '_chkMonthDay_1
        '
        Me._chkMonthDay_1.BackColor = System.Drawing.Color.Transparent
        Me._chkMonthDay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkMonthDay_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkMonthDay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkMonthDay_1.Location = New System.Drawing.Point(188, 16)
        Me._chkMonthDay_1.Name = "_chkMonthDay_1"
        Me._chkMonthDay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkMonthDay_1.Size = New System.Drawing.Size(121, 20)
        Me._chkMonthDay_1.TabIndex = 1
        Me._chkMonthDay_1.Text = "End of month"
        Me._chkMonthDay_1.UseVisualStyleBackColor = False
        '
        '_chkRelDay_5
        '
        Me._chkRelDay_5.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_5.Location = New System.Drawing.Point(188, 42)
        Me._chkRelDay_5.Name = "_chkRelDay_5"
        Me._chkRelDay_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_5.Size = New System.Drawing.Size(71, 20)
        Me._chkRelDay_5.TabIndex = 5
        Me._chkRelDay_5.Text = "Last"
        Me._chkRelDay_5.UseVisualStyleBackColor = False
        '
        '_chkRelDay_4
        '
        Me._chkRelDay_4.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_4.Location = New System.Drawing.Point(98, 42)
        Me._chkRelDay_4.Name = "_chkRelDay_4"
        Me._chkRelDay_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_4.Size = New System.Drawing.Size(100, 20)
        Me._chkRelDay_4.TabIndex = 4
        Me._chkRelDay_4.Text = "Fifth"
        Me._chkRelDay_4.UseVisualStyleBackColor = False
        '
        '_chkRelDay_3
        '
        Me._chkRelDay_3.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_3.Location = New System.Drawing.Point(8, 42)
        Me._chkRelDay_3.Name = "_chkRelDay_3"
        Me._chkRelDay_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_3.Size = New System.Drawing.Size(100, 20)
        Me._chkRelDay_3.TabIndex = 3
        Me._chkRelDay_3.Text = "Fourth"
        Me._chkRelDay_3.UseVisualStyleBackColor = False
        '
        '_chkRelDay_2
        '
        Me._chkRelDay_2.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_2.Location = New System.Drawing.Point(188, 16)
        Me._chkRelDay_2.Name = "_chkRelDay_2"
        Me._chkRelDay_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_2.Size = New System.Drawing.Size(100, 20)
        Me._chkRelDay_2.TabIndex = 2
        Me._chkRelDay_2.Text = "Third"
        Me._chkRelDay_2.UseVisualStyleBackColor = False
        '
        '_chkRelDay_1
        '
        Me._chkRelDay_1.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_1.Location = New System.Drawing.Point(98, 16)
        Me._chkRelDay_1.Name = "_chkRelDay_1"
        Me._chkRelDay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_1.Size = New System.Drawing.Size(100, 20)
        Me._chkRelDay_1.TabIndex = 1
        Me._chkRelDay_1.Text = "Second"
        Me._chkRelDay_1.UseVisualStyleBackColor = False
        '
        '_chkRelDay_0
        '
        Me._chkRelDay_0.BackColor = System.Drawing.Color.Transparent
        Me._chkRelDay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkRelDay_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkRelDay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkRelDay_0.Location = New System.Drawing.Point(8, 16)
        Me._chkRelDay_0.Name = "_chkRelDay_0"
        Me._chkRelDay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkRelDay_0.Size = New System.Drawing.Size(80, 20)
        Me._chkRelDay_0.TabIndex = 0
        Me._chkRelDay_0.Text = "First"
        Me._chkRelDay_0.UseVisualStyleBackColor = False
        '
        '_optFrequency_2
        '
        Me._optFrequency_2.BackColor = System.Drawing.Color.Transparent
        Me._optFrequency_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFrequency_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFrequency_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFrequency_2.Location = New System.Drawing.Point(169, 16)
        Me._optFrequency_2.Name = "_optFrequency_2"
        Me._optFrequency_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFrequency_2.Size = New System.Drawing.Size(83, 20)
        Me._optFrequency_2.TabIndex = 2
        Me._optFrequency_2.Text = "&Monthly"
        Me._optFrequency_2.UseVisualStyleBackColor = False
        '
        '_optFrequency_1
        '
        Me._optFrequency_1.BackColor = System.Drawing.Color.Transparent
        Me._optFrequency_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFrequency_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFrequency_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFrequency_1.Location = New System.Drawing.Point(89, 16)
        Me._optFrequency_1.Name = "_optFrequency_1"
        Me._optFrequency_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFrequency_1.Size = New System.Drawing.Size(81, 20)
        Me._optFrequency_1.TabIndex = 1
        Me._optFrequency_1.Text = "&Weekly"
        Me._optFrequency_1.UseVisualStyleBackColor = False
        '
        '_optFrequency_0
        '
        Me._optFrequency_0.BackColor = System.Drawing.Color.Transparent
        Me._optFrequency_0.Checked = True
        Me._optFrequency_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFrequency_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFrequency_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFrequency_0.Location = New System.Drawing.Point(16, 16)
        Me._optFrequency_0.Name = "_optFrequency_0"
        Me._optFrequency_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFrequency_0.Size = New System.Drawing.Size(73, 20)
        Me._optFrequency_0.TabIndex = 0
        Me._optFrequency_0.TabStop = True
        Me._optFrequency_0.Text = "&Once"
        Me._optFrequency_0.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'tabSchedule
        '
        Me.tabSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSchedule.Controls.Add(Me.TabPage1)
        Me.tabSchedule.Controls.Add(Me.TabPage2)
        Me.tabSchedule.Location = New System.Drawing.Point(0, 14)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.SelectedIndex = 0
        Me.tabSchedule.Size = New System.Drawing.Size(408, 412)
        Me.tabSchedule.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cboRecovery)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.chkRetain)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.Frame2)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.DTPickTime1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.DTPickDate1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(400, 385)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "IBM Schedule"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cboRecovery
        '
        Me.cboRecovery.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecovery.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRecovery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRecovery.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRecovery.FormattingEnabled = True
        Me.cboRecovery.Items.AddRange(New Object() {"Run", "Hold", "Skip"})
        Me.cboRecovery.Location = New System.Drawing.Point(319, 329)
        Me.cboRecovery.Name = "cboRecovery"
        Me.cboRecovery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRecovery.Size = New System.Drawing.Size(67, 22)
        Me.cboRecovery.TabIndex = 4
        Me.cboRecovery.Text = "Combo1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(191, 333)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Action if missed"
        '
        'chkRetain
        '
        Me.chkRetain.BackColor = System.Drawing.Color.Transparent
        Me.chkRetain.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRetain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRetain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRetain.Location = New System.Drawing.Point(13, 332)
        Me.chkRetain.Name = "chkRetain"
        Me.chkRetain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRetain.Size = New System.Drawing.Size(189, 20)
        Me.chkRetain.TabIndex = 2
        Me.chkRetain.Text = "Retain schedule entry"
        Me.chkRetain.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me._chkRelDay_5)
        Me.Frame3.Controls.Add(Me._chkRelDay_4)
        Me.Frame3.Controls.Add(Me._chkRelDay_3)
        Me.Frame3.Controls.Add(Me._chkRelDay_2)
        Me.Frame3.Controls.Add(Me._chkRelDay_1)
        Me.Frame3.Controls.Add(Me._chkRelDay_0)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(6, 248)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(388, 75)
        Me.Frame3.TabIndex = 31
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Schedule Week of Month"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me._chkDay_3)
        Me.Frame2.Controls.Add(Me._chkDay_6)
        Me.Frame2.Controls.Add(Me._chkDay_2)
        Me.Frame2.Controls.Add(Me._chkDay_5)
        Me.Frame2.Controls.Add(Me._chkDay_1)
        Me.Frame2.Controls.Add(Me._chkDay_4)
        Me.Frame2.Controls.Add(Me._chkDay_0)
        Me.Frame2.Controls.Add(Me._chkMonthDay_0)
        Me.Frame2.Controls.Add(Me._chkMonthDay_1)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(6, 153)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(388, 89)
        Me.Frame2.TabIndex = 30
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Schedule Day"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me._optFrequency_2)
        Me.Frame1.Controls.Add(Me._optFrequency_1)
        Me.Frame1.Controls.Add(Me._optFrequency_0)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 86)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(278, 49)
        Me.Frame1.TabIndex = 29
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Frequency"
        '
        'DTPickTime1
        '
        Me.DTPickTime1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickTime1.Location = New System.Drawing.Point(121, 45)
        Me.DTPickTime1.Name = "DTPickTime1"
        Me.DTPickTime1.ShowUpDown = True
        Me.DTPickTime1.Size = New System.Drawing.Size(94, 20)
        Me.DTPickTime1.TabIndex = 1
        Me.DTPickTime1.Value = New Date(2003, 9, 18, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Schedule Time"
        '
        'DTPickDate1
        '
        Me.DTPickDate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickDate1.Location = New System.Drawing.Point(121, 19)
        Me.DTPickDate1.Name = "DTPickDate1"
        Me.DTPickDate1.Size = New System.Drawing.Size(94, 20)
        Me.DTPickDate1.TabIndex = 0
        Me.DTPickDate1.Value = New Date(2003, 9, 18, 11, 41, 0, 0)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(121, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Schedule Date"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpRbtTimes)
        Me.TabPage2.Controls.Add(Me.grpRbtDays)
        Me.TabPage2.Controls.Add(Me.lblDescChars)
        Me.TabPage2.Controls.Add(Me.txtRbtDesc)
        Me.TabPage2.Controls.Add(Me.txtRbtName)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(400, 385)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Robot/SCHEDULE"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpRbtTimes
        '
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime7)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime6)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime5)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime4)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime3)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime2)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime1)
        Me.grpRbtTimes.Controls.Add(Me.dtpRbtTime0)
        Me.grpRbtTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpRbtTimes.Location = New System.Drawing.Point(11, 280)
        Me.grpRbtTimes.Name = "grpRbtTimes"
        Me.grpRbtTimes.Size = New System.Drawing.Size(377, 99)
        Me.grpRbtTimes.TabIndex = 6
        Me.grpRbtTimes.TabStop = False
        Me.grpRbtTimes.Text = "Select times to submit this job"
        '
        'dtpRbtTime7
        '
        Me.dtpRbtTime7.CustomFormat = "HH:mm"
        Me.dtpRbtTime7.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime7.Location = New System.Drawing.Point(255, 63)
        Me.dtpRbtTime7.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime7.Name = "dtpRbtTime7"
        Me.dtpRbtTime7.ShowUpDown = True
        Me.dtpRbtTime7.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime7.TabIndex = 7
        '
        'dtpRbtTime6
        '
        Me.dtpRbtTime6.CustomFormat = "HH:mm"
        Me.dtpRbtTime6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime6.Location = New System.Drawing.Point(255, 28)
        Me.dtpRbtTime6.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime6.Name = "dtpRbtTime6"
        Me.dtpRbtTime6.ShowUpDown = True
        Me.dtpRbtTime6.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime6.TabIndex = 6
        '
        'dtpRbtTime5
        '
        Me.dtpRbtTime5.CustomFormat = "HH:mm"
        Me.dtpRbtTime5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime5.Location = New System.Drawing.Point(170, 63)
        Me.dtpRbtTime5.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime5.Name = "dtpRbtTime5"
        Me.dtpRbtTime5.ShowUpDown = True
        Me.dtpRbtTime5.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime5.TabIndex = 5
        '
        'dtpRbtTime4
        '
        Me.dtpRbtTime4.CustomFormat = "HH:mm"
        Me.dtpRbtTime4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime4.Location = New System.Drawing.Point(170, 28)
        Me.dtpRbtTime4.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime4.Name = "dtpRbtTime4"
        Me.dtpRbtTime4.ShowUpDown = True
        Me.dtpRbtTime4.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime4.TabIndex = 4
        '
        'dtpRbtTime3
        '
        Me.dtpRbtTime3.CustomFormat = "HH:mm"
        Me.dtpRbtTime3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime3.Location = New System.Drawing.Point(92, 63)
        Me.dtpRbtTime3.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime3.Name = "dtpRbtTime3"
        Me.dtpRbtTime3.ShowUpDown = True
        Me.dtpRbtTime3.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime3.TabIndex = 3
        '
        'dtpRbtTime2
        '
        Me.dtpRbtTime2.CustomFormat = "HH:mm"
        Me.dtpRbtTime2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime2.Location = New System.Drawing.Point(92, 28)
        Me.dtpRbtTime2.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime2.Name = "dtpRbtTime2"
        Me.dtpRbtTime2.ShowUpDown = True
        Me.dtpRbtTime2.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime2.TabIndex = 2
        '
        'dtpRbtTime1
        '
        Me.dtpRbtTime1.CustomFormat = "HH:mm"
        Me.dtpRbtTime1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime1.Location = New System.Drawing.Point(14, 63)
        Me.dtpRbtTime1.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime1.Name = "dtpRbtTime1"
        Me.dtpRbtTime1.ShowUpDown = True
        Me.dtpRbtTime1.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime1.TabIndex = 1
        '
        'dtpRbtTime0
        '
        Me.dtpRbtTime0.CustomFormat = "HH:mm"
        Me.dtpRbtTime0.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRbtTime0.Location = New System.Drawing.Point(14, 28)
        Me.dtpRbtTime0.MinDate = New Date(2007, 7, 30, 0, 0, 0, 0)
        Me.dtpRbtTime0.Name = "dtpRbtTime0"
        Me.dtpRbtTime0.ShowUpDown = True
        Me.dtpRbtTime0.Size = New System.Drawing.Size(60, 20)
        Me.dtpRbtTime0.TabIndex = 0
        '
        'grpRbtDays
        '
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl7)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl6)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl5)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl4)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl3)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl2)
        Me.grpRbtDays.Controls.Add(Me.RbtFrequencyControl1)
        Me.grpRbtDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpRbtDays.Location = New System.Drawing.Point(11, 78)
        Me.grpRbtDays.Name = "grpRbtDays"
        Me.grpRbtDays.Size = New System.Drawing.Size(377, 196)
        Me.grpRbtDays.TabIndex = 5
        Me.grpRbtDays.TabStop = False
        Me.grpRbtDays.Text = "Select days to submit this job"
        '
        'RbtFrequencyControl7
        '
        Me.RbtFrequencyControl7.Checked = False
        Me.RbtFrequencyControl7.DayOfWeek = "Sunday"
        Me.RbtFrequencyControl7.FrequencyCode = "Y"
        Me.RbtFrequencyControl7.ItemIndex = 6
        Me.RbtFrequencyControl7.Location = New System.Drawing.Point(11, 157)
        Me.RbtFrequencyControl7.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl7.Name = "RbtFrequencyControl7"
        Me.RbtFrequencyControl7.Size = New System.Drawing.Size(360, 24)
        Me.RbtFrequencyControl7.TabIndex = 6
        '
        'RbtFrequencyControl6
        '
        Me.RbtFrequencyControl6.Checked = False
        Me.RbtFrequencyControl6.DayOfWeek = "Saturday"
        Me.RbtFrequencyControl6.FrequencyCode = "Y"
        Me.RbtFrequencyControl6.ItemIndex = 5
        Me.RbtFrequencyControl6.Location = New System.Drawing.Point(11, 134)
        Me.RbtFrequencyControl6.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl6.Name = "RbtFrequencyControl6"
        Me.RbtFrequencyControl6.Size = New System.Drawing.Size(360, 23)
        Me.RbtFrequencyControl6.TabIndex = 5
        '
        'RbtFrequencyControl5
        '
        Me.RbtFrequencyControl5.Checked = False
        Me.RbtFrequencyControl5.DayOfWeek = "Friday"
        Me.RbtFrequencyControl5.FrequencyCode = "Y"
        Me.RbtFrequencyControl5.ItemIndex = 4
        Me.RbtFrequencyControl5.Location = New System.Drawing.Point(11, 111)
        Me.RbtFrequencyControl5.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl5.Name = "RbtFrequencyControl5"
        Me.RbtFrequencyControl5.Size = New System.Drawing.Size(360, 23)
        Me.RbtFrequencyControl5.TabIndex = 4
        '
        'RbtFrequencyControl4
        '
        Me.RbtFrequencyControl4.Checked = False
        Me.RbtFrequencyControl4.DayOfWeek = "Thursday"
        Me.RbtFrequencyControl4.FrequencyCode = "Y"
        Me.RbtFrequencyControl4.ItemIndex = 3
        Me.RbtFrequencyControl4.Location = New System.Drawing.Point(11, 88)
        Me.RbtFrequencyControl4.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl4.Name = "RbtFrequencyControl4"
        Me.RbtFrequencyControl4.Size = New System.Drawing.Size(360, 26)
        Me.RbtFrequencyControl4.TabIndex = 3
        '
        'RbtFrequencyControl3
        '
        Me.RbtFrequencyControl3.Checked = False
        Me.RbtFrequencyControl3.DayOfWeek = "Wednesday"
        Me.RbtFrequencyControl3.FrequencyCode = "Y"
        Me.RbtFrequencyControl3.ItemIndex = 2
        Me.RbtFrequencyControl3.Location = New System.Drawing.Point(11, 65)
        Me.RbtFrequencyControl3.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl3.Name = "RbtFrequencyControl3"
        Me.RbtFrequencyControl3.Size = New System.Drawing.Size(360, 24)
        Me.RbtFrequencyControl3.TabIndex = 2
        '
        'RbtFrequencyControl2
        '
        Me.RbtFrequencyControl2.Checked = False
        Me.RbtFrequencyControl2.DayOfWeek = "Tuesday"
        Me.RbtFrequencyControl2.FrequencyCode = "Y"
        Me.RbtFrequencyControl2.ItemIndex = 1
        Me.RbtFrequencyControl2.Location = New System.Drawing.Point(11, 42)
        Me.RbtFrequencyControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl2.Name = "RbtFrequencyControl2"
        Me.RbtFrequencyControl2.Size = New System.Drawing.Size(360, 26)
        Me.RbtFrequencyControl2.TabIndex = 1
        '
        'RbtFrequencyControl1
        '
        Me.RbtFrequencyControl1.Checked = False
        Me.RbtFrequencyControl1.DayOfWeek = "Monday"
        Me.RbtFrequencyControl1.FrequencyCode = "Y"
        Me.RbtFrequencyControl1.ItemIndex = 0
        Me.RbtFrequencyControl1.Location = New System.Drawing.Point(11, 19)
        Me.RbtFrequencyControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.RbtFrequencyControl1.Name = "RbtFrequencyControl1"
        Me.RbtFrequencyControl1.Size = New System.Drawing.Size(360, 27)
        Me.RbtFrequencyControl1.TabIndex = 0
        '
        'lblDescChars
        '
        Me.lblDescChars.AutoSize = True
        Me.lblDescChars.Location = New System.Drawing.Point(263, 49)
        Me.lblDescChars.Name = "lblDescChars"
        Me.lblDescChars.Size = New System.Drawing.Size(96, 14)
        Me.lblDescChars.TabIndex = 4
        Me.lblDescChars.Text = "25 characters left."
        '
        'txtRbtDesc
        '
        Me.txtRbtDesc.Location = New System.Drawing.Point(89, 46)
        Me.txtRbtDesc.MaxLength = 25
        Me.txtRbtDesc.Name = "txtRbtDesc"
        Me.txtRbtDesc.Size = New System.Drawing.Size(168, 20)
        Me.txtRbtDesc.TabIndex = 1
        '
        'txtRbtName
        '
        Me.txtRbtName.Location = New System.Drawing.Point(89, 17)
        Me.txtRbtName.Name = "txtRbtName"
        Me.txtRbtName.Size = New System.Drawing.Size(97, 20)
        Me.txtRbtName.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 14)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Description"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Name"
        '
        'frmSchedule
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(408, 489)
        Me.Controls.Add(Me.tabSchedule)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "1525")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(416, 523)
        Me.Name = "frmSchedule"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Scheduling "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tabSchedule.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.grpRbtTimes.ResumeLayout(False)
        Me.grpRbtDays.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents tabSchedule As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _chkRelDay_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRelDay_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRelDay_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRelDay_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRelDay_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRelDay_0 As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _chkDay_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_6 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkMonthDay_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkMonthDay_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkDay_1 As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _optFrequency_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optFrequency_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optFrequency_0 As System.Windows.Forms.RadioButton
    Friend WithEvents DTPickTime1 As System.Windows.Forms.DateTimePicker
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPickDate1 As System.Windows.Forms.DateTimePicker
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cboRecovery As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents chkRetain As System.Windows.Forms.CheckBox
    Friend WithEvents txtRbtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtRbtName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDescChars As System.Windows.Forms.Label
    Friend WithEvents grpRbtTimes As System.Windows.Forms.GroupBox
    Friend WithEvents dtpRbtTime0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpRbtDays As System.Windows.Forms.GroupBox
    Friend WithEvents dtpRbtTime7 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRbtTime1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RbtFrequencyControl1 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl4 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl3 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl2 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl6 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl5 As ViewPoint.rbtFrequencyControl
    Friend WithEvents RbtFrequencyControl7 As ViewPoint.rbtFrequencyControl
#End Region
End Class
