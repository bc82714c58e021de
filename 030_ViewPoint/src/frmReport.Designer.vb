<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
	Public WithEvents cboOutQ As System.Windows.Forms.ComboBox
	Public WithEvents cboJobD As System.Windows.Forms.ComboBox
	Public WithEvents chkSchedule As System.Windows.Forms.CheckBox
	Public WithEvents btnSchedule As System.Windows.Forms.Button
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents txtTitle As System.Windows.Forms.TextBox
	Public WithEvents chkSave As System.Windows.Forms.CheckBox
	Public WithEvents chkHold As System.Windows.Forms.CheckBox
	Public WithEvents txtCopies As System.Windows.Forms.TextBox
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents lblRtView As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cboOutQ = New System.Windows.Forms.ComboBox()
		Me.cboJobD = New System.Windows.Forms.ComboBox()
		Me.chkSchedule = New System.Windows.Forms.CheckBox()
		Me.btnSchedule = New System.Windows.Forms.Button()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.txtTitle = New System.Windows.Forms.TextBox()
		Me.chkSave = New System.Windows.Forms.CheckBox()
		Me.chkHold = New System.Windows.Forms.CheckBox()
		Me.txtCopies = New System.Windows.Forms.TextBox()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.lblRtView = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cboOutQ
		'
		Me.cboOutQ.BackColor = System.Drawing.SystemColors.Window
		Me.cboOutQ.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboOutQ.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboOutQ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboOutQ.Location = New System.Drawing.Point(104, 48)
		Me.cboOutQ.Name = "cboOutQ"
		Me.cboOutQ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboOutQ.Size = New System.Drawing.Size(201, 24)
		Me.cboOutQ.TabIndex = 1
		'
		'cboJobD
		'
		Me.cboJobD.BackColor = System.Drawing.SystemColors.Window
		Me.cboJobD.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboJobD.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboJobD.Location = New System.Drawing.Point(104, 16)
		Me.cboJobD.Name = "cboJobD"
		Me.cboJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboJobD.Size = New System.Drawing.Size(201, 24)
		Me.cboJobD.TabIndex = 0
		'
		'chkSchedule
		'
		Me.chkSchedule.BackColor = System.Drawing.SystemColors.Control
		Me.chkSchedule.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSchedule.Enabled = False
		Me.chkSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSchedule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSchedule.Location = New System.Drawing.Point(104, 80)
		Me.chkSchedule.Name = "chkSchedule"
		Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSchedule.Size = New System.Drawing.Size(201, 20)
		Me.chkSchedule.TabIndex = 2
		Me.chkSchedule.Text = "Use Schedule Settings"
		Me.chkSchedule.UseVisualStyleBackColor = False
		Me.chkSchedule.Visible = False
		'
		'btnSchedule
		'
		Me.btnSchedule.BackColor = System.Drawing.Color.Transparent
		Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSchedule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSchedule.Location = New System.Drawing.Point(320, 80)
		Me.btnSchedule.Name = "btnSchedule"
		Me.btnSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSchedule.Size = New System.Drawing.Size(90, 25)
		Me.btnSchedule.TabIndex = 9
		Me.btnSchedule.Text = "Schedule..."
		Me.btnSchedule.UseVisualStyleBackColor = False
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me.StatusLabel1})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 173)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(415, 22)
		Me.StatusStrip1.SizingGrip = False
		Me.StatusStrip1.TabIndex = 13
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
		Me.StatusLabel1.Size = New System.Drawing.Size(400, 17)
		Me.StatusLabel1.Spring = True
		Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.Color.Transparent
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(320, 48)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(90, 25)
		Me.btnCancel.TabIndex = 8
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'txtTitle
		'
		Me.txtTitle.AcceptsReturn = True
		Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
		Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTitle.Location = New System.Drawing.Point(56, 112)
		Me.txtTitle.MaxLength = 0
		Me.txtTitle.Name = "txtTitle"
		Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTitle.Size = New System.Drawing.Size(337, 23)
		Me.txtTitle.TabIndex = 3
		'
		'chkSave
		'
		Me.chkSave.BackColor = System.Drawing.SystemColors.Control
		Me.chkSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSave.Location = New System.Drawing.Point(264, 144)
		Me.chkSave.Name = "chkSave"
		Me.chkSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSave.Size = New System.Drawing.Size(168, 20)
		Me.chkSave.TabIndex = 6
		Me.chkSave.Text = "Save after printing"
		Me.chkSave.UseVisualStyleBackColor = False
		'
		'chkHold
		'
		Me.chkHold.BackColor = System.Drawing.SystemColors.Control
		Me.chkHold.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkHold.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkHold.Location = New System.Drawing.Point(87, 144)
		Me.chkHold.Name = "chkHold"
		Me.chkHold.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHold.Size = New System.Drawing.Size(179, 20)
		Me.chkHold.TabIndex = 5
		Me.chkHold.Text = "Hold on output queue"
		Me.chkHold.UseVisualStyleBackColor = False
		'
		'txtCopies
		'
		Me.txtCopies.AcceptsReturn = True
		Me.txtCopies.BackColor = System.Drawing.SystemColors.Window
		Me.txtCopies.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCopies.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCopies.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCopies.Location = New System.Drawing.Point(56, 141)
		Me.txtCopies.MaxLength = 0
		Me.txtCopies.Name = "txtCopies"
		Me.txtCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCopies.Size = New System.Drawing.Size(25, 23)
		Me.txtCopies.TabIndex = 4
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.Color.Transparent
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(320, 16)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(90, 25)
		Me.btnOK.TabIndex = 7
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'lblRtView
		'
		Me.lblRtView.BackColor = System.Drawing.SystemColors.Control
		Me.lblRtView.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRtView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRtView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRtView.Location = New System.Drawing.Point(248, 176)
		Me.lblRtView.Name = "lblRtView"
		Me.lblRtView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRtView.Size = New System.Drawing.Size(145, 17)
		Me.lblRtView.TabIndex = 9
		Me.lblRtView.Visible = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 115)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(111, 17)
		Me.Label3.TabIndex = 10
		Me.Label3.Text = "Title"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 144)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(90, 17)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "Copies"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(8, 20)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(163, 17)
		Me.Label8.TabIndex = 11
		Me.Label8.Text = "Job description"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 51)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(172, 17)
		Me.Label1.TabIndex = 8
		Me.Label1.Text = "Output queue"
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualS" & _
	"tudio\8.0\ProjectAssemblies\eyl4gxob01\viewpoint.chm"
		'
		'frmReport
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(415, 195)
		Me.Controls.Add(Me.cboOutQ)
		Me.Controls.Add(Me.cboJobD)
		Me.Controls.Add(Me.chkSchedule)
		Me.Controls.Add(Me.btnSchedule)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.txtTitle)
		Me.Controls.Add(Me.chkSave)
		Me.Controls.Add(Me.chkHold)
		Me.Controls.Add(Me.txtCopies)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.lblRtView)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpProvider1.SetHelpKeyword(Me, "124")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(76, 123)
		Me.Name = "frmReport"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Print Report Results at "
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region 
End Class
