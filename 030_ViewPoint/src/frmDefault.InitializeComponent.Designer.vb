Partial Friend Class frmDefault
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefault))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.cboProdLib = New System.Windows.Forms.ComboBox
        Me._cmdBrowse_3 = New System.Windows.Forms.Button
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._label2_0 = New System.Windows.Forms.Label
        Me._label2_1 = New System.Windows.Forms.Label
        Me._label2_2 = New System.Windows.Forms.Label
        Me._label2_3 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._cboDefault_1 = New System.Windows.Forms.ComboBox
        Me._cboDefault_5 = New System.Windows.Forms.ComboBox
        Me._cboDefault_6 = New System.Windows.Forms.ComboBox
        Me._cboDefault_3 = New System.Windows.Forms.ComboBox
        Me._cboDefault_7 = New System.Windows.Forms.ComboBox
        Me._cboDefault_4 = New System.Windows.Forms.ComboBox
        Me._cboDefault_8 = New System.Windows.Forms.ComboBox
        Me._cboDefault_9 = New System.Windows.Forms.ComboBox
        Me._cboDefault_2 = New System.Windows.Forms.ComboBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._optExecute_0 = New System.Windows.Forms.RadioButton
        Me._optExecute_1 = New System.Windows.Forms.RadioButton
        Me._cmdBrowse_0 = New System.Windows.Forms.Button
        Me._cmdBrowse_1 = New System.Windows.Forms.Button
        Me._cmdBrowse_2 = New System.Windows.Forms.Button
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._label2_4 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.cboForm = New System.Windows.Forms.ComboBox
        Me._txtPrint_5 = New System.Windows.Forms.TextBox
        Me._lblPrint_5 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._txtPrint_0 = New System.Windows.Forms.TextBox
        Me._txtPrint_1 = New System.Windows.Forms.TextBox
        Me._txtPrint_2 = New System.Windows.Forms.TextBox
        Me._txtPrint_3 = New System.Windows.Forms.TextBox
        Me._txtPrint_4 = New System.Windows.Forms.TextBox
        Me._lblPrint_0 = New System.Windows.Forms.Label
        Me._lblPrint_1 = New System.Windows.Forms.Label
        Me._lblPrint_2 = New System.Windows.Forms.Label
        Me._lblPrint_3 = New System.Windows.Forms.Label
        Me._lblPrint_4 = New System.Windows.Forms.Label
        Me._chkPrint_0 = New System.Windows.Forms.CheckBox
        Me._chkPrint_1 = New System.Windows.Forms.CheckBox
        Me._chkPrint_2 = New System.Windows.Forms.CheckBox
        Me._lblPrint_6 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboSyntax = New System.Windows.Forms.ComboBox
        Me.lblSyntax = New System.Windows.Forms.Label
        Me._cboDesign_3 = New System.Windows.Forms.ComboBox
        Me._cboDesign_2 = New System.Windows.Forms.ComboBox
        Me._cboDesign_1 = New System.Windows.Forms.ComboBox
        Me._cboDesign_0 = New System.Windows.Forms.ComboBox
        Me._Frame1_4 = New System.Windows.Forms.GroupBox
        Me.cboDATFMT = New System.Windows.Forms.ComboBox
        Me.cboDATSEP = New System.Windows.Forms.ComboBox
        Me.cboTIMFMT = New System.Windows.Forms.ComboBox
        Me.cboTIMSEP = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me._cboDefault_0 = New System.Windows.Forms.ComboBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cboJTYPE = New System.Windows.Forms.ComboBox
        Me.cboJORDER = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me._cboExecute_1 = New System.Windows.Forms.ComboBox
        Me._cboExecute_0 = New System.Windows.Forms.ComboBox
        Me.chkIgnoreErrors = New System.Windows.Forms.CheckBox
        Me._cboDesign_4 = New System.Windows.Forms.ComboBox
        Me._cboDesign_5 = New System.Windows.Forms.ComboBox
        Me._Label11_3 = New System.Windows.Forms.Label
        Me._Label11_2 = New System.Windows.Forms.Label
        Me._Label11_1 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._Label11_4 = New System.Windows.Forms.Label
        Me.lblDB = New System.Windows.Forms.Label
        Me._Label11_0 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
        Me.fraCRO = New System.Windows.Forms.GroupBox
        Me.FramePlus2 = New System.Windows.Forms.GroupBox
        Me._optExcel_1 = New System.Windows.Forms.RadioButton
        Me._optExcel_0 = New System.Windows.Forms.RadioButton
        Me._fraSuppress_1 = New System.Windows.Forms.GroupBox
        Me._optGrpHdr_1 = New System.Windows.Forms.RadioButton
        Me._optGrpHdr_0 = New System.Windows.Forms.RadioButton
        Me._fraSuppress_0 = New System.Windows.Forms.GroupBox
        Me._optRptHdr_1 = New System.Windows.Forms.RadioButton
        Me._optRptHdr_0 = New System.Windows.Forms.RadioButton
        Me.FramePlus1 = New System.Windows.Forms.GroupBox
        Me._optHTML_1 = New System.Windows.Forms.RadioButton
        Me._optHTML_0 = New System.Windows.Forms.RadioButton
        Me.lblFont = New System.Windows.Forms.Label
        Me._lblFieldLabel_1 = New System.Windows.Forms.Label
        Me.cmdFont = New System.Windows.Forms.Button
        Me._lblFieldLabel_3 = New System.Windows.Forms.Label
        Me.cboPaperSize = New System.Windows.Forms.ComboBox
        Me._lblFieldLabel_2 = New System.Windows.Forms.Label
        Me.cboPaperOrientation = New System.Windows.Forms.ComboBox
        Me._lblFieldLabel_4 = New System.Windows.Forms.Label
        Me._lblFieldLabel_0 = New System.Windows.Forms.Label
        Me.txtMaxRecs = New System.Windows.Forms.TextBox
        Me.cmnDialogFont = New System.Windows.Forms.FontDialog
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me._Frame1_4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.fraCRO.SuspendLayout()
        Me.FramePlus2.SuspendLayout()
        Me._fraSuppress_1.SuspendLayout()
        Me._fraSuppress_0.SuspendLayout()
        Me.FramePlus1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(296, 334)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(65, 25)
        Me.cmdHelp.TabIndex = 0
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(4, 4)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 3
        Me.SSTab1.Size = New System.Drawing.Size(529, 324)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._SSTab1_TabPage0.Controls.Add(Me.cboProdLib)
        Me._SSTab1_TabPage0.Controls.Add(Me._cmdBrowse_3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_2)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_5)
        Me._SSTab1_TabPage0.Controls.Add(Me._label2_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._label2_1)
        Me._SSTab1_TabPage0.Controls.Add(Me._label2_2)
        Me._SSTab1_TabPage0.Controls.Add(Me._label2_3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_6)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_1)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_5)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_6)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_3)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_7)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_4)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_8)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_9)
        Me._SSTab1_TabPage0.Controls.Add(Me._cboDefault_2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage0.Controls.Add(Me._cmdBrowse_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._cmdBrowse_1)
        Me._SSTab1_TabPage0.Controls.Add(Me._cmdBrowse_2)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_4)
        Me._SSTab1_TabPage0.Controls.Add(Me._label2_4)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(521, 298)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "General"
        '
        'cboProdLib
        '
        Me.cboProdLib.BackColor = System.Drawing.SystemColors.Window
        Me.cboProdLib.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboProdLib.DropDownHeight = 108
        Me.cboProdLib.Enabled = False
        Me.cboProdLib.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProdLib.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboProdLib.FormattingEnabled = True
        Me.cboProdLib.IntegralHeight = False
        Me.cboProdLib.Location = New System.Drawing.Point(285, 177)
        Me.cboProdLib.Name = "cboProdLib"
        Me.cboProdLib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboProdLib.Size = New System.Drawing.Size(117, 22)
        Me.cboProdLib.TabIndex = 14
        Me.cboProdLib.Text = "SEQUEL"
        '
        '_cmdBrowse_3
        '
        Me._cmdBrowse_3.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_3.Location = New System.Drawing.Point(421, 113)
        Me._cmdBrowse_3.Name = "_cmdBrowse_3"
        Me._cmdBrowse_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_3.Size = New System.Drawing.Size(85, 24)
        Me._cmdBrowse_3.TabIndex = 12
        Me._cmdBrowse_3.Text = "Browse..."
        Me._cmdBrowse_3.UseVisualStyleBackColor = False
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(4, 20)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(77, 16)
        Me._Label1_2.TabIndex = 1
        Me._Label1_2.Text = "Output queue"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(4, 52)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(77, 13)
        Me._Label1_3.TabIndex = 54
        Me._Label1_3.Text = "Job queue"
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(4, 116)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(77, 16)
        Me._Label1_5.TabIndex = 69
        Me._Label1_5.Text = "Option file"
        '
        '_label2_0
        '
        Me._label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._label2_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label2_0.Location = New System.Drawing.Point(238, 21)
        Me._label2_0.Name = "_label2_0"
        Me._label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label2_0.Size = New System.Drawing.Size(45, 13)
        Me._label2_0.TabIndex = 52
        Me._label2_0.Text = "in library:"
        Me._label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_label2_1
        '
        Me._label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._label2_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label2_1.Location = New System.Drawing.Point(238, 53)
        Me._label2_1.Name = "_label2_1"
        Me._label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label2_1.Size = New System.Drawing.Size(45, 13)
        Me._label2_1.TabIndex = 55
        Me._label2_1.Text = "in library:"
        Me._label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_label2_2
        '
        Me._label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._label2_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label2_2.Location = New System.Drawing.Point(238, 85)
        Me._label2_2.Name = "_label2_2"
        Me._label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label2_2.Size = New System.Drawing.Size(45, 13)
        Me._label2_2.TabIndex = 66
        Me._label2_2.Text = "in library:"
        Me._label2_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_label2_3
        '
        Me._label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._label2_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label2_3.Location = New System.Drawing.Point(238, 117)
        Me._label2_3.Name = "_label2_3"
        Me._label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label2_3.Size = New System.Drawing.Size(45, 13)
        Me._label2_3.TabIndex = 70
        Me._label2_3.Text = "in library:"
        Me._label2_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_6
        '
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(4, 180)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(284, 18)
        Me._Label1_6.TabIndex = 84
        Me._Label1_6.Text = "SEQUEL product installation library"
        '
        '_cboDefault_1
        '
        Me._cboDefault_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_1.DropDownHeight = 108
        Me._cboDefault_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_1.FormattingEnabled = True
        Me._cboDefault_1.IntegralHeight = False
        Me._cboDefault_1.Location = New System.Drawing.Point(118, 17)
        Me._cboDefault_1.Name = "_cboDefault_1"
        Me._cboDefault_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_1.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_1.TabIndex = 1
        Me._cboDefault_1.Text = "cboDefault"
        '
        '_cboDefault_5
        '
        Me._cboDefault_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_5.DropDownHeight = 108
        Me._cboDefault_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_5.FormattingEnabled = True
        Me._cboDefault_5.IntegralHeight = False
        Me._cboDefault_5.Location = New System.Drawing.Point(285, 17)
        Me._cboDefault_5.Name = "_cboDefault_5"
        Me._cboDefault_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_5.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_5.TabIndex = 2
        Me._cboDefault_5.Text = "cboDefault"
        '
        '_cboDefault_6
        '
        Me._cboDefault_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_6.DropDownHeight = 108
        Me._cboDefault_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_6.FormattingEnabled = True
        Me._cboDefault_6.IntegralHeight = False
        Me._cboDefault_6.Location = New System.Drawing.Point(285, 49)
        Me._cboDefault_6.Name = "_cboDefault_6"
        Me._cboDefault_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_6.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_6.TabIndex = 5
        Me._cboDefault_6.Text = "cboDefault"
        '
        '_cboDefault_3
        '
        Me._cboDefault_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_3.DropDownHeight = 108
        Me._cboDefault_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_3.FormattingEnabled = True
        Me._cboDefault_3.IntegralHeight = False
        Me._cboDefault_3.Location = New System.Drawing.Point(118, 81)
        Me._cboDefault_3.Name = "_cboDefault_3"
        Me._cboDefault_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_3.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_3.TabIndex = 7
        Me._cboDefault_3.Text = "cboDefault"
        '
        '_cboDefault_7
        '
        Me._cboDefault_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_7.DropDownHeight = 108
        Me._cboDefault_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_7.FormattingEnabled = True
        Me._cboDefault_7.IntegralHeight = False
        Me._cboDefault_7.Location = New System.Drawing.Point(285, 81)
        Me._cboDefault_7.Name = "_cboDefault_7"
        Me._cboDefault_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_7.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_7.TabIndex = 8
        Me._cboDefault_7.Text = "cboDefault"
        '
        '_cboDefault_4
        '
        Me._cboDefault_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_4.DropDownHeight = 108
        Me._cboDefault_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_4.FormattingEnabled = True
        Me._cboDefault_4.IntegralHeight = False
        Me._cboDefault_4.Location = New System.Drawing.Point(118, 113)
        Me._cboDefault_4.Name = "_cboDefault_4"
        Me._cboDefault_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_4.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_4.TabIndex = 10
        Me._cboDefault_4.Text = "cboDefault"
        '
        '_cboDefault_8
        '
        Me._cboDefault_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_8.DropDownHeight = 108
        Me._cboDefault_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_8.FormattingEnabled = True
        Me._cboDefault_8.IntegralHeight = False
        Me._cboDefault_8.Location = New System.Drawing.Point(285, 113)
        Me._cboDefault_8.Name = "_cboDefault_8"
        Me._cboDefault_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_8.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_8.TabIndex = 11
        Me._cboDefault_8.Text = "cboDefault"
        '
        '_cboDefault_9
        '
        Me._cboDefault_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_9.DropDownHeight = 108
        Me._cboDefault_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_9.FormattingEnabled = True
        Me._cboDefault_9.IntegralHeight = False
        Me._cboDefault_9.Location = New System.Drawing.Point(118, 145)
        Me._cboDefault_9.Name = "_cboDefault_9"
        Me._cboDefault_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_9.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_9.TabIndex = 13
        Me._cboDefault_9.Text = "cboDefault"
        '
        '_cboDefault_2
        '
        Me._cboDefault_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_2.DropDownHeight = 108
        Me._cboDefault_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_2.FormattingEnabled = True
        Me._cboDefault_2.IntegralHeight = False
        Me._cboDefault_2.Location = New System.Drawing.Point(118, 49)
        Me._cboDefault_2.Name = "_cboDefault_2"
        Me._cboDefault_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_2.Size = New System.Drawing.Size(117, 22)
        Me._cboDefault_2.TabIndex = 4
        Me._cboDefault_2.Text = "cboDefault"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._optExecute_0)
        Me.Frame4.Controls.Add(Me._optExecute_1)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(118, 205)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(297, 57)
        Me.Frame4.TabIndex = 15
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Execute"
        '
        '_optExecute_0
        '
        Me._optExecute_0.BackColor = System.Drawing.SystemColors.Control
        Me._optExecute_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExecute_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExecute_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExecute_0.Location = New System.Drawing.Point(12, 24)
        Me._optExecute_0.Name = "_optExecute_0"
        Me._optExecute_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExecute_0.Size = New System.Drawing.Size(97, 20)
        Me._optExecute_0.TabIndex = 0
        Me._optExecute_0.Text = "Add records"
        Me._optExecute_0.UseVisualStyleBackColor = False
        '
        '_optExecute_1
        '
        Me._optExecute_1.BackColor = System.Drawing.SystemColors.Control
        Me._optExecute_1.Checked = True
        Me._optExecute_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExecute_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExecute_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExecute_1.Location = New System.Drawing.Point(140, 24)
        Me._optExecute_1.Name = "_optExecute_1"
        Me._optExecute_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExecute_1.Size = New System.Drawing.Size(101, 20)
        Me._optExecute_1.TabIndex = 1
        Me._optExecute_1.TabStop = True
        Me._optExecute_1.Text = "Replace records"
        Me._optExecute_1.UseVisualStyleBackColor = False
        '
        '_cmdBrowse_0
        '
        Me._cmdBrowse_0.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_0.Location = New System.Drawing.Point(421, 17)
        Me._cmdBrowse_0.Name = "_cmdBrowse_0"
        Me._cmdBrowse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_0.Size = New System.Drawing.Size(85, 24)
        Me._cmdBrowse_0.TabIndex = 3
        Me._cmdBrowse_0.Text = "Browse..."
        Me._cmdBrowse_0.UseVisualStyleBackColor = False
        '
        '_cmdBrowse_1
        '
        Me._cmdBrowse_1.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_1.Location = New System.Drawing.Point(421, 49)
        Me._cmdBrowse_1.Name = "_cmdBrowse_1"
        Me._cmdBrowse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_1.Size = New System.Drawing.Size(85, 24)
        Me._cmdBrowse_1.TabIndex = 6
        Me._cmdBrowse_1.Text = "Browse..."
        Me._cmdBrowse_1.UseVisualStyleBackColor = False
        '
        '_cmdBrowse_2
        '
        Me._cmdBrowse_2.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowse_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowse_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowse_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowse_2.Location = New System.Drawing.Point(421, 81)
        Me._cmdBrowse_2.Name = "_cmdBrowse_2"
        Me._cmdBrowse_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowse_2.Size = New System.Drawing.Size(85, 24)
        Me._cmdBrowse_2.TabIndex = 9
        Me._cmdBrowse_2.Text = "Browse..."
        Me._cmdBrowse_2.UseVisualStyleBackColor = False
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(4, 84)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(98, 13)
        Me._Label1_4.TabIndex = 65
        Me._Label1_4.Text = "Job description"
        '
        '_label2_4
        '
        Me._label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._label2_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label2_4.Location = New System.Drawing.Point(4, 148)
        Me._label2_4.Name = "_label2_4"
        Me._label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label2_4.Size = New System.Drawing.Size(109, 16)
        Me._label2_4.TabIndex = 72
        Me._label2_4.Text = "Option Member"
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._SSTab1_TabPage1.Controls.Add(Me.cboForm)
        Me._SSTab1_TabPage1.Controls.Add(Me._txtPrint_5)
        Me._SSTab1_TabPage1.Controls.Add(Me._lblPrint_5)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame3)
        Me._SSTab1_TabPage1.Controls.Add(Me._chkPrint_0)
        Me._SSTab1_TabPage1.Controls.Add(Me._chkPrint_1)
        Me._SSTab1_TabPage1.Controls.Add(Me._chkPrint_2)
        Me._SSTab1_TabPage1.Controls.Add(Me._lblPrint_6)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(521, 298)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Print/Report"
        '
        'cboForm
        '
        Me.cboForm.BackColor = System.Drawing.SystemColors.Window
        Me.cboForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboForm.DropDownHeight = 108
        Me.cboForm.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboForm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboForm.FormattingEnabled = True
        Me.cboForm.IntegralHeight = False
        Me.cboForm.Location = New System.Drawing.Point(368, 45)
        Me.cboForm.Name = "cboForm"
        Me.cboForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboForm.Size = New System.Drawing.Size(93, 22)
        Me.cboForm.TabIndex = 1
        Me.cboForm.Text = "cboForm"
        '
        '_txtPrint_5
        '
        Me._txtPrint_5.AcceptsReturn = True
        Me._txtPrint_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_5.Location = New System.Drawing.Point(368, 78)
        Me._txtPrint_5.MaxLength = 3
        Me._txtPrint_5.Name = "_txtPrint_5"
        Me._txtPrint_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_5.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_5.TabIndex = 2
        Me._txtPrint_5.Text = "999"
        Me._txtPrint_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblPrint_5
        '
        Me._lblPrint_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_5.Location = New System.Drawing.Point(281, 80)
        Me._lblPrint_5.Name = "_lblPrint_5"
        Me._lblPrint_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_5.Size = New System.Drawing.Size(101, 16)
        Me._lblPrint_5.TabIndex = 59
        Me._lblPrint_5.Text = "Copies"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._txtPrint_0)
        Me.Frame3.Controls.Add(Me._txtPrint_1)
        Me.Frame3.Controls.Add(Me._txtPrint_2)
        Me.Frame3.Controls.Add(Me._txtPrint_3)
        Me.Frame3.Controls.Add(Me._txtPrint_4)
        Me.Frame3.Controls.Add(Me._lblPrint_0)
        Me.Frame3.Controls.Add(Me._lblPrint_1)
        Me.Frame3.Controls.Add(Me._lblPrint_2)
        Me.Frame3.Controls.Add(Me._lblPrint_3)
        Me.Frame3.Controls.Add(Me._lblPrint_4)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(28, 25)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(193, 200)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Page Setup"
        '
        '_txtPrint_0
        '
        Me._txtPrint_0.AcceptsReturn = True
        Me._txtPrint_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_0.Location = New System.Drawing.Point(132, 24)
        Me._txtPrint_0.MaxLength = 3
        Me._txtPrint_0.Name = "_txtPrint_0"
        Me._txtPrint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_0.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_0.TabIndex = 0
        Me._txtPrint_0.Text = "999"
        Me._txtPrint_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPrint_1
        '
        Me._txtPrint_1.AcceptsReturn = True
        Me._txtPrint_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_1.Location = New System.Drawing.Point(132, 52)
        Me._txtPrint_1.MaxLength = 3
        Me._txtPrint_1.Name = "_txtPrint_1"
        Me._txtPrint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_1.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_1.TabIndex = 1
        Me._txtPrint_1.Text = "999"
        Me._txtPrint_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPrint_2
        '
        Me._txtPrint_2.AcceptsReturn = True
        Me._txtPrint_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_2.Location = New System.Drawing.Point(132, 80)
        Me._txtPrint_2.MaxLength = 3
        Me._txtPrint_2.Name = "_txtPrint_2"
        Me._txtPrint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_2.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_2.TabIndex = 2
        Me._txtPrint_2.Text = "999"
        Me._txtPrint_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPrint_3
        '
        Me._txtPrint_3.AcceptsReturn = True
        Me._txtPrint_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_3.Location = New System.Drawing.Point(132, 108)
        Me._txtPrint_3.MaxLength = 1
        Me._txtPrint_3.Name = "_txtPrint_3"
        Me._txtPrint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_3.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_3.TabIndex = 3
        Me._txtPrint_3.Text = "9"
        Me._txtPrint_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPrint_4
        '
        Me._txtPrint_4.AcceptsReturn = True
        Me._txtPrint_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtPrint_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPrint_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPrint_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPrint_4.Location = New System.Drawing.Point(132, 136)
        Me._txtPrint_4.MaxLength = 2
        Me._txtPrint_4.Name = "_txtPrint_4"
        Me._txtPrint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPrint_4.Size = New System.Drawing.Size(33, 20)
        Me._txtPrint_4.TabIndex = 4
        Me._txtPrint_4.Text = "99"
        Me._txtPrint_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblPrint_0
        '
        Me._lblPrint_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_0.Location = New System.Drawing.Point(12, 28)
        Me._lblPrint_0.Name = "_lblPrint_0"
        Me._lblPrint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_0.Size = New System.Drawing.Size(65, 16)
        Me._lblPrint_0.TabIndex = 46
        Me._lblPrint_0.Text = "Page length:"
        '
        '_lblPrint_1
        '
        Me._lblPrint_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_1.Location = New System.Drawing.Point(12, 56)
        Me._lblPrint_1.Name = "_lblPrint_1"
        Me._lblPrint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_1.Size = New System.Drawing.Size(65, 16)
        Me._lblPrint_1.TabIndex = 47
        Me._lblPrint_1.Text = "Page width"
        '
        '_lblPrint_2
        '
        Me._lblPrint_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_2.Location = New System.Drawing.Point(12, 84)
        Me._lblPrint_2.Name = "_lblPrint_2"
        Me._lblPrint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_2.Size = New System.Drawing.Size(65, 16)
        Me._lblPrint_2.TabIndex = 48
        Me._lblPrint_2.Text = "Overflow"
        '
        '_lblPrint_3
        '
        Me._lblPrint_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_3.Location = New System.Drawing.Point(12, 112)
        Me._lblPrint_3.Name = "_lblPrint_3"
        Me._lblPrint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_3.Size = New System.Drawing.Size(77, 16)
        Me._lblPrint_3.TabIndex = 49
        Me._lblPrint_3.Text = "Lines per inch:"
        '
        '_lblPrint_4
        '
        Me._lblPrint_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_4.Location = New System.Drawing.Point(12, 140)
        Me._lblPrint_4.Name = "_lblPrint_4"
        Me._lblPrint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_4.Size = New System.Drawing.Size(97, 16)
        Me._lblPrint_4.TabIndex = 50
        Me._lblPrint_4.Text = "Characters per inch:"
        '
        '_chkPrint_0
        '
        Me._chkPrint_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkPrint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkPrint_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkPrint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkPrint_0.Location = New System.Drawing.Point(284, 122)
        Me._chkPrint_0.Name = "_chkPrint_0"
        Me._chkPrint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkPrint_0.Size = New System.Drawing.Size(229, 20)
        Me._chkPrint_0.TabIndex = 3
        Me._chkPrint_0.Text = "Print SQL summary page"
        Me._chkPrint_0.UseVisualStyleBackColor = False
        '
        '_chkPrint_1
        '
        Me._chkPrint_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkPrint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkPrint_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkPrint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkPrint_1.Location = New System.Drawing.Point(284, 146)
        Me._chkPrint_1.Name = "_chkPrint_1"
        Me._chkPrint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkPrint_1.Size = New System.Drawing.Size(229, 20)
        Me._chkPrint_1.TabIndex = 4
        Me._chkPrint_1.Text = "Hold on output queue"
        Me._chkPrint_1.UseVisualStyleBackColor = False
        '
        '_chkPrint_2
        '
        Me._chkPrint_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkPrint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkPrint_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkPrint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkPrint_2.Location = New System.Drawing.Point(284, 170)
        Me._chkPrint_2.Name = "_chkPrint_2"
        Me._chkPrint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkPrint_2.Size = New System.Drawing.Size(229, 20)
        Me._chkPrint_2.TabIndex = 5
        Me._chkPrint_2.Text = "Save after printing"
        Me._chkPrint_2.UseVisualStyleBackColor = False
        '
        '_lblPrint_6
        '
        Me._lblPrint_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrint_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrint_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblPrint_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrint_6.Location = New System.Drawing.Point(281, 48)
        Me._lblPrint_6.Name = "_lblPrint_6"
        Me._lblPrint_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrint_6.Size = New System.Drawing.Size(101, 16)
        Me._lblPrint_6.TabIndex = 60
        Me._lblPrint_6.Text = "Form type"
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._SSTab1_TabPage2.Controls.Add(Me.Label13)
        Me._SSTab1_TabPage2.Controls.Add(Me.Label12)
        Me._SSTab1_TabPage2.Controls.Add(Me.cboSyntax)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblSyntax)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_3)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_2)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_1)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_0)
        Me._SSTab1_TabPage2.Controls.Add(Me._Frame1_4)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDefault_0)
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboExecute_1)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboExecute_0)
        Me._SSTab1_TabPage2.Controls.Add(Me.chkIgnoreErrors)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_4)
        Me._SSTab1_TabPage2.Controls.Add(Me._cboDesign_5)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label11_3)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label11_2)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label11_1)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label1_1)
        Me._SSTab1_TabPage2.Controls.Add(Me.Label9)
        Me._SSTab1_TabPage2.Controls.Add(Me.Label3)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label11_4)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblDB)
        Me._SSTab1_TabPage2.Controls.Add(Me._Label11_0)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(521, 298)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Design View"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(323, 280)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(172, 14)
        Me.Label13.TabIndex = 95
        Me.Label13.Text = "** Applies to *SEQUEL Syntax only"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(323, 266)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(183, 14)
        Me.Label12.TabIndex = 94
        Me.Label12.Text = "*  Applies to *SEQUEL Database only"
        '
        'cboSyntax
        '
        Me.cboSyntax.BackColor = System.Drawing.SystemColors.Window
        Me.cboSyntax.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSyntax.DropDownHeight = 108
        Me.cboSyntax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyntax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSyntax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSyntax.FormattingEnabled = True
        Me.cboSyntax.IntegralHeight = False
        Me.cboSyntax.Location = New System.Drawing.Point(181, 269)
        Me.cboSyntax.Name = "cboSyntax"
        Me.cboSyntax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSyntax.Size = New System.Drawing.Size(125, 22)
        Me.cboSyntax.TabIndex = 92
        Me.cboSyntax.Visible = False
        '
        'lblSyntax
        '
        Me.lblSyntax.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyntax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSyntax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyntax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSyntax.Location = New System.Drawing.Point(4, 272)
        Me.lblSyntax.Name = "lblSyntax"
        Me.lblSyntax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSyntax.Size = New System.Drawing.Size(221, 16)
        Me.lblSyntax.TabIndex = 93
        Me.lblSyntax.Text = "Default Syntax"
        Me.lblSyntax.Visible = False
        '
        '_cboDesign_3
        '
        Me._cboDesign_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_3.DropDownHeight = 108
        Me._cboDesign_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_3.FormattingEnabled = True
        Me._cboDesign_3.IntegralHeight = False
        Me._cboDesign_3.Location = New System.Drawing.Point(181, 129)
        Me._cboDesign_3.Name = "_cboDesign_3"
        Me._cboDesign_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_3.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_3.TabIndex = 4
        Me._cboDesign_3.Text = "cboDesign"
        '
        '_cboDesign_2
        '
        Me._cboDesign_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_2.DropDownHeight = 108
        Me._cboDesign_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_2.FormattingEnabled = True
        Me._cboDesign_2.IntegralHeight = False
        Me._cboDesign_2.Location = New System.Drawing.Point(181, 101)
        Me._cboDesign_2.Name = "_cboDesign_2"
        Me._cboDesign_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_2.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_2.TabIndex = 3
        Me._cboDesign_2.Text = "cboDesign"
        '
        '_cboDesign_1
        '
        Me._cboDesign_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_1.DropDownHeight = 108
        Me._cboDesign_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_1.FormattingEnabled = True
        Me._cboDesign_1.IntegralHeight = False
        Me._cboDesign_1.Location = New System.Drawing.Point(181, 73)
        Me._cboDesign_1.Name = "_cboDesign_1"
        Me._cboDesign_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_1.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_1.TabIndex = 2
        Me._cboDesign_1.Text = "cboDesign"
        '
        '_cboDesign_0
        '
        Me._cboDesign_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_0.DropDownHeight = 108
        Me._cboDesign_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboDesign_0.Enabled = False
        Me._cboDesign_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_0.FormattingEnabled = True
        Me._cboDesign_0.IntegralHeight = False
        Me._cboDesign_0.Location = New System.Drawing.Point(181, 45)
        Me._cboDesign_0.Name = "_cboDesign_0"
        Me._cboDesign_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_0.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_0.TabIndex = 1
        '
        '_Frame1_4
        '
        Me._Frame1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_4.Controls.Add(Me.cboDATFMT)
        Me._Frame1_4.Controls.Add(Me.cboDATSEP)
        Me._Frame1_4.Controls.Add(Me.cboTIMFMT)
        Me._Frame1_4.Controls.Add(Me.cboTIMSEP)
        Me._Frame1_4.Controls.Add(Me.Label10)
        Me._Frame1_4.Controls.Add(Me.Label8)
        Me._Frame1_4.Controls.Add(Me.Label6)
        Me._Frame1_4.Controls.Add(Me.Label7)
        Me._Frame1_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_4.Location = New System.Drawing.Point(312, 92)
        Me._Frame1_4.Name = "_Frame1_4"
        Me._Frame1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_4.Size = New System.Drawing.Size(201, 137)
        Me._Frame1_4.TabIndex = 10
        Me._Frame1_4.TabStop = False
        Me._Frame1_4.Text = "Date and Time settings"
        '
        'cboDATFMT
        '
        Me.cboDATFMT.BackColor = System.Drawing.SystemColors.Window
        Me.cboDATFMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDATFMT.DropDownHeight = 108
        Me.cboDATFMT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDATFMT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDATFMT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDATFMT.FormattingEnabled = True
        Me.cboDATFMT.IntegralHeight = False
        Me.cboDATFMT.Location = New System.Drawing.Point(106, 21)
        Me.cboDATFMT.Name = "cboDATFMT"
        Me.cboDATFMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDATFMT.Size = New System.Drawing.Size(89, 22)
        Me.cboDATFMT.TabIndex = 0
        '
        'cboDATSEP
        '
        Me.cboDATSEP.BackColor = System.Drawing.SystemColors.Window
        Me.cboDATSEP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDATSEP.DropDownHeight = 108
        Me.cboDATSEP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDATSEP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDATSEP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDATSEP.FormattingEnabled = True
        Me.cboDATSEP.IntegralHeight = False
        Me.cboDATSEP.Location = New System.Drawing.Point(106, 49)
        Me.cboDATSEP.Name = "cboDATSEP"
        Me.cboDATSEP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDATSEP.Size = New System.Drawing.Size(89, 22)
        Me.cboDATSEP.TabIndex = 1
        '
        'cboTIMFMT
        '
        Me.cboTIMFMT.BackColor = System.Drawing.SystemColors.Window
        Me.cboTIMFMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTIMFMT.DropDownHeight = 108
        Me.cboTIMFMT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIMFMT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTIMFMT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTIMFMT.FormattingEnabled = True
        Me.cboTIMFMT.IntegralHeight = False
        Me.cboTIMFMT.Location = New System.Drawing.Point(106, 77)
        Me.cboTIMFMT.Name = "cboTIMFMT"
        Me.cboTIMFMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTIMFMT.Size = New System.Drawing.Size(89, 22)
        Me.cboTIMFMT.TabIndex = 2
        '
        'cboTIMSEP
        '
        Me.cboTIMSEP.BackColor = System.Drawing.SystemColors.Window
        Me.cboTIMSEP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTIMSEP.DropDownHeight = 108
        Me.cboTIMSEP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIMSEP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTIMSEP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTIMSEP.FormattingEnabled = True
        Me.cboTIMSEP.IntegralHeight = False
        Me.cboTIMSEP.Location = New System.Drawing.Point(106, 105)
        Me.cboTIMSEP.Name = "cboTIMSEP"
        Me.cboTIMSEP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTIMSEP.Size = New System.Drawing.Size(89, 22)
        Me.cboTIMSEP.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(1, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(157, 16)
        Me.Label10.TabIndex = 78
        Me.Label10.Text = "Time separator"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(1, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(157, 16)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Date separator"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(1, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(89, 16)
        Me.Label6.TabIndex = 75
        Me.Label6.Text = "Date format"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(1, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 16)
        Me.Label7.TabIndex = 77
        Me.Label7.Text = "Time format"
        '
        '_cboDefault_0
        '
        Me._cboDefault_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboDefault_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDefault_0.DropDownHeight = 108
        Me._cboDefault_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboDefault_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDefault_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDefault_0.FormattingEnabled = True
        Me._cboDefault_0.IntegralHeight = False
        Me._cboDefault_0.Location = New System.Drawing.Point(181, 15)
        Me._cboDefault_0.Name = "_cboDefault_0"
        Me._cboDefault_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDefault_0.Size = New System.Drawing.Size(125, 22)
        Me._cboDefault_0.TabIndex = 0
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cboJTYPE)
        Me.Frame2.Controls.Add(Me.cboJORDER)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(312, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(201, 81)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Join attributes"
        '
        'cboJTYPE
        '
        Me.cboJTYPE.BackColor = System.Drawing.SystemColors.Window
        Me.cboJTYPE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJTYPE.DropDownHeight = 108
        Me.cboJTYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJTYPE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJTYPE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJTYPE.FormattingEnabled = True
        Me.cboJTYPE.IntegralHeight = False
        Me.cboJTYPE.Location = New System.Drawing.Point(86, 21)
        Me.cboJTYPE.Name = "cboJTYPE"
        Me.cboJTYPE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJTYPE.Size = New System.Drawing.Size(109, 22)
        Me.cboJTYPE.TabIndex = 0
        '
        'cboJORDER
        '
        Me.cboJORDER.BackColor = System.Drawing.SystemColors.Window
        Me.cboJORDER.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJORDER.DropDownHeight = 108
        Me.cboJORDER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJORDER.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJORDER.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJORDER.FormattingEnabled = True
        Me.cboJORDER.IntegralHeight = False
        Me.cboJORDER.Location = New System.Drawing.Point(86, 49)
        Me.cboJORDER.Name = "cboJORDER"
        Me.cboJORDER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJORDER.Size = New System.Drawing.Size(109, 22)
        Me.cboJORDER.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(1, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(120, 16)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Join type**"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(1, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(120, 16)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Join order*"
        '
        '_cboExecute_1
        '
        Me._cboExecute_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboExecute_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboExecute_1.DropDownHeight = 108
        Me._cboExecute_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboExecute_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboExecute_1.FormattingEnabled = True
        Me._cboExecute_1.IntegralHeight = False
        Me._cboExecute_1.Location = New System.Drawing.Point(217, 213)
        Me._cboExecute_1.Name = "_cboExecute_1"
        Me._cboExecute_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboExecute_1.Size = New System.Drawing.Size(89, 22)
        Me._cboExecute_1.TabIndex = 7
        Me._cboExecute_1.Text = "cboExecute"
        '
        '_cboExecute_0
        '
        Me._cboExecute_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboExecute_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboExecute_0.DropDownHeight = 108
        Me._cboExecute_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboExecute_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboExecute_0.FormattingEnabled = True
        Me._cboExecute_0.IntegralHeight = False
        Me._cboExecute_0.Location = New System.Drawing.Point(217, 185)
        Me._cboExecute_0.Name = "_cboExecute_0"
        Me._cboExecute_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboExecute_0.Size = New System.Drawing.Size(89, 22)
        Me._cboExecute_0.TabIndex = 6
        Me._cboExecute_0.Text = "cboExecute"
        '
        'chkIgnoreErrors
        '
        Me.chkIgnoreErrors.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreErrors.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreErrors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreErrors.Location = New System.Drawing.Point(316, 243)
        Me.chkIgnoreErrors.Name = "chkIgnoreErrors"
        Me.chkIgnoreErrors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreErrors.Size = New System.Drawing.Size(181, 20)
        Me.chkIgnoreErrors.TabIndex = 11
        Me.chkIgnoreErrors.Text = "Ignore decimal errors"
        Me.chkIgnoreErrors.UseVisualStyleBackColor = False
        '
        '_cboDesign_4
        '
        Me._cboDesign_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_4.DropDownHeight = 108
        Me._cboDesign_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_4.FormattingEnabled = True
        Me._cboDesign_4.IntegralHeight = False
        Me._cboDesign_4.Location = New System.Drawing.Point(181, 157)
        Me._cboDesign_4.Name = "_cboDesign_4"
        Me._cboDesign_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_4.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_4.TabIndex = 5
        Me._cboDesign_4.Text = "cboDesign"
        '
        '_cboDesign_5
        '
        Me._cboDesign_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboDesign_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboDesign_5.DropDownHeight = 108
        Me._cboDesign_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboDesign_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboDesign_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboDesign_5.FormattingEnabled = True
        Me._cboDesign_5.IntegralHeight = False
        Me._cboDesign_5.Location = New System.Drawing.Point(181, 241)
        Me._cboDesign_5.Name = "_cboDesign_5"
        Me._cboDesign_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboDesign_5.Size = New System.Drawing.Size(125, 22)
        Me._cboDesign_5.TabIndex = 8
        Me._cboDesign_5.Visible = False
        '
        '_Label11_3
        '
        Me._Label11_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_3.Location = New System.Drawing.Point(4, 132)
        Me._Label11_3.Name = "_Label11_3"
        Me._Label11_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_3.Size = New System.Drawing.Size(221, 16)
        Me._Label11_3.TabIndex = 71
        Me._Label11_3.Text = "Default outfile library"
        '
        '_Label11_2
        '
        Me._Label11_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_2.Location = New System.Drawing.Point(4, 104)
        Me._Label11_2.Name = "_Label11_2"
        Me._Label11_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_2.Size = New System.Drawing.Size(221, 16)
        Me._Label11_2.TabIndex = 68
        Me._Label11_2.Text = "Default view creation library"
        '
        '_Label11_1
        '
        Me._Label11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_1.Location = New System.Drawing.Point(4, 76)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(221, 16)
        Me._Label11_1.TabIndex = 64
        Me._Label11_1.Text = "From-file prompt library"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(4, 20)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(221, 16)
        Me._Label1_1.TabIndex = 43
        Me._Label1_1.Text = "Public Authority"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(4, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(221, 16)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "Number of records to process"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(4, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(221, 16)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Number of unique keys*"
        '
        '_Label11_4
        '
        Me._Label11_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_4.Location = New System.Drawing.Point(4, 160)
        Me._Label11_4.Name = "_Label11_4"
        Me._Label11_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_4.Size = New System.Drawing.Size(221, 16)
        Me._Label11_4.TabIndex = 73
        Me._Label11_4.Text = "ViewPoint Template library"
        '
        'lblDB
        '
        Me.lblDB.BackColor = System.Drawing.SystemColors.Control
        Me.lblDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDB.Location = New System.Drawing.Point(4, 244)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDB.Size = New System.Drawing.Size(221, 16)
        Me.lblDB.TabIndex = 91
        Me.lblDB.Text = "Default Database"
        Me.lblDB.Visible = False
        '
        '_Label11_0
        '
        Me._Label11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_0.Location = New System.Drawing.Point(4, 48)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(221, 16)
        Me._Label11_0.TabIndex = 53
        Me._Label11_0.Text = "Object authority checking"
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._SSTab1_TabPage3.Controls.Add(Me.fraCRO)
        Me._SSTab1_TabPage3.Controls.Add(Me._lblFieldLabel_4)
        Me._SSTab1_TabPage3.Controls.Add(Me._lblFieldLabel_0)
        Me._SSTab1_TabPage3.Controls.Add(Me.txtMaxRecs)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(521, 298)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "To be DELETE IT"
        '
        'fraCRO
        '
        Me.fraCRO.Controls.Add(Me.FramePlus2)
        Me.fraCRO.Controls.Add(Me._fraSuppress_1)
        Me.fraCRO.Controls.Add(Me._fraSuppress_0)
        Me.fraCRO.Controls.Add(Me.FramePlus1)
        Me.fraCRO.Controls.Add(Me.lblFont)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_1)
        Me.fraCRO.Controls.Add(Me.cmdFont)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_3)
        Me.fraCRO.Controls.Add(Me.cboPaperSize)
        Me.fraCRO.Controls.Add(Me._lblFieldLabel_2)
        Me.fraCRO.Controls.Add(Me.cboPaperOrientation)
        Me.fraCRO.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCRO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCRO.Location = New System.Drawing.Point(17, 39)
        Me.fraCRO.Name = "fraCRO"
        Me.fraCRO.Size = New System.Drawing.Size(496, 246)
        Me.fraCRO.TabIndex = 1
        Me.fraCRO.TabStop = False
        Me.fraCRO.Text = " Client Report Only "
        '
        'FramePlus2
        '
        Me.FramePlus2.BackColor = System.Drawing.SystemColors.Control
        Me.FramePlus2.Controls.Add(Me._optExcel_1)
        Me.FramePlus2.Controls.Add(Me._optExcel_0)
        Me.FramePlus2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePlus2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePlus2.Location = New System.Drawing.Point(218, 186)
        Me.FramePlus2.Name = "FramePlus2"
        Me.FramePlus2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePlus2.Size = New System.Drawing.Size(272, 49)
        Me.FramePlus2.TabIndex = 7
        Me.FramePlus2.TabStop = False
        Me.FramePlus2.Text = "Excel Exporting"
        '
        '_optExcel_1
        '
        Me._optExcel_1.BackColor = System.Drawing.SystemColors.Control
        Me._optExcel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExcel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExcel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExcel_1.Location = New System.Drawing.Point(171, 23)
        Me._optExcel_1.Name = "_optExcel_1"
        Me._optExcel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExcel_1.Size = New System.Drawing.Size(95, 20)
        Me._optExcel_1.TabIndex = 1
        Me._optExcel_1.Text = "Excel 97"
        Me._optExcel_1.UseVisualStyleBackColor = False
        '
        '_optExcel_0
        '
        Me._optExcel_0.BackColor = System.Drawing.SystemColors.Control
        Me._optExcel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optExcel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optExcel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optExcel_0.Location = New System.Drawing.Point(16, 23)
        Me._optExcel_0.Name = "_optExcel_0"
        Me._optExcel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optExcel_0.Size = New System.Drawing.Size(182, 20)
        Me._optExcel_0.TabIndex = 0
        Me._optExcel_0.Text = "Excel 97 Data Only"
        Me._optExcel_0.UseVisualStyleBackColor = False
        '
        '_fraSuppress_1
        '
        Me._fraSuppress_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraSuppress_1.Controls.Add(Me._optGrpHdr_1)
        Me._fraSuppress_1.Controls.Add(Me._optGrpHdr_0)
        Me._fraSuppress_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSuppress_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSuppress_1.Location = New System.Drawing.Point(10, 186)
        Me._fraSuppress_1.Name = "_fraSuppress_1"
        Me._fraSuppress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSuppress_1.Size = New System.Drawing.Size(187, 49)
        Me._fraSuppress_1.TabIndex = 3
        Me._fraSuppress_1.TabStop = False
        Me._fraSuppress_1.Text = " Suppress group headers"
        '
        '_optGrpHdr_1
        '
        Me._optGrpHdr_1.BackColor = System.Drawing.SystemColors.Control
        Me._optGrpHdr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optGrpHdr_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optGrpHdr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optGrpHdr_1.Location = New System.Drawing.Point(88, 24)
        Me._optGrpHdr_1.Name = "_optGrpHdr_1"
        Me._optGrpHdr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optGrpHdr_1.Size = New System.Drawing.Size(49, 20)
        Me._optGrpHdr_1.TabIndex = 1
        Me._optGrpHdr_1.Text = "No"
        Me._optGrpHdr_1.UseVisualStyleBackColor = False
        '
        '_optGrpHdr_0
        '
        Me._optGrpHdr_0.BackColor = System.Drawing.SystemColors.Control
        Me._optGrpHdr_0.Checked = True
        Me._optGrpHdr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optGrpHdr_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optGrpHdr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optGrpHdr_0.Location = New System.Drawing.Point(16, 24)
        Me._optGrpHdr_0.Name = "_optGrpHdr_0"
        Me._optGrpHdr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optGrpHdr_0.Size = New System.Drawing.Size(66, 20)
        Me._optGrpHdr_0.TabIndex = 0
        Me._optGrpHdr_0.TabStop = True
        Me._optGrpHdr_0.Text = "Yes"
        Me._optGrpHdr_0.UseVisualStyleBackColor = False
        '
        '_fraSuppress_0
        '
        Me._fraSuppress_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraSuppress_0.Controls.Add(Me._optRptHdr_1)
        Me._fraSuppress_0.Controls.Add(Me._optRptHdr_0)
        Me._fraSuppress_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSuppress_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSuppress_0.Location = New System.Drawing.Point(10, 131)
        Me._fraSuppress_0.Name = "_fraSuppress_0"
        Me._fraSuppress_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSuppress_0.Size = New System.Drawing.Size(187, 49)
        Me._fraSuppress_0.TabIndex = 2
        Me._fraSuppress_0.TabStop = False
        Me._fraSuppress_0.Text = " Suppress report header"
        '
        '_optRptHdr_1
        '
        Me._optRptHdr_1.BackColor = System.Drawing.SystemColors.Control
        Me._optRptHdr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRptHdr_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRptHdr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRptHdr_1.Location = New System.Drawing.Point(88, 24)
        Me._optRptHdr_1.Name = "_optRptHdr_1"
        Me._optRptHdr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRptHdr_1.Size = New System.Drawing.Size(49, 20)
        Me._optRptHdr_1.TabIndex = 1
        Me._optRptHdr_1.Text = "No"
        Me._optRptHdr_1.UseVisualStyleBackColor = False
        '
        '_optRptHdr_0
        '
        Me._optRptHdr_0.BackColor = System.Drawing.SystemColors.Control
        Me._optRptHdr_0.Checked = True
        Me._optRptHdr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRptHdr_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optRptHdr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optRptHdr_0.Location = New System.Drawing.Point(16, 24)
        Me._optRptHdr_0.Name = "_optRptHdr_0"
        Me._optRptHdr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRptHdr_0.Size = New System.Drawing.Size(66, 20)
        Me._optRptHdr_0.TabIndex = 0
        Me._optRptHdr_0.TabStop = True
        Me._optRptHdr_0.Text = "Yes"
        Me._optRptHdr_0.UseVisualStyleBackColor = False
        '
        'FramePlus1
        '
        Me.FramePlus1.BackColor = System.Drawing.SystemColors.Control
        Me.FramePlus1.Controls.Add(Me._optHTML_1)
        Me.FramePlus1.Controls.Add(Me._optHTML_0)
        Me.FramePlus1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePlus1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePlus1.Location = New System.Drawing.Point(218, 131)
        Me.FramePlus1.Name = "FramePlus1"
        Me.FramePlus1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePlus1.Size = New System.Drawing.Size(272, 49)
        Me.FramePlus1.TabIndex = 6
        Me.FramePlus1.TabStop = False
        Me.FramePlus1.Text = "HTML Exporting"
        '
        '_optHTML_1
        '
        Me._optHTML_1.BackColor = System.Drawing.SystemColors.Control
        Me._optHTML_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHTML_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optHTML_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optHTML_1.Location = New System.Drawing.Point(102, 23)
        Me._optHTML_1.Name = "_optHTML_1"
        Me._optHTML_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHTML_1.Size = New System.Drawing.Size(164, 20)
        Me._optHTML_1.TabIndex = 1
        Me._optHTML_1.Text = "HTML 4.0 (DHTML)"
        Me._optHTML_1.UseVisualStyleBackColor = False
        '
        '_optHTML_0
        '
        Me._optHTML_0.BackColor = System.Drawing.SystemColors.Control
        Me._optHTML_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHTML_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optHTML_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optHTML_0.Location = New System.Drawing.Point(16, 24)
        Me._optHTML_0.Name = "_optHTML_0"
        Me._optHTML_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHTML_0.Size = New System.Drawing.Size(102, 20)
        Me._optHTML_0.TabIndex = 0
        Me._optHTML_0.Text = "HTML 3.2"
        Me._optHTML_0.UseVisualStyleBackColor = False
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.SystemColors.Control
        Me.lblFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFont.Location = New System.Drawing.Point(215, 44)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFont.Size = New System.Drawing.Size(220, 25)
        Me.lblFont.TabIndex = 4
        Me.lblFont.Text = "Arial, 10pt"
        '
        '_lblFieldLabel_1
        '
        Me._lblFieldLabel_1.AutoSize = True
        Me._lblFieldLabel_1.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_1.Location = New System.Drawing.Point(215, 26)
        Me._lblFieldLabel_1.Name = "_lblFieldLabel_1"
        Me._lblFieldLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_1.Size = New System.Drawing.Size(63, 14)
        Me._lblFieldLabel_1.TabIndex = 94
        Me._lblFieldLabel_1.Text = "Report Font"
        '
        'cmdFont
        '
        Me.cmdFont.BackColor = System.Drawing.Color.Transparent
        Me.cmdFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFont.Location = New System.Drawing.Point(444, 44)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFont.Size = New System.Drawing.Size(25, 25)
        Me.cmdFont.TabIndex = 5
        Me.cmdFont.Text = "..."
        Me.cmdFont.UseVisualStyleBackColor = False
        '
        '_lblFieldLabel_3
        '
        Me._lblFieldLabel_3.AutoSize = True
        Me._lblFieldLabel_3.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_3.Location = New System.Drawing.Point(12, 77)
        Me._lblFieldLabel_3.Name = "_lblFieldLabel_3"
        Me._lblFieldLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_3.Size = New System.Drawing.Size(59, 14)
        Me._lblFieldLabel_3.TabIndex = 91
        Me._lblFieldLabel_3.Text = "Paper Size"
        Me._lblFieldLabel_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboPaperSize
        '
        Me.cboPaperSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboPaperSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPaperSize.DropDownHeight = 108
        Me.cboPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaperSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPaperSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPaperSize.FormattingEnabled = True
        Me.cboPaperSize.IntegralHeight = False
        Me.cboPaperSize.Location = New System.Drawing.Point(12, 94)
        Me.cboPaperSize.Name = "cboPaperSize"
        Me.cboPaperSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPaperSize.Size = New System.Drawing.Size(185, 24)
        Me.cboPaperSize.TabIndex = 1
        '
        '_lblFieldLabel_2
        '
        Me._lblFieldLabel_2.AutoSize = True
        Me._lblFieldLabel_2.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_2.Location = New System.Drawing.Point(10, 26)
        Me._lblFieldLabel_2.Name = "_lblFieldLabel_2"
        Me._lblFieldLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_2.Size = New System.Drawing.Size(90, 14)
        Me._lblFieldLabel_2.TabIndex = 59
        Me._lblFieldLabel_2.Text = "Paper Orientation"
        Me._lblFieldLabel_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboPaperOrientation
        '
        Me.cboPaperOrientation.BackColor = System.Drawing.SystemColors.Window
        Me.cboPaperOrientation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPaperOrientation.DropDownHeight = 108
        Me.cboPaperOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaperOrientation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPaperOrientation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPaperOrientation.FormattingEnabled = True
        Me.cboPaperOrientation.IntegralHeight = False
        Me.cboPaperOrientation.Location = New System.Drawing.Point(10, 43)
        Me.cboPaperOrientation.Name = "cboPaperOrientation"
        Me.cboPaperOrientation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPaperOrientation.Size = New System.Drawing.Size(146, 24)
        Me.cboPaperOrientation.TabIndex = 0
        '
        '_lblFieldLabel_4
        '
        Me._lblFieldLabel_4.AutoSize = True
        Me._lblFieldLabel_4.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_4.Location = New System.Drawing.Point(29, 15)
        Me._lblFieldLabel_4.Name = "_lblFieldLabel_4"
        Me._lblFieldLabel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_4.Size = New System.Drawing.Size(166, 14)
        Me._lblFieldLabel_4.TabIndex = 58
        Me._lblFieldLabel_4.Text = "Maximum records for previewing"
        '
        '_lblFieldLabel_0
        '
        Me._lblFieldLabel_0.AutoSize = True
        Me._lblFieldLabel_0.BackColor = System.Drawing.Color.Transparent
        Me._lblFieldLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFieldLabel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFieldLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFieldLabel_0.Location = New System.Drawing.Point(292, 15)
        Me._lblFieldLabel_0.Name = "_lblFieldLabel_0"
        Me._lblFieldLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFieldLabel_0.Size = New System.Drawing.Size(141, 14)
        Me._lblFieldLabel_0.TabIndex = 44
        Me._lblFieldLabel_0.Text = "(0 means show all records)"
        '
        'txtMaxRecs
        '
        Me.txtMaxRecs.AcceptsReturn = True
        Me.txtMaxRecs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxRecs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxRecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxRecs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxRecs.Location = New System.Drawing.Point(245, 12)
        Me.txtMaxRecs.MaxLength = 0
        Me.txtMaxRecs.Name = "txtMaxRecs"
        Me.txtMaxRecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxRecs.Size = New System.Drawing.Size(41, 20)
        Me.txtMaxRecs.TabIndex = 0
        Me.txtMaxRecs.Text = "0"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(456, 334)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(376, 334)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(65, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(16, 500)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(137, 13)
        Me._Label1_0.TabIndex = 82
        Me._Label1_0.Text = "Public Authority:"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'frmDefault
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(537, 367)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "1520")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(2, 17)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefault"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SEQUEL Defaults for "
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._SSTab1_TabPage2.PerformLayout()
        Me._Frame1_4.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me._SSTab1_TabPage3.PerformLayout()
        Me.fraCRO.ResumeLayout(False)
        Me.fraCRO.PerformLayout()
        Me.FramePlus2.ResumeLayout(False)
        Me._fraSuppress_1.ResumeLayout(False)
        Me._fraSuppress_0.ResumeLayout(False)
        Me.FramePlus1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
