Partial Class frmObjAtr
    Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObjAtr))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.tabAttributes = New System.Windows.Forms.TabControl
        Me._tabView = New System.Windows.Forms.TabPage
        Me._fraAttributes_0 = New System.Windows.Forms.GroupBox
        Me.lblSyntax = New System.Windows.Forms.Label
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.cboSyntax = New System.Windows.Forms.ComboBox
        Me.chkViewXML = New System.Windows.Forms.CheckBox
        Me._txtText_0 = New System.Windows.Forms.TextBox
        Me.cboUNIQUE = New System.Windows.Forms.ComboBox
        Me.cboALWCPY = New System.Windows.Forms.ComboBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cboJTYPE = New System.Windows.Forms.ComboBox
        Me.cboJORDER = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cboDATFMT = New System.Windows.Forms.ComboBox
        Me.cboDATSEP = New System.Windows.Forms.ComboBox
        Me.cboTIMFMT = New System.Windows.Forms.ComboBox
        Me.cboTIMSEP = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkIGNDEC = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me._label1_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboOpt = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me._tabSQL = New System.Windows.Forms.TabPage
        Me._fraAttributes_1 = New System.Windows.Forms.GroupBox
        Me.rtbSQL = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSQLstmt = New System.Windows.Forms.TextBox
        Me.lblSQLsize = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me._tabTable = New System.Windows.Forms.TabPage
        Me._fraAttributes_2 = New System.Windows.Forms.GroupBox
        Me.chkTableXML = New System.Windows.Forms.CheckBox
        Me._txtText_2 = New System.Windows.Forms.TextBox
        Me._fraView_1 = New System.Windows.Forms.GroupBox
        Me._chkEmbeddedView_2 = New System.Windows.Forms.CheckBox
        Me._cmdBrowseView_2 = New System.Windows.Forms.Button
        Me._txtLinkedLibrary_2 = New System.Windows.Forms.TextBox
        Me._txtLinkedName_2 = New System.Windows.Forms.TextBox
        Me._lblTable_5 = New System.Windows.Forms.Label
        Me._lblTable_6 = New System.Windows.Forms.Label
        Me._lblTable_0 = New System.Windows.Forms.Label
        Me._tabReport = New System.Windows.Forms.TabPage
        Me._fraAttributes_3 = New System.Windows.Forms.GroupBox
        Me._txtText_3 = New System.Windows.Forms.TextBox
        Me.fraReport = New System.Windows.Forms.GroupBox
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.cboFormCPI = New System.Windows.Forms.ComboBox
        Me.cboFormLPI = New System.Windows.Forms.ComboBox
        Me.txtFormType = New System.Windows.Forms.TextBox
        Me.txtFormOverflow = New System.Windows.Forms.TextBox
        Me.txtFormWidth = New System.Windows.Forms.TextBox
        Me.txtFormLength = New System.Windows.Forms.TextBox
        Me.chkHold = New System.Windows.Forms.CheckBox
        Me.txtReportFooting = New System.Windows.Forms.TextBox
        Me.txtCopies = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me._lblReport_9 = New System.Windows.Forms.Label
        Me._lblReport_7 = New System.Windows.Forms.Label
        Me._lblReport_6 = New System.Windows.Forms.Label
        Me._lblReport_5 = New System.Windows.Forms.Label
        Me._lblReport_4 = New System.Windows.Forms.Label
        Me._lblReport_3 = New System.Windows.Forms.Label
        Me._lblReport_8 = New System.Windows.Forms.Label
        Me._fraView_2 = New System.Windows.Forms.GroupBox
        Me._txtLinkedName_3 = New System.Windows.Forms.TextBox
        Me._txtLinkedLibrary_3 = New System.Windows.Forms.TextBox
        Me._cmdBrowseView_3 = New System.Windows.Forms.Button
        Me._chkEmbeddedView_3 = New System.Windows.Forms.CheckBox
        Me._lblTable_3 = New System.Windows.Forms.Label
        Me.lblBaseObj = New System.Windows.Forms.Label
        Me._lblReport_0 = New System.Windows.Forms.Label
        Me._tabClientReport = New System.Windows.Forms.TabPage
        Me._fraAttributes_4 = New System.Windows.Forms.GroupBox
        Me._txtText_4 = New System.Windows.Forms.TextBox
        Me._fraView_4 = New System.Windows.Forms.GroupBox
        Me._txtLinkedName_4 = New System.Windows.Forms.TextBox
        Me._txtLinkedLibrary_4 = New System.Windows.Forms.TextBox
        Me._cmdBrowseView_4 = New System.Windows.Forms.Button
        Me._chkEmbeddedView_4 = New System.Windows.Forms.CheckBox
        Me._lblTable_2 = New System.Windows.Forms.Label
        Me._lblTable_1 = New System.Windows.Forms.Label
        Me._lblTable_4 = New System.Windows.Forms.Label
        Me._tabScript = New System.Windows.Forms.TabPage
        Me._fraAttributes_5 = New System.Windows.Forms.GroupBox
        Me._txtText_5 = New System.Windows.Forms.TextBox
        Me.fraScriptStmts = New System.Windows.Forms.GroupBox
        Me.rtfScriptStmts = New System.Windows.Forms.RichTextBox
        Me._lblTable_7 = New System.Windows.Forms.Label
        Me._tabDashboard = New System.Windows.Forms.TabPage
        Me._fraAttributes_6 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlDashObjects = New System.Windows.Forms.Panel
        Me.txtDashboardTitle = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me._tabVariables = New System.Windows.Forms.TabPage
        Me.grdVariables = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._fraAttributes_7 = New System.Windows.Forms.GroupBox
        Me._tabObject = New System.Windows.Forms.TabPage
        Me._fraAttributes_8 = New System.Windows.Forms.GroupBox
        Me._lblObjectProp_3 = New System.Windows.Forms.Label
        Me._lblObject_3 = New System.Windows.Forms.Label
        Me._lblObjectProp_8 = New System.Windows.Forms.Label
        Me._lblObjectProp_7 = New System.Windows.Forms.Label
        Me._lblObjectProp_6 = New System.Windows.Forms.Label
        Me._lblObjectProp_5 = New System.Windows.Forms.Label
        Me._lblObjectProp_4 = New System.Windows.Forms.Label
        Me._lblObjectProp_2 = New System.Windows.Forms.Label
        Me._lblObjectProp_1 = New System.Windows.Forms.Label
        Me._lblObjectProp_0 = New System.Windows.Forms.Label
        Me._lblObject_8 = New System.Windows.Forms.Label
        Me._lblObject_7 = New System.Windows.Forms.Label
        Me._lblObject_6 = New System.Windows.Forms.Label
        Me._lblObject_5 = New System.Windows.Forms.Label
        Me._lblObject_4 = New System.Windows.Forms.Label
        Me._lblObject_2 = New System.Windows.Forms.Label
        Me._lblObject_1 = New System.Windows.Forms.Label
        Me._lblObject_0 = New System.Windows.Forms.Label
        Me._tabRemarks = New System.Windows.Forms.TabPage
        Me._fraAttributes_9 = New System.Windows.Forms.GroupBox
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me._tabPDFoverlay = New System.Windows.Forms.TabPage
        Me._fraAttributes_10 = New System.Windows.Forms.GroupBox
        Me.cmdShowOverlay = New System.Windows.Forms.Button
        Me.cboPageSize = New System.Windows.Forms.ComboBox
        Me._txtPDF_0 = New System.Windows.Forms.TextBox
        Me._txtPDF_1 = New System.Windows.Forms.TextBox
        Me._txtPDF_2 = New System.Windows.Forms.TextBox
        Me._txtPDF_3 = New System.Windows.Forms.TextBox
        Me._txtPDF_4 = New System.Windows.Forms.TextBox
        Me._txtPDF_5 = New System.Windows.Forms.TextBox
        Me._txtPDF_6 = New System.Windows.Forms.TextBox
        Me.lvwImages = New System.Windows.Forms.ListView
        Me._lvwImages_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._lvwImages_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._lvwImages_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._lvwImages_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me._lvwImages_ColumnHeader_5 = New System.Windows.Forms.ColumnHeader
        Me._lvwImages_ColumnHeader_6 = New System.Windows.Forms.ColumnHeader
        Me._label1_1 = New System.Windows.Forms.Label
        Me._label1_3 = New System.Windows.Forms.Label
        Me._label1_4 = New System.Windows.Forms.Label
        Me._label1_5 = New System.Windows.Forms.Label
        Me._label1_6 = New System.Windows.Forms.Label
        Me._label1_7 = New System.Windows.Forms.Label
        Me.lblPageSize = New System.Windows.Forms.Label
        Me._label1_2 = New System.Windows.Forms.Label
        Me._label1_8 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tabAttributes.SuspendLayout()
        Me._tabView.SuspendLayout()
        Me._fraAttributes_0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._tabSQL.SuspendLayout()
        Me._fraAttributes_1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me._tabTable.SuspendLayout()
        Me._fraAttributes_2.SuspendLayout()
        Me._fraView_1.SuspendLayout()
        Me._tabReport.SuspendLayout()
        Me._fraAttributes_3.SuspendLayout()
        Me.fraReport.SuspendLayout()
        Me._fraView_2.SuspendLayout()
        Me._tabClientReport.SuspendLayout()
        Me._fraAttributes_4.SuspendLayout()
        Me._fraView_4.SuspendLayout()
        Me._tabScript.SuspendLayout()
        Me._fraAttributes_5.SuspendLayout()
        Me.fraScriptStmts.SuspendLayout()
        Me._tabDashboard.SuspendLayout()
        Me._fraAttributes_6.SuspendLayout()
        Me._tabVariables.SuspendLayout()
        CType(Me.grdVariables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabObject.SuspendLayout()
        Me._fraAttributes_8.SuspendLayout()
        Me._tabRemarks.SuspendLayout()
        Me._fraAttributes_9.SuspendLayout()
        Me._tabPDFoverlay.SuspendLayout()
        Me._fraAttributes_10.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Location = New System.Drawing.Point(8, 308)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(121, 25)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "Print &Definition"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'tabAttributes
        '
        Me.tabAttributes.Controls.Add(Me._tabView)
        Me.tabAttributes.Controls.Add(Me._tabSQL)
        Me.tabAttributes.Controls.Add(Me._tabTable)
        Me.tabAttributes.Controls.Add(Me._tabReport)
        Me.tabAttributes.Controls.Add(Me._tabClientReport)
        Me.tabAttributes.Controls.Add(Me._tabScript)
        Me.tabAttributes.Controls.Add(Me._tabDashboard)
        Me.tabAttributes.Controls.Add(Me._tabVariables)
        Me.tabAttributes.Controls.Add(Me._tabObject)
        Me.tabAttributes.Controls.Add(Me._tabRemarks)
        Me.tabAttributes.Controls.Add(Me._tabPDFoverlay)
        Me.tabAttributes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAttributes.ItemSize = New System.Drawing.Size(42, 25)
        Me.tabAttributes.Location = New System.Drawing.Point(0, 1)
        Me.tabAttributes.Name = "tabAttributes"
        Me.tabAttributes.SelectedIndex = 0
        Me.tabAttributes.Size = New System.Drawing.Size(441, 301)
        Me.tabAttributes.TabIndex = 0
        '
        '_tabView
        '
        Me._tabView.Controls.Add(Me._fraAttributes_0)
        Me._tabView.Location = New System.Drawing.Point(4, 29)
        Me._tabView.Name = "_tabView"
        Me._tabView.Size = New System.Drawing.Size(433, 268)
        Me._tabView.TabIndex = 0
        Me._tabView.Text = "View"
        Me._tabView.UseVisualStyleBackColor = True
        '
        '_fraAttributes_0
        '
        Me._fraAttributes_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_0.Controls.Add(Me.lblSyntax)
        Me._fraAttributes_0.Controls.Add(Me.lblDatabase)
        Me._fraAttributes_0.Controls.Add(Me.cboSyntax)
        Me._fraAttributes_0.Controls.Add(Me.chkViewXML)
        Me._fraAttributes_0.Controls.Add(Me._txtText_0)
        Me._fraAttributes_0.Controls.Add(Me.cboUNIQUE)
        Me._fraAttributes_0.Controls.Add(Me.cboALWCPY)
        Me._fraAttributes_0.Controls.Add(Me.Frame2)
        Me._fraAttributes_0.Controls.Add(Me.Frame1)
        Me._fraAttributes_0.Controls.Add(Me.chkIGNDEC)
        Me._fraAttributes_0.Controls.Add(Me.Label9)
        Me._fraAttributes_0.Controls.Add(Me._label1_0)
        Me._fraAttributes_0.Controls.Add(Me.Label2)
        Me._fraAttributes_0.Controls.Add(Me.Label3)
        Me._fraAttributes_0.Controls.Add(Me.cboOpt)
        Me._fraAttributes_0.Controls.Add(Me.ComboBox2)
        Me._fraAttributes_0.Controls.Add(Me.ComboBox1)
        Me._fraAttributes_0.Controls.Add(Me.ComboBox3)
        Me._fraAttributes_0.Controls.Add(Me.cboDatabase)
        Me._fraAttributes_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_0.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_0.Name = "_fraAttributes_0"
        Me._fraAttributes_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_0.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_0.TabIndex = 0
        Me._fraAttributes_0.TabStop = False
        '
        'lblSyntax
        '
        Me.lblSyntax.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyntax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSyntax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyntax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSyntax.Location = New System.Drawing.Point(12, 236)
        Me.lblSyntax.Name = "lblSyntax"
        Me.lblSyntax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSyntax.Size = New System.Drawing.Size(101, 16)
        Me.lblSyntax.TabIndex = 50
        Me.lblSyntax.Text = "Syntax"
        Me.lblSyntax.Visible = False
        '
        'lblDatabase
        '
        Me.lblDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.lblDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatabase.Location = New System.Drawing.Point(12, 211)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatabase.Size = New System.Drawing.Size(101, 16)
        Me.lblDatabase.TabIndex = 49
        Me.lblDatabase.Text = "Database"
        Me.lblDatabase.Visible = False
        '
        'cboSyntax
        '
        Me.cboSyntax.BackColor = System.Drawing.SystemColors.Window
        Me.cboSyntax.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSyntax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyntax.Enabled = False
        Me.cboSyntax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSyntax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSyntax.FormattingEnabled = True
        Me.cboSyntax.Items.AddRange(New Object() {"*SEQUEL", "*SERVER"})
        Me.cboSyntax.Location = New System.Drawing.Point(119, 233)
        Me.cboSyntax.Name = "cboSyntax"
        Me.cboSyntax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSyntax.Size = New System.Drawing.Size(128, 22)
        Me.cboSyntax.TabIndex = 48
        Me.cboSyntax.Visible = False
        '
        'chkViewXML
        '
        Me.chkViewXML.BackColor = System.Drawing.SystemColors.Control
        Me.chkViewXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkViewXML.Enabled = False
        Me.chkViewXML.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkViewXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkViewXML.Location = New System.Drawing.Point(270, 238)
        Me.chkViewXML.Name = "chkViewXML"
        Me.chkViewXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkViewXML.Size = New System.Drawing.Size(167, 21)
        Me.chkViewXML.TabIndex = 8
        Me.chkViewXML.Text = "View includes format"
        Me.chkViewXML.UseVisualStyleBackColor = False
        '
        '_txtText_0
        '
        Me._txtText_0.AcceptsReturn = True
        Me._txtText_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtText_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtText_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtText_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtText_0.Location = New System.Drawing.Point(91, 10)
        Me._txtText_0.MaxLength = 50
        Me._txtText_0.Name = "_txtText_0"
        Me._txtText_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtText_0.Size = New System.Drawing.Size(334, 20)
        Me._txtText_0.TabIndex = 0
        '
        'cboUNIQUE
        '
        Me.cboUNIQUE.BackColor = System.Drawing.SystemColors.Window
        Me.cboUNIQUE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUNIQUE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUNIQUE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUNIQUE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUNIQUE.FormattingEnabled = True
        Me.cboUNIQUE.Location = New System.Drawing.Point(119, 90)
        Me.cboUNIQUE.Name = "cboUNIQUE"
        Me.cboUNIQUE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUNIQUE.Size = New System.Drawing.Size(97, 22)
        Me.cboUNIQUE.TabIndex = 3
        '
        'cboALWCPY
        '
        Me.cboALWCPY.BackColor = System.Drawing.SystemColors.Window
        Me.cboALWCPY.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboALWCPY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboALWCPY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboALWCPY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboALWCPY.FormattingEnabled = True
        Me.cboALWCPY.Location = New System.Drawing.Point(119, 65)
        Me.cboALWCPY.Name = "cboALWCPY"
        Me.cboALWCPY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboALWCPY.Size = New System.Drawing.Size(97, 22)
        Me.cboALWCPY.TabIndex = 2
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cboJTYPE)
        Me.Frame2.Controls.Add(Me.cboJORDER)
        Me.Frame2.Controls.Add(Me.ComboBox5)
        Me.Frame2.Controls.Add(Me.ComboBox4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(235, 36)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(194, 77)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Join attributes"
        '
        'cboJTYPE
        '
        Me.cboJTYPE.BackColor = System.Drawing.SystemColors.Window
        Me.cboJTYPE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJTYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJTYPE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJTYPE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJTYPE.FormattingEnabled = True
        Me.cboJTYPE.Location = New System.Drawing.Point(92, 20)
        Me.cboJTYPE.Name = "cboJTYPE"
        Me.cboJTYPE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJTYPE.Size = New System.Drawing.Size(89, 22)
        Me.cboJTYPE.TabIndex = 0
        '
        'cboJORDER
        '
        Me.cboJORDER.BackColor = System.Drawing.SystemColors.Window
        Me.cboJORDER.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboJORDER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJORDER.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboJORDER.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboJORDER.FormattingEnabled = True
        Me.cboJORDER.Location = New System.Drawing.Point(92, 48)
        Me.cboJORDER.Name = "cboJORDER"
        Me.cboJORDER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboJORDER.Size = New System.Drawing.Size(89, 22)
        Me.cboJORDER.TabIndex = 1
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Enabled = False
        Me.ComboBox5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(92, 48)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(89, 22)
        Me.ComboBox5.TabIndex = 54
        Me.ComboBox5.Text = "N/A"
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(92, 20)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(89, 22)
        Me.ComboBox4.TabIndex = 53
        Me.ComboBox4.Text = "N/A"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(129, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Join order"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(129, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Join type"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cboDATFMT)
        Me.Frame1.Controls.Add(Me.cboDATSEP)
        Me.Frame1.Controls.Add(Me.cboTIMFMT)
        Me.Frame1.Controls.Add(Me.cboTIMSEP)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 120)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(420, 77)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Date and Time settings"
        '
        'cboDATFMT
        '
        Me.cboDATFMT.BackColor = System.Drawing.SystemColors.Window
        Me.cboDATFMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDATFMT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDATFMT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDATFMT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDATFMT.FormattingEnabled = True
        Me.cboDATFMT.Location = New System.Drawing.Point(111, 20)
        Me.cboDATFMT.Name = "cboDATFMT"
        Me.cboDATFMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDATFMT.Size = New System.Drawing.Size(89, 22)
        Me.cboDATFMT.TabIndex = 0
        '
        'cboDATSEP
        '
        Me.cboDATSEP.BackColor = System.Drawing.SystemColors.Window
        Me.cboDATSEP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDATSEP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDATSEP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDATSEP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDATSEP.FormattingEnabled = True
        Me.cboDATSEP.Location = New System.Drawing.Point(111, 48)
        Me.cboDATSEP.Name = "cboDATSEP"
        Me.cboDATSEP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDATSEP.Size = New System.Drawing.Size(89, 22)
        Me.cboDATSEP.TabIndex = 1
        '
        'cboTIMFMT
        '
        Me.cboTIMFMT.BackColor = System.Drawing.SystemColors.Window
        Me.cboTIMFMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTIMFMT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIMFMT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTIMFMT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTIMFMT.FormattingEnabled = True
        Me.cboTIMFMT.Location = New System.Drawing.Point(316, 20)
        Me.cboTIMFMT.Name = "cboTIMFMT"
        Me.cboTIMFMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTIMFMT.Size = New System.Drawing.Size(89, 22)
        Me.cboTIMFMT.TabIndex = 2
        '
        'cboTIMSEP
        '
        Me.cboTIMSEP.BackColor = System.Drawing.SystemColors.Window
        Me.cboTIMSEP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTIMSEP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIMSEP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTIMSEP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTIMSEP.FormattingEnabled = True
        Me.cboTIMSEP.Location = New System.Drawing.Point(316, 48)
        Me.cboTIMSEP.Name = "cboTIMSEP"
        Me.cboTIMSEP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTIMSEP.Size = New System.Drawing.Size(89, 22)
        Me.cboTIMSEP.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(212, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(125, 16)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Time format"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(212, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "Time separator"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(138, 16)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Date separator"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(138, 16)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Date format"
        '
        'chkIGNDEC
        '
        Me.chkIGNDEC.BackColor = System.Drawing.SystemColors.Control
        Me.chkIGNDEC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIGNDEC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIGNDEC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIGNDEC.Location = New System.Drawing.Point(270, 211)
        Me.chkIGNDEC.Name = "chkIGNDEC"
        Me.chkIGNDEC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIGNDEC.Size = New System.Drawing.Size(167, 21)
        Me.chkIGNDEC.TabIndex = 7
        Me.chkIGNDEC.Text = "Ignore decimal errors"
        Me.chkIGNDEC.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(93, 16)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Description"
        '
        '_label1_0
        '
        Me._label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_0.Location = New System.Drawing.Point(12, 44)
        Me._label1_0.Name = "_label1_0"
        Me._label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_0.Size = New System.Drawing.Size(101, 16)
        Me._label1_0.TabIndex = 45
        Me._label1_0.Text = "Optimization"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Allow copy"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(101, 16)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Unique keys"
        '
        'cboOpt
        '
        Me.cboOpt.BackColor = System.Drawing.SystemColors.Window
        Me.cboOpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboOpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOpt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOpt.FormattingEnabled = True
        Me.cboOpt.Location = New System.Drawing.Point(119, 39)
        Me.cboOpt.Name = "cboOpt"
        Me.cboOpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboOpt.Size = New System.Drawing.Size(97, 22)
        Me.cboOpt.TabIndex = 1
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(119, 90)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(97, 22)
        Me.ComboBox2.TabIndex = 53
        Me.ComboBox2.Text = "N/A"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(119, 65)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(97, 22)
        Me.ComboBox1.TabIndex = 52
        Me.ComboBox1.Text = "N/A"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(119, 39)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(97, 22)
        Me.ComboBox3.TabIndex = 54
        Me.ComboBox3.Text = "N/A"
        '
        'cboDatabase
        '
        Me.cboDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.cboDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.Enabled = False
        Me.cboDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDatabase.FormattingEnabled = True
        Me.cboDatabase.Location = New System.Drawing.Point(119, 205)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDatabase.Size = New System.Drawing.Size(128, 22)
        Me.cboDatabase.TabIndex = 47
        Me.cboDatabase.Visible = False
        '
        '_tabSQL
        '
        Me._tabSQL.Controls.Add(Me._fraAttributes_1)
        Me._tabSQL.Location = New System.Drawing.Point(4, 29)
        Me._tabSQL.Name = "_tabSQL"
        Me._tabSQL.Size = New System.Drawing.Size(433, 268)
        Me._tabSQL.TabIndex = 1
        Me._tabSQL.Text = "SQL"
        Me._tabSQL.UseVisualStyleBackColor = True
        '
        '_fraAttributes_1
        '
        Me._fraAttributes_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_1.Controls.Add(Me.rtbSQL)
        Me._fraAttributes_1.Controls.Add(Me.txtSQLstmt)
        Me._fraAttributes_1.Controls.Add(Me.lblSQLsize)
        Me._fraAttributes_1.Controls.Add(Me.Label12)
        Me._fraAttributes_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_1.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_1.Name = "_fraAttributes_1"
        Me._fraAttributes_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_1.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_1.TabIndex = 0
        Me._fraAttributes_1.TabStop = False
        Me._fraAttributes_1.Text = "SEQUEL Statement"
        '
        'rtbSQL
        '
        Me.rtbSQL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbSQL.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtbSQL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSQL.Location = New System.Drawing.Point(8, 20)
        Me.rtbSQL.Name = "rtbSQL"
        Me.rtbSQL.ReadOnly = True
        Me.rtbSQL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbSQL.Size = New System.Drawing.Size(417, 213)
        Me.rtbSQL.TabIndex = 0
        Me.rtbSQL.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(103, 26)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(102, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'txtSQLstmt
        '
        Me.txtSQLstmt.AcceptsReturn = True
        Me.txtSQLstmt.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtSQLstmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLstmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLstmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLstmt.Location = New System.Drawing.Point(0, 20)
        Me.txtSQLstmt.MaxLength = 0
        Me.txtSQLstmt.Multiline = True
        Me.txtSQLstmt.Name = "txtSQLstmt"
        Me.txtSQLstmt.ReadOnly = True
        Me.txtSQLstmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLstmt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQLstmt.Size = New System.Drawing.Size(10, 19)
        Me.txtSQLstmt.TabIndex = 11
        Me.txtSQLstmt.TabStop = False
        Me.txtSQLstmt.Visible = False
        '
        'lblSQLsize
        '
        Me.lblSQLsize.BackColor = System.Drawing.SystemColors.Control
        Me.lblSQLsize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSQLsize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSQLsize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSQLsize.Location = New System.Drawing.Point(68, 236)
        Me.lblSQLsize.Name = "lblSQLsize"
        Me.lblSQLsize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSQLsize.Size = New System.Drawing.Size(177, 17)
        Me.lblSQLsize.TabIndex = 110
        Me.lblSQLsize.Text = "1000"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(12, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 109
        Me.Label12.Text = "SQL Size:"
        '
        '_tabTable
        '
        Me._tabTable.Controls.Add(Me._fraAttributes_2)
        Me._tabTable.Location = New System.Drawing.Point(4, 29)
        Me._tabTable.Name = "_tabTable"
        Me._tabTable.Size = New System.Drawing.Size(433, 268)
        Me._tabTable.TabIndex = 2
        Me._tabTable.Text = "Table"
        Me._tabTable.UseVisualStyleBackColor = True
        '
        '_fraAttributes_2
        '
        Me._fraAttributes_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_2.Controls.Add(Me.chkTableXML)
        Me._fraAttributes_2.Controls.Add(Me._txtText_2)
        Me._fraAttributes_2.Controls.Add(Me._fraView_1)
        Me._fraAttributes_2.Controls.Add(Me._lblTable_0)
        Me._fraAttributes_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_2.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_2.Name = "_fraAttributes_2"
        Me._fraAttributes_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_2.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_2.TabIndex = 60
        Me._fraAttributes_2.TabStop = False
        '
        'chkTableXML
        '
        Me.chkTableXML.BackColor = System.Drawing.SystemColors.Control
        Me.chkTableXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTableXML.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTableXML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTableXML.Location = New System.Drawing.Point(16, 112)
        Me.chkTableXML.Name = "chkTableXML"
        Me.chkTableXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTableXML.Size = New System.Drawing.Size(293, 20)
        Me.chkTableXML.TabIndex = 3
        Me.chkTableXML.Text = "Table includes format"
        Me.chkTableXML.UseVisualStyleBackColor = False
        '
        '_txtText_2
        '
        Me._txtText_2.AcceptsReturn = True
        Me._txtText_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtText_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtText_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtText_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtText_2.Location = New System.Drawing.Point(91, 10)
        Me._txtText_2.MaxLength = 0
        Me._txtText_2.Name = "_txtText_2"
        Me._txtText_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtText_2.Size = New System.Drawing.Size(334, 20)
        Me._txtText_2.TabIndex = 0
        '
        '_fraView_1
        '
        Me._fraView_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraView_1.Controls.Add(Me._chkEmbeddedView_2)
        Me._fraView_1.Controls.Add(Me._cmdBrowseView_2)
        Me._fraView_1.Controls.Add(Me._txtLinkedLibrary_2)
        Me._fraView_1.Controls.Add(Me._txtLinkedName_2)
        Me._fraView_1.Controls.Add(Me._lblTable_5)
        Me._fraView_1.Controls.Add(Me._lblTable_6)
        Me._fraView_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraView_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraView_1.Location = New System.Drawing.Point(8, 32)
        Me._fraView_1.Name = "_fraView_1"
        Me._fraView_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraView_1.Size = New System.Drawing.Size(420, 74)
        Me._fraView_1.TabIndex = 2
        Me._fraView_1.TabStop = False
        Me._fraView_1.Text = "Table Based On "
        '
        '_chkEmbeddedView_2
        '
        Me._chkEmbeddedView_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkEmbeddedView_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkEmbeddedView_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkEmbeddedView_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkEmbeddedView_2.Location = New System.Drawing.Point(56, 49)
        Me._chkEmbeddedView_2.Name = "_chkEmbeddedView_2"
        Me._chkEmbeddedView_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkEmbeddedView_2.Size = New System.Drawing.Size(201, 17)
        Me._chkEmbeddedView_2.TabIndex = 3
        Me._chkEmbeddedView_2.Text = "Embedded SQL"
        Me._chkEmbeddedView_2.UseVisualStyleBackColor = False
        '
        '_cmdBrowseView_2
        '
        Me._cmdBrowseView_2.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowseView_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowseView_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowseView_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowseView_2.Location = New System.Drawing.Point(328, 20)
        Me._cmdBrowseView_2.Name = "_cmdBrowseView_2"
        Me._cmdBrowseView_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowseView_2.Size = New System.Drawing.Size(73, 24)
        Me._cmdBrowseView_2.TabIndex = 2
        Me._cmdBrowseView_2.Text = "Browse"
        Me._cmdBrowseView_2.UseVisualStyleBackColor = False
        '
        '_txtLinkedLibrary_2
        '
        Me._txtLinkedLibrary_2.AcceptsReturn = True
        Me._txtLinkedLibrary_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedLibrary_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedLibrary_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedLibrary_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedLibrary_2.Location = New System.Drawing.Point(233, 20)
        Me._txtLinkedLibrary_2.MaxLength = 0
        Me._txtLinkedLibrary_2.Name = "_txtLinkedLibrary_2"
        Me._txtLinkedLibrary_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedLibrary_2.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedLibrary_2.TabIndex = 1
        '
        '_txtLinkedName_2
        '
        Me._txtLinkedName_2.AcceptsReturn = True
        Me._txtLinkedName_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedName_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedName_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedName_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedName_2.Location = New System.Drawing.Point(56, 20)
        Me._txtLinkedName_2.MaxLength = 0
        Me._txtLinkedName_2.Name = "_txtLinkedName_2"
        Me._txtLinkedName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedName_2.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedName_2.TabIndex = 0
        '
        '_lblTable_5
        '
        Me._lblTable_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_5.Location = New System.Drawing.Point(12, 24)
        Me._lblTable_5.Name = "_lblTable_5"
        Me._lblTable_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_5.Size = New System.Drawing.Size(68, 16)
        Me._lblTable_5.TabIndex = 63
        Me._lblTable_5.Text = "View"
        '
        '_lblTable_6
        '
        Me._lblTable_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_6.Location = New System.Drawing.Point(168, 24)
        Me._lblTable_6.Name = "_lblTable_6"
        Me._lblTable_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_6.Size = New System.Drawing.Size(118, 16)
        Me._lblTable_6.TabIndex = 62
        Me._lblTable_6.Text = "Library"
        '
        '_lblTable_0
        '
        Me._lblTable_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_0.Location = New System.Drawing.Point(15, 13)
        Me._lblTable_0.Name = "_lblTable_0"
        Me._lblTable_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_0.Size = New System.Drawing.Size(73, 16)
        Me._lblTable_0.TabIndex = 65
        Me._lblTable_0.Text = "Title"
        '
        '_tabReport
        '
        Me._tabReport.Controls.Add(Me._fraAttributes_3)
        Me._tabReport.Location = New System.Drawing.Point(4, 29)
        Me._tabReport.Name = "_tabReport"
        Me._tabReport.Size = New System.Drawing.Size(433, 268)
        Me._tabReport.TabIndex = 3
        Me._tabReport.Text = "Report"
        Me._tabReport.UseVisualStyleBackColor = True
        '
        '_fraAttributes_3
        '
        Me._fraAttributes_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_3.Controls.Add(Me._txtText_3)
        Me._fraAttributes_3.Controls.Add(Me.fraReport)
        Me._fraAttributes_3.Controls.Add(Me._fraView_2)
        Me._fraAttributes_3.Controls.Add(Me._lblReport_0)
        Me._fraAttributes_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_3.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_3.Name = "_fraAttributes_3"
        Me._fraAttributes_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_3.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_3.TabIndex = 0
        Me._fraAttributes_3.TabStop = False
        '
        '_txtText_3
        '
        Me._txtText_3.AcceptsReturn = True
        Me._txtText_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtText_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtText_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtText_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtText_3.Location = New System.Drawing.Point(91, 10)
        Me._txtText_3.MaxLength = 50
        Me._txtText_3.Name = "_txtText_3"
        Me._txtText_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtText_3.Size = New System.Drawing.Size(334, 20)
        Me._txtText_3.TabIndex = 0
        '
        'fraReport
        '
        Me.fraReport.BackColor = System.Drawing.SystemColors.Control
        Me.fraReport.Controls.Add(Me.chkSave)
        Me.fraReport.Controls.Add(Me.cboFormCPI)
        Me.fraReport.Controls.Add(Me.cboFormLPI)
        Me.fraReport.Controls.Add(Me.txtFormType)
        Me.fraReport.Controls.Add(Me.txtFormOverflow)
        Me.fraReport.Controls.Add(Me.txtFormWidth)
        Me.fraReport.Controls.Add(Me.txtFormLength)
        Me.fraReport.Controls.Add(Me.chkHold)
        Me.fraReport.Controls.Add(Me.txtReportFooting)
        Me.fraReport.Controls.Add(Me.txtCopies)
        Me.fraReport.Controls.Add(Me.Label11)
        Me.fraReport.Controls.Add(Me._lblReport_9)
        Me.fraReport.Controls.Add(Me._lblReport_7)
        Me.fraReport.Controls.Add(Me._lblReport_6)
        Me.fraReport.Controls.Add(Me._lblReport_5)
        Me.fraReport.Controls.Add(Me._lblReport_4)
        Me.fraReport.Controls.Add(Me._lblReport_3)
        Me.fraReport.Controls.Add(Me._lblReport_8)
        Me.fraReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReport.Location = New System.Drawing.Point(8, 108)
        Me.fraReport.Name = "fraReport"
        Me.fraReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraReport.Size = New System.Drawing.Size(420, 157)
        Me.fraReport.TabIndex = 2
        Me.fraReport.TabStop = False
        Me.fraReport.Text = "Form attributes"
        '
        'chkSave
        '
        Me.chkSave.BackColor = System.Drawing.SystemColors.Control
        Me.chkSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSave.Location = New System.Drawing.Point(236, 121)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSave.Size = New System.Drawing.Size(181, 20)
        Me.chkSave.TabIndex = 9
        Me.chkSave.Text = "Save after printing"
        Me.chkSave.UseVisualStyleBackColor = False
        '
        'cboFormCPI
        '
        Me.cboFormCPI.BackColor = System.Drawing.SystemColors.Window
        Me.cboFormCPI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFormCPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormCPI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFormCPI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFormCPI.FormattingEnabled = True
        Me.cboFormCPI.Items.AddRange(New Object() {"5 ", "10", "12", "15", "16", "18", "20"})
        Me.cboFormCPI.Location = New System.Drawing.Point(236, 92)
        Me.cboFormCPI.Name = "cboFormCPI"
        Me.cboFormCPI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFormCPI.Size = New System.Drawing.Size(49, 22)
        Me.cboFormCPI.TabIndex = 6
        '
        'cboFormLPI
        '
        Me.cboFormLPI.BackColor = System.Drawing.SystemColors.Window
        Me.cboFormLPI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFormLPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormLPI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFormLPI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFormLPI.FormattingEnabled = True
        Me.cboFormLPI.Items.AddRange(New Object() {"4 ", "6 ", "8 ", "9 "})
        Me.cboFormLPI.Location = New System.Drawing.Point(236, 72)
        Me.cboFormLPI.Name = "cboFormLPI"
        Me.cboFormLPI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFormLPI.Size = New System.Drawing.Size(49, 22)
        Me.cboFormLPI.TabIndex = 5
        '
        'txtFormType
        '
        Me.txtFormType.AcceptsReturn = True
        Me.txtFormType.BackColor = System.Drawing.SystemColors.Window
        Me.txtFormType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFormType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFormType.Location = New System.Drawing.Point(76, 48)
        Me.txtFormType.MaxLength = 10
        Me.txtFormType.Name = "txtFormType"
        Me.txtFormType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFormType.Size = New System.Drawing.Size(193, 20)
        Me.txtFormType.TabIndex = 2
        Me.txtFormType.Text = "WWWWWWWWWW"
        '
        'txtFormOverflow
        '
        Me.txtFormOverflow.AcceptsReturn = True
        Me.txtFormOverflow.BackColor = System.Drawing.SystemColors.Window
        Me.txtFormOverflow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFormOverflow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormOverflow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFormOverflow.Location = New System.Drawing.Point(377, 72)
        Me.txtFormOverflow.MaxLength = 3
        Me.txtFormOverflow.Name = "txtFormOverflow"
        Me.txtFormOverflow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFormOverflow.Size = New System.Drawing.Size(37, 20)
        Me.txtFormOverflow.TabIndex = 7
        '
        'txtFormWidth
        '
        Me.txtFormWidth.AcceptsReturn = True
        Me.txtFormWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtFormWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFormWidth.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFormWidth.Location = New System.Drawing.Point(76, 92)
        Me.txtFormWidth.MaxLength = 3
        Me.txtFormWidth.Name = "txtFormWidth"
        Me.txtFormWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFormWidth.Size = New System.Drawing.Size(41, 20)
        Me.txtFormWidth.TabIndex = 4
        '
        'txtFormLength
        '
        Me.txtFormLength.AcceptsReturn = True
        Me.txtFormLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtFormLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFormLength.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFormLength.Location = New System.Drawing.Point(76, 72)
        Me.txtFormLength.MaxLength = 3
        Me.txtFormLength.Name = "txtFormLength"
        Me.txtFormLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFormLength.Size = New System.Drawing.Size(41, 20)
        Me.txtFormLength.TabIndex = 3
        '
        'chkHold
        '
        Me.chkHold.BackColor = System.Drawing.SystemColors.Control
        Me.chkHold.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHold.Location = New System.Drawing.Point(56, 121)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHold.Size = New System.Drawing.Size(209, 20)
        Me.chkHold.TabIndex = 8
        Me.chkHold.Text = "Hold  on output queue"
        Me.chkHold.UseVisualStyleBackColor = False
        '
        'txtReportFooting
        '
        Me.txtReportFooting.AcceptsReturn = True
        Me.txtReportFooting.BackColor = System.Drawing.SystemColors.Window
        Me.txtReportFooting.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtReportFooting.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportFooting.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtReportFooting.Location = New System.Drawing.Point(76, 24)
        Me.txtReportFooting.MaxLength = 30
        Me.txtReportFooting.Name = "txtReportFooting"
        Me.txtReportFooting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReportFooting.Size = New System.Drawing.Size(213, 20)
        Me.txtReportFooting.TabIndex = 0
        '
        'txtCopies
        '
        Me.txtCopies.AcceptsReturn = True
        Me.txtCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCopies.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCopies.Location = New System.Drawing.Point(377, 24)
        Me.txtCopies.MaxLength = 3
        Me.txtCopies.Name = "txtCopies"
        Me.txtCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCopies.Size = New System.Drawing.Size(36, 20)
        Me.txtCopies.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(137, 16)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Type"
        '
        '_lblReport_9
        '
        Me._lblReport_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_9.Location = New System.Drawing.Point(123, 95)
        Me._lblReport_9.Name = "_lblReport_9"
        Me._lblReport_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_9.Size = New System.Drawing.Size(133, 16)
        Me._lblReport_9.TabIndex = 57
        Me._lblReport_9.Text = "Chars per inch"
        '
        '_lblReport_7
        '
        Me._lblReport_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_7.Location = New System.Drawing.Point(123, 76)
        Me._lblReport_7.Name = "_lblReport_7"
        Me._lblReport_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_7.Size = New System.Drawing.Size(121, 16)
        Me._lblReport_7.TabIndex = 56
        Me._lblReport_7.Text = "Lines per inch"
        '
        '_lblReport_6
        '
        Me._lblReport_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_6.Location = New System.Drawing.Point(288, 76)
        Me._lblReport_6.Name = "_lblReport_6"
        Me._lblReport_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_6.Size = New System.Drawing.Size(112, 20)
        Me._lblReport_6.TabIndex = 32
        Me._lblReport_6.Text = "Overflow line"
        '
        '_lblReport_5
        '
        Me._lblReport_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_5.Location = New System.Drawing.Point(8, 95)
        Me._lblReport_5.Name = "_lblReport_5"
        Me._lblReport_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_5.Size = New System.Drawing.Size(78, 16)
        Me._lblReport_5.TabIndex = 55
        Me._lblReport_5.Text = "Width"
        '
        '_lblReport_4
        '
        Me._lblReport_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_4.Location = New System.Drawing.Point(8, 76)
        Me._lblReport_4.Name = "_lblReport_4"
        Me._lblReport_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_4.Size = New System.Drawing.Size(78, 16)
        Me._lblReport_4.TabIndex = 54
        Me._lblReport_4.Text = "Length"
        '
        '_lblReport_3
        '
        Me._lblReport_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_3.Location = New System.Drawing.Point(8, 28)
        Me._lblReport_3.Name = "_lblReport_3"
        Me._lblReport_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_3.Size = New System.Drawing.Size(137, 16)
        Me._lblReport_3.TabIndex = 53
        Me._lblReport_3.Text = "Footing"
        '
        '_lblReport_8
        '
        Me._lblReport_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_8.Location = New System.Drawing.Point(318, 28)
        Me._lblReport_8.Name = "_lblReport_8"
        Me._lblReport_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_8.Size = New System.Drawing.Size(53, 16)
        Me._lblReport_8.TabIndex = 52
        Me._lblReport_8.Text = "Copies"
        '
        '_fraView_2
        '
        Me._fraView_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraView_2.Controls.Add(Me._txtLinkedName_3)
        Me._fraView_2.Controls.Add(Me._txtLinkedLibrary_3)
        Me._fraView_2.Controls.Add(Me._cmdBrowseView_3)
        Me._fraView_2.Controls.Add(Me._chkEmbeddedView_3)
        Me._fraView_2.Controls.Add(Me._lblTable_3)
        Me._fraView_2.Controls.Add(Me.lblBaseObj)
        Me._fraView_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraView_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraView_2.Location = New System.Drawing.Point(8, 32)
        Me._fraView_2.Name = "_fraView_2"
        Me._fraView_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraView_2.Size = New System.Drawing.Size(420, 74)
        Me._fraView_2.TabIndex = 1
        Me._fraView_2.TabStop = False
        Me._fraView_2.Text = "Report Based On "
        '
        '_txtLinkedName_3
        '
        Me._txtLinkedName_3.AcceptsReturn = True
        Me._txtLinkedName_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedName_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedName_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedName_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedName_3.Location = New System.Drawing.Point(56, 20)
        Me._txtLinkedName_3.MaxLength = 0
        Me._txtLinkedName_3.Name = "_txtLinkedName_3"
        Me._txtLinkedName_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedName_3.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedName_3.TabIndex = 0
        '
        '_txtLinkedLibrary_3
        '
        Me._txtLinkedLibrary_3.AcceptsReturn = True
        Me._txtLinkedLibrary_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedLibrary_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedLibrary_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedLibrary_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedLibrary_3.Location = New System.Drawing.Point(233, 20)
        Me._txtLinkedLibrary_3.MaxLength = 0
        Me._txtLinkedLibrary_3.Name = "_txtLinkedLibrary_3"
        Me._txtLinkedLibrary_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedLibrary_3.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedLibrary_3.TabIndex = 1
        '
        '_cmdBrowseView_3
        '
        Me._cmdBrowseView_3.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowseView_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowseView_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowseView_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowseView_3.Location = New System.Drawing.Point(328, 20)
        Me._cmdBrowseView_3.Name = "_cmdBrowseView_3"
        Me._cmdBrowseView_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowseView_3.Size = New System.Drawing.Size(73, 24)
        Me._cmdBrowseView_3.TabIndex = 2
        Me._cmdBrowseView_3.Text = "Browse"
        Me._cmdBrowseView_3.UseVisualStyleBackColor = False
        '
        '_chkEmbeddedView_3
        '
        Me._chkEmbeddedView_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkEmbeddedView_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkEmbeddedView_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkEmbeddedView_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkEmbeddedView_3.Location = New System.Drawing.Point(56, 49)
        Me._chkEmbeddedView_3.Name = "_chkEmbeddedView_3"
        Me._chkEmbeddedView_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkEmbeddedView_3.Size = New System.Drawing.Size(213, 18)
        Me._chkEmbeddedView_3.TabIndex = 3
        Me._chkEmbeddedView_3.Text = "Embedded SQL"
        Me._chkEmbeddedView_3.UseVisualStyleBackColor = False
        '
        '_lblTable_3
        '
        Me._lblTable_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_3.Location = New System.Drawing.Point(168, 24)
        Me._lblTable_3.Name = "_lblTable_3"
        Me._lblTable_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_3.Size = New System.Drawing.Size(154, 16)
        Me._lblTable_3.TabIndex = 50
        Me._lblTable_3.Text = "Library"
        '
        'lblBaseObj
        '
        Me.lblBaseObj.BackColor = System.Drawing.SystemColors.Control
        Me.lblBaseObj.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBaseObj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaseObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBaseObj.Location = New System.Drawing.Point(12, 24)
        Me.lblBaseObj.Name = "lblBaseObj"
        Me.lblBaseObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBaseObj.Size = New System.Drawing.Size(133, 16)
        Me.lblBaseObj.TabIndex = 49
        Me.lblBaseObj.Text = "View"
        '
        '_lblReport_0
        '
        Me._lblReport_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblReport_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblReport_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_0.Location = New System.Drawing.Point(15, 13)
        Me._lblReport_0.Name = "_lblReport_0"
        Me._lblReport_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_0.Size = New System.Drawing.Size(61, 16)
        Me._lblReport_0.TabIndex = 59
        Me._lblReport_0.Text = "Title"
        '
        '_tabClientReport
        '
        Me._tabClientReport.Controls.Add(Me._fraAttributes_4)
        Me._tabClientReport.Location = New System.Drawing.Point(4, 29)
        Me._tabClientReport.Name = "_tabClientReport"
        Me._tabClientReport.Size = New System.Drawing.Size(433, 268)
        Me._tabClientReport.TabIndex = 4
        Me._tabClientReport.Text = "Client Report"
        Me._tabClientReport.UseVisualStyleBackColor = True
        '
        '_fraAttributes_4
        '
        Me._fraAttributes_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_4.Controls.Add(Me._txtText_4)
        Me._fraAttributes_4.Controls.Add(Me._fraView_4)
        Me._fraAttributes_4.Controls.Add(Me._lblTable_4)
        Me._fraAttributes_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_4.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_4.Name = "_fraAttributes_4"
        Me._fraAttributes_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_4.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_4.TabIndex = 67
        Me._fraAttributes_4.TabStop = False
        '
        '_txtText_4
        '
        Me._txtText_4.AcceptsReturn = True
        Me._txtText_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtText_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtText_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtText_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtText_4.Location = New System.Drawing.Point(91, 10)
        Me._txtText_4.MaxLength = 0
        Me._txtText_4.Name = "_txtText_4"
        Me._txtText_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtText_4.Size = New System.Drawing.Size(334, 20)
        Me._txtText_4.TabIndex = 0
        '
        '_fraView_4
        '
        Me._fraView_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraView_4.Controls.Add(Me._txtLinkedName_4)
        Me._fraView_4.Controls.Add(Me._txtLinkedLibrary_4)
        Me._fraView_4.Controls.Add(Me._cmdBrowseView_4)
        Me._fraView_4.Controls.Add(Me._chkEmbeddedView_4)
        Me._fraView_4.Controls.Add(Me._lblTable_2)
        Me._fraView_4.Controls.Add(Me._lblTable_1)
        Me._fraView_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraView_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraView_4.Location = New System.Drawing.Point(8, 32)
        Me._fraView_4.Name = "_fraView_4"
        Me._fraView_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraView_4.Size = New System.Drawing.Size(420, 74)
        Me._fraView_4.TabIndex = 69
        Me._fraView_4.TabStop = False
        Me._fraView_4.Text = " Client Report Based On "
        '
        '_txtLinkedName_4
        '
        Me._txtLinkedName_4.AcceptsReturn = True
        Me._txtLinkedName_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedName_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedName_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedName_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedName_4.Location = New System.Drawing.Point(56, 20)
        Me._txtLinkedName_4.MaxLength = 0
        Me._txtLinkedName_4.Name = "_txtLinkedName_4"
        Me._txtLinkedName_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedName_4.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedName_4.TabIndex = 0
        '
        '_txtLinkedLibrary_4
        '
        Me._txtLinkedLibrary_4.AcceptsReturn = True
        Me._txtLinkedLibrary_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtLinkedLibrary_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLinkedLibrary_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLinkedLibrary_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLinkedLibrary_4.Location = New System.Drawing.Point(233, 20)
        Me._txtLinkedLibrary_4.MaxLength = 0
        Me._txtLinkedLibrary_4.Name = "_txtLinkedLibrary_4"
        Me._txtLinkedLibrary_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLinkedLibrary_4.Size = New System.Drawing.Size(89, 20)
        Me._txtLinkedLibrary_4.TabIndex = 1
        '
        '_cmdBrowseView_4
        '
        Me._cmdBrowseView_4.BackColor = System.Drawing.Color.Transparent
        Me._cmdBrowseView_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdBrowseView_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdBrowseView_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdBrowseView_4.Location = New System.Drawing.Point(328, 20)
        Me._cmdBrowseView_4.Name = "_cmdBrowseView_4"
        Me._cmdBrowseView_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdBrowseView_4.Size = New System.Drawing.Size(73, 24)
        Me._cmdBrowseView_4.TabIndex = 2
        Me._cmdBrowseView_4.Text = "Browse"
        Me._cmdBrowseView_4.UseVisualStyleBackColor = False
        '
        '_chkEmbeddedView_4
        '
        Me._chkEmbeddedView_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkEmbeddedView_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkEmbeddedView_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkEmbeddedView_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkEmbeddedView_4.Location = New System.Drawing.Point(56, 49)
        Me._chkEmbeddedView_4.Name = "_chkEmbeddedView_4"
        Me._chkEmbeddedView_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkEmbeddedView_4.Size = New System.Drawing.Size(266, 18)
        Me._chkEmbeddedView_4.TabIndex = 3
        Me._chkEmbeddedView_4.Text = "Embedded SQL"
        Me._chkEmbeddedView_4.UseVisualStyleBackColor = False
        '
        '_lblTable_2
        '
        Me._lblTable_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_2.Location = New System.Drawing.Point(168, 24)
        Me._lblTable_2.Name = "_lblTable_2"
        Me._lblTable_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_2.Size = New System.Drawing.Size(133, 16)
        Me._lblTable_2.TabIndex = 75
        Me._lblTable_2.Text = "Library"
        '
        '_lblTable_1
        '
        Me._lblTable_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_1.Location = New System.Drawing.Point(12, 24)
        Me._lblTable_1.Name = "_lblTable_1"
        Me._lblTable_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_1.Size = New System.Drawing.Size(105, 16)
        Me._lblTable_1.TabIndex = 74
        Me._lblTable_1.Text = "View"
        '
        '_lblTable_4
        '
        Me._lblTable_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_4.Location = New System.Drawing.Point(15, 13)
        Me._lblTable_4.Name = "_lblTable_4"
        Me._lblTable_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_4.Size = New System.Drawing.Size(73, 16)
        Me._lblTable_4.TabIndex = 76
        Me._lblTable_4.Text = "Title"
        '
        '_tabScript
        '
        Me._tabScript.Controls.Add(Me._fraAttributes_5)
        Me._tabScript.Location = New System.Drawing.Point(4, 29)
        Me._tabScript.Name = "_tabScript"
        Me._tabScript.Size = New System.Drawing.Size(433, 268)
        Me._tabScript.TabIndex = 5
        Me._tabScript.Text = "Script"
        Me._tabScript.UseVisualStyleBackColor = True
        '
        '_fraAttributes_5
        '
        Me._fraAttributes_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_5.Controls.Add(Me._txtText_5)
        Me._fraAttributes_5.Controls.Add(Me.fraScriptStmts)
        Me._fraAttributes_5.Controls.Add(Me._lblTable_7)
        Me._fraAttributes_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_5.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_5.Name = "_fraAttributes_5"
        Me._fraAttributes_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_5.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_5.TabIndex = 99
        Me._fraAttributes_5.TabStop = False
        '
        '_txtText_5
        '
        Me._txtText_5.AcceptsReturn = True
        Me._txtText_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtText_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtText_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtText_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtText_5.Location = New System.Drawing.Point(91, 10)
        Me._txtText_5.MaxLength = 0
        Me._txtText_5.Name = "_txtText_5"
        Me._txtText_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtText_5.Size = New System.Drawing.Size(334, 20)
        Me._txtText_5.TabIndex = 0
        '
        'fraScriptStmts
        '
        Me.fraScriptStmts.BackColor = System.Drawing.SystemColors.Control
        Me.fraScriptStmts.Controls.Add(Me.rtfScriptStmts)
        Me.fraScriptStmts.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraScriptStmts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraScriptStmts.Location = New System.Drawing.Point(8, 32)
        Me.fraScriptStmts.Name = "fraScriptStmts"
        Me.fraScriptStmts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraScriptStmts.Size = New System.Drawing.Size(419, 223)
        Me.fraScriptStmts.TabIndex = 1
        Me.fraScriptStmts.TabStop = False
        Me.fraScriptStmts.Text = " Script Statements "
        '
        'rtfScriptStmts
        '
        Me.rtfScriptStmts.BackColor = System.Drawing.Color.LightGray
        Me.rtfScriptStmts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfScriptStmts.Location = New System.Drawing.Point(8, 16)
        Me.rtfScriptStmts.Name = "rtfScriptStmts"
        Me.rtfScriptStmts.ReadOnly = True
        Me.rtfScriptStmts.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtfScriptStmts.Size = New System.Drawing.Size(405, 201)
        Me.rtfScriptStmts.TabIndex = 0
        Me.rtfScriptStmts.Text = ""
        '
        '_lblTable_7
        '
        Me._lblTable_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblTable_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTable_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTable_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTable_7.Location = New System.Drawing.Point(15, 13)
        Me._lblTable_7.Name = "_lblTable_7"
        Me._lblTable_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTable_7.Size = New System.Drawing.Size(73, 13)
        Me._lblTable_7.TabIndex = 101
        Me._lblTable_7.Text = "Title"
        '
        '_tabDashboard
        '
        Me._tabDashboard.Controls.Add(Me._fraAttributes_6)
        Me._tabDashboard.Location = New System.Drawing.Point(4, 29)
        Me._tabDashboard.Name = "_tabDashboard"
        Me._tabDashboard.Size = New System.Drawing.Size(433, 268)
        Me._tabDashboard.TabIndex = 10
        Me._tabDashboard.Text = "Dashboard"
        Me._tabDashboard.UseVisualStyleBackColor = True
        '
        '_fraAttributes_6
        '
        Me._fraAttributes_6.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_6.Controls.Add(Me.Label16)
        Me._fraAttributes_6.Controls.Add(Me.Label15)
        Me._fraAttributes_6.Controls.Add(Me.Label14)
        Me._fraAttributes_6.Controls.Add(Me.pnlDashObjects)
        Me._fraAttributes_6.Controls.Add(Me.txtDashboardTitle)
        Me._fraAttributes_6.Controls.Add(Me.Label13)
        Me._fraAttributes_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_6.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_6.Name = "_fraAttributes_6"
        Me._fraAttributes_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_6.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_6.TabIndex = 99
        Me._fraAttributes_6.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(238, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 14)
        Me.Label16.TabIndex = 107
        Me.Label16.Text = "System"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(128, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 14)
        Me.Label15.TabIndex = 106
        Me.Label15.Text = "Library"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 14)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = "Object"
        '
        'pnlDashObjects
        '
        Me.pnlDashObjects.AutoScroll = True
        Me.pnlDashObjects.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDashObjects.Location = New System.Drawing.Point(8, 67)
        Me.pnlDashObjects.Name = "pnlDashObjects"
        Me.pnlDashObjects.Size = New System.Drawing.Size(416, 186)
        Me.pnlDashObjects.TabIndex = 104
        '
        'txtDashboardTitle
        '
        Me.txtDashboardTitle.AcceptsReturn = True
        Me.txtDashboardTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtDashboardTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDashboardTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDashboardTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDashboardTitle.Location = New System.Drawing.Point(91, 10)
        Me.txtDashboardTitle.MaxLength = 50
        Me.txtDashboardTitle.Name = "txtDashboardTitle"
        Me.txtDashboardTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDashboardTitle.Size = New System.Drawing.Size(334, 20)
        Me.txtDashboardTitle.TabIndex = 102
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(15, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 103
        Me.Label13.Text = "Title"
        '
        '_tabVariables
        '
        Me._tabVariables.Controls.Add(Me.grdVariables)
        Me._tabVariables.Controls.Add(Me._fraAttributes_7)
        Me._tabVariables.Location = New System.Drawing.Point(4, 29)
        Me._tabVariables.Name = "_tabVariables"
        Me._tabVariables.Size = New System.Drawing.Size(433, 268)
        Me._tabVariables.TabIndex = 6
        Me._tabVariables.Text = "Variables"
        Me._tabVariables.UseVisualStyleBackColor = True
        '
        'grdVariables
        '
        Me.grdVariables.AllowUserToAddRows = False
        Me.grdVariables.AllowUserToDeleteRows = False
        Me.grdVariables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVariables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.grdVariables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdVariables.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdVariables.Location = New System.Drawing.Point(0, 0)
        Me.grdVariables.Name = "grdVariables"
        Me.grdVariables.ReadOnly = True
        Me.grdVariables.RowHeadersVisible = False
        Me.grdVariables.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.grdVariables.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdVariables.ShowCellErrors = False
        Me.grdVariables.ShowEditingIcon = False
        Me.grdVariables.ShowRowErrors = False
        Me.grdVariables.Size = New System.Drawing.Size(433, 268)
        Me.grdVariables.TabIndex = 78
        '
        'Column1
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        '_fraAttributes_7
        '
        Me._fraAttributes_7.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_7.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_7.Name = "_fraAttributes_7"
        Me._fraAttributes_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_7.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_7.TabIndex = 77
        Me._fraAttributes_7.TabStop = False
        '
        '_tabObject
        '
        Me._tabObject.Controls.Add(Me._fraAttributes_8)
        Me._tabObject.Location = New System.Drawing.Point(4, 29)
        Me._tabObject.Name = "_tabObject"
        Me._tabObject.Size = New System.Drawing.Size(433, 268)
        Me._tabObject.TabIndex = 7
        Me._tabObject.Text = "Object"
        Me._tabObject.UseVisualStyleBackColor = True
        '
        '_fraAttributes_8
        '
        Me._fraAttributes_8.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_3)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_3)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_8)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_7)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_6)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_5)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_4)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_2)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_1)
        Me._fraAttributes_8.Controls.Add(Me._lblObjectProp_0)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_8)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_7)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_6)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_5)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_4)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_2)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_1)
        Me._fraAttributes_8.Controls.Add(Me._lblObject_0)
        Me._fraAttributes_8.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_8.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_8.Name = "_fraAttributes_8"
        Me._fraAttributes_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_8.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_8.TabIndex = 80
        Me._fraAttributes_8.TabStop = False
        '
        '_lblObjectProp_3
        '
        Me._lblObjectProp_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_3.Location = New System.Drawing.Point(164, 88)
        Me._lblObjectProp_3.Name = "_lblObjectProp_3"
        Me._lblObjectProp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_3.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_3.TabIndex = 98
        Me._lblObjectProp_3.Text = "*Create date"
        '
        '_lblObject_3
        '
        Me._lblObject_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_3.Location = New System.Drawing.Point(60, 88)
        Me._lblObject_3.Name = "_lblObject_3"
        Me._lblObject_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_3.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_3.TabIndex = 97
        Me._lblObject_3.Text = "Create date"
        '
        '_lblObjectProp_8
        '
        Me._lblObjectProp_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_8.Location = New System.Drawing.Point(164, 208)
        Me._lblObjectProp_8.Name = "_lblObjectProp_8"
        Me._lblObjectProp_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_8.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_8.TabIndex = 96
        Me._lblObjectProp_8.Text = "*System"
        '
        '_lblObjectProp_7
        '
        Me._lblObjectProp_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_7.Location = New System.Drawing.Point(164, 184)
        Me._lblObjectProp_7.Name = "_lblObjectProp_7"
        Me._lblObjectProp_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_7.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_7.TabIndex = 95
        Me._lblObjectProp_7.Text = "*Days used"
        '
        '_lblObjectProp_6
        '
        Me._lblObjectProp_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_6.Location = New System.Drawing.Point(164, 160)
        Me._lblObjectProp_6.Name = "_lblObjectProp_6"
        Me._lblObjectProp_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_6.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_6.TabIndex = 94
        Me._lblObjectProp_6.Text = "*Last used"
        '
        '_lblObjectProp_5
        '
        Me._lblObjectProp_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_5.Location = New System.Drawing.Point(164, 136)
        Me._lblObjectProp_5.Name = "_lblObjectProp_5"
        Me._lblObjectProp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_5.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_5.TabIndex = 93
        Me._lblObjectProp_5.Text = "*Restore date"
        '
        '_lblObjectProp_4
        '
        Me._lblObjectProp_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_4.Location = New System.Drawing.Point(164, 112)
        Me._lblObjectProp_4.Name = "_lblObjectProp_4"
        Me._lblObjectProp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_4.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_4.TabIndex = 92
        Me._lblObjectProp_4.Text = "*Save date"
        '
        '_lblObjectProp_2
        '
        Me._lblObjectProp_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_2.Location = New System.Drawing.Point(164, 64)
        Me._lblObjectProp_2.Name = "_lblObjectProp_2"
        Me._lblObjectProp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_2.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_2.TabIndex = 91
        Me._lblObjectProp_2.Text = "*Creator"
        '
        '_lblObjectProp_1
        '
        Me._lblObjectProp_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_1.Location = New System.Drawing.Point(164, 40)
        Me._lblObjectProp_1.Name = "_lblObjectProp_1"
        Me._lblObjectProp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_1.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_1.TabIndex = 90
        Me._lblObjectProp_1.Text = "*Owner"
        '
        '_lblObjectProp_0
        '
        Me._lblObjectProp_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblObjectProp_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblObjectProp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObjectProp_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObjectProp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObjectProp_0.Location = New System.Drawing.Point(164, 16)
        Me._lblObjectProp_0.Name = "_lblObjectProp_0"
        Me._lblObjectProp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObjectProp_0.Size = New System.Drawing.Size(160, 19)
        Me._lblObjectProp_0.TabIndex = 89
        Me._lblObjectProp_0.Text = "*Size"
        '
        '_lblObject_8
        '
        Me._lblObject_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_8.Location = New System.Drawing.Point(60, 208)
        Me._lblObject_8.Name = "_lblObject_8"
        Me._lblObject_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_8.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_8.TabIndex = 88
        Me._lblObject_8.Text = "Create system"
        '
        '_lblObject_7
        '
        Me._lblObject_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_7.Location = New System.Drawing.Point(60, 184)
        Me._lblObject_7.Name = "_lblObject_7"
        Me._lblObject_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_7.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_7.TabIndex = 87
        Me._lblObject_7.Text = "Days used"
        '
        '_lblObject_6
        '
        Me._lblObject_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_6.Location = New System.Drawing.Point(60, 160)
        Me._lblObject_6.Name = "_lblObject_6"
        Me._lblObject_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_6.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_6.TabIndex = 86
        Me._lblObject_6.Text = "Last used"
        '
        '_lblObject_5
        '
        Me._lblObject_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_5.Location = New System.Drawing.Point(60, 136)
        Me._lblObject_5.Name = "_lblObject_5"
        Me._lblObject_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_5.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_5.TabIndex = 85
        Me._lblObject_5.Text = "Restore date"
        '
        '_lblObject_4
        '
        Me._lblObject_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_4.Location = New System.Drawing.Point(60, 112)
        Me._lblObject_4.Name = "_lblObject_4"
        Me._lblObject_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_4.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_4.TabIndex = 84
        Me._lblObject_4.Text = "Save date"
        '
        '_lblObject_2
        '
        Me._lblObject_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_2.Location = New System.Drawing.Point(60, 64)
        Me._lblObject_2.Name = "_lblObject_2"
        Me._lblObject_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_2.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_2.TabIndex = 83
        Me._lblObject_2.Text = "Creator"
        '
        '_lblObject_1
        '
        Me._lblObject_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_1.Location = New System.Drawing.Point(60, 40)
        Me._lblObject_1.Name = "_lblObject_1"
        Me._lblObject_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_1.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_1.TabIndex = 82
        Me._lblObject_1.Text = "Owner"
        '
        '_lblObject_0
        '
        Me._lblObject_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblObject_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblObject_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblObject_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblObject_0.Location = New System.Drawing.Point(60, 16)
        Me._lblObject_0.Name = "_lblObject_0"
        Me._lblObject_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblObject_0.Size = New System.Drawing.Size(120, 16)
        Me._lblObject_0.TabIndex = 81
        Me._lblObject_0.Text = "Size"
        '
        '_tabRemarks
        '
        Me._tabRemarks.Controls.Add(Me._fraAttributes_9)
        Me._tabRemarks.Location = New System.Drawing.Point(4, 29)
        Me._tabRemarks.Name = "_tabRemarks"
        Me._tabRemarks.Size = New System.Drawing.Size(433, 268)
        Me._tabRemarks.TabIndex = 8
        Me._tabRemarks.Text = "Remarks"
        Me._tabRemarks.UseVisualStyleBackColor = True
        '
        '_fraAttributes_9
        '
        Me._fraAttributes_9.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_9.Controls.Add(Me.txtRemarks)
        Me._fraAttributes_9.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_9.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_9.Name = "_fraAttributes_9"
        Me._fraAttributes_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_9.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_9.TabIndex = 106
        Me._fraAttributes_9.TabStop = False
        '
        'txtRemarks
        '
        Me.txtRemarks.AcceptsReturn = True
        Me.txtRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRemarks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRemarks.Location = New System.Drawing.Point(4, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRemarks.Size = New System.Drawing.Size(425, 245)
        Me.txtRemarks.TabIndex = 107
        Me.txtRemarks.Text = "You must have SEQUEL version x.x.x or higher to use extended object remarks." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        '_tabPDFoverlay
        '
        Me._tabPDFoverlay.Controls.Add(Me._fraAttributes_10)
        Me._tabPDFoverlay.Location = New System.Drawing.Point(4, 29)
        Me._tabPDFoverlay.Name = "_tabPDFoverlay"
        Me._tabPDFoverlay.Size = New System.Drawing.Size(433, 268)
        Me._tabPDFoverlay.TabIndex = 9
        Me._tabPDFoverlay.Text = "PDF"
        Me._tabPDFoverlay.UseVisualStyleBackColor = True
        '
        '_fraAttributes_10
        '
        Me._fraAttributes_10.BackColor = System.Drawing.SystemColors.Control
        Me._fraAttributes_10.Controls.Add(Me.cmdShowOverlay)
        Me._fraAttributes_10.Controls.Add(Me.cboPageSize)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_0)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_1)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_2)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_3)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_4)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_5)
        Me._fraAttributes_10.Controls.Add(Me._txtPDF_6)
        Me._fraAttributes_10.Controls.Add(Me.lvwImages)
        Me._fraAttributes_10.Controls.Add(Me._label1_1)
        Me._fraAttributes_10.Controls.Add(Me._label1_3)
        Me._fraAttributes_10.Controls.Add(Me._label1_4)
        Me._fraAttributes_10.Controls.Add(Me._label1_5)
        Me._fraAttributes_10.Controls.Add(Me._label1_6)
        Me._fraAttributes_10.Controls.Add(Me._label1_7)
        Me._fraAttributes_10.Controls.Add(Me.lblPageSize)
        Me._fraAttributes_10.Controls.Add(Me._label1_2)
        Me._fraAttributes_10.Controls.Add(Me._label1_8)
        Me._fraAttributes_10.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraAttributes_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraAttributes_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraAttributes_10.Location = New System.Drawing.Point(0, 0)
        Me._fraAttributes_10.Name = "_fraAttributes_10"
        Me._fraAttributes_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraAttributes_10.Size = New System.Drawing.Size(433, 268)
        Me._fraAttributes_10.TabIndex = 0
        Me._fraAttributes_10.TabStop = False
        Me._fraAttributes_10.Text = "PDF Attributes"
        '
        'cmdShowOverlay
        '
        Me.cmdShowOverlay.BackColor = System.Drawing.Color.Transparent
        Me.cmdShowOverlay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowOverlay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowOverlay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowOverlay.Location = New System.Drawing.Point(136, 228)
        Me.cmdShowOverlay.Name = "cmdShowOverlay"
        Me.cmdShowOverlay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowOverlay.Size = New System.Drawing.Size(161, 25)
        Me.cmdShowOverlay.TabIndex = 10
        Me.cmdShowOverlay.Text = "Edit Image Layout..."
        Me.cmdShowOverlay.UseVisualStyleBackColor = False
        '
        'cboPageSize
        '
        Me.cboPageSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboPageSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPageSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPageSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPageSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPageSize.FormattingEnabled = True
        Me.cboPageSize.Location = New System.Drawing.Point(89, 122)
        Me.cboPageSize.Name = "cboPageSize"
        Me.cboPageSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPageSize.Size = New System.Drawing.Size(113, 22)
        Me.cboPageSize.TabIndex = 7
        '
        '_txtPDF_0
        '
        Me._txtPDF_0.AcceptsReturn = True
        Me._txtPDF_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_0.Location = New System.Drawing.Point(64, 24)
        Me._txtPDF_0.MaxLength = 60
        Me._txtPDF_0.Multiline = True
        Me._txtPDF_0.Name = "_txtPDF_0"
        Me._txtPDF_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_0.Size = New System.Drawing.Size(145, 23)
        Me._txtPDF_0.TabIndex = 0
        '
        '_txtPDF_1
        '
        Me._txtPDF_1.AcceptsReturn = True
        Me._txtPDF_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_1.Location = New System.Drawing.Point(285, 22)
        Me._txtPDF_1.MaxLength = 60
        Me._txtPDF_1.Multiline = True
        Me._txtPDF_1.Name = "_txtPDF_1"
        Me._txtPDF_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_1.Size = New System.Drawing.Size(145, 23)
        Me._txtPDF_1.TabIndex = 1
        '
        '_txtPDF_2
        '
        Me._txtPDF_2.AcceptsReturn = True
        Me._txtPDF_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_2.Location = New System.Drawing.Point(64, 48)
        Me._txtPDF_2.MaxLength = 30
        Me._txtPDF_2.Name = "_txtPDF_2"
        Me._txtPDF_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_2.Size = New System.Drawing.Size(145, 20)
        Me._txtPDF_2.TabIndex = 2
        '
        '_txtPDF_3
        '
        Me._txtPDF_3.AcceptsReturn = True
        Me._txtPDF_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_3.Location = New System.Drawing.Point(285, 47)
        Me._txtPDF_3.MaxLength = 30
        Me._txtPDF_3.Name = "_txtPDF_3"
        Me._txtPDF_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_3.Size = New System.Drawing.Size(145, 20)
        Me._txtPDF_3.TabIndex = 3
        '
        '_txtPDF_4
        '
        Me._txtPDF_4.AcceptsReturn = True
        Me._txtPDF_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_4.Location = New System.Drawing.Point(89, 96)
        Me._txtPDF_4.MaxLength = 256
        Me._txtPDF_4.Multiline = True
        Me._txtPDF_4.Name = "_txtPDF_4"
        Me._txtPDF_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_4.Size = New System.Drawing.Size(341, 23)
        Me._txtPDF_4.TabIndex = 6
        '
        '_txtPDF_5
        '
        Me._txtPDF_5.AcceptsReturn = True
        Me._txtPDF_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtPDF_5.Location = New System.Drawing.Point(89, 72)
        Me._txtPDF_5.MaxLength = 30
        Me._txtPDF_5.Name = "_txtPDF_5"
        Me._txtPDF_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_5.Size = New System.Drawing.Size(120, 20)
        Me._txtPDF_5.TabIndex = 4
        '
        '_txtPDF_6
        '
        Me._txtPDF_6.AcceptsReturn = True
        Me._txtPDF_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtPDF_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPDF_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPDF_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPDF_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtPDF_6.Location = New System.Drawing.Point(285, 72)
        Me._txtPDF_6.MaxLength = 30
        Me._txtPDF_6.Name = "_txtPDF_6"
        Me._txtPDF_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPDF_6.Size = New System.Drawing.Size(145, 20)
        Me._txtPDF_6.TabIndex = 5
        '
        'lvwImages
        '
        Me.lvwImages.BackColor = System.Drawing.SystemColors.Window
        Me.lvwImages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwImages_ColumnHeader_1, Me._lvwImages_ColumnHeader_2, Me._lvwImages_ColumnHeader_3, Me._lvwImages_ColumnHeader_4, Me._lvwImages_ColumnHeader_5, Me._lvwImages_ColumnHeader_6})
        Me.lvwImages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwImages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwImages.FullRowSelect = True
        Me.lvwImages.HideSelection = False
        Me.lvwImages.Location = New System.Drawing.Point(8, 152)
        Me.lvwImages.Name = "lvwImages"
        Me.lvwImages.Size = New System.Drawing.Size(413, 69)
        Me.lvwImages.TabIndex = 9
        Me.lvwImages.UseCompatibleStateImageBehavior = False
        Me.lvwImages.View = System.Windows.Forms.View.Details
        '
        '_lvwImages_ColumnHeader_1
        '
        Me._lvwImages_ColumnHeader_1.Text = "Seq"
        Me._lvwImages_ColumnHeader_1.Width = 68
        '
        '_lvwImages_ColumnHeader_2
        '
        Me._lvwImages_ColumnHeader_2.Text = "Image"
        Me._lvwImages_ColumnHeader_2.Width = 170
        '
        '_lvwImages_ColumnHeader_3
        '
        Me._lvwImages_ColumnHeader_3.Text = "Scale"
        Me._lvwImages_ColumnHeader_3.Width = 127
        '
        '_lvwImages_ColumnHeader_4
        '
        Me._lvwImages_ColumnHeader_4.Text = "Down"
        Me._lvwImages_ColumnHeader_4.Width = 127
        '
        '_lvwImages_ColumnHeader_5
        '
        Me._lvwImages_ColumnHeader_5.Text = "Across"
        Me._lvwImages_ColumnHeader_5.Width = 127
        '
        '_lvwImages_ColumnHeader_6
        '
        Me._lvwImages_ColumnHeader_6.Text = "Path"
        Me._lvwImages_ColumnHeader_6.Width = 170
        '
        '_label1_1
        '
        Me._label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_1.Location = New System.Drawing.Point(8, 124)
        Me._label1_1.Name = "_label1_1"
        Me._label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_1.Size = New System.Drawing.Size(120, 17)
        Me._label1_1.TabIndex = 134
        Me._label1_1.Text = "Page Size"
        '
        '_label1_3
        '
        Me._label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_3.Location = New System.Drawing.Point(8, 25)
        Me._label1_3.Name = "_label1_3"
        Me._label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_3.Size = New System.Drawing.Size(120, 17)
        Me._label1_3.TabIndex = 133
        Me._label1_3.Text = "Title"
        '
        '_label1_4
        '
        Me._label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_4.Location = New System.Drawing.Point(215, 27)
        Me._label1_4.Name = "_label1_4"
        Me._label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_4.Size = New System.Drawing.Size(120, 17)
        Me._label1_4.TabIndex = 132
        Me._label1_4.Text = "Subject"
        '
        '_label1_5
        '
        Me._label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_5.Location = New System.Drawing.Point(8, 51)
        Me._label1_5.Name = "_label1_5"
        Me._label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_5.Size = New System.Drawing.Size(120, 17)
        Me._label1_5.TabIndex = 131
        Me._label1_5.Text = "Author"
        '
        '_label1_6
        '
        Me._label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_6.Location = New System.Drawing.Point(215, 51)
        Me._label1_6.Name = "_label1_6"
        Me._label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_6.Size = New System.Drawing.Size(120, 17)
        Me._label1_6.TabIndex = 130
        Me._label1_6.Text = "Creator"
        '
        '_label1_7
        '
        Me._label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_7.Location = New System.Drawing.Point(8, 99)
        Me._label1_7.Name = "_label1_7"
        Me._label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_7.Size = New System.Drawing.Size(120, 17)
        Me._label1_7.TabIndex = 129
        Me._label1_7.Text = "Keywords"
        '
        'lblPageSize
        '
        Me.lblPageSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblPageSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPageSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPageSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPageSize.Location = New System.Drawing.Point(208, 124)
        Me.lblPageSize.Name = "lblPageSize"
        Me.lblPageSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPageSize.Size = New System.Drawing.Size(160, 17)
        Me.lblPageSize.TabIndex = 8
        Me.lblPageSize.Text = "8.5 x 11 in."
        '
        '_label1_2
        '
        Me._label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_2.Location = New System.Drawing.Point(8, 75)
        Me._label1_2.Name = "_label1_2"
        Me._label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_2.Size = New System.Drawing.Size(120, 17)
        Me._label1_2.TabIndex = 127
        Me._label1_2.Text = "Owner Pwd"
        '
        '_label1_8
        '
        Me._label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._label1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._label1_8.Location = New System.Drawing.Point(215, 75)
        Me._label1_8.Name = "_label1_8"
        Me._label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._label1_8.Size = New System.Drawing.Size(120, 17)
        Me._label1_8.TabIndex = 126
        Me._label1_8.Text = "User Pwd"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(360, 308)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(69, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(280, 308)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(69, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(200, 308)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(69, 25)
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\user1\Local Settings\Application Data\Microsoft\VisualS" & _
            "tudio\8.0\ProjectAssemblies\k3zmnpke01\viewpoint.chm"
        '
        'frmObjAtr
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(444, 337)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.tabAttributes)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "74")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(48, 52)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmObjAtr"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SEQUEL Properties"
        Me.tabAttributes.ResumeLayout(False)
        Me._tabView.ResumeLayout(False)
        Me._fraAttributes_0.ResumeLayout(False)
        Me._fraAttributes_0.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me._tabSQL.ResumeLayout(False)
        Me._fraAttributes_1.ResumeLayout(False)
        Me._fraAttributes_1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me._tabTable.ResumeLayout(False)
        Me._fraAttributes_2.ResumeLayout(False)
        Me._fraAttributes_2.PerformLayout()
        Me._fraView_1.ResumeLayout(False)
        Me._fraView_1.PerformLayout()
        Me._tabReport.ResumeLayout(False)
        Me._fraAttributes_3.ResumeLayout(False)
        Me._fraAttributes_3.PerformLayout()
        Me.fraReport.ResumeLayout(False)
        Me.fraReport.PerformLayout()
        Me._fraView_2.ResumeLayout(False)
        Me._fraView_2.PerformLayout()
        Me._tabClientReport.ResumeLayout(False)
        Me._fraAttributes_4.ResumeLayout(False)
        Me._fraAttributes_4.PerformLayout()
        Me._fraView_4.ResumeLayout(False)
        Me._fraView_4.PerformLayout()
        Me._tabScript.ResumeLayout(False)
        Me._fraAttributes_5.ResumeLayout(False)
        Me._fraAttributes_5.PerformLayout()
        Me.fraScriptStmts.ResumeLayout(False)
        Me._tabDashboard.ResumeLayout(False)
        Me._fraAttributes_6.ResumeLayout(False)
        Me._fraAttributes_6.PerformLayout()
        Me._tabVariables.ResumeLayout(False)
        CType(Me.grdVariables, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabObject.ResumeLayout(False)
        Me._fraAttributes_8.ResumeLayout(False)
        Me._tabRemarks.ResumeLayout(False)
        Me._fraAttributes_9.ResumeLayout(False)
        Me._fraAttributes_9.PerformLayout()
        Me._tabPDFoverlay.ResumeLayout(False)
        Me._fraAttributes_10.ResumeLayout(False)
        Me._fraAttributes_10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
