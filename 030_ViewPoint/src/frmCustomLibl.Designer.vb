<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomLibl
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
	Public WithEvents picPlaceHolder As System.Windows.Forms.PictureBox
	Public WithEvents txtLibrary As System.Windows.Forms.TextBox
	Public WithEvents _lstLibl_1 As System.Windows.Forms.ListBox
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdRmv As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents _lstLibl_0 As System.Windows.Forms.ListBox
	Public WithEvents _StatusBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomLibl))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRmv = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.picPlaceHolder = New System.Windows.Forms.PictureBox()
        Me.txtLibrary = New System.Windows.Forms.TextBox()
        Me._lstLibl_1 = New System.Windows.Forms.ListBox()
        Me._lstLibl_0 = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.picPlaceHolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(128, 76)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(97, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "&Add-->"
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add library to system library list")
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdRmv
        '
        Me.cmdRmv.BackColor = System.Drawing.Color.Transparent
        Me.cmdRmv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRmv.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRmv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRmv.Location = New System.Drawing.Point(128, 128)
        Me.cmdRmv.Name = "cmdRmv"
        Me.cmdRmv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRmv.Size = New System.Drawing.Size(97, 25)
        Me.cmdRmv.TabIndex = 3
        Me.cmdRmv.Text = "<--&Remove"
        Me.ToolTip1.SetToolTip(Me.cmdRmv, "Remove library from system library list")
        Me.cmdRmv.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(352, 24)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Update library list")
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(352, 55)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel without changing the library list")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'picPlaceHolder
        '
        Me.picPlaceHolder.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picPlaceHolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPlaceHolder.Enabled = False
        Me.picPlaceHolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPlaceHolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picPlaceHolder.Location = New System.Drawing.Point(232, 216)
        Me.picPlaceHolder.Name = "picPlaceHolder"
        Me.picPlaceHolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPlaceHolder.Size = New System.Drawing.Size(111, 3)
        Me.picPlaceHolder.TabIndex = 5
        Me.picPlaceHolder.TabStop = False
        Me.picPlaceHolder.Visible = False
        '
        'txtLibrary
        '
        Me.txtLibrary.AcceptsReturn = True
        Me.txtLibrary.BackColor = System.Drawing.SystemColors.Window
        Me.txtLibrary.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLibrary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLibrary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLibrary.Location = New System.Drawing.Point(8, 24)
        Me.txtLibrary.MaxLength = 0
        Me.txtLibrary.Name = "txtLibrary"
        Me.txtLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLibrary.Size = New System.Drawing.Size(113, 20)
        Me.txtLibrary.TabIndex = 0
        '
        '_lstLibl_1
        '
        Me._lstLibl_1.AllowDrop = True
        Me._lstLibl_1.BackColor = System.Drawing.SystemColors.Window
        Me._lstLibl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstLibl_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lstLibl_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstLibl_1.ItemHeight = 14
        Me._lstLibl_1.Location = New System.Drawing.Point(8, 44)
        Me._lstLibl_1.Name = "_lstLibl_1"
        Me._lstLibl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstLibl_1.Size = New System.Drawing.Size(113, 158)
        Me._lstLibl_1.Sorted = True
        Me._lstLibl_1.TabIndex = 1
        '
        '_lstLibl_0
        '
        Me._lstLibl_0.AllowDrop = True
        Me._lstLibl_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._lstLibl_0.BackColor = System.Drawing.SystemColors.Window
        Me._lstLibl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstLibl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lstLibl_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstLibl_0.ItemHeight = 14
        Me._lstLibl_0.Location = New System.Drawing.Point(231, 24)
        Me._lstLibl_0.Name = "_lstLibl_0"
        Me._lstLibl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstLibl_0.Size = New System.Drawing.Size(113, 172)
        Me._lstLibl_0.TabIndex = 4
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar_Panel1, Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 238)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(439, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 7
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
        Me.StatusLabel1.Size = New System.Drawing.Size(424, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(109, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "System Libraries:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(231, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(109, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Custom List:"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmCustomLibl
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(439, 260)
        Me.Controls.Add(Me.picPlaceHolder)
        Me.Controls.Add(Me.txtLibrary)
        Me.Controls.Add(Me._lstLibl_1)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRmv)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me._lstLibl_0)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "30")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomLibl"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Library List"
        CType(Me.picPlaceHolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region 
End Class
