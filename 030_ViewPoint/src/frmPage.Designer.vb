<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPage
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
    Public WithEvents picSizer As System.Windows.Forms.PictureBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPage))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picSizer = New System.Windows.Forms.PictureBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.fraFooter = New System.Windows.Forms.GroupBox
        Me.txtFooter = New System.Windows.Forms.TextBox
        Me.txtFooterC = New System.Windows.Forms.TextBox
        Me.txtFooterR = New System.Windows.Forms.TextBox
        Me._lblFooter_0 = New System.Windows.Forms.Label
        Me._lblFooter_1 = New System.Windows.Forms.Label
        Me._lblFooter_2 = New System.Windows.Forms.Label
        Me.fraHeader = New System.Windows.Forms.GroupBox
        Me.txtHeaderR = New System.Windows.Forms.TextBox
        Me.txtHeaderC = New System.Windows.Forms.TextBox
        Me.txtHeader = New System.Windows.Forms.TextBox
        Me._lblHeader_2 = New System.Windows.Forms.Label
        Me._lblHeader_1 = New System.Windows.Forms.Label
        Me._lblHeader_0 = New System.Windows.Forms.Label
        Me.fraOrient = New System.Windows.Forms.GroupBox
        Me._imgOrient_0 = New System.Windows.Forms.PictureBox
        Me._optOrient_1 = New System.Windows.Forms.RadioButton
        Me._optOrient_0 = New System.Windows.Forms.RadioButton
        Me._imgOrient_1 = New System.Windows.Forms.PictureBox
        Me.fraMargins = New System.Windows.Forms.GroupBox
        Me.txtLMarg = New System.Windows.Forms.TextBox
        Me.txtBMarg = New System.Windows.Forms.TextBox
        Me.txtTMarg = New System.Windows.Forms.TextBox
        Me.txtRMarg = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.picSizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFooter.SuspendLayout()
        Me.fraHeader.SuspendLayout()
        Me.fraOrient.SuspendLayout()
        CType(Me._imgOrient_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._imgOrient_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraMargins.SuspendLayout()
        Me.SuspendLayout()
        '
        'picSizer
        '
        Me.picSizer.BackColor = System.Drawing.SystemColors.Control
        Me.picSizer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSizer.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSizer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSizer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSizer.Location = New System.Drawing.Point(207, 168)
        Me.picSizer.Name = "picSizer"
        Me.picSizer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSizer.Size = New System.Drawing.Size(57, 25)
        Me.picSizer.TabIndex = 31
        Me.picSizer.TabStop = False
        Me.picSizer.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(406, 237)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(73, 28)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(327, 237)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(73, 28)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'fraFooter
        '
        Me.fraFooter.Controls.Add(Me.txtFooter)
        Me.fraFooter.Controls.Add(Me.txtFooterC)
        Me.fraFooter.Controls.Add(Me.txtFooterR)
        Me.fraFooter.Controls.Add(Me._lblFooter_0)
        Me.fraFooter.Controls.Add(Me._lblFooter_1)
        Me.fraFooter.Controls.Add(Me._lblFooter_2)
        Me.fraFooter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFooter.Location = New System.Drawing.Point(6, 86)
        Me.fraFooter.Name = "fraFooter"
        Me.fraFooter.Size = New System.Drawing.Size(489, 57)
        Me.fraFooter.TabIndex = 1
        Me.fraFooter.TabStop = False
        Me.fraFooter.Text = "Footer"
        '
        'txtFooter
        '
        Me.txtFooter.AcceptsReturn = True
        Me.txtFooter.BackColor = System.Drawing.SystemColors.Window
        Me.txtFooter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFooter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFooter.Location = New System.Drawing.Point(4, 31)
        Me.txtFooter.MaxLength = 0
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFooter.Size = New System.Drawing.Size(157, 20)
        Me.txtFooter.TabIndex = 0
        '
        'txtFooterC
        '
        Me.txtFooterC.AcceptsReturn = True
        Me.txtFooterC.BackColor = System.Drawing.SystemColors.Window
        Me.txtFooterC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFooterC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooterC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFooterC.Location = New System.Drawing.Point(166, 31)
        Me.txtFooterC.MaxLength = 0
        Me.txtFooterC.Name = "txtFooterC"
        Me.txtFooterC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFooterC.Size = New System.Drawing.Size(157, 20)
        Me.txtFooterC.TabIndex = 1
        Me.txtFooterC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFooterR
        '
        Me.txtFooterR.AcceptsReturn = True
        Me.txtFooterR.BackColor = System.Drawing.SystemColors.Window
        Me.txtFooterR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFooterR.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooterR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFooterR.Location = New System.Drawing.Point(326, 31)
        Me.txtFooterR.MaxLength = 0
        Me.txtFooterR.Name = "txtFooterR"
        Me.txtFooterR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFooterR.Size = New System.Drawing.Size(157, 20)
        Me.txtFooterR.TabIndex = 2
        Me.txtFooterR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblFooter_0
        '
        Me._lblFooter_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFooter_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFooter_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFooter_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFooter_0.Location = New System.Drawing.Point(7, 16)
        Me._lblFooter_0.Name = "_lblFooter_0"
        Me._lblFooter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFooter_0.Size = New System.Drawing.Size(121, 17)
        Me._lblFooter_0.TabIndex = 33
        Me._lblFooter_0.Text = "Left Align"
        '
        '_lblFooter_1
        '
        Me._lblFooter_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFooter_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFooter_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFooter_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFooter_1.Location = New System.Drawing.Point(167, 16)
        Me._lblFooter_1.Name = "_lblFooter_1"
        Me._lblFooter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFooter_1.Size = New System.Drawing.Size(161, 17)
        Me._lblFooter_1.TabIndex = 32
        Me._lblFooter_1.Text = "Center"
        Me._lblFooter_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFooter_2
        '
        Me._lblFooter_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblFooter_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFooter_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFooter_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFooter_2.Location = New System.Drawing.Point(327, 16)
        Me._lblFooter_2.Name = "_lblFooter_2"
        Me._lblFooter_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFooter_2.Size = New System.Drawing.Size(154, 17)
        Me._lblFooter_2.TabIndex = 31
        Me._lblFooter_2.Text = "Right Align"
        Me._lblFooter_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraHeader
        '
        Me.fraHeader.Controls.Add(Me.txtHeaderR)
        Me.fraHeader.Controls.Add(Me.txtHeaderC)
        Me.fraHeader.Controls.Add(Me.txtHeader)
        Me.fraHeader.Controls.Add(Me._lblHeader_2)
        Me.fraHeader.Controls.Add(Me._lblHeader_1)
        Me.fraHeader.Controls.Add(Me._lblHeader_0)
        Me.fraHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraHeader.Location = New System.Drawing.Point(6, 12)
        Me.fraHeader.Name = "fraHeader"
        Me.fraHeader.Size = New System.Drawing.Size(489, 59)
        Me.fraHeader.TabIndex = 0
        Me.fraHeader.TabStop = False
        Me.fraHeader.Text = "Header"
        '
        'txtHeaderR
        '
        Me.txtHeaderR.AcceptsReturn = True
        Me.txtHeaderR.BackColor = System.Drawing.SystemColors.Window
        Me.txtHeaderR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHeaderR.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeaderR.Location = New System.Drawing.Point(327, 32)
        Me.txtHeaderR.MaxLength = 0
        Me.txtHeaderR.Name = "txtHeaderR"
        Me.txtHeaderR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeaderR.Size = New System.Drawing.Size(157, 20)
        Me.txtHeaderR.TabIndex = 2
        Me.txtHeaderR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHeaderC
        '
        Me.txtHeaderC.AcceptsReturn = True
        Me.txtHeaderC.BackColor = System.Drawing.SystemColors.Window
        Me.txtHeaderC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHeaderC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeaderC.Location = New System.Drawing.Point(167, 32)
        Me.txtHeaderC.MaxLength = 0
        Me.txtHeaderC.Name = "txtHeaderC"
        Me.txtHeaderC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeaderC.Size = New System.Drawing.Size(157, 20)
        Me.txtHeaderC.TabIndex = 1
        Me.txtHeaderC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHeader
        '
        Me.txtHeader.AcceptsReturn = True
        Me.txtHeader.BackColor = System.Drawing.SystemColors.Window
        Me.txtHeader.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeader.Location = New System.Drawing.Point(5, 32)
        Me.txtHeader.MaxLength = 0
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeader.Size = New System.Drawing.Size(157, 20)
        Me.txtHeader.TabIndex = 0
        '
        '_lblHeader_2
        '
        Me._lblHeader_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblHeader_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHeader_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblHeader_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblHeader_2.Location = New System.Drawing.Point(327, 16)
        Me._lblHeader_2.Name = "_lblHeader_2"
        Me._lblHeader_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHeader_2.Size = New System.Drawing.Size(154, 17)
        Me._lblHeader_2.TabIndex = 32
        Me._lblHeader_2.Text = "Right Align"
        Me._lblHeader_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblHeader_1
        '
        Me._lblHeader_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblHeader_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHeader_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblHeader_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblHeader_1.Location = New System.Drawing.Point(167, 16)
        Me._lblHeader_1.Name = "_lblHeader_1"
        Me._lblHeader_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHeader_1.Size = New System.Drawing.Size(161, 17)
        Me._lblHeader_1.TabIndex = 31
        Me._lblHeader_1.Text = "Center"
        Me._lblHeader_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblHeader_0
        '
        Me._lblHeader_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblHeader_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHeader_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblHeader_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblHeader_0.Location = New System.Drawing.Point(7, 16)
        Me._lblHeader_0.Name = "_lblHeader_0"
        Me._lblHeader_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHeader_0.Size = New System.Drawing.Size(121, 17)
        Me._lblHeader_0.TabIndex = 30
        Me._lblHeader_0.Text = "Left Align"
        '
        'fraOrient
        '
        Me.fraOrient.Controls.Add(Me._imgOrient_0)
        Me.fraOrient.Controls.Add(Me._optOrient_1)
        Me.fraOrient.Controls.Add(Me._optOrient_0)
        Me.fraOrient.Controls.Add(Me._imgOrient_1)
        Me.fraOrient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOrient.Location = New System.Drawing.Point(6, 150)
        Me.fraOrient.Name = "fraOrient"
        Me.fraOrient.Size = New System.Drawing.Size(195, 81)
        Me.fraOrient.TabIndex = 2
        Me.fraOrient.TabStop = False
        Me.fraOrient.Text = "Orientation"
        '
        '_imgOrient_0
        '
        Me._imgOrient_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgOrient_0.Image = My.Resources.Resources._imgOrient_0_32
        Me._imgOrient_0.Location = New System.Drawing.Point(22, 36)
        Me._imgOrient_0.Name = "_imgOrient_0"
        Me._imgOrient_0.Size = New System.Drawing.Size(32, 32)
        Me._imgOrient_0.TabIndex = 36
        Me._imgOrient_0.TabStop = False
        '
        '_optOrient_1
        '
        Me._optOrient_1.BackColor = System.Drawing.SystemColors.Control
        Me._optOrient_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrient_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrient_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrient_1.Location = New System.Drawing.Point(74, 58)
        Me._optOrient_1.Name = "_optOrient_1"
        Me._optOrient_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrient_1.Size = New System.Drawing.Size(115, 20)
        Me._optOrient_1.TabIndex = 1
        Me._optOrient_1.TabStop = True
        Me._optOrient_1.Text = "L&andscape"
        Me._optOrient_1.UseVisualStyleBackColor = False
        '
        '_optOrient_0
        '
        Me._optOrient_0.BackColor = System.Drawing.SystemColors.Control
        Me._optOrient_0.Checked = True
        Me._optOrient_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrient_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrient_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optOrient_0.Location = New System.Drawing.Point(74, 26)
        Me._optOrient_0.Name = "_optOrient_0"
        Me._optOrient_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrient_0.Size = New System.Drawing.Size(115, 20)
        Me._optOrient_0.TabIndex = 0
        Me._optOrient_0.TabStop = True
        Me._optOrient_0.Text = "P&ortrait"
        Me._optOrient_0.UseVisualStyleBackColor = False
        '
        '_imgOrient_1
        '
        Me._imgOrient_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgOrient_1.Image = My.Resources.Resources._imgOrient_1_32
        Me._imgOrient_1.Location = New System.Drawing.Point(15, 36)
        Me._imgOrient_1.Name = "_imgOrient_1"
        Me._imgOrient_1.Size = New System.Drawing.Size(33, 32)
        Me._imgOrient_1.TabIndex = 35
        Me._imgOrient_1.TabStop = False
        Me._imgOrient_1.Visible = False
        '
        'fraMargins
        '
        Me.fraMargins.Controls.Add(Me.txtLMarg)
        Me.fraMargins.Controls.Add(Me.txtBMarg)
        Me.fraMargins.Controls.Add(Me.txtTMarg)
        Me.fraMargins.Controls.Add(Me.txtRMarg)
        Me.fraMargins.Controls.Add(Me.Label10)
        Me.fraMargins.Controls.Add(Me.Label9)
        Me.fraMargins.Controls.Add(Me.Label2)
        Me.fraMargins.Controls.Add(Me.Label1)
        Me.fraMargins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMargins.Location = New System.Drawing.Point(262, 150)
        Me.fraMargins.Name = "fraMargins"
        Me.fraMargins.Size = New System.Drawing.Size(233, 81)
        Me.fraMargins.TabIndex = 3
        Me.fraMargins.TabStop = False
        Me.fraMargins.Text = "Margins"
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
        Me.txtLMarg.TabIndex = 0
        Me.txtLMarg.Text = "0.75"
        '
        'txtBMarg
        '
        Me.txtBMarg.AcceptsReturn = True
        Me.txtBMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtBMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBMarg.Location = New System.Drawing.Point(184, 48)
        Me.txtBMarg.MaxLength = 0
        Me.txtBMarg.Name = "txtBMarg"
        Me.txtBMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtBMarg.TabIndex = 3
        Me.txtBMarg.Text = "1.0"
        '
        'txtTMarg
        '
        Me.txtTMarg.AcceptsReturn = True
        Me.txtTMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtTMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTMarg.Location = New System.Drawing.Point(56, 51)
        Me.txtTMarg.MaxLength = 0
        Me.txtTMarg.Name = "txtTMarg"
        Me.txtTMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtTMarg.TabIndex = 2
        Me.txtTMarg.Text = "1.0"
        '
        'txtRMarg
        '
        Me.txtRMarg.AcceptsReturn = True
        Me.txtRMarg.BackColor = System.Drawing.SystemColors.Window
        Me.txtRMarg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRMarg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRMarg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRMarg.Location = New System.Drawing.Point(184, 19)
        Me.txtRMarg.MaxLength = 0
        Me.txtRMarg.Name = "txtRMarg"
        Me.txtRMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRMarg.Size = New System.Drawing.Size(41, 20)
        Me.txtRMarg.TabIndex = 1
        Me.txtRMarg.Text = "0.75"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(121, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(66, 17)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Bottom"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(121, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(66, 17)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Right"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Top"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(42, 17)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Left"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\user1\Local Settings\Application Data\Microsoft\VisualS" & _
            "tudio\8.0\ProjectAssemblies\-dqe0mbd01\viewpoint.chm"
        '
        'frmPage
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(500, 273)
        Me.Controls.Add(Me.fraOrient)
        Me.Controls.Add(Me.fraMargins)
        Me.Controls.Add(Me.fraHeader)
        Me.Controls.Add(Me.fraFooter)
        Me.Controls.Add(Me.picSizer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "1506")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(81, 137)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPage"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page Setup"
        CType(Me.picSizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFooter.ResumeLayout(False)
        Me.fraFooter.PerformLayout()
        Me.fraHeader.ResumeLayout(False)
        Me.fraHeader.PerformLayout()
        Me.fraOrient.ResumeLayout(False)
        CType(Me._imgOrient_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._imgOrient_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraMargins.ResumeLayout(False)
        Me.fraMargins.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraFooter As System.Windows.Forms.GroupBox
    Public WithEvents txtFooter As System.Windows.Forms.TextBox
    Public WithEvents txtFooterC As System.Windows.Forms.TextBox
    Public WithEvents txtFooterR As System.Windows.Forms.TextBox
    Public WithEvents _lblFooter_0 As System.Windows.Forms.Label
    Public WithEvents _lblFooter_1 As System.Windows.Forms.Label
    Public WithEvents _lblFooter_2 As System.Windows.Forms.Label
    Friend WithEvents fraHeader As System.Windows.Forms.GroupBox
    Public WithEvents txtHeaderR As System.Windows.Forms.TextBox
    Public WithEvents txtHeaderC As System.Windows.Forms.TextBox
    Public WithEvents txtHeader As System.Windows.Forms.TextBox
    Public WithEvents _lblHeader_2 As System.Windows.Forms.Label
    Public WithEvents _lblHeader_1 As System.Windows.Forms.Label
    Public WithEvents _lblHeader_0 As System.Windows.Forms.Label
    Friend WithEvents fraOrient As System.Windows.Forms.GroupBox
    Public WithEvents _imgOrient_0 As System.Windows.Forms.PictureBox
    Public WithEvents _optOrient_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optOrient_0 As System.Windows.Forms.RadioButton
    Public WithEvents _imgOrient_1 As System.Windows.Forms.PictureBox
    Friend WithEvents fraMargins As System.Windows.Forms.GroupBox
    Public WithEvents txtLMarg As System.Windows.Forms.TextBox
    Public WithEvents txtBMarg As System.Windows.Forms.TextBox
    Public WithEvents txtTMarg As System.Windows.Forms.TextBox
    Public WithEvents txtRMarg As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region
End Class
