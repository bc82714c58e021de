<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExplorerCutCopyPaste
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
	Public WithEvents scrCopy As System.Windows.Forms.VScrollBar
	Public WithEvents _txtCopy_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblSpacing_0 As System.Windows.Forms.Label
	Public WithEvents _lblCopy_0 As System.Windows.Forms.Label
	Public WithEvents picCopy As System.Windows.Forms.Panel
	Public WithEvents picWindow As System.Windows.Forms.Panel
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblCopyInstr As System.Windows.Forms.Label
	Public WithEvents lblLibrary As System.Windows.Forms.Label
	Public WithEvents lblObject As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.picWindow = New System.Windows.Forms.Panel
		Me.scrCopy = New System.Windows.Forms.VScrollBar
		Me.picCopy = New System.Windows.Forms.Panel
		Me._txtCopy_0 = New System.Windows.Forms.TextBox
		Me._lblSpacing_0 = New System.Windows.Forms.Label
		Me._lblCopy_0 = New System.Windows.Forms.Label
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.lblCopyInstr = New System.Windows.Forms.Label
		Me.lblLibrary = New System.Windows.Forms.Label
		Me.lblObject = New System.Windows.Forms.Label
		Me.picWindow.SuspendLayout()
		Me.picCopy.SuspendLayout()
		Me.SuspendLayout()
		Me.picWindow.BackColor = System.Drawing.SystemColors.Control
		Me.picWindow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picWindow.Controls.Add(Me.scrCopy)
		Me.picWindow.Controls.Add(Me.picCopy)
		Me.picWindow.Cursor = System.Windows.Forms.Cursors.Default
		Me.picWindow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picWindow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picWindow.Location = New System.Drawing.Point(8, 100)
		Me.picWindow.Name = "picWindow"
		Me.picWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picWindow.Size = New System.Drawing.Size(361, 161)
		Me.picWindow.TabIndex = 6
		Me.scrCopy.Cursor = System.Windows.Forms.Cursors.Default
		Me.scrCopy.LargeChange = 1
		Me.scrCopy.Location = New System.Drawing.Point(340, 0)
		Me.scrCopy.Maximum = 0
		Me.scrCopy.Name = "scrCopy"
		Me.scrCopy.Size = New System.Drawing.Size(17, 157)
		Me.scrCopy.TabIndex = 10
		Me.scrCopy.Visible = False
		Me.picCopy.BackColor = System.Drawing.SystemColors.Control
		Me.picCopy.Controls.Add(_txtCopy_0)
		Me.picCopy.Controls.Add(_lblSpacing_0)
		Me.picCopy.Controls.Add(_lblCopy_0)
		Me.picCopy.Cursor = System.Windows.Forms.Cursors.Default
		Me.picCopy.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picCopy.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picCopy.Location = New System.Drawing.Point(0, 0)
		Me.picCopy.Name = "picCopy"
		Me.picCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picCopy.Size = New System.Drawing.Size(357, 149)
		Me.picCopy.TabIndex = 7
		Me._txtCopy_0.AcceptsReturn = True
		Me._txtCopy_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtCopy_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCopy_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCopy_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtCopy_0.Location = New System.Drawing.Point(208, 4)
		Me._txtCopy_0.MaxLength = 10
		Me._txtCopy_0.Name = "_txtCopy_0"
		Me._txtCopy_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCopy_0.Size = New System.Drawing.Size(117, 20)
		Me._txtCopy_0.TabIndex = 0
		Me._txtCopy_0.Text = "txtCopy"
		Me._txtCopy_0.Visible = False
		Me._lblSpacing_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblSpacing_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSpacing_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblSpacing_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblSpacing_0.Location = New System.Drawing.Point(36, 12)
		Me._lblSpacing_0.Name = "_lblSpacing_0"
		Me._lblSpacing_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSpacing_0.Size = New System.Drawing.Size(165, 17)
		Me._lblSpacing_0.TabIndex = 9
		Me._lblSpacing_0.Text = ".  .  .  .  .  .  .  .  .  .  .  .  .  .  .  .  .  .  .  ."
		Me._lblSpacing_0.Visible = False
		Me._lblCopy_0.AutoSize = True
		Me._lblCopy_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblCopy_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCopy_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCopy_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCopy_0.Location = New System.Drawing.Point(8, 12)
		Me._lblCopy_0.Name = "_lblCopy_0"
		Me._lblCopy_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCopy_0.Size = New System.Drawing.Size(50, 14)
		Me._lblCopy_0.TabIndex = 8
		Me._lblCopy_0.Text = "lblPrompt"
		Me._lblCopy_0.Visible = False
		Me.cmdOK.BackColor = System.Drawing.Color.Transparent
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(200, 272)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(77, 25)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(284, 68)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(77, 25)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.lblCopyInstr.BackColor = System.Drawing.SystemColors.Control
		Me.lblCopyInstr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCopyInstr.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCopyInstr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCopyInstr.Location = New System.Drawing.Point(8, 268)
		Me.lblCopyInstr.Name = "lblCopyInstr"
		Me.lblCopyInstr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCopyInstr.Size = New System.Drawing.Size(153, 25)
		Me.lblCopyInstr.TabIndex = 11
		Me.lblCopyInstr.Text = "Specify a new name for each object to be copied"
		Me.lblCopyInstr.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblLibrary.BackColor = System.Drawing.SystemColors.Control
		Me.lblLibrary.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLibrary.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLibrary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLibrary.Location = New System.Drawing.Point(12, 76)
		Me.lblLibrary.Name = "lblLibrary"
		Me.lblLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLibrary.Size = New System.Drawing.Size(261, 16)
		Me.lblLibrary.TabIndex = 5
		Me.lblLibrary.Text = "From library To library"
		Me.lblObject.BackColor = System.Drawing.SystemColors.Control
		Me.lblObject.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblObject.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblObject.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblObject.Location = New System.Drawing.Point(12, 60)
		Me.lblObject.Name = "lblObject"
		Me.lblObject.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblObject.Size = New System.Drawing.Size(177, 16)
		Me.lblObject.TabIndex = 4
		Me.lblObject.Text = "Object"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(376, 96)
		Me.Controls.Add(picWindow)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(lblCopyInstr)
		Me.Controls.Add(lblLibrary)
		Me.Controls.Add(lblObject)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmExplorerCutCopyPaste"
		Me.Opacity = 0
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Paste SEQUEL Objects"
		Me.picWindow.ResumeLayout(False)
		Me.picCopy.ResumeLayout(False)
		Me.picCopy.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
