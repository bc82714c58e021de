<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibl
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
	Public WithEvents _lstLibl_3 As System.Windows.Forms.ListBox
	Public WithEvents _lstLibl_2 As System.Windows.Forms.ListBox
	Public WithEvents _lstLibl_1 As System.Windows.Forms.ListBox
	Public WithEvents _lstLibl_0 As System.Windows.Forms.ListBox
	Public WithEvents _StatusBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents chkSaveDftLibl As System.Windows.Forms.CheckBox
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents _btnRmv_2 As System.Windows.Forms.Button
	Public WithEvents _btnAdd_2 As System.Windows.Forms.Button
	Public WithEvents _btnRmv_1 As System.Windows.Forms.Button
	Public WithEvents _btnAdd_1 As System.Windows.Forms.Button
	Public WithEvents _btnRmv_0 As System.Windows.Forms.Button
	Public WithEvents _btnAdd_0 As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLibl))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me._btnRmv_2 = New System.Windows.Forms.Button()
		Me._btnAdd_2 = New System.Windows.Forms.Button()
		Me._btnRmv_1 = New System.Windows.Forms.Button()
		Me._btnAdd_1 = New System.Windows.Forms.Button()
		Me._btnRmv_0 = New System.Windows.Forms.Button()
		Me._btnAdd_0 = New System.Windows.Forms.Button()
		Me.btnUp2 = New System.Windows.Forms.Button()
		Me.btnDown2 = New System.Windows.Forms.Button()
		Me._lstLibl_3 = New System.Windows.Forms.ListBox()
		Me._lstLibl_2 = New System.Windows.Forms.ListBox()
		Me._lstLibl_1 = New System.Windows.Forms.ListBox()
		Me._lstLibl_0 = New System.Windows.Forms.ListBox()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.chkSaveDftLibl = New System.Windows.Forms.CheckBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.Color.Transparent
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(348, 339)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(82, 25)
		Me.btnCancel.TabIndex = 10
		Me.btnCancel.Text = "&Cancel"
		Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel without changing the library list")
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.Color.Transparent
		Me.btnOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(348, 308)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(82, 25)
		Me.btnOK.TabIndex = 9
		Me.btnOK.Text = "&OK"
		Me.ToolTip1.SetToolTip(Me.btnOK, "Update library list")
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'_btnRmv_2
		'
		Me._btnRmv_2.BackColor = System.Drawing.Color.Transparent
		Me._btnRmv_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnRmv_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnRmv_2.Location = New System.Drawing.Point(127, 339)
		Me._btnRmv_2.Name = "_btnRmv_2"
		Me._btnRmv_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnRmv_2.Size = New System.Drawing.Size(96, 25)
		Me._btnRmv_2.TabIndex = 4
		Me._btnRmv_2.Text = "<--R&emove"
		Me.ToolTip1.SetToolTip(Me._btnRmv_2, "Remove library from user library list")
		Me._btnRmv_2.UseVisualStyleBackColor = False
		'
		'_btnAdd_2
		'
		Me._btnAdd_2.BackColor = System.Drawing.Color.Transparent
		Me._btnAdd_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnAdd_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnAdd_2.Location = New System.Drawing.Point(127, 308)
		Me._btnAdd_2.Name = "_btnAdd_2"
		Me._btnAdd_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnAdd_2.Size = New System.Drawing.Size(96, 25)
		Me._btnAdd_2.TabIndex = 3
		Me._btnAdd_2.Text = "A&dd-->"
		Me.ToolTip1.SetToolTip(Me._btnAdd_2, "Add library to user library list")
		Me._btnAdd_2.UseVisualStyleBackColor = False
		'
		'_btnRmv_1
		'
		Me._btnRmv_1.BackColor = System.Drawing.Color.Transparent
		Me._btnRmv_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnRmv_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnRmv_1.Location = New System.Drawing.Point(127, 189)
		Me._btnRmv_1.Name = "_btnRmv_1"
		Me._btnRmv_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnRmv_1.Size = New System.Drawing.Size(96, 25)
		Me._btnRmv_1.TabIndex = 4
		Me._btnRmv_1.Text = "<--R&emove"
		Me.ToolTip1.SetToolTip(Me._btnRmv_1, "Remove library from user library list")
		Me._btnRmv_1.UseVisualStyleBackColor = False
		'
		'_btnAdd_1
		'
		Me._btnAdd_1.BackColor = System.Drawing.Color.Transparent
		Me._btnAdd_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnAdd_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnAdd_1.Location = New System.Drawing.Point(127, 158)
		Me._btnAdd_1.Name = "_btnAdd_1"
		Me._btnAdd_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnAdd_1.Size = New System.Drawing.Size(96, 25)
		Me._btnAdd_1.TabIndex = 3
		Me._btnAdd_1.Text = "A&dd-->"
		Me.ToolTip1.SetToolTip(Me._btnAdd_1, "Add library to user library list")
		Me._btnAdd_1.UseVisualStyleBackColor = False
		'
		'_btnRmv_0
		'
		Me._btnRmv_0.BackColor = System.Drawing.Color.Transparent
		Me._btnRmv_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnRmv_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnRmv_0.Location = New System.Drawing.Point(127, 55)
		Me._btnRmv_0.Name = "_btnRmv_0"
		Me._btnRmv_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnRmv_0.Size = New System.Drawing.Size(96, 25)
		Me._btnRmv_0.TabIndex = 2
		Me._btnRmv_0.Text = "<--&Remove"
		Me.ToolTip1.SetToolTip(Me._btnRmv_0, "Remove library from system library list")
		Me._btnRmv_0.UseVisualStyleBackColor = False
		'
		'_btnAdd_0
		'
		Me._btnAdd_0.BackColor = System.Drawing.Color.Transparent
		Me._btnAdd_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._btnAdd_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._btnAdd_0.Location = New System.Drawing.Point(127, 24)
		Me._btnAdd_0.Name = "_btnAdd_0"
		Me._btnAdd_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._btnAdd_0.Size = New System.Drawing.Size(96, 25)
		Me._btnAdd_0.TabIndex = 1
		Me._btnAdd_0.Text = "&Add-->"
		Me.ToolTip1.SetToolTip(Me._btnAdd_0, "Add library to system library list")
		Me._btnAdd_0.UseVisualStyleBackColor = False
		'
		'btnUp2
		'
		Me.btnUp2.Image = My.Resources.Resources.tsbPrevRec_16
		Me.btnUp2.Location = New System.Drawing.Point(344, 248)
		Me.btnUp2.Name = "btnUp2"
		Me.btnUp2.Size = New System.Drawing.Size(20, 20)
		Me.btnUp2.TabIndex = 17
		Me.ToolTip1.SetToolTip(Me.btnUp2, "Move selected item up")
		Me.btnUp2.UseVisualStyleBackColor = True
		'
		'btnDown2
		'
		Me.btnDown2.Image = My.Resources.Resources.tsbNextRec_16
		Me.btnDown2.Location = New System.Drawing.Point(344, 268)
		Me.btnDown2.Name = "btnDown2"
		Me.btnDown2.Size = New System.Drawing.Size(20, 20)
		Me.btnDown2.TabIndex = 19
		Me.ToolTip1.SetToolTip(Me.btnDown2, "Move selected item down")
		Me.btnDown2.UseVisualStyleBackColor = True
		'
		'_lstLibl_3
		'
		Me._lstLibl_3.BackColor = System.Drawing.SystemColors.Window
		Me._lstLibl_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lstLibl_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lstLibl_3.FormattingEnabled = True
		Me._lstLibl_3.ItemHeight = 14
		Me._lstLibl_3.Location = New System.Drawing.Point(8, 24)
		Me._lstLibl_3.Name = "_lstLibl_3"
		Me._lstLibl_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lstLibl_3.Size = New System.Drawing.Size(113, 340)
		Me._lstLibl_3.Sorted = True
		Me._lstLibl_3.TabIndex = 0
		'
		'_lstLibl_2
		'
		Me._lstLibl_2.BackColor = System.Drawing.SystemColors.Window
		Me._lstLibl_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lstLibl_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lstLibl_2.FormattingEnabled = True
		Me._lstLibl_2.ItemHeight = 14
		Me._lstLibl_2.Location = New System.Drawing.Point(231, 248)
		Me._lstLibl_2.Name = "_lstLibl_2"
		Me._lstLibl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lstLibl_2.Size = New System.Drawing.Size(113, 116)
		Me._lstLibl_2.TabIndex = 7
		'
		'_lstLibl_1
		'
		Me._lstLibl_1.BackColor = System.Drawing.SystemColors.Window
		Me._lstLibl_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lstLibl_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lstLibl_1.FormattingEnabled = True
		Me._lstLibl_1.ItemHeight = 14
		Me._lstLibl_1.Location = New System.Drawing.Point(231, 181)
		Me._lstLibl_1.Name = "_lstLibl_1"
		Me._lstLibl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lstLibl_1.Size = New System.Drawing.Size(113, 18)
		Me._lstLibl_1.TabIndex = 6
		'
		'_lstLibl_0
		'
		Me._lstLibl_0.BackColor = System.Drawing.SystemColors.Window
		Me._lstLibl_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lstLibl_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lstLibl_0.FormattingEnabled = True
		Me._lstLibl_0.ItemHeight = 14
		Me._lstLibl_0.Location = New System.Drawing.Point(231, 24)
		Me._lstLibl_0.Name = "_lstLibl_0"
		Me._lstLibl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lstLibl_0.Size = New System.Drawing.Size(113, 116)
		Me._lstLibl_0.TabIndex = 5
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar_Panel1, Me.StatusLabel1})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 394)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
		Me.StatusStrip1.SizingGrip = False
		Me.StatusStrip1.TabIndex = 15
		'
		'_StatusBar_Panel1
		'
		Me._StatusBar_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
		Me._StatusBar_Panel1.Name = "_StatusBar_Panel1"
		Me._StatusBar_Panel1.Size = New System.Drawing.Size(0, 17)
		'
		'StatusLabel1
		'
		Me.StatusLabel1.Name = "StatusLabel1"
		Me.StatusLabel1.Size = New System.Drawing.Size(419, 17)
		Me.StatusLabel1.Spring = True
		Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'chkSaveDftLibl
		'
		Me.chkSaveDftLibl.BackColor = System.Drawing.SystemColors.Control
		Me.chkSaveDftLibl.Checked = True
		Me.chkSaveDftLibl.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSaveDftLibl.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSaveDftLibl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveDftLibl.Location = New System.Drawing.Point(8, 366)
		Me.chkSaveDftLibl.Name = "chkSaveDftLibl"
		Me.chkSaveDftLibl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveDftLibl.Size = New System.Drawing.Size(426, 25)
		Me.chkSaveDftLibl.TabIndex = 8
		Me.chkSaveDftLibl.Text = "Save CURLIB and user list as standards for this system"
		Me.chkSaveDftLibl.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(5, 4)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(116, 17)
		Me.Label4.TabIndex = 14
		Me.Label4.Text = "System libraries"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(230, 161)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(200, 17)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Current library (CURLIB)"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(230, 228)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(200, 17)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "User portion of list"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(230, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(200, 17)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "System portion of list"
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualSt" & _
	"udio\8.0\ProjectAssemblies\uwps_att01\viewpoint.chm"
		'
		'frmLibl
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(434, 416)
		Me.Controls.Add(Me.btnDown2)
		Me.Controls.Add(Me.btnUp2)
		Me.Controls.Add(Me._lstLibl_3)
		Me.Controls.Add(Me._lstLibl_2)
		Me.Controls.Add(Me._lstLibl_1)
		Me.Controls.Add(Me._lstLibl_0)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.chkSaveDftLibl)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me._btnRmv_2)
		Me.Controls.Add(Me._btnAdd_2)
		Me.Controls.Add(Me._btnRmv_1)
		Me.Controls.Add(Me._btnAdd_1)
		Me.Controls.Add(Me._btnRmv_0)
		Me.Controls.Add(Me._btnAdd_0)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpProvider1.SetHelpKeyword(Me, "29")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(58, 102)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLibl"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Edit Library List"
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnUp2 As System.Windows.Forms.Button
    Friend WithEvents btnDown2 As System.Windows.Forms.Button
#End Region 
End Class
