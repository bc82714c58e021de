Partial Class frmOutFile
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
    Public WithEvents chkReplaceExisting As System.Windows.Forms.CheckBox
    Public WithEvents btnSchedule As System.Windows.Forms.Button
    Public WithEvents cboMaxRecords As System.Windows.Forms.ComboBox
    Public WithEvents cboJobD As System.Windows.Forms.ComboBox
    Public WithEvents _cmdBrowse_1 As System.Windows.Forms.Button
    Public WithEvents cboFileName As System.Windows.Forms.ComboBox
    Public WithEvents cboVlib As System.Windows.Forms.ComboBox
    Public WithEvents cboFmtName As System.Windows.Forms.ComboBox
    Public WithEvents cboMbrName As System.Windows.Forms.ComboBox
    Public WithEvents _cmdBrowse_0 As System.Windows.Forms.Button
    Public WithEvents _label1_0 As System.Windows.Forms.Label
    Public WithEvents _label1_1 As System.Windows.Forms.Label
    Public WithEvents _label1_2 As System.Windows.Forms.Label
    Public WithEvents _label1_3 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkSchedule As System.Windows.Forms.CheckBox
    Public WithEvents _optRun_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optRun_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents chkAlwNullExisting As System.Windows.Forms.CheckBox
    Public WithEvents _optResultOptions_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optResultOptions_0 As System.Windows.Forms.RadioButton
    Public WithEvents fraResultOptions As System.Windows.Forms.GroupBox
    Public WithEvents chkAlwNull As System.Windows.Forms.CheckBox
    Public WithEvents cboKeyCnt As System.Windows.Forms.ComboBox
    Public WithEvents txtVText As System.Windows.Forms.TextBox
    Public WithEvents lblVText As System.Windows.Forms.Label
    Public WithEvents lblKeyCnt As System.Windows.Forms.Label
    Public WithEvents fraAttributes As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutFile))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkReplaceExisting = New System.Windows.Forms.CheckBox
        Me.btnSchedule = New System.Windows.Forms.Button
        Me.cboMaxRecords = New System.Windows.Forms.ComboBox
        Me.cboJobD = New System.Windows.Forms.ComboBox
        Me._cmdBrowse_1 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cboFileName = New System.Windows.Forms.ComboBox
        Me.cboVlib = New System.Windows.Forms.ComboBox
        Me.cboFmtName = New System.Windows.Forms.ComboBox
        Me.cboMbrName = New System.Windows.Forms.ComboBox
        Me._cmdBrowse_0 = New System.Windows.Forms.Button
        Me._label1_0 = New System.Windows.Forms.Label
        Me._label1_1 = New System.Windows.Forms.Label
        Me._label1_2 = New System.Windows.Forms.Label
        Me._label1_3 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.chkSchedule = New System.Windows.Forms.CheckBox
        Me._optRun_1 = New System.Windows.Forms.RadioButton
        Me._optRun_0 = New System.Windows.Forms.RadioButton
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.fraResultOptions = New System.Windows.Forms.GroupBox
        Me.chkAlwNullExisting = New System.Windows.Forms.CheckBox
        Me._optResultOptions_1 = New System.Windows.Forms.RadioButton
        Me._optResultOptions_0 = New System.Windows.Forms.RadioButton
        Me.fraAttributes = New System.Windows.Forms.GroupBox
        Me.chkAlwNull = New System.Windows.Forms.CheckBox
        Me.cboKeyCnt = New System.Windows.Forms.ComboBox
        Me.txtVText = New System.Windows.Forms.TextBox
        Me.lblVText = New System.Windows.Forms.Label
        Me.lblKeyCnt = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraResultOptions.SuspendLayout()
        Me.fraAttributes.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkReplaceExisting
        '
        Me.chkReplaceExisting.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceExisting.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceExisting.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceExisting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceExisting.Location = New System.Drawing.Point(277, 104)
        Me.chkReplaceExisting.Name = "chkReplaceExisting"
        Me.chkReplaceExisting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceExisting.Size = New System.Drawing.Size(172, 20)
        Me.chkReplaceExisting.TabIndex = 2
        Me.chkReplaceExisting.Text = "Replace Existing File"
        Me.chkReplaceExisting.UseVisualStyleBackColor = False
        Me.chkReplaceExisting.Visible = False
        '
        'btnSchedule
        '
        Me.btnSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSchedule.BackColor = System.Drawing.Color.Transparent
        Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSchedule.Location = New System.Drawing.Point(192, 312)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSchedule.Size = New System.Drawing.Size(85, 25)
        Me.btnSchedule.TabIndex = 9
        Me.btnSchedule.Text = "&Schedule..."
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cboMaxRecords
        '
        Me.cboMaxRecords.BackColor = System.Drawing.SystemColors.Window
        Me.cboMaxRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMaxRecords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMaxRecords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMaxRecords.FormattingEnabled = True
        Me.cboMaxRecords.Items.AddRange(New Object() {"*ALL"})
        Me.cboMaxRecords.Location = New System.Drawing.Point(182, 99)
        Me.cboMaxRecords.Name = "cboMaxRecords"
        Me.cboMaxRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMaxRecords.Size = New System.Drawing.Size(89, 22)
        Me.cboMaxRecords.TabIndex = 1
        Me.cboMaxRecords.Text = "*ALL"
        '
        'cboJobD
        '
        Me.cboJobD.BackColor = System.Drawing.SystemColors.Window
        Me.cboJobD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJobD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJobD.FormattingEnabled = True
        Me.cboJobD.Location = New System.Drawing.Point(116, 184)
        Me.cboJobD.Name = "cboJobD"
        Me.cboJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJobD.Size = New System.Drawing.Size(265, 22)
        Me.cboJobD.TabIndex = 4
        '
        '_cmdBrowse_1
        '
        Me._cmdBrowse_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdBrowse_1.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_1.Location = New System.Drawing.Point(387, 183)
        Me._cmdBrowse_1.Name = "_cmdBrowse_1"
        Me._cmdBrowse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_1.Size = New System.Drawing.Size(74, 24)
        Me._cmdBrowse_1.TabIndex = 5
        Me._cmdBrowse_1.Text = "Browse..."
        Me._cmdBrowse_1.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cboFileName)
        Me.Frame2.Controls.Add(Me.cboVlib)
        Me.Frame2.Controls.Add(Me.cboFmtName)
        Me.Frame2.Controls.Add(Me.cboMbrName)
        Me.Frame2.Controls.Add(Me._cmdBrowse_0)
        Me.Frame2.Controls.Add(Me._label1_0)
        Me.Frame2.Controls.Add(Me._label1_1)
        Me.Frame2.Controls.Add(Me._label1_2)
        Me.Frame2.Controls.Add(Me._label1_3)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(465, 85)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Physical File"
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
        'cboFmtName
        '
        Me.cboFmtName.BackColor = System.Drawing.SystemColors.Window
        Me.cboFmtName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFmtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFmtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFmtName.FormattingEnabled = True
        Me.cboFmtName.Location = New System.Drawing.Point(253, 52)
        Me.cboFmtName.Name = "cboFmtName"
        Me.cboFmtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFmtName.Size = New System.Drawing.Size(124, 22)
        Me.cboFmtName.TabIndex = 3
        Me.cboFmtName.Text = "*ONLY"
        '
        'cboMbrName
        '
        Me.cboMbrName.BackColor = System.Drawing.SystemColors.Window
        Me.cboMbrName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMbrName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMbrName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMbrName.FormattingEnabled = True
        Me.cboMbrName.Location = New System.Drawing.Point(66, 52)
        Me.cboMbrName.Name = "cboMbrName"
        Me.cboMbrName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMbrName.Size = New System.Drawing.Size(124, 22)
        Me.cboMbrName.TabIndex = 2
        Me.cboMbrName.Text = "*FIRST"
        '
        '_cmdBrowse_0
        '
        Me._cmdBrowse_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdBrowse_0.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_0.Location = New System.Drawing.Point(383, 52)
        Me._cmdBrowse_0.Name = "_cmdBrowse_0"
        Me._cmdBrowse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_0.Size = New System.Drawing.Size(74, 24)
        Me._cmdBrowse_0.TabIndex = 4
        Me._cmdBrowse_0.Text = "Browse..."
        Me._cmdBrowse_0.UseVisualStyleBackColor = False
        '
        '_label1_0
        '
        Me._label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_0.Location = New System.Drawing.Point(8, 25)
        Me._label1_0.Name = "_label1_0"
        Me._label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_0.Size = New System.Drawing.Size(117, 16)
        Me._label1_0.TabIndex = 29
        Me._label1_0.Text = "Name"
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
        '_label1_2
        '
        Me._label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_2.Location = New System.Drawing.Point(196, 55)
        Me._label1_2.Name = "_label1_2"
        Me._label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_2.Size = New System.Drawing.Size(126, 16)
        Me._label1_2.TabIndex = 27
        Me._label1_2.Text = "Format"
        '
        '_label1_3
        '
        Me._label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_3.Location = New System.Drawing.Point(8, 55)
        Me._label1_3.Name = "_label1_3"
        Me._label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_3.Size = New System.Drawing.Size(130, 16)
        Me._label1_3.TabIndex = 26
        Me._label1_3.Text = "Member"
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkSchedule)
        Me.Frame1.Controls.Add(Me._optRun_1)
        Me.Frame1.Controls.Add(Me._optRun_0)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 129)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(465, 49)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Run job"
        '
        'chkSchedule
        '
        Me.chkSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.chkSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSchedule.Enabled = False
        Me.chkSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSchedule.Location = New System.Drawing.Point(273, 22)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSchedule.Size = New System.Drawing.Size(184, 20)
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
        Me._optRun_1.Location = New System.Drawing.Point(16, 22)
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
        Me._optRun_0.Location = New System.Drawing.Point(144, 22)
        Me._optRun_0.Name = "_optRun_0"
        Me._optRun_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRun_0.Size = New System.Drawing.Size(123, 20)
        Me._optRun_0.TabIndex = 1
        Me._optRun_0.TabStop = True
        Me._optRun_0.Text = "In batch"
        Me._optRun_0.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(100, 312)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(85, 25)
        Me.cmdHelp.TabIndex = 8
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(377, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(85, 25)
        Me.btnCancel.TabIndex = 11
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
        Me.btnOK.Location = New System.Drawing.Point(284, 312)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'fraResultOptions
        '
        Me.fraResultOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraResultOptions.BackColor = System.Drawing.SystemColors.Control
        Me.fraResultOptions.Controls.Add(Me.chkAlwNullExisting)
        Me.fraResultOptions.Controls.Add(Me._optResultOptions_1)
        Me.fraResultOptions.Controls.Add(Me._optResultOptions_0)
        Me.fraResultOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraResultOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraResultOptions.Location = New System.Drawing.Point(4, 217)
        Me.fraResultOptions.Name = "fraResultOptions"
        Me.fraResultOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraResultOptions.Size = New System.Drawing.Size(465, 89)
        Me.fraResultOptions.TabIndex = 7
        Me.fraResultOptions.TabStop = False
        Me.fraResultOptions.Text = "Existing File"
        Me.fraResultOptions.Visible = False
        '
        'chkAlwNullExisting
        '
        Me.chkAlwNullExisting.BackColor = System.Drawing.SystemColors.Control
        Me.chkAlwNullExisting.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAlwNullExisting.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwNullExisting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAlwNullExisting.Location = New System.Drawing.Point(288, 39)
        Me.chkAlwNullExisting.Name = "chkAlwNullExisting"
        Me.chkAlwNullExisting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAlwNullExisting.Size = New System.Drawing.Size(137, 20)
        Me.chkAlwNullExisting.TabIndex = 2
        Me.chkAlwNullExisting.Text = "Allow null fields"
        Me.chkAlwNullExisting.UseVisualStyleBackColor = False
        '
        '_optResultOptions_1
        '
        Me._optResultOptions_1.BackColor = System.Drawing.SystemColors.Control
        Me._optResultOptions_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optResultOptions_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optResultOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optResultOptions_1.Location = New System.Drawing.Point(144, 39)
        Me._optResultOptions_1.Name = "_optResultOptions_1"
        Me._optResultOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optResultOptions_1.Size = New System.Drawing.Size(138, 20)
        Me._optResultOptions_1.TabIndex = 1
        Me._optResultOptions_1.Text = "Replace records"
        Me._optResultOptions_1.UseVisualStyleBackColor = False
        '
        '_optResultOptions_0
        '
        Me._optResultOptions_0.BackColor = System.Drawing.SystemColors.Control
        Me._optResultOptions_0.Checked = True
        Me._optResultOptions_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optResultOptions_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optResultOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optResultOptions_0.Location = New System.Drawing.Point(16, 39)
        Me._optResultOptions_0.Name = "_optResultOptions_0"
        Me._optResultOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optResultOptions_0.Size = New System.Drawing.Size(109, 20)
        Me._optResultOptions_0.TabIndex = 0
        Me._optResultOptions_0.TabStop = True
        Me._optResultOptions_0.Text = "Add records"
        Me._optResultOptions_0.UseVisualStyleBackColor = False
        '
        'fraAttributes
        '
        Me.fraAttributes.BackColor = System.Drawing.SystemColors.Control
        Me.fraAttributes.Controls.Add(Me.chkAlwNull)
        Me.fraAttributes.Controls.Add(Me.cboKeyCnt)
        Me.fraAttributes.Controls.Add(Me.txtVText)
        Me.fraAttributes.Controls.Add(Me.lblVText)
        Me.fraAttributes.Controls.Add(Me.lblKeyCnt)
        Me.fraAttributes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAttributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAttributes.Location = New System.Drawing.Point(4, 216)
        Me.fraAttributes.Name = "fraAttributes"
        Me.fraAttributes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAttributes.Size = New System.Drawing.Size(445, 89)
        Me.fraAttributes.TabIndex = 6
        Me.fraAttributes.TabStop = False
        Me.fraAttributes.Text = "New File Attributes"
        '
        'chkAlwNull
        '
        Me.chkAlwNull.BackColor = System.Drawing.SystemColors.Control
        Me.chkAlwNull.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAlwNull.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwNull.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAlwNull.Location = New System.Drawing.Point(244, 56)
        Me.chkAlwNull.Name = "chkAlwNull"
        Me.chkAlwNull.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAlwNull.Size = New System.Drawing.Size(173, 25)
        Me.chkAlwNull.TabIndex = 2
        Me.chkAlwNull.Text = "Allow null fields"
        Me.chkAlwNull.UseVisualStyleBackColor = False
        '
        'cboKeyCnt
        '
        Me.cboKeyCnt.BackColor = System.Drawing.SystemColors.Window
        Me.cboKeyCnt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboKeyCnt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboKeyCnt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboKeyCnt.FormattingEnabled = True
        Me.cboKeyCnt.Items.AddRange(New Object() {"*ALL", "*NONE"})
        Me.cboKeyCnt.Location = New System.Drawing.Point(88, 56)
        Me.cboKeyCnt.Name = "cboKeyCnt"
        Me.cboKeyCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboKeyCnt.Size = New System.Drawing.Size(81, 22)
        Me.cboKeyCnt.TabIndex = 1
        '
        'txtVText
        '
        Me.txtVText.AcceptsReturn = True
        Me.txtVText.BackColor = System.Drawing.SystemColors.Window
        Me.txtVText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVText.Location = New System.Drawing.Point(88, 24)
        Me.txtVText.MaxLength = 50
        Me.txtVText.Name = "txtVText"
        Me.txtVText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVText.Size = New System.Drawing.Size(329, 20)
        Me.txtVText.TabIndex = 0
        '
        'lblVText
        '
        Me.lblVText.BackColor = System.Drawing.SystemColors.Control
        Me.lblVText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVText.Location = New System.Drawing.Point(8, 24)
        Me.lblVText.Name = "lblVText"
        Me.lblVText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVText.Size = New System.Drawing.Size(81, 17)
        Me.lblVText.TabIndex = 0
        Me.lblVText.Text = "Description:"
        '
        'lblKeyCnt
        '
        Me.lblKeyCnt.BackColor = System.Drawing.SystemColors.Control
        Me.lblKeyCnt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKeyCnt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyCnt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKeyCnt.Location = New System.Drawing.Point(8, 56)
        Me.lblKeyCnt.Name = "lblKeyCnt"
        Me.lblKeyCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKeyCnt.Size = New System.Drawing.Size(81, 17)
        Me.lblKeyCnt.TabIndex = 2
        Me.lblKeyCnt.Text = "Key count:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Number of records to process"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(186, 17)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Job description"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmOutFile
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(474, 357)
        Me.Controls.Add(Me.fraResultOptions)
        Me.Controls.Add(Me.chkReplaceExisting)
        Me.Controls.Add(Me.btnSchedule)
        Me.Controls.Add(Me.cboMaxRecords)
        Me.Controls.Add(Me.cboJobD)
        Me.Controls.Add(Me._cmdBrowse_1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.fraAttributes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label8)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "91")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(76, 123)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOutFile"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create File Results at "
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraResultOptions.ResumeLayout(False)
        Me.fraAttributes.ResumeLayout(False)
        Me.fraAttributes.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region 
End Class
