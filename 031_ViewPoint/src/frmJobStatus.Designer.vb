<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJobStatus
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
	Public WithEvents tmrConnect As System.Windows.Forms.Timer
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Line1_0 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_0 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_1 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_2 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _Line1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_8 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_8 As System.Windows.Forms.Label
	Public WithEvents _Label1_9 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_9 As System.Windows.Forms.Label
	Public WithEvents _Line1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_10 As System.Windows.Forms.Label
	Public WithEvents _lblStatus_10 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Line1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblStatus As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tmrConnect = New System.Windows.Forms.Timer(components)
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Line1_0 = New System.Windows.Forms.Label
		Me._lblStatus_0 = New System.Windows.Forms.Label
		Me._lblStatus_1 = New System.Windows.Forms.Label
		Me._lblStatus_2 = New System.Windows.Forms.Label
		Me._lblStatus_4 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._lblStatus_5 = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._lblStatus_6 = New System.Windows.Forms.Label
		Me._Label1_6 = New System.Windows.Forms.Label
		Me._Line1_1 = New System.Windows.Forms.Label
		Me._Label1_8 = New System.Windows.Forms.Label
		Me._lblStatus_8 = New System.Windows.Forms.Label
		Me._Label1_9 = New System.Windows.Forms.Label
		Me._lblStatus_9 = New System.Windows.Forms.Label
		Me._Line1_2 = New System.Windows.Forms.Label
		Me._Label1_10 = New System.Windows.Forms.Label
		Me._lblStatus_10 = New System.Windows.Forms.Label
		Me.cmdEndJob = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'tmrConnect
		'
		Me.tmrConnect.Interval = 250
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(16, 16)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(81, 17)
		Me._Label1_0.TabIndex = 21
		Me._Label1_0.Text = "System:"
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(16, 40)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(81, 17)
		Me._Label1_1.TabIndex = 20
		Me._Label1_1.Text = "User:"
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(16, 64)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(81, 17)
		Me._Label1_2.TabIndex = 19
		Me._Label1_2.Text = "Job Number:"
		'
		'_Line1_0
		'
		Me._Line1_0.BackColor = System.Drawing.SystemColors.ScrollBar
		Me._Line1_0.Location = New System.Drawing.Point(8, 88)
		Me._Line1_0.Name = "_Line1_0"
		Me._Line1_0.Size = New System.Drawing.Size(288, 1)
		Me._Line1_0.TabIndex = 22
		'
		'_lblStatus_0
		'
		Me._lblStatus_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_0.Location = New System.Drawing.Point(112, 16)
		Me._lblStatus_0.Name = "_lblStatus_0"
		Me._lblStatus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_0.Size = New System.Drawing.Size(177, 17)
		Me._lblStatus_0.TabIndex = 18
		Me._lblStatus_0.Text = "SYSTEM"
		'
		'_lblStatus_1
		'
		Me._lblStatus_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_1.Location = New System.Drawing.Point(112, 40)
		Me._lblStatus_1.Name = "_lblStatus_1"
		Me._lblStatus_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_1.Size = New System.Drawing.Size(177, 17)
		Me._lblStatus_1.TabIndex = 17
		Me._lblStatus_1.Text = "USER NAME"
		'
		'_lblStatus_2
		'
		Me._lblStatus_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_2.Location = New System.Drawing.Point(112, 64)
		Me._lblStatus_2.Name = "_lblStatus_2"
		Me._lblStatus_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_2.Size = New System.Drawing.Size(177, 17)
		Me._lblStatus_2.TabIndex = 16
		Me._lblStatus_2.Text = "123456"
		'
		'_lblStatus_4
		'
		Me._lblStatus_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_4.Location = New System.Drawing.Point(112, 100)
		Me._lblStatus_4.Name = "_lblStatus_4"
		Me._lblStatus_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_4.Size = New System.Drawing.Size(177, 21)
		Me._lblStatus_4.TabIndex = 15
		Me._lblStatus_4.Text = "Retrieving Job Status..."
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(16, 100)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(81, 17)
		Me._Label1_4.TabIndex = 14
		Me._Label1_4.Text = "Job Status:"
		'
		'_lblStatus_5
		'
		Me._lblStatus_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_5.Location = New System.Drawing.Point(112, 160)
		Me._lblStatus_5.Name = "_lblStatus_5"
		Me._lblStatus_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_5.Size = New System.Drawing.Size(89, 21)
		Me._lblStatus_5.TabIndex = 13
		Me._lblStatus_5.Text = "-"
		Me._lblStatus_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_5
		'
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(16, 160)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(81, 17)
		Me._Label1_5.TabIndex = 12
		Me._Label1_5.Text = "Total CPU:"
		'
		'_lblStatus_6
		'
		Me._lblStatus_6.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_6.Location = New System.Drawing.Point(112, 184)
		Me._lblStatus_6.Name = "_lblStatus_6"
		Me._lblStatus_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_6.Size = New System.Drawing.Size(89, 21)
		Me._lblStatus_6.TabIndex = 11
		Me._lblStatus_6.Text = "-"
		Me._lblStatus_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_6
		'
		Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Location = New System.Drawing.Point(16, 184)
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.Size = New System.Drawing.Size(81, 17)
		Me._Label1_6.TabIndex = 10
		Me._Label1_6.Text = "IO Count:"
		'
		'_Line1_1
		'
		Me._Line1_1.BackColor = System.Drawing.SystemColors.ScrollBar
		Me._Line1_1.Location = New System.Drawing.Point(8, 124)
		Me._Line1_1.Name = "_Line1_1"
		Me._Line1_1.Size = New System.Drawing.Size(288, 1)
		Me._Line1_1.TabIndex = 23
		'
		'_Label1_8
		'
		Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_8.Location = New System.Drawing.Point(16, 220)
		Me._Label1_8.Name = "_Label1_8"
		Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_8.Size = New System.Drawing.Size(93, 17)
		Me._Label1_8.TabIndex = 9
		Me._Label1_8.Text = "Current CPU%:"
		'
		'_lblStatus_8
		'
		Me._lblStatus_8.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_8.Location = New System.Drawing.Point(112, 220)
		Me._lblStatus_8.Name = "_lblStatus_8"
		Me._lblStatus_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_8.Size = New System.Drawing.Size(89, 21)
		Me._lblStatus_8.TabIndex = 8
		Me._lblStatus_8.Text = "-"
		Me._lblStatus_8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_9
		'
		Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_9.Location = New System.Drawing.Point(16, 244)
		Me._Label1_9.Name = "_Label1_9"
		Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_9.Size = New System.Drawing.Size(93, 17)
		Me._Label1_9.TabIndex = 7
		Me._Label1_9.Text = "Current DB%:"
		'
		'_lblStatus_9
		'
		Me._lblStatus_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_9.Location = New System.Drawing.Point(112, 244)
		Me._lblStatus_9.Name = "_lblStatus_9"
		Me._lblStatus_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_9.Size = New System.Drawing.Size(89, 21)
		Me._lblStatus_9.TabIndex = 6
		Me._lblStatus_9.Text = "-"
		Me._lblStatus_9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Line1_2
		'
		Me._Line1_2.BackColor = System.Drawing.SystemColors.ScrollBar
		Me._Line1_2.Location = New System.Drawing.Point(8, 208)
		Me._Line1_2.Name = "_Line1_2"
		Me._Line1_2.Size = New System.Drawing.Size(288, 1)
		Me._Line1_2.TabIndex = 24
		'
		'_Label1_10
		'
		Me._Label1_10.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_10.Location = New System.Drawing.Point(16, 136)
		Me._Label1_10.Name = "_Label1_10"
		Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_10.Size = New System.Drawing.Size(81, 17)
		Me._Label1_10.TabIndex = 5
		Me._Label1_10.Text = "Duration:"
		'
		'_lblStatus_10
		'
		Me._lblStatus_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblStatus_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStatus_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStatus_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStatus_10.Location = New System.Drawing.Point(112, 136)
		Me._lblStatus_10.Name = "_lblStatus_10"
		Me._lblStatus_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStatus_10.Size = New System.Drawing.Size(89, 21)
		Me._lblStatus_10.TabIndex = 4
		Me._lblStatus_10.Text = "-"
		Me._lblStatus_10.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'cmdEndJob
		'
		Me.cmdEndJob.Location = New System.Drawing.Point(11, 311)
		Me.cmdEndJob.Name = "cmdEndJob"
		Me.cmdEndJob.Size = New System.Drawing.Size(137, 23)
		Me.cmdEndJob.TabIndex = 25
		Me.cmdEndJob.Text = "&End ViewPoint Job"
		Me.cmdEndJob.UseVisualStyleBackColor = True
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(154, 311)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(75, 23)
		Me.cmdOK.TabIndex = 26
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(235, 311)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
		Me.cmdCancel.TabIndex = 27
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'frmJobStatus
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(322, 346)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdEndJob)
		Me.Controls.Add(Me._Label1_0)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Line1_0)
		Me.Controls.Add(Me._lblStatus_0)
		Me.Controls.Add(Me._lblStatus_1)
		Me.Controls.Add(Me._lblStatus_2)
		Me.Controls.Add(Me._lblStatus_4)
		Me.Controls.Add(Me._Label1_4)
		Me.Controls.Add(Me._lblStatus_5)
		Me.Controls.Add(Me._Label1_5)
		Me.Controls.Add(Me._lblStatus_6)
		Me.Controls.Add(Me._Label1_6)
		Me.Controls.Add(Me._Line1_1)
		Me.Controls.Add(Me._Label1_8)
		Me.Controls.Add(Me._lblStatus_8)
		Me.Controls.Add(Me._Label1_9)
		Me.Controls.Add(Me._lblStatus_9)
		Me.Controls.Add(Me._Line1_2)
		Me.Controls.Add(Me._Label1_10)
		Me.Controls.Add(Me._lblStatus_10)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(318, 378)
		Me.Name = "frmJobStatus"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "ViewPoint Job Status"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmdEndJob As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
#End Region 
End Class
