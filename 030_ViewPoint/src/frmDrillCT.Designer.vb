<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrillCT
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDrillCT))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
		Me.miExportXLS = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
		Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
		Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
		Me.miCopyWithHeadings = New System.Windows.Forms.ToolStripMenuItem()
		Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.miContents = New System.Windows.Forms.ToolStripMenuItem()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.grdView = New AxMidaVan.AxSGGrid()
		Me.MainMenu1.SuspendLayout()
		CType(Me.grdView, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.BackColor = System.Drawing.Color.Transparent
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(584, 24)
		Me.MainMenu1.TabIndex = 8
		'
		'miFile
		'
		Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExportXLS, Me.ToolStripSeparator2, Me.miExit})
		Me.miFile.Name = "miFile"
		Me.miFile.Size = New System.Drawing.Size(35, 20)
		Me.miFile.Text = "&File"
		'
		'miExportXLS
		'
		Me.miExportXLS.Name = "miExportXLS"
		Me.miExportXLS.Size = New System.Drawing.Size(160, 22)
		Me.miExportXLS.Text = "Exp&ort To Excel"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
		'
		'miExit
		'
		Me.miExit.Name = "miExit"
		Me.miExit.Size = New System.Drawing.Size(160, 22)
		Me.miExit.Text = "E&xit"
		'
		'miEdit
		'
		Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCopy, Me.miCopyWithHeadings})
		Me.miEdit.Name = "miEdit"
		Me.miEdit.Size = New System.Drawing.Size(37, 20)
		Me.miEdit.Text = "&Edit"
		'
		'miCopy
		'
		Me.miCopy.Name = "miCopy"
		Me.miCopy.Size = New System.Drawing.Size(182, 22)
		Me.miCopy.Text = "&Copy"
		'
		'miCopyWithHeadings
		'
		Me.miCopyWithHeadings.Name = "miCopyWithHeadings"
		Me.miCopyWithHeadings.Size = New System.Drawing.Size(182, 22)
		Me.miCopyWithHeadings.Text = "Copy With &Headings"
		'
		'miHelp
		'
		Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miContents})
		Me.miHelp.Name = "miHelp"
		Me.miHelp.Size = New System.Drawing.Size(40, 20)
		Me.miHelp.Text = "&Help"
		'
		'miContents
		'
		Me.miContents.Name = "miContents"
		Me.miContents.Size = New System.Drawing.Size(141, 22)
		Me.miContents.Text = "&Contents..."
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\devuser\Local Settings\Application Data\Microsoft\VisualS" & _
			"tudio\8.0\ProjectAssemblies\uwps_att01\viewpoint.chm"
		'
		'grdView
		'
		Me.grdView.DataSource = Nothing
		Me.grdView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdView.Location = New System.Drawing.Point(0, 24)
		Me.grdView.Name = "grdView"
		Me.grdView.OcxState = CType(resources.GetObject("grdView.OcxState"), System.Windows.Forms.AxHost.State)
		Me.grdView.Size = New System.Drawing.Size(584, 341)
		Me.grdView.TabIndex = 1
		'
		'frmDrillCT
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(584, 365)
		Me.Controls.Add(Me.grdView)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpProvider1.SetHelpKeyword(Me, "1")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmDrillCT"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.Text = "Client Table Detail"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.grdView, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miExportXLS As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miCopyWithHeadings As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miContents As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents grdView As AxMidaVan.AxSGGrid
#End Region
End Class
