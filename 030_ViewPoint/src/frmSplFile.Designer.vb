<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplFile
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			Static fTerminateCalled As Boolean
			If Not fTerminateCalled Then
				fTerminateCalled = True
			End If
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
	Public WithEvents tmrShowMe As System.Windows.Forms.Timer
	Public WithEvents vspSpool As AxVSPrinter8Lib.AxVSPrinter
	Public WithEvents vspAppend As AxVSPrinter8Lib.AxVSPrinter
	Public WithEvents rtbSpool As System.Windows.Forms.RichTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplFile))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrShowMe = New System.Windows.Forms.Timer(Me.components)
        Me.vspSpool = New AxVSPrinter8Lib.AxVSPrinter()
        Me.vspAppend = New AxVSPrinter8Lib.AxVSPrinter()
        Me.rtbSpool = New System.Windows.Forms.RichTextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoToPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShortcut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAttributes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteSpool = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.miFirst = New System.Windows.Forms.ToolStripButton()
        Me.miPrevious = New System.Windows.Forms.ToolStripButton()
        Me.miLblPage = New System.Windows.Forms.ToolStripLabel()
        Me.miNext = New System.Windows.Forms.ToolStripButton()
        Me.miLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miThumbnail = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTwoPages = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWholePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPageWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miZ025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZ050 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZ075 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZ100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZ150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZ200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPageSetup = New System.Windows.Forms.ToolStripButton()
        Me.miPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.miClose = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.vspSpool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vspAppend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrShowMe
        '
        Me.tmrShowMe.Interval = 200
        '
        'vspSpool
        '
        Me.vspSpool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vspSpool.Location = New System.Drawing.Point(0, 49)
        Me.vspSpool.Name = "vspSpool"
        Me.vspSpool.OcxState = CType(resources.GetObject("vspSpool.OcxState"), System.Windows.Forms.AxHost.State)
        Me.vspSpool.Size = New System.Drawing.Size(559, 315)
        Me.vspSpool.TabIndex = 1
        '
        'vspAppend
        '
        Me.vspAppend.Location = New System.Drawing.Point(388, 56)
        Me.vspAppend.Name = "vspAppend"
        Me.vspAppend.OcxState = CType(resources.GetObject("vspAppend.OcxState"), System.Windows.Forms.AxHost.State)
        Me.vspAppend.Size = New System.Drawing.Size(192, 192)
        Me.vspAppend.TabIndex = 4
        Me.vspAppend.Visible = False
        '
        'rtbSpool
        '
        Me.rtbSpool.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbSpool.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSpool.Location = New System.Drawing.Point(327, 12)
        Me.rtbSpool.Name = "rtbSpool"
        Me.rtbSpool.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbSpool.Size = New System.Drawing.Size(1011, 218)
        Me.rtbSpool.TabIndex = 3
        Me.rtbSpool.Text = ""
        Me.rtbSpool.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(559, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGoToPage, Me.ToolStripSeparator1, Me.mnuSaveAs, Me.mnuEmail, Me.mnuShortcut, Me.ToolStripSeparator2, Me.mnuFont, Me.mnuPage, Me.mnuPrint, Me.mnuAttributes, Me.ToolStripSeparator3, Me.mnuDeleteSpool, Me.ToolStripSeparator4, Me.mnuExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(35, 20)
        Me.miFile.Text = "&File"
        '
        'mnuGoToPage
        '
        Me.mnuGoToPage.Name = "mnuGoToPage"
        Me.mnuGoToPage.Size = New System.Drawing.Size(200, 22)
        Me.mnuGoToPage.Text = "&Go to Page..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(200, 22)
        Me.mnuSaveAs.Text = "&Save As..."
        '
        'mnuEmail
        '
        Me.mnuEmail.Name = "mnuEmail"
        Me.mnuEmail.Size = New System.Drawing.Size(200, 22)
        Me.mnuEmail.Text = "&Email Spool File..."
        '
        'mnuShortcut
        '
        Me.mnuShortcut.Name = "mnuShortcut"
        Me.mnuShortcut.Size = New System.Drawing.Size(200, 22)
        Me.mnuShortcut.Text = "Cre&ate Shortcut..."
        Me.mnuShortcut.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'mnuFont
        '
        Me.mnuFont.Name = "mnuFont"
        Me.mnuFont.Size = New System.Drawing.Size(200, 22)
        Me.mnuFont.Text = "&Font..."
        '
        'mnuPage
        '
        Me.mnuPage.Name = "mnuPage"
        Me.mnuPage.Size = New System.Drawing.Size(200, 22)
        Me.mnuPage.Text = "Page Set&up..."
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(200, 22)
        Me.mnuPrint.Text = "&Print..."
        '
        'mnuAttributes
        '
        Me.mnuAttributes.Name = "mnuAttributes"
        Me.mnuAttributes.Size = New System.Drawing.Size(200, 22)
        Me.mnuAttributes.Text = "Pr&operties..."
        Me.mnuAttributes.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(197, 6)
        '
        'mnuDeleteSpool
        '
        Me.mnuDeleteSpool.Checked = True
        Me.mnuDeleteSpool.CheckOnClick = True
        Me.mnuDeleteSpool.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuDeleteSpool.Name = "mnuDeleteSpool"
        Me.mnuDeleteSpool.Size = New System.Drawing.Size(200, 22)
        Me.mnuDeleteSpool.Text = "&Delete Spool File on Exit"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(197, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(200, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContents})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(40, 20)
        Me.miHelp.Text = "&Help"
        '
        'mnuContents
        '
        Me.mnuContents.Name = "mnuContents"
        Me.mnuContents.Size = New System.Drawing.Size(141, 22)
        Me.mnuContents.Text = "&Contents..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFirst, Me.miPrevious, Me.miLblPage, Me.miNext, Me.miLast, Me.ToolStripSeparator5, Me.miZoom, Me.ToolStripSeparator7, Me.miPageSetup, Me.miPrint, Me.ToolStripSeparator8, Me.miClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(559, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'miFirst
        '
        Me.miFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFirst.Image = CType(resources.GetObject("miFirst.Image"), System.Drawing.Image)
        Me.miFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFirst.Name = "miFirst"
        Me.miFirst.Size = New System.Drawing.Size(23, 22)
        Me.miFirst.Text = "First Page"
        '
        'miPrevious
        '
        Me.miPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miPrevious.Image = CType(resources.GetObject("miPrevious.Image"), System.Drawing.Image)
        Me.miPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miPrevious.Name = "miPrevious"
        Me.miPrevious.Size = New System.Drawing.Size(23, 22)
        Me.miPrevious.Text = "Previous Page"
        '
        'miLblPage
        '
        Me.miLblPage.Name = "miLblPage"
        Me.miLblPage.Size = New System.Drawing.Size(62, 22)
        Me.miLblPage.Text = "Page 0 of 0"
        '
        'miNext
        '
        Me.miNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miNext.Image = CType(resources.GetObject("miNext.Image"), System.Drawing.Image)
        Me.miNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miNext.Name = "miNext"
        Me.miNext.Size = New System.Drawing.Size(23, 22)
        Me.miNext.Text = "Next Page"
        '
        'miLast
        '
        Me.miLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miLast.Image = CType(resources.GetObject("miLast.Image"), System.Drawing.Image)
        Me.miLast.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miLast.Name = "miLast"
        Me.miLast.Size = New System.Drawing.Size(23, 22)
        Me.miLast.Text = "Last Page"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'miZoom
        '
        Me.miZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miThumbnail, Me.miTwoPages, Me.miWholePage, Me.miPageWidth, Me.ToolStripSeparator6, Me.miZ025, Me.miZ050, Me.miZ075, Me.miZ100, Me.miZ150, Me.miZ200})
        Me.miZoom.Image = My.Resources.Resources.document_zoom_in_16
        Me.miZoom.ImageTransparentColor = System.Drawing.Color.SeaShell
        Me.miZoom.Name = "miZoom"
        Me.miZoom.Size = New System.Drawing.Size(29, 22)
        Me.miZoom.Text = "Zoom"
        '
        'miThumbnail
        '
        Me.miThumbnail.Name = "miThumbnail"
        Me.miThumbnail.Size = New System.Drawing.Size(142, 22)
        Me.miThumbnail.Text = "Thumbnails"
        '
        'miTwoPages
        '
        Me.miTwoPages.Name = "miTwoPages"
        Me.miTwoPages.Size = New System.Drawing.Size(142, 22)
        Me.miTwoPages.Text = "Two Pages"
        '
        'miWholePage
        '
        Me.miWholePage.Name = "miWholePage"
        Me.miWholePage.Size = New System.Drawing.Size(142, 22)
        Me.miWholePage.Text = "Whole Page"
        '
        'miPageWidth
        '
        Me.miPageWidth.Name = "miPageWidth"
        Me.miPageWidth.Size = New System.Drawing.Size(142, 22)
        Me.miPageWidth.Text = "Page Width"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(139, 6)
        '
        'miZ025
        '
        Me.miZ025.Name = "miZ025"
        Me.miZ025.Size = New System.Drawing.Size(142, 22)
        Me.miZ025.Text = " 25%"
        '
        'miZ050
        '
        Me.miZ050.Name = "miZ050"
        Me.miZ050.Size = New System.Drawing.Size(142, 22)
        Me.miZ050.Text = " 50%"
        '
        'miZ075
        '
        Me.miZ075.Name = "miZ075"
        Me.miZ075.Size = New System.Drawing.Size(142, 22)
        Me.miZ075.Text = " 75%"
        '
        'miZ100
        '
        Me.miZ100.Name = "miZ100"
        Me.miZ100.Size = New System.Drawing.Size(142, 22)
        Me.miZ100.Text = "100%"
        '
        'miZ150
        '
        Me.miZ150.Name = "miZ150"
        Me.miZ150.Size = New System.Drawing.Size(142, 22)
        Me.miZ150.Text = "150%"
        '
        'miZ200
        '
        Me.miZ200.Name = "miZ200"
        Me.miZ200.Size = New System.Drawing.Size(142, 22)
        Me.miZ200.Text = "200%"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'miPageSetup
        '
        Me.miPageSetup.Image = My.Resources.Resources.document_text_16
        Me.miPageSetup.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.miPageSetup.Name = "miPageSetup"
        Me.miPageSetup.Size = New System.Drawing.Size(94, 22)
        Me.miPageSetup.Text = "Page Setup..."
        '
        'miPrint
        '
        Me.miPrint.Image = My.Resources.Resources.PrintPC_16
        Me.miPrint.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miPrint.Name = "miPrint"
        Me.miPrint.Size = New System.Drawing.Size(49, 22)
        Me.miPrint.Text = "Print"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'miClose
        '
        Me.miClose.Image = My.Resources.Resources.exit_16
        Me.miClose.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.miClose.Name = "miClose"
        Me.miClose.Size = New System.Drawing.Size(53, 22)
        Me.miClose.Text = "Close"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(559, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(544, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmSplFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(559, 386)
        Me.Controls.Add(Me.vspSpool)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.vspAppend)
        Me.Controls.Add(Me.rtbSpool)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "2052")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 37)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSplFile"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Tag = "Report Preview"
        Me.Text = "Report results"
        CType(Me.vspSpool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vspAppend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuGoToPage As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEmail As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuShortcut As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuFont As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPage As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAttributes As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuContents As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDeleteSpool As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents miFirst As System.Windows.Forms.ToolStripButton
	Friend WithEvents miPrevious As System.Windows.Forms.ToolStripButton
	Friend WithEvents miLblPage As System.Windows.Forms.ToolStripLabel
	Friend WithEvents miNext As System.Windows.Forms.ToolStripButton
	Friend WithEvents miLast As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miZoom As System.Windows.Forms.ToolStripDropDownButton
	Friend WithEvents miThumbnail As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miTwoPages As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miWholePage As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miPageWidth As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miZ025 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miZ050 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miZ075 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miZ100 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miZ150 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents miZ200 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miPageSetup As System.Windows.Forms.ToolStripButton
	Friend WithEvents miPrint As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents miClose As System.Windows.Forms.ToolStripButton
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region
End Class
