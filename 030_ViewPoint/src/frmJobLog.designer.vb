<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobLog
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
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEmail = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAscending = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDescending = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuExpand = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuCollapse = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
		Me.Vsep = New System.Windows.Forms.ToolStripSeparator
		Me.lblJobLog = New System.Windows.Forms.Label
		Me.cmdIgnore = New System.Windows.Forms.Button
		Me.cmdJoblog = New System.Windows.Forms.Button
		Me.cmd2ndLevel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.fraWarning = New System.Windows.Forms.Panel
		Me.txtDocument = New System.Windows.Forms.TextBox
		Me._txtWordWrap_1 = New System.Windows.Forms.TextBox
		Me.lblSecondLevel = New System.Windows.Forms.Label
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._txtWordWrap_0 = New System.Windows.Forms.TextBox
		Me.tvwLog = New System.Windows.Forms.TreeView
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
		Me.MainMenu1.SuspendLayout()
		Me.fraWarning.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(382, 24)
		Me.MainMenu1.TabIndex = 5
		Me.MainMenu1.Visible = False
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEmail, Me.mnuCopy, Me.mnuPrint, Me.mnuExit})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(37, 20)
		Me.mnuFile.Text = "&File"
		'
		'mnuEmail
		'
		Me.mnuEmail.Name = "mnuEmail"
		Me.mnuEmail.Size = New System.Drawing.Size(171, 22)
		Me.mnuEmail.Text = "&Email Joblog..."
		'
		'mnuCopy
		'
		Me.mnuCopy.Name = "mnuCopy"
		Me.mnuCopy.Size = New System.Drawing.Size(171, 22)
		Me.mnuCopy.Text = "&Copy to Clipboard"
		'
		'mnuPrint
		'
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.Size = New System.Drawing.Size(171, 22)
		Me.mnuPrint.Text = "&Print..."
		'
		'mnuExit
		'
		Me.mnuExit.Name = "mnuExit"
		Me.mnuExit.Size = New System.Drawing.Size(171, 22)
		Me.mnuExit.Text = "E&xit"
		'
		'mnuView
		'
		Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAscending, Me.mnuDescending, Me.ToolStripSeparator1, Me.mnuExpand, Me.mnuCollapse})
		Me.mnuView.Name = "mnuView"
		Me.mnuView.Size = New System.Drawing.Size(44, 20)
		Me.mnuView.Text = "&View"
		'
		'mnuAscending
		'
		Me.mnuAscending.Name = "mnuAscending"
		Me.mnuAscending.Size = New System.Drawing.Size(136, 22)
		Me.mnuAscending.Text = "&Ascending"
		'
		'mnuDescending
		'
		Me.mnuDescending.Name = "mnuDescending"
		Me.mnuDescending.Size = New System.Drawing.Size(136, 22)
		Me.mnuDescending.Text = "&Descending"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
		'
		'mnuExpand
		'
		Me.mnuExpand.Name = "mnuExpand"
		Me.mnuExpand.Size = New System.Drawing.Size(136, 22)
		Me.mnuExpand.Text = "&Expand All"
		'
		'mnuCollapse
		'
		Me.mnuCollapse.Name = "mnuCollapse"
		Me.mnuCollapse.Size = New System.Drawing.Size(136, 22)
		Me.mnuCollapse.Text = "&Collapse All"
		'
		'mnuHelp
		'
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'Vsep
		'
		Me.Vsep.Name = "Vsep"
		Me.Vsep.Size = New System.Drawing.Size(137, 6)
		'
		'lblJobLog
		'
		Me.lblJobLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblJobLog.BackColor = System.Drawing.SystemColors.Control
		Me.lblJobLog.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblJobLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblJobLog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblJobLog.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblJobLog.Location = New System.Drawing.Point(3, 16)
		Me.lblJobLog.Name = "lblJobLog"
		Me.lblJobLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblJobLog.Size = New System.Drawing.Size(372, 18)
		Me.lblJobLog.TabIndex = 8
		Me.lblJobLog.Text = "Job Log Text"
		'
		'cmdIgnore
		'
		Me.cmdIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdIgnore.BackColor = System.Drawing.Color.Transparent
		Me.cmdIgnore.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIgnore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdIgnore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIgnore.Location = New System.Drawing.Point(12, 57)
		Me.cmdIgnore.Name = "cmdIgnore"
		Me.cmdIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIgnore.Size = New System.Drawing.Size(97, 25)
		Me.cmdIgnore.TabIndex = 0
		Me.cmdIgnore.Text = "&Ignore Error"
		Me.cmdIgnore.UseVisualStyleBackColor = False
		Me.cmdIgnore.Visible = False
		'
		'cmdJoblog
		'
		Me.cmdJoblog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdJoblog.BackColor = System.Drawing.Color.Transparent
		Me.cmdJoblog.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdJoblog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdJoblog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdJoblog.Location = New System.Drawing.Point(293, 57)
		Me.cmdJoblog.Name = "cmdJoblog"
		Me.cmdJoblog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdJoblog.Size = New System.Drawing.Size(77, 25)
		Me.cmdJoblog.TabIndex = 3
		Me.cmdJoblog.Text = "&Joblog"
		Me.cmdJoblog.UseVisualStyleBackColor = False
		'
		'cmd2ndLevel
		'
		Me.cmd2ndLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmd2ndLevel.BackColor = System.Drawing.Color.Transparent
		Me.cmd2ndLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmd2ndLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd2ndLevel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmd2ndLevel.Location = New System.Drawing.Point(205, 57)
		Me.cmd2ndLevel.Name = "cmd2ndLevel"
		Me.cmd2ndLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmd2ndLevel.Size = New System.Drawing.Size(79, 25)
		Me.cmd2ndLevel.TabIndex = 2
		Me.cmd2ndLevel.Text = "&Details"
		Me.cmd2ndLevel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.Color.Transparent
		Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(129, 57)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(65, 25)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'fraWarning
		'
		Me.fraWarning.BackColor = System.Drawing.SystemColors.Control
		Me.fraWarning.Controls.Add(Me.txtDocument)
		Me.fraWarning.Controls.Add(Me.cmdIgnore)
		Me.fraWarning.Controls.Add(Me.cmdJoblog)
		Me.fraWarning.Controls.Add(Me.cmd2ndLevel)
		Me.fraWarning.Controls.Add(Me.cmdOK)
		Me.fraWarning.Controls.Add(Me.lblJobLog)
		Me.fraWarning.Controls.Add(Me._txtWordWrap_1)
		Me.fraWarning.Controls.Add(Me.lblSecondLevel)
		Me.fraWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraWarning.Dock = System.Windows.Forms.DockStyle.Fill
		Me.fraWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraWarning.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraWarning.Location = New System.Drawing.Point(0, 0)
		Me.fraWarning.Name = "fraWarning"
		Me.fraWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraWarning.Size = New System.Drawing.Size(382, 87)
		Me.fraWarning.TabIndex = 8
		Me.fraWarning.Visible = False
		'
		'txtDocument
		'
		Me.txtDocument.Location = New System.Drawing.Point(239, 3)
		Me.txtDocument.Multiline = True
		Me.txtDocument.Name = "txtDocument"
		Me.txtDocument.Size = New System.Drawing.Size(77, 19)
		Me.txtDocument.TabIndex = 15
		Me.txtDocument.Visible = False
		Me.txtDocument.WordWrap = False
		'
		'_txtWordWrap_1
		'
		Me._txtWordWrap_1.AcceptsReturn = True
		Me._txtWordWrap_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtWordWrap_1.CausesValidation = False
		Me._txtWordWrap_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtWordWrap_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtWordWrap_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtWordWrap_1.Location = New System.Drawing.Point(20, 171)
		Me._txtWordWrap_1.MaxLength = 0
		Me._txtWordWrap_1.Multiline = True
		Me._txtWordWrap_1.Name = "_txtWordWrap_1"
		Me._txtWordWrap_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtWordWrap_1.Size = New System.Drawing.Size(355, 100)
		Me._txtWordWrap_1.TabIndex = 2
		Me._txtWordWrap_1.Text = "This is a multiline text box with alot of stuff in it just like a big message" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me._txtWordWrap_1.Visible = False
		'
		'lblSecondLevel
		'
		Me.lblSecondLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.lblSecondLevel.BackColor = System.Drawing.SystemColors.Control
		Me.lblSecondLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSecondLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSecondLevel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSecondLevel.Location = New System.Drawing.Point(41, 36)
		Me.lblSecondLevel.Name = "lblSecondLevel"
		Me.lblSecondLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSecondLevel.Size = New System.Drawing.Size(329, 24)
		Me.lblSecondLevel.TabIndex = 9
		Me.lblSecondLevel.Text = "Second Level Text"
		Me.lblSecondLevel.Visible = False
		'
		'_txtWordWrap_0
		'
		Me._txtWordWrap_0.AcceptsReturn = True
		Me._txtWordWrap_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtWordWrap_0.CausesValidation = False
		Me._txtWordWrap_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtWordWrap_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtWordWrap_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtWordWrap_0.Location = New System.Drawing.Point(44, 36)
		Me._txtWordWrap_0.MaxLength = 0
		Me._txtWordWrap_0.Multiline = True
		Me._txtWordWrap_0.Name = "_txtWordWrap_0"
		Me._txtWordWrap_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtWordWrap_0.Size = New System.Drawing.Size(393, 61)
		Me._txtWordWrap_0.TabIndex = 6
		Me._txtWordWrap_0.Text = "This is a multiline text box with alot of stuff in it just like a big message" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me._txtWordWrap_0.Visible = False
		'
		'tvwLog
		'
		Me.tvwLog.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.tvwLog.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.tvwLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tvwLog.LineColor = System.Drawing.Color.WhiteSmoke
		Me.tvwLog.Location = New System.Drawing.Point(0, 25)
		Me.tvwLog.Name = "tvwLog"
		Me.tvwLog.ShowLines = False
		Me.tvwLog.ShowPlusMinus = False
		Me.tvwLog.ShowRootLines = False
		Me.tvwLog.Size = New System.Drawing.Size(382, 59)
		Me.tvwLog.TabIndex = 13
		Me.tvwLog.Visible = False
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualSt" & _
			"udio\8.0\ProjectAssemblies\uwps_att01\viewpoint.chm"
		'
		'PrintDialog1
		'
		Me.PrintDialog1.UseEXDialog = True
		'
		'frmJobLog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(382, 87)
		Me.Controls.Add(Me.fraWarning)
		Me.Controls.Add(Me._txtWordWrap_0)
		Me.Controls.Add(Me.tvwLog)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpProvider1.SetHelpKeyword(Me, "137")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Location = New System.Drawing.Point(11, 30)
		Me.MinimumSize = New System.Drawing.Size(386, 120)
		Me.Name = "frmJobLog"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "JobLog - "
		Me.TopMost = True
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.fraWarning.ResumeLayout(False)
		Me.fraWarning.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents Vsep As System.Windows.Forms.ToolStripSeparator
	Public WithEvents lblJobLog As System.Windows.Forms.Label
	Public WithEvents cmdIgnore As System.Windows.Forms.Button
	Public WithEvents cmdJoblog As System.Windows.Forms.Button
	Public WithEvents cmd2ndLevel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents fraWarning As System.Windows.Forms.Panel
	Public WithEvents _txtWordWrap_1 As System.Windows.Forms.TextBox
	Public WithEvents lblSecondLevel As System.Windows.Forms.Label
	Public WithEvents _txtWordWrap_0 As System.Windows.Forms.TextBox
	Public WithEvents tvwLog As System.Windows.Forms.TreeView
	Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEmail As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAscending As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDescending As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuExpand As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuCollapse As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents txtDocument As System.Windows.Forms.TextBox
#End Region 
End Class
