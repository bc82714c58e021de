Imports SEQUEL.Data
Namespace Global.SEQUEL.Data
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdialogIFS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents ImgIFS As System.Windows.Forms.ImageList
    Public WithEvents chkView As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdialogIFS))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImgIFS = New System.Windows.Forms.ImageList(Me.components)
        Me.chkView = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.pnlIFS = New System.Windows.Forms.Panel()
        Me.buttonAddNewFolder = New System.Windows.Forms.Button()
        Me.icboSaveIn = New SEQUEL.Data.ComboBoxEx()
        Me._chkView_1 = New System.Windows.Forms.CheckBox()
        Me._chkView_0 = New System.Windows.Forms.CheckBox()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdUpLevel = New System.Windows.Forms.Button()
        Me.lvwIFS = New System.Windows.Forms.ListView()
        Me.lvwIFS_Name = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_Size = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_Type = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_Modified = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_SortKeyName = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_SortKeySize = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_SortKeyType = New System.Windows.Forms.ColumnHeader()
        Me.lvwIFS_SortKeyModified = New System.Windows.Forms.ColumnHeader()
        Me.cboPCFmt = New System.Windows.Forms.ComboBox()
        Me.cmdFocus = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblLibrary = New System.Windows.Forms.Label()
        Me.cboLibrary = New System.Windows.Forms.ComboBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtFileDescription = New System.Windows.Forms.TextBox()
        Me.cboPublicAut = New System.Windows.Forms.ComboBox()
        Me.lblPublicAut = New System.Windows.Forms.Label()
        CType(Me.chkView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIFS.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImgIFS
        '
        Me.ImgIFS.ImageStream = CType(resources.GetObject("ImgIFS.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgIFS.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgIFS.Images.SetKeyName(0, "iSeries-Connected_16.png")
        Me.ImgIFS.Images.SetKeyName(1, "Folder_16.png")
        Me.ImgIFS.Images.SetKeyName(2, "OpenFolder_16.png")
        Me.ImgIFS.Images.SetKeyName(3, "sortAsc")
        Me.ImgIFS.Images.SetKeyName(4, "sortDesc")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 519)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(765, 22)
        Me.StatusStrip1.TabIndex = 21
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(414, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'pnlIFS
        '
        Me.pnlIFS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlIFS.Controls.Add(Me.buttonAddNewFolder)
        Me.pnlIFS.Controls.Add(Me.icboSaveIn)
        Me.pnlIFS.Controls.Add(Me._chkView_1)
        Me.pnlIFS.Controls.Add(Me._chkView_0)
        Me.pnlIFS.Controls.Add(Me.txtFileName)
        Me.pnlIFS.Controls.Add(Me.cmdCancel)
        Me.pnlIFS.Controls.Add(Me.cmdOK)
        Me.pnlIFS.Controls.Add(Me.cmdUpLevel)
        Me.pnlIFS.Controls.Add(Me.lvwIFS)
        Me.pnlIFS.Controls.Add(Me.cboPCFmt)
        Me.pnlIFS.Controls.Add(Me.cmdFocus)
        Me.pnlIFS.Controls.Add(Me.Label4)
        Me.pnlIFS.Controls.Add(Me.lblFilter)
        Me.pnlIFS.Controls.Add(Me.Label5)
        Me.pnlIFS.Location = New System.Drawing.Point(0, 58)
        Me.pnlIFS.Name = "pnlIFS"
        Me.pnlIFS.Size = New System.Drawing.Size(651, 398)
        Me.pnlIFS.TabIndex = 24
        '
        'buttonAddNewFolder
        '
        Me.buttonAddNewFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonAddNewFolder.Image = My.Resources.Resources.folder_new
        Me.buttonAddNewFolder.Location = New System.Drawing.Point(292, 2)
        Me.buttonAddNewFolder.Name = "buttonAddNewFolder"
        Me.buttonAddNewFolder.Size = New System.Drawing.Size(24, 22)
        Me.buttonAddNewFolder.TabIndex = 30
        Me.buttonAddNewFolder.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.buttonAddNewFolder.UseVisualStyleBackColor = False
        '
        'icboSaveIn
        '
        Me.icboSaveIn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icboSaveIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icboSaveIn.FormattingEnabled = True
        Me.icboSaveIn.ImageList = Nothing
        Me.icboSaveIn.Location = New System.Drawing.Point(70, 2)
        Me.icboSaveIn.Name = "icboSaveIn"
        Me.icboSaveIn.Size = New System.Drawing.Size(186, 21)
        Me.icboSaveIn.TabIndex = 18
        '
        '_chkView_1
        '
        Me._chkView_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._chkView_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._chkView_1.BackColor = System.Drawing.Color.Transparent
        Me._chkView_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkView_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkView_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkView_1.Image = CType(resources.GetObject("_chkView_1.Image"), System.Drawing.Image)
        Me._chkView_1.Location = New System.Drawing.Point(622, 2)
        Me._chkView_1.Name = "_chkView_1"
        Me._chkView_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkView_1.Size = New System.Drawing.Size(24, 22)
        Me._chkView_1.TabIndex = 22
        Me._chkView_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._chkView_1.UseVisualStyleBackColor = False
        '
        '_chkView_0
        '
        Me._chkView_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._chkView_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._chkView_0.BackColor = System.Drawing.Color.Transparent
        Me._chkView_0.Checked = True
        Me._chkView_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkView_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkView_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkView_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkView_0.Image = CType(resources.GetObject("_chkView_0.Image"), System.Drawing.Image)
        Me._chkView_0.Location = New System.Drawing.Point(596, 2)
        Me._chkView_0.Name = "_chkView_0"
        Me._chkView_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkView_0.Size = New System.Drawing.Size(24, 22)
        Me._chkView_0.TabIndex = 21
        Me._chkView_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._chkView_0.UseVisualStyleBackColor = False
        '
        'txtFileName
        '
        Me.txtFileName.AcceptsReturn = True
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileName.Location = New System.Drawing.Point(109, 344)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileName.Size = New System.Drawing.Size(447, 20)
        Me.txtFileName.TabIndex = 24
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(562, 372)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 24)
        Me.cmdCancel.TabIndex = 27
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(562, 343)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(77, 24)
        Me.cmdOK.TabIndex = 26
        Me.cmdOK.Text = "&Select"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdUpLevel
        '
        Me.cmdUpLevel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpLevel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpLevel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpLevel.Image = My.Resources.Resources.cmdUpLevel_16
        Me.cmdUpLevel.Location = New System.Drawing.Point(262, 2)
        Me.cmdUpLevel.Name = "cmdUpLevel"
        Me.cmdUpLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpLevel.Size = New System.Drawing.Size(24, 22)
        Me.cmdUpLevel.TabIndex = 20
        Me.cmdUpLevel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdUpLevel.UseVisualStyleBackColor = False
        '
        'lvwIFS
        '
        Me.lvwIFS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwIFS.BackColor = System.Drawing.SystemColors.Window
        Me.lvwIFS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwIFS_Name, Me.lvwIFS_Size, Me.lvwIFS_Type, Me.lvwIFS_Modified, Me.lvwIFS_SortKeyName, Me.lvwIFS_SortKeySize, Me.lvwIFS_SortKeyType, Me.lvwIFS_SortKeyModified})
        Me.lvwIFS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwIFS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwIFS.Location = New System.Drawing.Point(8, 34)
        Me.lvwIFS.Name = "lvwIFS"
        Me.lvwIFS.ShowItemToolTips = True
        Me.lvwIFS.Size = New System.Drawing.Size(635, 297)
        Me.lvwIFS.SmallImageList = Me.ImgIFS
        Me.lvwIFS.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwIFS.TabIndex = 23
        Me.lvwIFS.UseCompatibleStateImageBehavior = False
        Me.lvwIFS.View = System.Windows.Forms.View.Details
        '
        'lvwIFS_Name
        '
        Me.lvwIFS_Name.Text = "Name"
        Me.lvwIFS_Name.Width = 200
        '
        'lvwIFS_Size
        '
        Me.lvwIFS_Size.Text = "Size"
        Me.lvwIFS_Size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvwIFS_Size.Width = 95
        '
        'lvwIFS_Type
        '
        Me.lvwIFS_Type.DisplayIndex = 4
        Me.lvwIFS_Type.Text = "Type"
        Me.lvwIFS_Type.Width = 100
        '
        'lvwIFS_Modified
        '
        Me.lvwIFS_Modified.DisplayIndex = 2
        Me.lvwIFS_Modified.Text = "Modified"
        Me.lvwIFS_Modified.Width = 100
        '
        'lvwIFS_SortKeyName
        '
        Me.lvwIFS_SortKeyName.DisplayIndex = 3
        Me.lvwIFS_SortKeyName.Tag = "Hidden"
        Me.lvwIFS_SortKeyName.Text = "SortKeyName"
        Me.lvwIFS_SortKeyName.Width = 0
        '
        'lvwIFS_SortKeySize
        '
        Me.lvwIFS_SortKeySize.Tag = "Hidden"
        Me.lvwIFS_SortKeySize.Text = "SortKeySize"
        Me.lvwIFS_SortKeySize.Width = 0
        '
        'lvwIFS_SortKeyType
        '
        Me.lvwIFS_SortKeyType.Tag = "Hidden"
        Me.lvwIFS_SortKeyType.Text = "SortKeyType"
        Me.lvwIFS_SortKeyType.Width = 0
        '
        'lvwIFS_SortKeyModified
        '
        Me.lvwIFS_SortKeyModified.Tag = "Hidden"
        Me.lvwIFS_SortKeyModified.Text = "SortKeyModified"
        Me.lvwIFS_SortKeyModified.Width = 0
        '
        'cboPCFmt
        '
        Me.cboPCFmt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPCFmt.BackColor = System.Drawing.SystemColors.Window
        Me.cboPCFmt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPCFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPCFmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPCFmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPCFmt.FormattingEnabled = True
        Me.cboPCFmt.Location = New System.Drawing.Point(109, 372)
        Me.cboPCFmt.Name = "cboPCFmt"
        Me.cboPCFmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPCFmt.Size = New System.Drawing.Size(447, 22)
        Me.cboPCFmt.TabIndex = 25
        '
        'cmdFocus
        '
        Me.cmdFocus.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFocus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFocus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFocus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFocus.Location = New System.Drawing.Point(164, 7)
        Me.cmdFocus.Name = "cmdFocus"
        Me.cmdFocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFocus.Size = New System.Drawing.Size(17, 13)
        Me.cmdFocus.TabIndex = 19
        Me.cmdFocus.Text = "Command1"
        Me.cmdFocus.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(74, 17)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Look in:"
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFilter.BackColor = System.Drawing.SystemColors.Control
        Me.lblFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilter.Location = New System.Drawing.Point(5, 375)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilter.Size = New System.Drawing.Size(111, 17)
        Me.lblFilter.TabIndex = 29
        Me.lblFilter.Text = "Save as &type:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(5, 347)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 17)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "File &name:"
        '
        'lblLibrary
        '
        Me.lblLibrary.AutoSize = True
        Me.lblLibrary.Location = New System.Drawing.Point(12, 9)
        Me.lblLibrary.Name = "lblLibrary"
        Me.lblLibrary.Size = New System.Drawing.Size(44, 14)
        Me.lblLibrary.TabIndex = 25
        Me.lblLibrary.Text = "Library:"
        '
        'cboLibrary
        '
        Me.cboLibrary.FormattingEnabled = True
        Me.cboLibrary.Location = New System.Drawing.Point(70, 6)
        Me.cboLibrary.Name = "cboLibrary"
        Me.cboLibrary.Size = New System.Drawing.Size(186, 22)
        Me.cboLibrary.TabIndex = 26
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(5, 462)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(81, 17)
        Me.lblDescription.TabIndex = 30
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.Visible = False
        '
        'txtFileDescription
        '
        Me.txtFileDescription.AcceptsReturn = True
        Me.txtFileDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtFileDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileDescription.Location = New System.Drawing.Point(109, 462)
        Me.txtFileDescription.MaxLength = 0
        Me.txtFileDescription.Name = "txtFileDescription"
        Me.txtFileDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileDescription.Size = New System.Drawing.Size(447, 20)
        Me.txtFileDescription.TabIndex = 29
        Me.txtFileDescription.Visible = False
        '
        'cboPublicAut
        '
        Me.cboPublicAut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPublicAut.BackColor = System.Drawing.SystemColors.Window
        Me.cboPublicAut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPublicAut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPublicAut.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPublicAut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPublicAut.Location = New System.Drawing.Point(109, 490)
        Me.cboPublicAut.Name = "cboPublicAut"
        Me.cboPublicAut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPublicAut.Size = New System.Drawing.Size(447, 22)
        Me.cboPublicAut.TabIndex = 31
        Me.cboPublicAut.Visible = False
        '
        'lblPublicAut
        '
        Me.lblPublicAut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPublicAut.BackColor = System.Drawing.SystemColors.Control
        Me.lblPublicAut.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPublicAut.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublicAut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPublicAut.Location = New System.Drawing.Point(5, 489)
        Me.lblPublicAut.Name = "lblPublicAut"
        Me.lblPublicAut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPublicAut.Size = New System.Drawing.Size(157, 22)
        Me.lblPublicAut.TabIndex = 32
        Me.lblPublicAut.Text = "Public authority:"
        Me.lblPublicAut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPublicAut.Visible = False
        '
        'frmdialogIFS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(765, 541)
        Me.Controls.Add(Me.cboPublicAut)
        Me.Controls.Add(Me.lblPublicAut)
        Me.Controls.Add(Me.txtFileDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.cboLibrary)
        Me.Controls.Add(Me.lblLibrary)
        Me.Controls.Add(Me.pnlIFS)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "97")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(70, 118)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(435, 250)
        Me.Name = "frmdialogIFS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IFS Dialog"
        CType(Me.chkView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIFS.ResumeLayout(False)
        Me.pnlIFS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents pnlIFS As System.Windows.Forms.Panel
    Friend WithEvents icboSaveIn As SEQUEL.Data.ComboBoxEx
    Public WithEvents _chkView_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkView_0 As System.Windows.Forms.CheckBox
    Public WithEvents txtFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdUpLevel As System.Windows.Forms.Button
    Public WithEvents lvwIFS As System.Windows.Forms.ListView
    Public WithEvents lvwIFS_Name As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwIFS_Size As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwIFS_Type As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwIFS_Modified As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwIFS_SortKeyName As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwIFS_SortKeySize As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwIFS_SortKeyType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwIFS_SortKeyModified As System.Windows.Forms.ColumnHeader
    Public WithEvents cboPCFmt As System.Windows.Forms.ComboBox
    Public WithEvents cmdFocus As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblFilter As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblLibrary As System.Windows.Forms.Label
    Friend WithEvents cboLibrary As System.Windows.Forms.ComboBox
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents txtFileDescription As System.Windows.Forms.TextBox
    Public WithEvents cboPublicAut As System.Windows.Forms.ComboBox
    Public WithEvents lblPublicAut As System.Windows.Forms.Label
    Public WithEvents buttonAddNewFolder As System.Windows.Forms.Button
End Class
End Namespace
