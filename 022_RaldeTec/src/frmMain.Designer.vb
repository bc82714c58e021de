<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.textboxInstallLib = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.textboxTEST = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbuttonManual = New System.Windows.Forms.RadioButton()
        Me.rbuttonAuto = New System.Windows.Forms.RadioButton()
        Me.chkboxTurnServiceON = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.bntCancel = New System.Windows.Forms.Button()
        Me.textboxSerDesc = New System.Windows.Forms.TextBox()
        Me.textboxServiceName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.textboxDataQName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.textboxDataQLib = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.cboHost = New System.Windows.Forms.ComboBox()
        Me.textboxPassword = New System.Windows.Forms.TextBox()
        Me.textboxUserID = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.buttonTab2UserID = New System.Windows.Forms.Button()
        Me.buttonTab2Debug = New System.Windows.Forms.Button()
        Me.buttonTab2Delete = New System.Windows.Forms.Button()
        Me.buttonTab2StopSrv = New System.Windows.Forms.Button()
        Me.buttonTab2StartSrv = New System.Windows.Forms.Button()
        Me.gridView = New System.Windows.Forms.DataGridView()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLib = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDebugFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHiddenUserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.TabPage2.SuspendLayout
        CType(Me.gridView,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(1, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(615, 471)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.textboxInstallLib)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.textboxTEST)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.chkboxTurnServiceON)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.btnHelp)
        Me.TabPage1.Controls.Add(Me.bntCancel)
        Me.TabPage1.Controls.Add(Me.textboxSerDesc)
        Me.TabPage1.Controls.Add(Me.textboxServiceName)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.textboxDataQName)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.textboxDataQLib)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.btnCreate)
        Me.TabPage1.Controls.Add(Me.cboHost)
        Me.TabPage1.Controls.Add(Me.textboxPassword)
        Me.TabPage1.Controls.Add(Me.textboxUserID)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(607, 445)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Create New Listener"
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(16, 380)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "TEST ONLY "
        Me.Label11.Visible = false
        '
        'textboxInstallLib
        '
        Me.textboxInstallLib.Location = New System.Drawing.Point(149, 138)
        Me.textboxInstallLib.MaxLength = 10
        Me.textboxInstallLib.Name = "textboxInstallLib"
        Me.textboxInstallLib.Size = New System.Drawing.Size(185, 20)
        Me.textboxInstallLib.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(38, 142)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Product library"
        '
        'textboxTEST
        '
        Me.textboxTEST.Location = New System.Drawing.Point(19, 396)
        Me.textboxTEST.Name = "textboxTEST"
        Me.textboxTEST.Size = New System.Drawing.Size(249, 20)
        Me.textboxTEST.TabIndex = 43
        Me.textboxTEST.Visible = false
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbuttonManual)
        Me.GroupBox1.Controls.Add(Me.rbuttonAuto)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(382, 291)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 81)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Service Startup Type"
        '
        'rbuttonManual
        '
        Me.rbuttonManual.AutoSize = true
        Me.rbuttonManual.Location = New System.Drawing.Point(18, 26)
        Me.rbuttonManual.Name = "rbuttonManual"
        Me.rbuttonManual.Size = New System.Drawing.Size(60, 17)
        Me.rbuttonManual.TabIndex = 14
        Me.rbuttonManual.Text = "Manual"
        Me.rbuttonManual.UseVisualStyleBackColor = true
        '
        'rbuttonAuto
        '
        Me.rbuttonAuto.AutoSize = true
        Me.rbuttonAuto.Checked = true
        Me.rbuttonAuto.Location = New System.Drawing.Point(18, 51)
        Me.rbuttonAuto.Name = "rbuttonAuto"
        Me.rbuttonAuto.Size = New System.Drawing.Size(72, 17)
        Me.rbuttonAuto.TabIndex = 15
        Me.rbuttonAuto.TabStop = true
        Me.rbuttonAuto.Text = "Automatic"
        Me.rbuttonAuto.UseVisualStyleBackColor = true
        '
        'chkboxTurnServiceON
        '
        Me.chkboxTurnServiceON.AutoSize = true
        Me.chkboxTurnServiceON.Location = New System.Drawing.Point(400, 217)
        Me.chkboxTurnServiceON.Name = "chkboxTurnServiceON"
        Me.chkboxTurnServiceON.Size = New System.Drawing.Size(90, 17)
        Me.chkboxTurnServiceON.TabIndex = 9
        Me.chkboxTurnServiceON.Text = "Start Service "
        Me.chkboxTurnServiceON.UseVisualStyleBackColor = true
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(577, 41)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(587, 50)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(495, 396)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 23)
        Me.btnHelp.TabIndex = 13
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = true
        '
        'bntCancel
        '
        Me.bntCancel.Location = New System.Drawing.Point(405, 396)
        Me.bntCancel.Name = "bntCancel"
        Me.bntCancel.Size = New System.Drawing.Size(75, 23)
        Me.bntCancel.TabIndex = 12
        Me.bntCancel.Text = "Cancel"
        Me.bntCancel.UseVisualStyleBackColor = true
        '
        'textboxSerDesc
        '
        Me.textboxSerDesc.Location = New System.Drawing.Point(149, 251)
        Me.textboxSerDesc.Name = "textboxSerDesc"
        Me.textboxSerDesc.Size = New System.Drawing.Size(308, 20)
        Me.textboxSerDesc.TabIndex = 6
        '
        'textboxServiceName
        '
        Me.textboxServiceName.Location = New System.Drawing.Point(149, 214)
        Me.textboxServiceName.MaxLength = 30
        Me.textboxServiceName.Name = "textboxServiceName"
        Me.textboxServiceName.Size = New System.Drawing.Size(185, 20)
        Me.textboxServiceName.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(38, 255)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Description"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(38, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Service Name"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(38, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Data Queue Name"
        '
        'textboxDataQName
        '
        Me.textboxDataQName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textboxDataQName.Location = New System.Drawing.Point(149, 176)
        Me.textboxDataQName.MaxLength = 10
        Me.textboxDataQName.Name = "textboxDataQName"
        Me.textboxDataQName.Size = New System.Drawing.Size(119, 20)
        Me.textboxDataQName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(38, 334)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Password"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(285, 180)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "in Library"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(38, 294)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "User ID"
        '
        'textboxDataQLib
        '
        Me.textboxDataQLib.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textboxDataQLib.Location = New System.Drawing.Point(338, 176)
        Me.textboxDataQLib.MaxLength = 10
        Me.textboxDataQLib.Name = "textboxDataQLib"
        Me.textboxDataQLib.Size = New System.Drawing.Size(119, 20)
        Me.textboxDataQLib.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(38, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Sequel Host Name"
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(305, 396)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(85, 23)
        Me.btnCreate.TabIndex = 11
        Me.btnCreate.Text = "Create Service"
        Me.btnCreate.UseVisualStyleBackColor = true
        '
        'cboHost
        '
        Me.cboHost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHost.FormattingEnabled = true
        Me.cboHost.Location = New System.Drawing.Point(149, 100)
        Me.cboHost.Name = "cboHost"
        Me.cboHost.Size = New System.Drawing.Size(184, 21)
        Me.cboHost.TabIndex = 1
        '
        'textboxPassword
        '
        Me.textboxPassword.Location = New System.Drawing.Point(149, 330)
        Me.textboxPassword.Name = "textboxPassword"
        Me.textboxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textboxPassword.Size = New System.Drawing.Size(156, 20)
        Me.textboxPassword.TabIndex = 8
        '
        'textboxUserID
        '
        Me.textboxUserID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textboxUserID.Location = New System.Drawing.Point(149, 290)
        Me.textboxUserID.MaxLength = 10
        Me.textboxUserID.Name = "textboxUserID"
        Me.textboxUserID.Size = New System.Drawing.Size(156, 20)
        Me.textboxUserID.TabIndex = 7
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TabPage2.Controls.Add(Me.buttonTab2UserID)
        Me.TabPage2.Controls.Add(Me.buttonTab2Debug)
        Me.TabPage2.Controls.Add(Me.buttonTab2Delete)
        Me.TabPage2.Controls.Add(Me.buttonTab2StopSrv)
        Me.TabPage2.Controls.Add(Me.buttonTab2StartSrv)
        Me.TabPage2.Controls.Add(Me.gridView)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(607, 445)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Manage Listeners"
        '
        'buttonTab2UserID
        '
        Me.buttonTab2UserID.Location = New System.Drawing.Point(513, 411)
        Me.buttonTab2UserID.Name = "buttonTab2UserID"
        Me.buttonTab2UserID.Size = New System.Drawing.Size(139, 23)
        Me.buttonTab2UserID.TabIndex = 5
        Me.buttonTab2UserID.Text = "Update UserID/Password"
        Me.buttonTab2UserID.UseVisualStyleBackColor = true
        '
        'buttonTab2Debug
        '
        Me.buttonTab2Debug.Location = New System.Drawing.Point(398, 411)
        Me.buttonTab2Debug.Name = "buttonTab2Debug"
        Me.buttonTab2Debug.Size = New System.Drawing.Size(109, 23)
        Me.buttonTab2Debug.TabIndex = 4
        Me.buttonTab2Debug.Text = "Debug OFF/ON"
        Me.buttonTab2Debug.UseVisualStyleBackColor = true
        '
        'buttonTab2Delete
        '
        Me.buttonTab2Delete.Location = New System.Drawing.Point(317, 411)
        Me.buttonTab2Delete.Name = "buttonTab2Delete"
        Me.buttonTab2Delete.Size = New System.Drawing.Size(75, 23)
        Me.buttonTab2Delete.TabIndex = 3
        Me.buttonTab2Delete.Text = "Delete"
        Me.buttonTab2Delete.UseVisualStyleBackColor = true
        '
        'buttonTab2StopSrv
        '
        Me.buttonTab2StopSrv.Location = New System.Drawing.Point(236, 411)
        Me.buttonTab2StopSrv.Name = "buttonTab2StopSrv"
        Me.buttonTab2StopSrv.Size = New System.Drawing.Size(75, 23)
        Me.buttonTab2StopSrv.TabIndex = 2
        Me.buttonTab2StopSrv.Text = "Stop"
        Me.buttonTab2StopSrv.UseVisualStyleBackColor = true
        '
        'buttonTab2StartSrv
        '
        Me.buttonTab2StartSrv.Location = New System.Drawing.Point(155, 411)
        Me.buttonTab2StartSrv.Name = "buttonTab2StartSrv"
        Me.buttonTab2StartSrv.Size = New System.Drawing.Size(75, 23)
        Me.buttonTab2StartSrv.TabIndex = 1
        Me.buttonTab2StartSrv.Text = "Start"
        Me.buttonTab2StartSrv.UseVisualStyleBackColor = true
        '
        'gridView
        '
        Me.gridView.AllowUserToAddRows = false
        Me.gridView.AllowUserToDeleteRows = false
        Me.gridView.AllowUserToResizeRows = false
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.gridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.gridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.gridView.BackgroundColor = System.Drawing.SystemColors.Control
        Me.gridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStatus, Me.colName, Me.colHost, Me.colQName, Me.colLib, Me.colDebugFlag, Me.colDesc, Me.colHiddenUserID})
        Me.gridView.Location = New System.Drawing.Point(3, 0)
        Me.gridView.MultiSelect = false
        Me.gridView.Name = "gridView"
        Me.gridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridView.Size = New System.Drawing.Size(602, 390)
        Me.gridView.TabIndex = 0
        '
        'colStatus
        '
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = true
        Me.colStatus.Width = 62
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.MaxInputLength = 30
        Me.colName.MinimumWidth = 10
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = true
        Me.colName.Width = 60
        '
        'colHost
        '
        Me.colHost.HeaderText = "Host"
        Me.colHost.Name = "colHost"
        Me.colHost.ReadOnly = true
        Me.colHost.Width = 54
        '
        'colQName
        '
        Me.colQName.HeaderText = "Data Queue"
        Me.colQName.Name = "colQName"
        Me.colQName.ReadOnly = true
        Me.colQName.Width = 90
        '
        'colLib
        '
        Me.colLib.HeaderText = "Product Library"
        Me.colLib.Name = "colLib"
        Me.colLib.ReadOnly = true
        Me.colLib.Width = 103
        '
        'colDebugFlag
        '
        Me.colDebugFlag.HeaderText = "Debug"
        Me.colDebugFlag.Name = "colDebugFlag"
        Me.colDebugFlag.ReadOnly = true
        Me.colDebugFlag.Width = 64
        '
        'colDesc
        '
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = true
        Me.colDesc.Width = 85
        '
        'colHiddenUserID
        '
        Me.colHiddenUserID.HeaderText = "Hidden User ID"
        Me.colHiddenUserID.Name = "colHiddenUserID"
        Me.colHiddenUserID.ReadOnly = true
        Me.colHiddenUserID.Visible = false
        Me.colHiddenUserID.Width = 105
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 481)
        Me.Controls.Add(Me.TabControl1)
        Me.HelpProvider1.SetHelpKeyword(Me, "100")
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MaximumSize = New System.Drawing.Size(635, 520)
        Me.MinimizeBox = false
        Me.MinimumSize = New System.Drawing.Size(635, 520)
        Me.Name = "frmMain"
        Me.HelpProvider1.SetShowHelp(Me, true)
        Me.Text = "Viewpoint Listener Installer"
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.TabPage1.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.TabPage2.ResumeLayout(false)
        CType(Me.gridView,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents textboxInstallLib As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents textboxTEST As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbuttonManual As System.Windows.Forms.RadioButton
    Friend WithEvents rbuttonAuto As System.Windows.Forms.RadioButton
    Friend WithEvents chkboxTurnServiceON As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents bntCancel As System.Windows.Forms.Button
    Friend WithEvents textboxSerDesc As System.Windows.Forms.TextBox
    Friend WithEvents textboxServiceName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents textboxDataQName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents textboxDataQLib As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents cboHost As System.Windows.Forms.ComboBox
    Friend WithEvents textboxPassword As System.Windows.Forms.TextBox
    Friend WithEvents textboxUserID As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gridView As System.Windows.Forms.DataGridView
    Friend WithEvents buttonTab2Delete As System.Windows.Forms.Button
    Friend WithEvents buttonTab2StopSrv As System.Windows.Forms.Button
    Friend WithEvents buttonTab2StartSrv As System.Windows.Forms.Button
    Friend WithEvents buttonTab2Debug As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents buttonTab2UserID As System.Windows.Forms.Button
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLib As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDebugFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHiddenUserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
