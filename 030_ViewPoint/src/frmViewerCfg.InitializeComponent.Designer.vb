Partial Class frmViewerCfg
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdRestore = New System.Windows.Forms.Button
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me._tabOptions_TabPage0 = New System.Windows.Forms.TabPage
        Me._lblOptions_6 = New System.Windows.Forms.Label
        Me.cboFrozenCols = New System.Windows.Forms.ComboBox
        Me.cboMergeCells = New System.Windows.Forms.ComboBox
        Me.btnGridlines = New System.Windows.Forms.Button
        Me.btnEven = New System.Windows.Forms.Button
        Me.btnOdd = New System.Windows.Forms.Button
        Me.lblMergeCells = New System.Windows.Forms.Label
        Me.lblFrozenCols = New System.Windows.Forms.Label
        Me.clrOdd = New System.Windows.Forms.Label
        Me.clrEven = New System.Windows.Forms.Label
        Me.clrGridlines = New System.Windows.Forms.Label
        Me.chkEvenOdd = New System.Windows.Forms.CheckBox
        Me.chkMergeCells = New System.Windows.Forms.CheckBox
        Me.chkFitLastColumn = New System.Windows.Forms.CheckBox
        Me.cboGridLines = New System.Windows.Forms.ComboBox
        Me._lblOptions_7 = New System.Windows.Forms.Label
        Me._lblOptions_11 = New System.Windows.Forms.Label
        Me._tabOptions_TabPage1 = New System.Windows.Forms.TabPage
        Me.txtMask = New System.Windows.Forms.TextBox
        Me._lblOptions_3 = New System.Windows.Forms.Label
        Me._lblOptions_1 = New System.Windows.Forms.Label
        Me._lblOptions_2 = New System.Windows.Forms.Label
        Me.txtFooter = New System.Windows.Forms.TextBox
        Me.cboNumericFields = New System.Windows.Forms.ComboBox
        Me.cboCalculations = New System.Windows.Forms.ComboBox
        Me.chkHideGroupCol = New System.Windows.Forms.CheckBox
        Me.chkGroupByVisible = New System.Windows.Forms.CheckBox
        Me.txtGroupByText = New System.Windows.Forms.TextBox
        Me.cmdClearCalc = New System.Windows.Forms.Button
        Me._lblOptions_4 = New System.Windows.Forms.Label
        Me._lblOptions_0 = New System.Windows.Forms.Label
        Me._tabOptions_TabPage2 = New System.Windows.Forms.TabPage
        Me.btnForeground = New System.Windows.Forms.Button
        Me.btnBackground = New System.Windows.Forms.Button
        Me.lblFontname = New System.Windows.Forms.Label
        Me.clrBackground = New System.Windows.Forms.Label
        Me.clrForeground = New System.Windows.Forms.Label
        Me.cboStyles = New System.Windows.Forms.ComboBox
        Me.cmdFont = New System.Windows.Forms.Button
        Me._lblOptions_8 = New System.Windows.Forms.Label
        Me.lblBackgroundColor = New System.Windows.Forms.Label
        Me.lblForegroundColor = New System.Windows.Forms.Label
        Me.lblStyleFont = New System.Windows.Forms.Label
        Me._tabOptions_TabPage3 = New System.Windows.Forms.TabPage
        Me.tvMarkers = New System.Windows.Forms.TreeView
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdDMForeColor = New System.Windows.Forms.Button
        Me.cmdDMBackColor = New System.Windows.Forms.Button
        Me.cboAlignment = New System.Windows.Forms.ComboBox
        Me.cmdCondFont = New System.Windows.Forms.Button
        Me.txtCondVal2 = New System.Windows.Forms.TextBox
        Me.txtCondVal1 = New System.Windows.Forms.TextBox
        Me.cboCondOp = New System.Windows.Forms.ComboBox
        Me.lblCondField = New System.Windows.Forms.Label
        Me._lblOptions_17 = New System.Windows.Forms.Label
        Me._lblOptions_22 = New System.Windows.Forms.Label
        Me.lblCondFont = New System.Windows.Forms.Label
        Me._lblOptions_15 = New System.Windows.Forms.Label
        Me._lblOptions_14 = New System.Windows.Forms.Label
        Me.lblCondBetween = New System.Windows.Forms.Label
        Me._lblOptions_19 = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me._tabOptions_TabPage4 = New System.Windows.Forms.TabPage
        Me._Label1_5 = New System.Windows.Forms.Label
        Me.fraMargins = New System.Windows.Forms.GroupBox
        Me.txtRMarg = New System.Windows.Forms.TextBox
        Me.txtTMarg = New System.Windows.Forms.TextBox
        Me.txtBMarg = New System.Windows.Forms.TextBox
        Me.txtLMarg = New System.Windows.Forms.TextBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtRptHeader = New System.Windows.Forms.TextBox
        Me.txtRptFooter = New System.Windows.Forms.TextBox
        Me.chkTranslateColors = New System.Windows.Forms.CheckBox
        Me.txtRptHeaderHt = New System.Windows.Forms.TextBox
        Me.txtRptFooterHt = New System.Windows.Forms.TextBox
        Me.fraOrient = New System.Windows.Forms.GroupBox
        Me.optLandscape = New System.Windows.Forms.RadioButton
        Me.optPortrait = New System.Windows.Forms.RadioButton
        Me.picSizer = New System.Windows.Forms.PictureBox
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tabOptions.SuspendLayout()
        Me._tabOptions_TabPage0.SuspendLayout()
        Me._tabOptions_TabPage1.SuspendLayout()
        Me._tabOptions_TabPage2.SuspendLayout()
        Me._tabOptions_TabPage3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._tabOptions_TabPage4.SuspendLayout()
        Me.fraMargins.SuspendLayout()
        Me.fraOrient.SuspendLayout()
        CType(Me.picSizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdRestore
        '
        Me.cmdRestore.BackColor = System.Drawing.Color.Transparent
        Me.cmdRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRestore.Location = New System.Drawing.Point(392, 296)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestore.Size = New System.Drawing.Size(105, 25)
        Me.cmdRestore.TabIndex = 4
        Me.cmdRestore.Text = "Restore Default"
        Me.cmdRestore.UseVisualStyleBackColor = False
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me._tabOptions_TabPage0)
        Me.tabOptions.Controls.Add(Me._tabOptions_TabPage1)
        Me.tabOptions.Controls.Add(Me._tabOptions_TabPage2)
        Me.tabOptions.Controls.Add(Me._tabOptions_TabPage3)
        Me.tabOptions.Controls.Add(Me._tabOptions_TabPage4)
        Me.tabOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabOptions.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabOptions.Location = New System.Drawing.Point(8, 8)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(489, 281)
        Me.tabOptions.TabIndex = 0
        '
        '_tabOptions_TabPage0
        '
        Me._tabOptions_TabPage0.Controls.Add(Me._lblOptions_6)
        Me._tabOptions_TabPage0.Controls.Add(Me.cboFrozenCols)
        Me._tabOptions_TabPage0.Controls.Add(Me.cboMergeCells)
        Me._tabOptions_TabPage0.Controls.Add(Me.btnGridlines)
        Me._tabOptions_TabPage0.Controls.Add(Me.btnEven)
        Me._tabOptions_TabPage0.Controls.Add(Me.btnOdd)
        Me._tabOptions_TabPage0.Controls.Add(Me.lblMergeCells)
        Me._tabOptions_TabPage0.Controls.Add(Me.lblFrozenCols)
        Me._tabOptions_TabPage0.Controls.Add(Me.clrOdd)
        Me._tabOptions_TabPage0.Controls.Add(Me.clrEven)
        Me._tabOptions_TabPage0.Controls.Add(Me.clrGridlines)
        Me._tabOptions_TabPage0.Controls.Add(Me.chkEvenOdd)
        Me._tabOptions_TabPage0.Controls.Add(Me.chkMergeCells)
        Me._tabOptions_TabPage0.Controls.Add(Me.chkFitLastColumn)
        Me._tabOptions_TabPage0.Controls.Add(Me.cboGridLines)
        Me._tabOptions_TabPage0.Controls.Add(Me._lblOptions_7)
        Me._tabOptions_TabPage0.Controls.Add(Me._lblOptions_11)
        Me._tabOptions_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_TabPage0.Name = "_tabOptions_TabPage0"
        Me._tabOptions_TabPage0.Size = New System.Drawing.Size(481, 255)
        Me._tabOptions_TabPage0.TabIndex = 0
        Me._tabOptions_TabPage0.Text = "General"
        '
        '_lblOptions_6
        '
        Me._lblOptions_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_6.Location = New System.Drawing.Point(199, 33)
        Me._lblOptions_6.Name = "_lblOptions_6"
        Me._lblOptions_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_6.Size = New System.Drawing.Size(55, 17)
        Me._lblOptions_6.TabIndex = 1
        Me._lblOptions_6.Text = "Odd"
        '
        'cboFrozenCols
        '
        Me.cboFrozenCols.BackColor = System.Drawing.SystemColors.Window
        Me.cboFrozenCols.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFrozenCols.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFrozenCols.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFrozenCols.Location = New System.Drawing.Point(199, 173)
        Me.cboFrozenCols.Name = "cboFrozenCols"
        Me.cboFrozenCols.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFrozenCols.Size = New System.Drawing.Size(41, 22)
        Me.cboFrozenCols.TabIndex = 16
        '
        'cboMergeCells
        '
        Me.cboMergeCells.BackColor = System.Drawing.SystemColors.Window
        Me.cboMergeCells.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMergeCells.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMergeCells.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMergeCells.Location = New System.Drawing.Point(199, 141)
        Me.cboMergeCells.Name = "cboMergeCells"
        Me.cboMergeCells.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMergeCells.Size = New System.Drawing.Size(41, 22)
        Me.cboMergeCells.TabIndex = 13
        '
        'btnGridlines
        '
        Me.btnGridlines.Location = New System.Drawing.Point(348, 80)
        Me.btnGridlines.Name = "btnGridlines"
        Me.btnGridlines.Size = New System.Drawing.Size(28, 24)
        Me.btnGridlines.TabIndex = 10
        Me.btnGridlines.Text = "..."
        Me.btnGridlines.UseVisualStyleBackColor = True
        '
        'btnEven
        '
        Me.btnEven.Location = New System.Drawing.Point(430, 32)
        Me.btnEven.Name = "btnEven"
        Me.btnEven.Size = New System.Drawing.Size(28, 24)
        Me.btnEven.TabIndex = 6
        Me.btnEven.Text = "..."
        Me.btnEven.UseVisualStyleBackColor = True
        '
        'btnOdd
        '
        Me.btnOdd.Location = New System.Drawing.Point(293, 29)
        Me.btnOdd.Name = "btnOdd"
        Me.btnOdd.Size = New System.Drawing.Size(28, 24)
        Me.btnOdd.TabIndex = 3
        Me.btnOdd.Text = "..."
        Me.btnOdd.UseVisualStyleBackColor = True
        '
        'lblMergeCells
        '
        Me.lblMergeCells.BackColor = System.Drawing.SystemColors.Control
        Me.lblMergeCells.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMergeCells.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMergeCells.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMergeCells.Location = New System.Drawing.Point(258, 144)
        Me.lblMergeCells.Name = "lblMergeCells"
        Me.lblMergeCells.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMergeCells.Size = New System.Drawing.Size(109, 17)
        Me.lblMergeCells.TabIndex = 14
        Me.lblMergeCells.Text = "columns"
        '
        'lblFrozenCols
        '
        Me.lblFrozenCols.BackColor = System.Drawing.SystemColors.Control
        Me.lblFrozenCols.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFrozenCols.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrozenCols.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrozenCols.Location = New System.Drawing.Point(16, 180)
        Me.lblFrozenCols.Name = "lblFrozenCols"
        Me.lblFrozenCols.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFrozenCols.Size = New System.Drawing.Size(177, 17)
        Me.lblFrozenCols.TabIndex = 15
        Me.lblFrozenCols.Text = "Number of frozen columns"
        '
        'clrOdd
        '
        Me.clrOdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clrOdd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clrOdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.clrOdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrOdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clrOdd.Location = New System.Drawing.Point(254, 29)
        Me.clrOdd.Name = "clrOdd"
        Me.clrOdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clrOdd.Size = New System.Drawing.Size(33, 24)
        Me.clrOdd.TabIndex = 2
        '
        'clrEven
        '
        Me.clrEven.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clrEven.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clrEven.Cursor = System.Windows.Forms.Cursors.Default
        Me.clrEven.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrEven.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clrEven.Location = New System.Drawing.Point(391, 32)
        Me.clrEven.Name = "clrEven"
        Me.clrEven.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clrEven.Size = New System.Drawing.Size(33, 24)
        Me.clrEven.TabIndex = 5
        '
        'clrGridlines
        '
        Me.clrGridlines.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clrGridlines.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clrGridlines.Cursor = System.Windows.Forms.Cursors.Default
        Me.clrGridlines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrGridlines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clrGridlines.Location = New System.Drawing.Point(309, 80)
        Me.clrGridlines.Name = "clrGridlines"
        Me.clrGridlines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clrGridlines.Size = New System.Drawing.Size(33, 24)
        Me.clrGridlines.TabIndex = 9
        '
        'chkEvenOdd
        '
        Me.chkEvenOdd.BackColor = System.Drawing.SystemColors.Control
        Me.chkEvenOdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEvenOdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEvenOdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEvenOdd.Location = New System.Drawing.Point(16, 32)
        Me.chkEvenOdd.Name = "chkEvenOdd"
        Me.chkEvenOdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEvenOdd.Size = New System.Drawing.Size(195, 20)
        Me.chkEvenOdd.TabIndex = 0
        Me.chkEvenOdd.Text = "Apply odd/even colors"
        Me.chkEvenOdd.UseVisualStyleBackColor = False
        '
        'chkMergeCells
        '
        Me.chkMergeCells.BackColor = System.Drawing.SystemColors.Control
        Me.chkMergeCells.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMergeCells.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMergeCells.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMergeCells.Location = New System.Drawing.Point(16, 143)
        Me.chkMergeCells.Name = "chkMergeCells"
        Me.chkMergeCells.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMergeCells.Size = New System.Drawing.Size(177, 20)
        Me.chkMergeCells.TabIndex = 12
        Me.chkMergeCells.Text = "Merge cells in first"
        Me.chkMergeCells.UseVisualStyleBackColor = False
        '
        'chkFitLastColumn
        '
        Me.chkFitLastColumn.BackColor = System.Drawing.SystemColors.Control
        Me.chkFitLastColumn.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFitLastColumn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFitLastColumn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFitLastColumn.Location = New System.Drawing.Point(16, 116)
        Me.chkFitLastColumn.Name = "chkFitLastColumn"
        Me.chkFitLastColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFitLastColumn.Size = New System.Drawing.Size(209, 20)
        Me.chkFitLastColumn.TabIndex = 11
        Me.chkFitLastColumn.Text = "Fit last column to window"
        Me.chkFitLastColumn.UseVisualStyleBackColor = False
        '
        'cboGridLines
        '
        Me.cboGridLines.BackColor = System.Drawing.SystemColors.Window
        Me.cboGridLines.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGridLines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridLines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGridLines.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGridLines.Items.AddRange(New Object() {"No grid lines", "Flat grid lines", "Inset grid lines", "Raised grid lines", "Horizontal flat lines", "Horizontal inset lines", "Horizontal raised lines", "Vertical flat lines", "Vertical inset lines", "Vertical raised lines"})
        Me.cboGridLines.Location = New System.Drawing.Point(16, 80)
        Me.cboGridLines.Name = "cboGridLines"
        Me.cboGridLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGridLines.Size = New System.Drawing.Size(177, 22)
        Me.cboGridLines.TabIndex = 7
        '
        '_lblOptions_7
        '
        Me._lblOptions_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_7.Location = New System.Drawing.Point(336, 36)
        Me._lblOptions_7.Name = "_lblOptions_7"
        Me._lblOptions_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_7.Size = New System.Drawing.Size(49, 17)
        Me._lblOptions_7.TabIndex = 4
        Me._lblOptions_7.Text = "Even"
        '
        '_lblOptions_11
        '
        Me._lblOptions_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_11.Location = New System.Drawing.Point(199, 83)
        Me._lblOptions_11.Name = "_lblOptions_11"
        Me._lblOptions_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_11.Size = New System.Drawing.Size(121, 17)
        Me._lblOptions_11.TabIndex = 8
        Me._lblOptions_11.Text = "Gridlines color"
        '
        '_tabOptions_TabPage1
        '
        Me._tabOptions_TabPage1.Controls.Add(Me.txtMask)
        Me._tabOptions_TabPage1.Controls.Add(Me._lblOptions_3)
        Me._tabOptions_TabPage1.Controls.Add(Me._lblOptions_1)
        Me._tabOptions_TabPage1.Controls.Add(Me._lblOptions_2)
        Me._tabOptions_TabPage1.Controls.Add(Me.txtFooter)
        Me._tabOptions_TabPage1.Controls.Add(Me.cboNumericFields)
        Me._tabOptions_TabPage1.Controls.Add(Me.cboCalculations)
        Me._tabOptions_TabPage1.Controls.Add(Me.chkHideGroupCol)
        Me._tabOptions_TabPage1.Controls.Add(Me.chkGroupByVisible)
        Me._tabOptions_TabPage1.Controls.Add(Me.txtGroupByText)
        Me._tabOptions_TabPage1.Controls.Add(Me.cmdClearCalc)
        Me._tabOptions_TabPage1.Controls.Add(Me._lblOptions_4)
        Me._tabOptions_TabPage1.Controls.Add(Me._lblOptions_0)
        Me._tabOptions_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_TabPage1.Name = "_tabOptions_TabPage1"
        Me._tabOptions_TabPage1.Size = New System.Drawing.Size(481, 255)
        Me._tabOptions_TabPage1.TabIndex = 1
        Me._tabOptions_TabPage1.Text = "Grouping"
        '
        'txtMask
        '
        Me.txtMask.AcceptsReturn = True
        Me.txtMask.BackColor = System.Drawing.SystemColors.Window
        Me.txtMask.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMask.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMask.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMask.Location = New System.Drawing.Point(304, 132)
        Me.txtMask.MaxLength = 0
        Me.txtMask.Name = "txtMask"
        Me.txtMask.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMask.Size = New System.Drawing.Size(169, 20)
        Me.txtMask.TabIndex = 6
        '
        '_lblOptions_3
        '
        Me._lblOptions_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_3.Location = New System.Drawing.Point(304, 116)
        Me._lblOptions_3.Name = "_lblOptions_3"
        Me._lblOptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_3.Size = New System.Drawing.Size(133, 17)
        Me._lblOptions_3.TabIndex = 58
        Me._lblOptions_3.Text = "Display Format"
        '
        '_lblOptions_1
        '
        Me._lblOptions_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_1.Location = New System.Drawing.Point(8, 113)
        Me._lblOptions_1.Name = "_lblOptions_1"
        Me._lblOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_1.Size = New System.Drawing.Size(185, 17)
        Me._lblOptions_1.TabIndex = 56
        Me._lblOptions_1.Text = "Field to Calculate"
        '
        '_lblOptions_2
        '
        Me._lblOptions_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_2.Location = New System.Drawing.Point(204, 113)
        Me._lblOptions_2.Name = "_lblOptions_2"
        Me._lblOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_2.Size = New System.Drawing.Size(133, 17)
        Me._lblOptions_2.TabIndex = 57
        Me._lblOptions_2.Text = "Calculation"
        '
        'txtFooter
        '
        Me.txtFooter.AcceptsReturn = True
        Me.txtFooter.BackColor = System.Drawing.SystemColors.Window
        Me.txtFooter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFooter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFooter.Location = New System.Drawing.Point(138, 178)
        Me.txtFooter.MaxLength = 0
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFooter.Size = New System.Drawing.Size(335, 20)
        Me.txtFooter.TabIndex = 7
        '
        'cboNumericFields
        '
        Me.cboNumericFields.BackColor = System.Drawing.SystemColors.Window
        Me.cboNumericFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNumericFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumericFields.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNumericFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNumericFields.Location = New System.Drawing.Point(8, 132)
        Me.cboNumericFields.Name = "cboNumericFields"
        Me.cboNumericFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNumericFields.Size = New System.Drawing.Size(185, 22)
        Me.cboNumericFields.TabIndex = 4
        '
        'cboCalculations
        '
        Me.cboCalculations.BackColor = System.Drawing.SystemColors.Window
        Me.cboCalculations.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCalculations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalculations.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCalculations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCalculations.Location = New System.Drawing.Point(204, 132)
        Me.cboCalculations.Name = "cboCalculations"
        Me.cboCalculations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCalculations.Size = New System.Drawing.Size(89, 22)
        Me.cboCalculations.TabIndex = 5
        '
        'chkHideGroupCol
        '
        Me.chkHideGroupCol.BackColor = System.Drawing.SystemColors.Control
        Me.chkHideGroupCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideGroupCol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideGroupCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHideGroupCol.Location = New System.Drawing.Point(8, 76)
        Me.chkHideGroupCol.Name = "chkHideGroupCol"
        Me.chkHideGroupCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideGroupCol.Size = New System.Drawing.Size(353, 20)
        Me.chkHideGroupCol.TabIndex = 3
        Me.chkHideGroupCol.Text = "Hide grouped columns"
        Me.chkHideGroupCol.UseVisualStyleBackColor = False
        '
        'chkGroupByVisible
        '
        Me.chkGroupByVisible.BackColor = System.Drawing.SystemColors.Control
        Me.chkGroupByVisible.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGroupByVisible.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGroupByVisible.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGroupByVisible.Location = New System.Drawing.Point(8, 16)
        Me.chkGroupByVisible.Name = "chkGroupByVisible"
        Me.chkGroupByVisible.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGroupByVisible.Size = New System.Drawing.Size(353, 20)
        Me.chkGroupByVisible.TabIndex = 0
        Me.chkGroupByVisible.Text = "Group By box visible"
        Me.chkGroupByVisible.UseVisualStyleBackColor = False
        '
        'txtGroupByText
        '
        Me.txtGroupByText.AcceptsReturn = True
        Me.txtGroupByText.BackColor = System.Drawing.SystemColors.Window
        Me.txtGroupByText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGroupByText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGroupByText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGroupByText.Location = New System.Drawing.Point(138, 47)
        Me.txtGroupByText.MaxLength = 0
        Me.txtGroupByText.Name = "txtGroupByText"
        Me.txtGroupByText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGroupByText.Size = New System.Drawing.Size(335, 20)
        Me.txtGroupByText.TabIndex = 2
        '
        'cmdClearCalc
        '
        Me.cmdClearCalc.BackColor = System.Drawing.Color.Transparent
        Me.cmdClearCalc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearCalc.Enabled = False
        Me.cmdClearCalc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearCalc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearCalc.Location = New System.Drawing.Point(364, 224)
        Me.cmdClearCalc.Name = "cmdClearCalc"
        Me.cmdClearCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearCalc.Size = New System.Drawing.Size(105, 24)
        Me.cmdClearCalc.TabIndex = 8
        Me.cmdClearCalc.Text = "Clear Calculation"
        Me.cmdClearCalc.UseVisualStyleBackColor = False
        '
        '_lblOptions_4
        '
        Me._lblOptions_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_4.Location = New System.Drawing.Point(8, 52)
        Me._lblOptions_4.Name = "_lblOptions_4"
        Me._lblOptions_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_4.Size = New System.Drawing.Size(138, 17)
        Me._lblOptions_4.TabIndex = 1
        Me._lblOptions_4.Text = "Group By text"
        '
        '_lblOptions_0
        '
        Me._lblOptions_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_0.Location = New System.Drawing.Point(8, 180)
        Me._lblOptions_0.Name = "_lblOptions_0"
        Me._lblOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_0.Size = New System.Drawing.Size(138, 17)
        Me._lblOptions_0.TabIndex = 55
        Me._lblOptions_0.Text = "Group Footer Text"
        '
        '_tabOptions_TabPage2
        '
        Me._tabOptions_TabPage2.Controls.Add(Me.btnForeground)
        Me._tabOptions_TabPage2.Controls.Add(Me.btnBackground)
        Me._tabOptions_TabPage2.Controls.Add(Me.lblFontname)
        Me._tabOptions_TabPage2.Controls.Add(Me.clrBackground)
        Me._tabOptions_TabPage2.Controls.Add(Me.clrForeground)
        Me._tabOptions_TabPage2.Controls.Add(Me.cboStyles)
        Me._tabOptions_TabPage2.Controls.Add(Me.cmdFont)
        Me._tabOptions_TabPage2.Controls.Add(Me._lblOptions_8)
        Me._tabOptions_TabPage2.Controls.Add(Me.lblBackgroundColor)
        Me._tabOptions_TabPage2.Controls.Add(Me.lblForegroundColor)
        Me._tabOptions_TabPage2.Controls.Add(Me.lblStyleFont)
        Me._tabOptions_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_TabPage2.Name = "_tabOptions_TabPage2"
        Me._tabOptions_TabPage2.Size = New System.Drawing.Size(481, 255)
        Me._tabOptions_TabPage2.TabIndex = 2
        Me._tabOptions_TabPage2.Text = "Style Editor"
        '
        'btnForeground
        '
        Me.btnForeground.Location = New System.Drawing.Point(339, 120)
        Me.btnForeground.Name = "btnForeground"
        Me.btnForeground.Size = New System.Drawing.Size(28, 24)
        Me.btnForeground.TabIndex = 4
        Me.btnForeground.Text = "..."
        Me.btnForeground.UseVisualStyleBackColor = True
        '
        'btnBackground
        '
        Me.btnBackground.Location = New System.Drawing.Point(340, 92)
        Me.btnBackground.Name = "btnBackground"
        Me.btnBackground.Size = New System.Drawing.Size(28, 24)
        Me.btnBackground.TabIndex = 2
        Me.btnBackground.Text = "..."
        Me.btnBackground.UseVisualStyleBackColor = True
        '
        'lblFontname
        '
        Me.lblFontname.BackColor = System.Drawing.SystemColors.Control
        Me.lblFontname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFontname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontname.Location = New System.Drawing.Point(140, 156)
        Me.lblFontname.Name = "lblFontname"
        Me.lblFontname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontname.Size = New System.Drawing.Size(249, 21)
        Me.lblFontname.TabIndex = 5
        '
        'clrBackground
        '
        Me.clrBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clrBackground.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clrBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.clrBackground.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrBackground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clrBackground.Location = New System.Drawing.Point(174, 92)
        Me.clrBackground.Name = "clrBackground"
        Me.clrBackground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clrBackground.Size = New System.Drawing.Size(160, 24)
        Me.clrBackground.TabIndex = 1
        '
        'clrForeground
        '
        Me.clrForeground.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clrForeground.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clrForeground.Cursor = System.Windows.Forms.Cursors.Default
        Me.clrForeground.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrForeground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.clrForeground.Location = New System.Drawing.Point(174, 120)
        Me.clrForeground.Name = "clrForeground"
        Me.clrForeground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clrForeground.Size = New System.Drawing.Size(159, 24)
        Me.clrForeground.TabIndex = 3
        '
        'cboStyles
        '
        Me.cboStyles.BackColor = System.Drawing.SystemColors.Window
        Me.cboStyles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboStyles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStyles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboStyles.Location = New System.Drawing.Point(174, 57)
        Me.cboStyles.Name = "cboStyles"
        Me.cboStyles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboStyles.Size = New System.Drawing.Size(194, 22)
        Me.cboStyles.TabIndex = 0
        '
        'cmdFont
        '
        Me.cmdFont.BackColor = System.Drawing.Color.Transparent
        Me.cmdFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFont.Location = New System.Drawing.Point(395, 156)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFont.Size = New System.Drawing.Size(28, 24)
        Me.cmdFont.TabIndex = 6
        Me.cmdFont.Text = "..."
        Me.cmdFont.UseVisualStyleBackColor = False
        '
        '_lblOptions_8
        '
        Me._lblOptions_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_8.Location = New System.Drawing.Point(16, 60)
        Me._lblOptions_8.Name = "_lblOptions_8"
        Me._lblOptions_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_8.Size = New System.Drawing.Size(176, 17)
        Me._lblOptions_8.TabIndex = 47
        Me._lblOptions_8.Text = "Choose style to update"
        '
        'lblBackgroundColor
        '
        Me.lblBackgroundColor.BackColor = System.Drawing.SystemColors.Control
        Me.lblBackgroundColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBackgroundColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackgroundColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBackgroundColor.Location = New System.Drawing.Point(16, 96)
        Me.lblBackgroundColor.Name = "lblBackgroundColor"
        Me.lblBackgroundColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBackgroundColor.Size = New System.Drawing.Size(137, 17)
        Me.lblBackgroundColor.TabIndex = 51
        Me.lblBackgroundColor.Text = "Background color"
        '
        'lblForegroundColor
        '
        Me.lblForegroundColor.BackColor = System.Drawing.SystemColors.Control
        Me.lblForegroundColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForegroundColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForegroundColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForegroundColor.Location = New System.Drawing.Point(16, 124)
        Me.lblForegroundColor.Name = "lblForegroundColor"
        Me.lblForegroundColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForegroundColor.Size = New System.Drawing.Size(137, 17)
        Me.lblForegroundColor.TabIndex = 53
        Me.lblForegroundColor.Text = "Foreground color"
        '
        'lblStyleFont
        '
        Me.lblStyleFont.BackColor = System.Drawing.SystemColors.Control
        Me.lblStyleFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStyleFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStyleFont.Location = New System.Drawing.Point(16, 156)
        Me.lblStyleFont.Name = "lblStyleFont"
        Me.lblStyleFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStyleFont.Size = New System.Drawing.Size(137, 17)
        Me.lblStyleFont.TabIndex = 61
        Me.lblStyleFont.Text = "Font"
        '
        '_tabOptions_TabPage3
        '
        Me._tabOptions_TabPage3.Controls.Add(Me.tvMarkers)
        Me._tabOptions_TabPage3.Controls.Add(Me.Frame1)
        Me._tabOptions_TabPage3.Controls.Add(Me.cmdSave)
        Me._tabOptions_TabPage3.Controls.Add(Me.cmdDelete)
        Me._tabOptions_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_TabPage3.Name = "_tabOptions_TabPage3"
        Me._tabOptions_TabPage3.Size = New System.Drawing.Size(481, 255)
        Me._tabOptions_TabPage3.TabIndex = 3
        Me._tabOptions_TabPage3.Text = "Column Editor"
        '
        'tvMarkers
        '
        Me.tvMarkers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvMarkers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvMarkers.Indent = 29
        Me.tvMarkers.Location = New System.Drawing.Point(3, 20)
        Me.tvMarkers.Name = "tvMarkers"
        Me.tvMarkers.Size = New System.Drawing.Size(193, 202)
        Me.tvMarkers.TabIndex = 0
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmdDMForeColor)
        Me.Frame1.Controls.Add(Me.cmdDMBackColor)
        Me.Frame1.Controls.Add(Me.cboAlignment)
        Me.Frame1.Controls.Add(Me.cmdCondFont)
        Me.Frame1.Controls.Add(Me.txtCondVal2)
        Me.Frame1.Controls.Add(Me.txtCondVal1)
        Me.Frame1.Controls.Add(Me.cboCondOp)
        Me.Frame1.Controls.Add(Me.lblCondField)
        Me.Frame1.Controls.Add(Me._lblOptions_17)
        Me.Frame1.Controls.Add(Me._lblOptions_22)
        Me.Frame1.Controls.Add(Me.lblCondFont)
        Me.Frame1.Controls.Add(Me._lblOptions_15)
        Me.Frame1.Controls.Add(Me._lblOptions_14)
        Me.Frame1.Controls.Add(Me.lblCondBetween)
        Me.Frame1.Controls.Add(Me._lblOptions_19)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(203, 13)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(265, 209)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = " Data Marker "
        '
        'cmdDMForeColor
        '
        Me.cmdDMForeColor.BackColor = System.Drawing.Color.Transparent
        Me.cmdDMForeColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDMForeColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMForeColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDMForeColor.Location = New System.Drawing.Point(232, 99)
        Me.cmdDMForeColor.Name = "cmdDMForeColor"
        Me.cmdDMForeColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDMForeColor.Size = New System.Drawing.Size(28, 24)
        Me.cmdDMForeColor.TabIndex = 9
        Me.cmdDMForeColor.Tag = "DMOHidable"
        Me.cmdDMForeColor.Text = "..."
        Me.cmdDMForeColor.UseVisualStyleBackColor = False
        '
        'cmdDMBackColor
        '
        Me.cmdDMBackColor.BackColor = System.Drawing.Color.Transparent
        Me.cmdDMBackColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDMBackColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMBackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDMBackColor.Location = New System.Drawing.Point(101, 99)
        Me.cmdDMBackColor.Name = "cmdDMBackColor"
        Me.cmdDMBackColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDMBackColor.Size = New System.Drawing.Size(28, 24)
        Me.cmdDMBackColor.TabIndex = 7
        Me.cmdDMBackColor.Tag = "DMOHidable"
        Me.cmdDMBackColor.Text = "..."
        Me.cmdDMBackColor.UseVisualStyleBackColor = False
        '
        'cboAlignment
        '
        Me.cboAlignment.BackColor = System.Drawing.SystemColors.Window
        Me.cboAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlignment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAlignment.Location = New System.Drawing.Point(88, 176)
        Me.cboAlignment.Name = "cboAlignment"
        Me.cboAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAlignment.Size = New System.Drawing.Size(169, 22)
        Me.cboAlignment.TabIndex = 14
        '
        'cmdCondFont
        '
        Me.cmdCondFont.BackColor = System.Drawing.Color.Transparent
        Me.cmdCondFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCondFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCondFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCondFont.Location = New System.Drawing.Point(232, 144)
        Me.cmdCondFont.Name = "cmdCondFont"
        Me.cmdCondFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCondFont.Size = New System.Drawing.Size(28, 24)
        Me.cmdCondFont.TabIndex = 12
        Me.cmdCondFont.Text = "..."
        Me.cmdCondFont.UseVisualStyleBackColor = False
        '
        'txtCondVal2
        '
        Me.txtCondVal2.AcceptsReturn = True
        Me.txtCondVal2.BackColor = System.Drawing.SystemColors.Window
        Me.txtCondVal2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCondVal2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCondVal2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCondVal2.Location = New System.Drawing.Point(176, 72)
        Me.txtCondVal2.MaxLength = 0
        Me.txtCondVal2.Name = "txtCondVal2"
        Me.txtCondVal2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCondVal2.Size = New System.Drawing.Size(81, 20)
        Me.txtCondVal2.TabIndex = 5
        '
        'txtCondVal1
        '
        Me.txtCondVal1.AcceptsReturn = True
        Me.txtCondVal1.BackColor = System.Drawing.SystemColors.Window
        Me.txtCondVal1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCondVal1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCondVal1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCondVal1.Location = New System.Drawing.Point(56, 72)
        Me.txtCondVal1.MaxLength = 0
        Me.txtCondVal1.Name = "txtCondVal1"
        Me.txtCondVal1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCondVal1.Size = New System.Drawing.Size(73, 20)
        Me.txtCondVal1.TabIndex = 3
        '
        'cboCondOp
        '
        Me.cboCondOp.BackColor = System.Drawing.SystemColors.Window
        Me.cboCondOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCondOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondOp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCondOp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCondOp.Location = New System.Drawing.Point(56, 40)
        Me.cboCondOp.Name = "cboCondOp"
        Me.cboCondOp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCondOp.Size = New System.Drawing.Size(201, 22)
        Me.cboCondOp.TabIndex = 1
        '
        'lblCondField
        '
        Me.lblCondField.BackColor = System.Drawing.SystemColors.Control
        Me.lblCondField.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCondField.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCondField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCondField.Location = New System.Drawing.Point(13, 20)
        Me.lblCondField.Name = "lblCondField"
        Me.lblCondField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCondField.Size = New System.Drawing.Size(241, 17)
        Me.lblCondField.TabIndex = 0
        Me.lblCondField.Text = "[Field]"
        '
        '_lblOptions_17
        '
        Me._lblOptions_17.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_17.Location = New System.Drawing.Point(13, 128)
        Me._lblOptions_17.Name = "_lblOptions_17"
        Me._lblOptions_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_17.Size = New System.Drawing.Size(74, 17)
        Me._lblOptions_17.TabIndex = 10
        Me._lblOptions_17.Text = "Font"
        '
        '_lblOptions_22
        '
        Me._lblOptions_22.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_22.Location = New System.Drawing.Point(13, 179)
        Me._lblOptions_22.Name = "_lblOptions_22"
        Me._lblOptions_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_22.Size = New System.Drawing.Size(131, 17)
        Me._lblOptions_22.TabIndex = 13
        Me._lblOptions_22.Text = "Alignment"
        '
        'lblCondFont
        '
        Me.lblCondFont.BackColor = System.Drawing.SystemColors.Control
        Me.lblCondFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCondFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCondFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCondFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCondFont.Location = New System.Drawing.Point(16, 145)
        Me.lblCondFont.Name = "lblCondFont"
        Me.lblCondFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCondFont.Size = New System.Drawing.Size(209, 21)
        Me.lblCondFont.TabIndex = 11
        '
        '_lblOptions_15
        '
        Me._lblOptions_15.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_15.Location = New System.Drawing.Point(144, 104)
        Me._lblOptions_15.Name = "_lblOptions_15"
        Me._lblOptions_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_15.Size = New System.Drawing.Size(98, 17)
        Me._lblOptions_15.TabIndex = 8
        Me._lblOptions_15.Text = "Fore color"
        '
        '_lblOptions_14
        '
        Me._lblOptions_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_14.Location = New System.Drawing.Point(13, 104)
        Me._lblOptions_14.Name = "_lblOptions_14"
        Me._lblOptions_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_14.Size = New System.Drawing.Size(99, 17)
        Me._lblOptions_14.TabIndex = 6
        Me._lblOptions_14.Text = "Back color"
        '
        'lblCondBetween
        '
        Me.lblCondBetween.BackColor = System.Drawing.SystemColors.Control
        Me.lblCondBetween.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCondBetween.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCondBetween.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCondBetween.Location = New System.Drawing.Point(144, 75)
        Me.lblCondBetween.Name = "lblCondBetween"
        Me.lblCondBetween.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCondBetween.Size = New System.Drawing.Size(73, 17)
        Me.lblCondBetween.TabIndex = 4
        Me.lblCondBetween.Text = "&To"
        '
        '_lblOptions_19
        '
        Me._lblOptions_19.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptions_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptions_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblOptions_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOptions_19.Location = New System.Drawing.Point(13, 75)
        Me._lblOptions_19.Name = "_lblOptions_19"
        Me._lblOptions_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptions_19.Size = New System.Drawing.Size(74, 17)
        Me._lblOptions_19.TabIndex = 2
        Me._lblOptions_19.Text = "Value"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Enabled = False
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(267, 229)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(65, 24)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(355, 229)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(65, 24)
        Me.cmdDelete.TabIndex = 0
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        '_tabOptions_TabPage4
        '
        Me._tabOptions_TabPage4.Controls.Add(Me._Label1_5)
        Me._tabOptions_TabPage4.Controls.Add(Me.fraMargins)
        Me._tabOptions_TabPage4.Controls.Add(Me.txtRptHeader)
        Me._tabOptions_TabPage4.Controls.Add(Me.txtRptFooter)
        Me._tabOptions_TabPage4.Controls.Add(Me.chkTranslateColors)
        Me._tabOptions_TabPage4.Controls.Add(Me.txtRptHeaderHt)
        Me._tabOptions_TabPage4.Controls.Add(Me.txtRptFooterHt)
        Me._tabOptions_TabPage4.Controls.Add(Me.fraOrient)
        Me._tabOptions_TabPage4.Controls.Add(Me.picSizer)
        Me._tabOptions_TabPage4.Controls.Add(Me._Label1_1)
        Me._tabOptions_TabPage4.Controls.Add(Me._Label1_2)
        Me._tabOptions_TabPage4.Controls.Add(Me._Label1_3)
        Me._tabOptions_TabPage4.Controls.Add(Me._Label1_4)
        Me._tabOptions_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_TabPage4.Name = "_tabOptions_TabPage4"
        Me._tabOptions_TabPage4.Size = New System.Drawing.Size(481, 255)
        Me._tabOptions_TabPage4.TabIndex = 4
        Me._tabOptions_TabPage4.Text = "Printing Options"
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(57, 85)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(305, 17)
        Me._Label1_5.TabIndex = 4
        Me._Label1_5.Text = "For example: Page {page} of {pagecount}"
        '
        'fraMargins
        '
        Me.fraMargins.BackColor = System.Drawing.SystemColors.Control
        Me.fraMargins.Controls.Add(Me.txtRMarg)
        Me.fraMargins.Controls.Add(Me.txtTMarg)
        Me.fraMargins.Controls.Add(Me.txtBMarg)
        Me.fraMargins.Controls.Add(Me.txtLMarg)
        Me.fraMargins.Controls.Add(Me._Label1_0)
        Me.fraMargins.Controls.Add(Me.Label2)
        Me.fraMargins.Controls.Add(Me.Label9)
        Me.fraMargins.Controls.Add(Me.Label10)
        Me.fraMargins.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMargins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMargins.Location = New System.Drawing.Point(57, 157)
        Me.fraMargins.Name = "fraMargins"
        Me.fraMargins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMargins.Size = New System.Drawing.Size(236, 81)
        Me.fraMargins.TabIndex = 6
        Me.fraMargins.TabStop = False
        Me.fraMargins.Text = " Margins (in inches) "
        '
        'txtRMarg
        '
        Me.txtRMarg.AcceptsReturn = True
        Me.txtRMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtRMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRMarg.Location = New System.Drawing.Point(189, 18)
        Me.txtRMarg.MaxLength = 0
        Me.txtRMarg.Name = "txtRMarg"
        Me.txtRMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtRMarg.TabIndex = 3
        Me.txtRMarg.Text = "0.75"
        '
        'txtTMarg
        '
        Me.txtTMarg.AcceptsReturn = True
        Me.txtTMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtTMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTMarg.Location = New System.Drawing.Point(56, 48)
        Me.txtTMarg.MaxLength = 0
        Me.txtTMarg.Name = "txtTMarg"
        Me.txtTMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtTMarg.TabIndex = 5
        Me.txtTMarg.Text = "1.0"
        '
        'txtBMarg
        '
        Me.txtBMarg.AcceptsReturn = True
        Me.txtBMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtBMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBMarg.Location = New System.Drawing.Point(189, 47)
        Me.txtBMarg.MaxLength = 0
        Me.txtBMarg.Name = "txtBMarg"
        Me.txtBMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtBMarg.TabIndex = 7
        Me.txtBMarg.Text = "1.0"
        '
        'txtLMarg
        '
        Me.txtLMarg.AcceptsReturn = True
        Me.txtLMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtLMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLMarg.Location = New System.Drawing.Point(56, 19)
        Me.txtLMarg.MaxLength = 0
        Me.txtLMarg.Name = "txtLMarg"
        Me.txtLMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtLMarg.TabIndex = 1
        Me.txtLMarg.Text = "0.75"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(8, 22)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(42, 17)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "Left"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(53, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Top"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(122, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(71, 17)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Right"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(122, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(71, 17)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Bottom"
        '
        'txtRptHeader
        '
        Me.txtRptHeader.AcceptsReturn = True
        Me.txtRptHeader.BackColor = System.Drawing.SystemColors.Window
        Me.txtRptHeader.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRptHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRptHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRptHeader.Location = New System.Drawing.Point(60, 29)
        Me.txtRptHeader.MaxLength = 0
        Me.txtRptHeader.Name = "txtRptHeader"
        Me.txtRptHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRptHeader.Size = New System.Drawing.Size(302, 20)
        Me.txtRptHeader.TabIndex = 0
        '
        'txtRptFooter
        '
        Me.txtRptFooter.AcceptsReturn = True
        Me.txtRptFooter.BackColor = System.Drawing.SystemColors.Window
        Me.txtRptFooter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRptFooter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRptFooter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRptFooter.Location = New System.Drawing.Point(60, 61)
        Me.txtRptFooter.MaxLength = 0
        Me.txtRptFooter.Name = "txtRptFooter"
        Me.txtRptFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRptFooter.Size = New System.Drawing.Size(302, 20)
        Me.txtRptFooter.TabIndex = 2
        '
        'chkTranslateColors
        '
        Me.chkTranslateColors.BackColor = System.Drawing.SystemColors.Control
        Me.chkTranslateColors.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTranslateColors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTranslateColors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTranslateColors.Location = New System.Drawing.Point(57, 117)
        Me.chkTranslateColors.Name = "chkTranslateColors"
        Me.chkTranslateColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTranslateColors.Size = New System.Drawing.Size(305, 20)
        Me.chkTranslateColors.TabIndex = 5
        Me.chkTranslateColors.Text = "Translate colors for black/white printing"
        Me.chkTranslateColors.UseVisualStyleBackColor = False
        '
        'txtRptHeaderHt
        '
        Me.txtRptHeaderHt.AcceptsReturn = True
        Me.txtRptHeaderHt.BackColor = System.Drawing.SystemColors.Window
        Me.txtRptHeaderHt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRptHeaderHt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRptHeaderHt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRptHeaderHt.Location = New System.Drawing.Point(423, 29)
        Me.txtRptHeaderHt.MaxLength = 0
        Me.txtRptHeaderHt.Name = "txtRptHeaderHt"
        Me.txtRptHeaderHt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRptHeaderHt.Size = New System.Drawing.Size(41, 20)
        Me.txtRptHeaderHt.TabIndex = 1
        Me.txtRptHeaderHt.Text = "0.75"
        '
        'txtRptFooterHt
        '
        Me.txtRptFooterHt.AcceptsReturn = True
        Me.txtRptFooterHt.BackColor = System.Drawing.SystemColors.Window
        Me.txtRptFooterHt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRptFooterHt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRptFooterHt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRptFooterHt.Location = New System.Drawing.Point(423, 61)
        Me.txtRptFooterHt.MaxLength = 0
        Me.txtRptFooterHt.Name = "txtRptFooterHt"
        Me.txtRptFooterHt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRptFooterHt.Size = New System.Drawing.Size(41, 20)
        Me.txtRptFooterHt.TabIndex = 3
        Me.txtRptFooterHt.Text = "0.75"
        '
        'fraOrient
        '
        Me.fraOrient.BackColor = System.Drawing.SystemColors.Control
        Me.fraOrient.Controls.Add(Me.optLandscape)
        Me.fraOrient.Controls.Add(Me.optPortrait)
        Me.fraOrient.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOrient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOrient.Location = New System.Drawing.Point(306, 157)
        Me.fraOrient.Name = "fraOrient"
        Me.fraOrient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraOrient.Size = New System.Drawing.Size(158, 81)
        Me.fraOrient.TabIndex = 7
        Me.fraOrient.TabStop = False
        Me.fraOrient.Text = " Orientation "
        '
        'optLandscape
        '
        Me.optLandscape.BackColor = System.Drawing.SystemColors.Control
        Me.optLandscape.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLandscape.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLandscape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLandscape.Location = New System.Drawing.Point(16, 48)
        Me.optLandscape.Name = "optLandscape"
        Me.optLandscape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLandscape.Size = New System.Drawing.Size(129, 20)
        Me.optLandscape.TabIndex = 1
        Me.optLandscape.TabStop = True
        Me.optLandscape.Text = "Landscape"
        Me.optLandscape.UseVisualStyleBackColor = False
        '
        'optPortrait
        '
        Me.optPortrait.BackColor = System.Drawing.SystemColors.Control
        Me.optPortrait.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPortrait.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPortrait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPortrait.Location = New System.Drawing.Point(16, 19)
        Me.optPortrait.Name = "optPortrait"
        Me.optPortrait.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPortrait.Size = New System.Drawing.Size(129, 20)
        Me.optPortrait.TabIndex = 0
        Me.optPortrait.TabStop = True
        Me.optPortrait.Text = "Portrait"
        Me.optPortrait.UseVisualStyleBackColor = False
        '
        'picSizer
        '
        Me.picSizer.BackColor = System.Drawing.SystemColors.Control
        Me.picSizer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSizer.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSizer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSizer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSizer.Location = New System.Drawing.Point(385, 117)
        Me.picSizer.Name = "picSizer"
        Me.picSizer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSizer.Size = New System.Drawing.Size(57, 17)
        Me.picSizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSizer.TabIndex = 54
        Me.picSizer.TabStop = False
        Me.picSizer.Visible = False
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(3, 32)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(65, 17)
        Me._Label1_1.TabIndex = 42
        Me._Label1_1.Text = "Header"
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(3, 64)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(65, 17)
        Me._Label1_2.TabIndex = 48
        Me._Label1_2.Text = "Footer"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(368, 32)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(49, 17)
        Me._Label1_3.TabIndex = 43
        Me._Label1_3.Text = "Height"
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(368, 64)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(49, 17)
        Me._Label1_4.TabIndex = 49
        Me._Label1_4.Text = "Height"
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.Color.Transparent
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(312, 297)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 3
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(232, 297)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(150, 296)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\user\Local Settings\Application Data\Microsoft\VisualSt" & _
            "udio\8.0\ProjectAssemblies\uwps_att01\viewpoint.chm"
        '
        'frmViewerCfg
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(508, 329)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "1530")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(171, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewerCfg"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Layout Format"
        Me.tabOptions.ResumeLayout(False)
        Me._tabOptions_TabPage0.ResumeLayout(False)
        Me._tabOptions_TabPage1.ResumeLayout(False)
        Me._tabOptions_TabPage1.PerformLayout()
        Me._tabOptions_TabPage2.ResumeLayout(False)
        Me._tabOptions_TabPage3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me._tabOptions_TabPage4.ResumeLayout(False)
        Me._tabOptions_TabPage4.PerformLayout()
        Me.fraMargins.ResumeLayout(False)
        Me.fraMargins.PerformLayout()
        Me.fraOrient.ResumeLayout(False)
        CType(Me.picSizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
