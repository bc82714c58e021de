<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmASPrint
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cboOutQ As System.Windows.Forms.ComboBox
    Public WithEvents cboJobD As System.Windows.Forms.ComboBox
	Public WithEvents txtCopies As System.Windows.Forms.TextBox
    Public WithEvents chkHold As System.Windows.Forms.CheckBox
	Public WithEvents chkSave As System.Windows.Forms.CheckBox
	Public WithEvents chkSchedule As System.Windows.Forms.CheckBox
	Public WithEvents btnSchedule As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Public WithEvents chkSummary As System.Windows.Forms.CheckBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents txtCPI As System.Windows.Forms.TextBox
	Public WithEvents txtLPI As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtOflow As System.Windows.Forms.TextBox
	Public WithEvents txtWidth As System.Windows.Forms.TextBox
	Public WithEvents txtLength As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmASPrint))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboOutQ = New System.Windows.Forms.ComboBox()
        Me.cboJobD = New System.Windows.Forms.ComboBox()
        Me.txtCopies = New System.Windows.Forms.TextBox()
        Me.chkHold = New System.Windows.Forms.CheckBox()
        Me.chkSave = New System.Windows.Forms.CheckBox()
        Me.chkSchedule = New System.Windows.Forms.CheckBox()
        Me.btnSchedule = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkSummary = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtCPI = New System.Windows.Forms.TextBox()
        Me.txtLPI = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtOflow = New System.Windows.Forms.TextBox()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.StatusStrip1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboOutQ
        '
        Me.cboOutQ.BackColor = System.Drawing.SystemColors.Window
        Me.cboOutQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboOutQ.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOutQ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOutQ.FormattingEnabled = True
        Me.cboOutQ.Location = New System.Drawing.Point(108, 44)
        Me.cboOutQ.Name = "cboOutQ"
        Me.cboOutQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboOutQ.Size = New System.Drawing.Size(201, 22)
        Me.cboOutQ.TabIndex = 1
        Me.cboOutQ.Text = "cboOutQ"
        '
        'cboJobD
        '
        Me.cboJobD.BackColor = System.Drawing.SystemColors.Window
        Me.cboJobD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJobD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJobD.FormattingEnabled = True
        Me.cboJobD.Location = New System.Drawing.Point(108, 12)
        Me.cboJobD.Name = "cboJobD"
        Me.cboJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJobD.Size = New System.Drawing.Size(201, 22)
        Me.cboJobD.TabIndex = 0
        Me.cboJobD.Text = "cboJobD"
        '
        'txtCopies
        '
        Me.txtCopies.AcceptsReturn = True
        Me.txtCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCopies.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCopies.Location = New System.Drawing.Point(68, 221)
        Me.txtCopies.MaxLength = 0
        Me.txtCopies.Name = "txtCopies"
        Me.txtCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCopies.Size = New System.Drawing.Size(25, 20)
        Me.txtCopies.TabIndex = 9
        '
        'chkHold
        '
        Me.chkHold.BackColor = System.Drawing.SystemColors.Control
        Me.chkHold.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHold.Location = New System.Drawing.Point(108, 224)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHold.Size = New System.Drawing.Size(150, 17)
        Me.chkHold.TabIndex = 10
        Me.chkHold.Text = "Hold on output queue"
        Me.chkHold.UseVisualStyleBackColor = False
        '
        'chkSave
        '
        Me.chkSave.BackColor = System.Drawing.SystemColors.Control
        Me.chkSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSave.Location = New System.Drawing.Point(249, 224)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSave.Size = New System.Drawing.Size(137, 17)
        Me.chkSave.TabIndex = 11
        Me.chkSave.Text = "Save after printing"
        Me.chkSave.UseVisualStyleBackColor = False
        '
        'chkSchedule
        '
        Me.chkSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.chkSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSchedule.Enabled = False
        Me.chkSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSchedule.Location = New System.Drawing.Point(168, 80)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSchedule.Size = New System.Drawing.Size(137, 19)
        Me.chkSchedule.TabIndex = 3
        Me.chkSchedule.Text = "Use Schedule Settings"
        Me.chkSchedule.UseVisualStyleBackColor = False
        Me.chkSchedule.Visible = False
        '
        'btnSchedule
        '
        Me.btnSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSchedule.BackColor = System.Drawing.Color.Transparent
        Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSchedule.Location = New System.Drawing.Point(338, 80)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSchedule.Size = New System.Drawing.Size(90, 25)
        Me.btnSchedule.TabIndex = 14
        Me.btnSchedule.Text = "Schedule..."
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 253)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(435, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 22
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
        Me.StatusLabel1.Size = New System.Drawing.Size(420, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSummary
        '
        Me.chkSummary.BackColor = System.Drawing.SystemColors.Control
        Me.chkSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSummary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSummary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSummary.Location = New System.Drawing.Point(8, 80)
        Me.chkSummary.Name = "chkSummary"
        Me.chkSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSummary.Size = New System.Drawing.Size(145, 19)
        Me.chkSummary.TabIndex = 2
        Me.chkSummary.Text = "Print SQL Summary Page"
        Me.chkSummary.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(338, 48)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(89, 25)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(338, 16)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(89, 25)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtCPI)
        Me.Frame2.Controls.Add(Me.txtLPI)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(168, 112)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(153, 105)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Print Density"
        '
        'txtCPI
        '
        Me.txtCPI.AcceptsReturn = True
        Me.txtCPI.BackColor = System.Drawing.SystemColors.Window
        Me.txtCPI.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCPI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCPI.Location = New System.Drawing.Point(112, 62)
        Me.txtCPI.MaxLength = 0
        Me.txtCPI.Name = "txtCPI"
        Me.txtCPI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCPI.Size = New System.Drawing.Size(33, 20)
        Me.txtCPI.TabIndex = 8
        Me.txtCPI.Text = "0"
        '
        'txtLPI
        '
        Me.txtLPI.AcceptsReturn = True
        Me.txtLPI.BackColor = System.Drawing.SystemColors.Window
        Me.txtLPI.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLPI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLPI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLPI.Location = New System.Drawing.Point(112, 36)
        Me.txtLPI.MaxLength = 0
        Me.txtLPI.Name = "txtLPI"
        Me.txtLPI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLPI.Size = New System.Drawing.Size(33, 20)
        Me.txtLPI.TabIndex = 7
        Me.txtLPI.Text = "0"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(97, 19)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Chars. per inch:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(97, 19)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Lines per inch:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtOflow)
        Me.Frame1.Controls.Add(Me.txtWidth)
        Me.Frame1.Controls.Add(Me.txtLength)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 112)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(145, 105)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Page Attributes"
        '
        'txtOflow
        '
        Me.txtOflow.AcceptsReturn = True
        Me.txtOflow.BackColor = System.Drawing.SystemColors.Window
        Me.txtOflow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOflow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOflow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOflow.Location = New System.Drawing.Point(104, 71)
        Me.txtOflow.MaxLength = 0
        Me.txtOflow.Name = "txtOflow"
        Me.txtOflow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOflow.Size = New System.Drawing.Size(33, 20)
        Me.txtOflow.TabIndex = 6
        Me.txtOflow.Text = "0"
        '
        'txtWidth
        '
        Me.txtWidth.AcceptsReturn = True
        Me.txtWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWidth.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWidth.Location = New System.Drawing.Point(104, 48)
        Me.txtWidth.MaxLength = 0
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWidth.Size = New System.Drawing.Size(33, 20)
        Me.txtWidth.TabIndex = 5
        Me.txtWidth.Text = "0"
        '
        'txtLength
        '
        Me.txtLength.AcceptsReturn = True
        Me.txtLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLength.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLength.Location = New System.Drawing.Point(104, 24)
        Me.txtLength.MaxLength = 0
        Me.txtLength.Name = "txtLength"
        Me.txtLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLength.Size = New System.Drawing.Size(33, 20)
        Me.txtLength.TabIndex = 4
        Me.txtLength.Text = "0"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(89, 17)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Overflow line:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Width:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Length:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(66, 17)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Copies:"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Job description:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Output queue:"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmASPrint
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(435, 275)
        Me.Controls.Add(Me.chkSave)
        Me.Controls.Add(Me.cboOutQ)
        Me.Controls.Add(Me.cboJobD)
        Me.Controls.Add(Me.txtCopies)
        Me.Controls.Add(Me.chkHold)
        Me.Controls.Add(Me.chkSchedule)
        Me.Controls.Add(Me.btnSchedule)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.chkSummary)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "116")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(70, 118)
        Me.Name = "frmASPrint"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Results at "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
