<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPCdoc
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
	End Sub
	'Form overrides dispose to clean up the component list.  Do not modify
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPCdoc))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.cmdBrowseJob = New System.Windows.Forms.Button()
        Me.cmdBrowseIFS = New System.Windows.Forms.Button()
        Me.chkSchedule = New System.Windows.Forms.CheckBox()
        Me.btnSchedule = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cboPCFmt = New System.Windows.Forms.ComboBox()
        Me.cboJobD = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualS" & _
    "tudio\8.0\ProjectAssemblies\uwps_att01\viewpoint.chm"
        '
        'cmdBrowseJob
        '
        Me.cmdBrowseJob.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBrowseJob.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowseJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseJob.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseJob.Location = New System.Drawing.Point(340, 71)
        Me.cmdBrowseJob.Name = "cmdBrowseJob"
        Me.cmdBrowseJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseJob.Size = New System.Drawing.Size(77, 25)
        Me.cmdBrowseJob.TabIndex = 5
        Me.cmdBrowseJob.Text = "Browse..."
        Me.cmdBrowseJob.UseVisualStyleBackColor = False
        '
        'cmdBrowseIFS
        '
        Me.cmdBrowseIFS.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdBrowseIFS.BackColor = System.Drawing.Color.Transparent
        Me.cmdBrowseIFS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseIFS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseIFS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseIFS.Location = New System.Drawing.Point(340, 15)
        Me.cmdBrowseIFS.Name = "cmdBrowseIFS"
        Me.cmdBrowseIFS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseIFS.Size = New System.Drawing.Size(77, 25)
        Me.cmdBrowseIFS.TabIndex = 1
        Me.cmdBrowseIFS.Text = "Browse..."
        Me.cmdBrowseIFS.UseVisualStyleBackColor = False
        '
        'chkSchedule
        '
        Me.chkSchedule.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkSchedule.BackColor = System.Drawing.Color.Transparent
        Me.chkSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSchedule.Enabled = False
        Me.chkSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSchedule.Location = New System.Drawing.Point(100, 98)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSchedule.Size = New System.Drawing.Size(217, 20)
        Me.chkSchedule.TabIndex = 6
        Me.chkSchedule.Text = "Use Schedule Settings"
        Me.chkSchedule.UseVisualStyleBackColor = False
        Me.chkSchedule.Visible = False
        '
        'btnSchedule
        '
        Me.btnSchedule.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSchedule.BackColor = System.Drawing.Color.Transparent
        Me.btnSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSchedule.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSchedule.Location = New System.Drawing.Point(174, 133)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSchedule.Size = New System.Drawing.Size(77, 25)
        Me.btnSchedule.TabIndex = 8
        Me.btnSchedule.Text = "Schedule..."
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'txtFileName
        '
        Me.txtFileName.AcceptsReturn = True
        Me.txtFileName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileName.Location = New System.Drawing.Point(117, 15)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileName.Size = New System.Drawing.Size(217, 20)
        Me.txtFileName.TabIndex = 0
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(91, 133)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(77, 25)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(340, 133)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 25)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(257, 133)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(77, 25)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&OK"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cboPCFmt
        '
        Me.cboPCFmt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboPCFmt.BackColor = System.Drawing.SystemColors.Window
        Me.cboPCFmt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPCFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPCFmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPCFmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPCFmt.FormattingEnabled = True
        Me.cboPCFmt.Location = New System.Drawing.Point(117, 42)
        Me.cboPCFmt.Name = "cboPCFmt"
        Me.cboPCFmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPCFmt.Size = New System.Drawing.Size(217, 22)
        Me.cboPCFmt.TabIndex = 2
        '
        'cboJobD
        '
        Me.cboJobD.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboJobD.BackColor = System.Drawing.SystemColors.Window
        Me.cboJobD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJobD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJobD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJobD.FormattingEnabled = True
        Me.cboJobD.Location = New System.Drawing.Point(117, 70)
        Me.cboJobD.Name = "cboJobD"
        Me.cboJobD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJobD.Size = New System.Drawing.Size(217, 22)
        Me.cboJobD.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(156, 17)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Job &description"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(12, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(156, 17)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Save as &type"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(156, 17)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "File &name"
        '
        'frmPCdoc
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(429, 166)
        Me.Controls.Add(Me.cmdBrowseJob)
        Me.Controls.Add(Me.cmdBrowseIFS)
        Me.Controls.Add(Me.chkSchedule)
        Me.Controls.Add(Me.btnSchedule)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cboPCFmt)
        Me.Controls.Add(Me.cboJobD)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "97")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(70, 118)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(435, 38)
        Me.Name = "frmPCdoc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Document Results at "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Public WithEvents cmdBrowseJob As System.Windows.Forms.Button
    Public WithEvents cmdBrowseIFS As System.Windows.Forms.Button
    Public WithEvents chkSchedule As System.Windows.Forms.CheckBox
    Public WithEvents btnSchedule As System.Windows.Forms.Button
    Public WithEvents txtFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cboPCFmt As System.Windows.Forms.ComboBox
    Public WithEvents cboJobD As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
#End Region
End Class
