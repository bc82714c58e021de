<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutTable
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
    Public WithEvents btnSchedule As System.Windows.Forms.Button
    Public WithEvents cboMaxRecords As System.Windows.Forms.ComboBox
    Public WithEvents cboJobD As System.Windows.Forms.ComboBox
    Public WithEvents cmdBrowseJobD As System.Windows.Forms.Button
	Public WithEvents cboSchema As System.Windows.Forms.ComboBox
	Public WithEvents cboDatabase As System.Windows.Forms.ComboBox
	Public WithEvents cboTableName As System.Windows.Forms.ComboBox
	Public WithEvents lblLibrary As System.Windows.Forms.Label
	Public WithEvents _label1_4 As System.Windows.Forms.Label
	Public WithEvents _label1_0 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents chkSchedule As System.Windows.Forms.CheckBox
	Public WithEvents _optRun_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optRun_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents chkReplaceExisting As System.Windows.Forms.CheckBox
	Public WithEvents _optResultOptions_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optResultOptions_0 As System.Windows.Forms.RadioButton
    Public WithEvents fraResultOptions As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutTable))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSchedule = New System.Windows.Forms.Button
        Me.cboMaxRecords = New System.Windows.Forms.ComboBox
        Me.cboJobD = New System.Windows.Forms.ComboBox
        Me.cmdBrowseJobD = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cboSchema = New System.Windows.Forms.ComboBox
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me.cboTableName = New System.Windows.Forms.ComboBox
        Me.lblLibrary = New System.Windows.Forms.Label
        Me._label1_4 = New System.Windows.Forms.Label
        Me._label1_0 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.chkSchedule = New System.Windows.Forms.CheckBox
        Me._optRun_1 = New System.Windows.Forms.RadioButton
        Me._optRun_0 = New System.Windows.Forms.RadioButton
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.fraResultOptions = New System.Windows.Forms.GroupBox
        Me.chkReplaceExisting = New System.Windows.Forms.CheckBox
        Me._optResultOptions_1 = New System.Windows.Forms.RadioButton
        Me._optResultOptions_0 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.fraPhysical = New System.Windows.Forms.GroupBox
        Me.cboFileName = New System.Windows.Forms.ComboBox
        Me.cboVlib = New System.Windows.Forms.ComboBox
        Me.cmdBrowseFile = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me._label1_1 = New System.Windows.Forms.Label
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraResultOptions.SuspendLayout()
        Me.fraPhysical.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSchedule
        '
        Me.btnSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSchedule.BackColor = System.Drawing.Color.Transparent
        Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSchedule.Location = New System.Drawing.Point(186, 348)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSchedule.Size = New System.Drawing.Size(85, 25)
        Me.btnSchedule.TabIndex = 7
        Me.btnSchedule.Text = "&Schedule..."
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cboMaxRecords
        '
        Me.cboMaxRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboMaxRecords.BackColor = System.Drawing.SystemColors.Window
        Me.cboMaxRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMaxRecords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMaxRecords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMaxRecords.FormattingEnabled = True
        Me.cboMaxRecords.Items.AddRange(New Object() {"*ALL"})
        Me.cboMaxRecords.Location = New System.Drawing.Point(219, 158)
        Me.cboMaxRecords.Name = "cboMaxRecords"
        Me.cboMaxRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMaxRecords.Size = New System.Drawing.Size(89, 22)
        Me.cboMaxRecords.TabIndex = 1
        Me.cboMaxRecords.Text = "*ALL"
        '
        'cboJobD
        '
        Me.cboJobD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboJobD.BackColor = System.Drawing.SystemColors.Window
        Me.cboJobD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJobD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJobD.FormattingEnabled = True
        Me.cboJobD.Location = New System.Drawing.Point(109, 244)
        Me.cboJobD.Name = "cboJobD"
        Me.cboJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJobD.Size = New System.Drawing.Size(272, 22)
        Me.cboJobD.TabIndex = 4
        '
        'cmdBrowseJobD
        '
        Me.cmdBrowseJobD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseJobD.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowseJobD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseJobD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseJobD.Location = New System.Drawing.Point(387, 242)
        Me.cmdBrowseJobD.Name = "cmdBrowseJobD"
        Me.cmdBrowseJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseJobD.Size = New System.Drawing.Size(74, 24)
        Me.cmdBrowseJobD.TabIndex = 5
        Me.cmdBrowseJobD.Text = "Browse..."
        Me.cmdBrowseJobD.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cboSchema)
        Me.Frame2.Controls.Add(Me.cboDatabase)
        Me.Frame2.Controls.Add(Me.cboTableName)
        Me.Frame2.Controls.Add(Me.lblLibrary)
        Me.Frame2.Controls.Add(Me._label1_4)
        Me.Frame2.Controls.Add(Me._label1_0)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 68)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(465, 85)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Result Table"
        '
        'cboSchema
        '
        Me.cboSchema.BackColor = System.Drawing.SystemColors.Window
        Me.cboSchema.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSchema.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSchema.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSchema.FormattingEnabled = True
        Me.cboSchema.Location = New System.Drawing.Point(304, 22)
        Me.cboSchema.Name = "cboSchema"
        Me.cboSchema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSchema.Size = New System.Drawing.Size(137, 22)
        Me.cboSchema.TabIndex = 1
        '
        'cboDatabase
        '
        Me.cboDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.cboDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDatabase.FormattingEnabled = True
        Me.cboDatabase.Location = New System.Drawing.Point(77, 22)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDatabase.Size = New System.Drawing.Size(158, 22)
        Me.cboDatabase.TabIndex = 0
        '
        'cboTableName
        '
        Me.cboTableName.BackColor = System.Drawing.SystemColors.Window
        Me.cboTableName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTableName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTableName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTableName.FormattingEnabled = True
        Me.cboTableName.Location = New System.Drawing.Point(77, 52)
        Me.cboTableName.Name = "cboTableName"
        Me.cboTableName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTableName.Size = New System.Drawing.Size(157, 22)
        Me.cboTableName.TabIndex = 2
        '
        'lblLibrary
        '
        Me.lblLibrary.BackColor = System.Drawing.SystemColors.Control
        Me.lblLibrary.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLibrary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibrary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLibrary.Location = New System.Drawing.Point(241, 25)
        Me.lblLibrary.Name = "lblLibrary"
        Me.lblLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLibrary.Size = New System.Drawing.Size(134, 16)
        Me.lblLibrary.TabIndex = 3
        Me.lblLibrary.Text = "Schema"
        '
        '_label1_4
        '
        Me._label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_4.Location = New System.Drawing.Point(8, 24)
        Me._label1_4.Name = "_label1_4"
        Me._label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_4.Size = New System.Drawing.Size(100, 16)
        Me._label1_4.TabIndex = 1
        Me._label1_4.Text = "Database"
        '
        '_label1_0
        '
        Me._label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_0.Location = New System.Drawing.Point(8, 55)
        Me._label1_0.Name = "_label1_0"
        Me._label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_0.Size = New System.Drawing.Size(121, 16)
        Me._label1_0.TabIndex = 5
        Me._label1_0.Text = "Table"
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkSchedule)
        Me.Frame1.Controls.Add(Me._optRun_1)
        Me.Frame1.Controls.Add(Me._optRun_0)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 188)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(465, 45)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Run job"
        '
        'chkSchedule
        '
        Me.chkSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.chkSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSchedule.Enabled = False
        Me.chkSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSchedule.Location = New System.Drawing.Point(267, 19)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSchedule.Size = New System.Drawing.Size(172, 20)
        Me.chkSchedule.TabIndex = 2
        Me.chkSchedule.Text = "Use Schedule Settings"
        Me.chkSchedule.UseVisualStyleBackColor = False
        Me.chkSchedule.Visible = False
        '
        '_optRun_1
        '
        Me._optRun_1.BackColor = System.Drawing.SystemColors.Control
        Me._optRun_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRun_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRun_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRun_1.Location = New System.Drawing.Point(16, 19)
        Me._optRun_1.Name = "_optRun_1"
        Me._optRun_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRun_1.Size = New System.Drawing.Size(122, 20)
        Me._optRun_1.TabIndex = 0
        Me._optRun_1.Text = "Immediately"
        Me._optRun_1.UseVisualStyleBackColor = False
        '
        '_optRun_0
        '
        Me._optRun_0.BackColor = System.Drawing.SystemColors.Control
        Me._optRun_0.Checked = True
        Me._optRun_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRun_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRun_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRun_0.Location = New System.Drawing.Point(144, 19)
        Me._optRun_0.Name = "_optRun_0"
        Me._optRun_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRun_0.Size = New System.Drawing.Size(117, 20)
        Me._optRun_0.TabIndex = 1
        Me._optRun_0.TabStop = True
        Me._optRun_0.Text = "In batch"
        Me._optRun_0.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.CausesValidation = False
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(94, 348)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(85, 25)
        Me.cmdHelp.TabIndex = 6
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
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
        Me.btnCancel.Location = New System.Drawing.Point(370, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(85, 25)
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
        Me.btnOK.Location = New System.Drawing.Point(278, 348)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'fraResultOptions
        '
        Me.fraResultOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraResultOptions.BackColor = System.Drawing.SystemColors.Control
        Me.fraResultOptions.Controls.Add(Me.chkReplaceExisting)
        Me.fraResultOptions.Controls.Add(Me._optResultOptions_1)
        Me.fraResultOptions.Controls.Add(Me._optResultOptions_0)
        Me.fraResultOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraResultOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraResultOptions.Location = New System.Drawing.Point(4, 276)
        Me.fraResultOptions.Name = "fraResultOptions"
        Me.fraResultOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraResultOptions.Size = New System.Drawing.Size(465, 57)
        Me.fraResultOptions.TabIndex = 16
        Me.fraResultOptions.TabStop = False
        Me.fraResultOptions.Text = "Current Table"
        '
        'chkReplaceExisting
        '
        Me.chkReplaceExisting.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceExisting.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceExisting.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceExisting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceExisting.Location = New System.Drawing.Point(263, 24)
        Me.chkReplaceExisting.Name = "chkReplaceExisting"
        Me.chkReplaceExisting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceExisting.Size = New System.Drawing.Size(174, 20)
        Me.chkReplaceExisting.TabIndex = 2
        Me.chkReplaceExisting.Text = "Replace Existing Table"
        Me.chkReplaceExisting.UseVisualStyleBackColor = False
        '
        '_optResultOptions_1
        '
        Me._optResultOptions_1.BackColor = System.Drawing.SystemColors.Control
        Me._optResultOptions_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optResultOptions_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optResultOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optResultOptions_1.Location = New System.Drawing.Point(140, 24)
        Me._optResultOptions_1.Name = "_optResultOptions_1"
        Me._optResultOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optResultOptions_1.Size = New System.Drawing.Size(138, 20)
        Me._optResultOptions_1.TabIndex = 1
        Me._optResultOptions_1.Text = "Replace rows"
        Me._optResultOptions_1.UseVisualStyleBackColor = False
        '
        '_optResultOptions_0
        '
        Me._optResultOptions_0.BackColor = System.Drawing.SystemColors.Control
        Me._optResultOptions_0.Checked = True
        Me._optResultOptions_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optResultOptions_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optResultOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optResultOptions_0.Location = New System.Drawing.Point(16, 24)
        Me._optResultOptions_0.Name = "_optResultOptions_0"
        Me._optResultOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optResultOptions_0.Size = New System.Drawing.Size(109, 20)
        Me._optResultOptions_0.TabIndex = 0
        Me._optResultOptions_0.TabStop = True
        Me._optResultOptions_0.Text = "Add rows"
        Me._optResultOptions_0.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(13, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(252, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Number of records to process"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(136, 20)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Job description"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'fraPhysical
        '
        Me.fraPhysical.BackColor = System.Drawing.SystemColors.Control
        Me.fraPhysical.Controls.Add(Me.cboFileName)
        Me.fraPhysical.Controls.Add(Me.cboVlib)
        Me.fraPhysical.Controls.Add(Me.cmdBrowseFile)
        Me.fraPhysical.Controls.Add(Me.Label3)
        Me.fraPhysical.Controls.Add(Me._label1_1)
        Me.fraPhysical.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPhysical.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPhysical.Location = New System.Drawing.Point(4, 8)
        Me.fraPhysical.Name = "fraPhysical"
        Me.fraPhysical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPhysical.Size = New System.Drawing.Size(465, 55)
        Me.fraPhysical.TabIndex = 17
        Me.fraPhysical.TabStop = False
        Me.fraPhysical.Text = "Intermediate Physical File"
        '
        'cboFileName
        '
        Me.cboFileName.BackColor = System.Drawing.SystemColors.Window
        Me.cboFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFileName.FormattingEnabled = True
        Me.cboFileName.Location = New System.Drawing.Point(66, 22)
        Me.cboFileName.Name = "cboFileName"
        Me.cboFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFileName.Size = New System.Drawing.Size(124, 22)
        Me.cboFileName.TabIndex = 0
        '
        'cboVlib
        '
        Me.cboVlib.BackColor = System.Drawing.SystemColors.Window
        Me.cboVlib.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboVlib.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVlib.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVlib.FormattingEnabled = True
        Me.cboVlib.Location = New System.Drawing.Point(253, 22)
        Me.cboVlib.Name = "cboVlib"
        Me.cboVlib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboVlib.Size = New System.Drawing.Size(124, 22)
        Me.cboVlib.TabIndex = 1
        '
        'cmdBrowseFile
        '
        Me.cmdBrowseFile.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdBrowseFile.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowseFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseFile.Location = New System.Drawing.Point(383, 20)
        Me.cmdBrowseFile.Name = "cmdBrowseFile"
        Me.cmdBrowseFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseFile.Size = New System.Drawing.Size(74, 24)
        Me.cmdBrowseFile.TabIndex = 4
        Me.cmdBrowseFile.Text = "Browse..."
        Me.cmdBrowseFile.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(117, 16)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Name"
        '
        '_label1_1
        '
        Me._label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_1.Location = New System.Drawing.Point(196, 25)
        Me._label1_1.Name = "_label1_1"
        Me._label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_1.Size = New System.Drawing.Size(126, 16)
        Me._label1_1.TabIndex = 28
        Me._label1_1.Text = "Library"
        '
        'frmOutTable
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(474, 388)
        Me.Controls.Add(Me.btnSchedule)
        Me.Controls.Add(Me.cboMaxRecords)
        Me.Controls.Add(Me.cboJobD)
        Me.Controls.Add(Me.cmdBrowseJobD)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.fraResultOptions)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.fraPhysical)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "91")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(76, 123)
        Me.Name = "frmOutTable"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Remote Table Results"
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraResultOptions.ResumeLayout(False)
        Me.fraPhysical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Public WithEvents fraPhysical As System.Windows.Forms.GroupBox
    Public WithEvents cboFileName As System.Windows.Forms.ComboBox
	Public WithEvents cboVlib As System.Windows.Forms.ComboBox
	Public WithEvents cmdBrowseFile As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _label1_1 As System.Windows.Forms.Label
#End Region
End Class
