<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Partial Class FormatValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainFormatSpecificsLabel = New System.Windows.Forms.Label
        Me.MainValueFormat = New System.Windows.Forms.ComboBox
        Me.MainFormatBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DecimalsTextBox = New System.Windows.Forms.TextBox
        Me.MainValueFormatLabel = New System.Windows.Forms.Label
        Me.CustomMaskTextBox = New System.Windows.Forms.TextBox
        Me.InvalidIcon = New System.Windows.Forms.PictureBox
        Me.InvalidIconToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.MainFormatBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvalidIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainFormatSpecificsLabel
        '
        Me.MainFormatSpecificsLabel.AutoSize = True
        Me.MainFormatSpecificsLabel.Location = New System.Drawing.Point(0, 33)
        Me.MainFormatSpecificsLabel.Name = "MainFormatSpecificsLabel"
        Me.MainFormatSpecificsLabel.Size = New System.Drawing.Size(0, 13)
        Me.MainFormatSpecificsLabel.TabIndex = 2
        '
        'MainValueFormat
        '
        Me.MainValueFormat.DataSource = Me.MainFormatBindingSource
        Me.MainValueFormat.DisplayMember = "MainFormat"
        Me.MainValueFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MainValueFormat.FormattingEnabled = True
        Me.MainValueFormat.Location = New System.Drawing.Point(64, 3)
        Me.MainValueFormat.Name = "MainValueFormat"
        Me.MainValueFormat.Size = New System.Drawing.Size(121, 21)
        Me.MainValueFormat.TabIndex = 1
        '
        'MainFormatBindingSource
        '
        Me.MainFormatBindingSource.DataSource = GetType(MainValueFormatList)
        '
        'DecimalsTextBox
        '
        Me.DecimalsTextBox.Location = New System.Drawing.Point(64, 29)
        Me.DecimalsTextBox.Name = "DecimalsTextBox"
        Me.DecimalsTextBox.Size = New System.Drawing.Size(43, 20)
        Me.DecimalsTextBox.TabIndex = 8
        Me.DecimalsTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MainValueFormatLabel
        '
        Me.MainValueFormatLabel.AutoSize = True
        Me.MainValueFormatLabel.Location = New System.Drawing.Point(0, 7)
        Me.MainValueFormatLabel.Name = "MainValueFormatLabel"
        Me.MainValueFormatLabel.Size = New System.Drawing.Size(0, 13)
        Me.MainValueFormatLabel.TabIndex = 0
        '
        'CustomMaskTextBox
        '
        Me.CustomMaskTextBox.Location = New System.Drawing.Point(64, 29)
        Me.CustomMaskTextBox.MaxLength = 20
        Me.CustomMaskTextBox.Name = "CustomMaskTextBox"
        Me.CustomMaskTextBox.Size = New System.Drawing.Size(43, 20)
        Me.CustomMaskTextBox.TabIndex = 3
        Me.CustomMaskTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomMaskTextBox.Visible = False
        '
        'InvalidIcon
        '
        Me.InvalidIcon.Image = My.Resources.Resources.red_semaphore
        Me.InvalidIcon.Location = New System.Drawing.Point(113, 29)
        Me.InvalidIcon.Name = "InvalidIcon"
        Me.InvalidIcon.Size = New System.Drawing.Size(16, 20)
        Me.InvalidIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.InvalidIcon.TabIndex = 10
        Me.InvalidIcon.TabStop = False
        Me.InvalidIcon.Visible = False
        '
        'InvalidIconToolTip
        '
        Me.InvalidIconToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.[Error]
        '
        'FormatValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.InvalidIcon)
        Me.Controls.Add(Me.CustomMaskTextBox)
        Me.Controls.Add(Me.MainFormatSpecificsLabel)
        Me.Controls.Add(Me.MainValueFormat)
        Me.Controls.Add(Me.DecimalsTextBox)
        Me.Controls.Add(Me.MainValueFormatLabel)
        Me.Name = "FormatValue"
        Me.Size = New System.Drawing.Size(188, 52)
        CType(Me.MainFormatBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvalidIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainFormatSpecificsLabel As System.Windows.Forms.Label
    Friend WithEvents MainValueFormat As System.Windows.Forms.ComboBox
    Friend WithEvents DecimalsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MainValueFormatLabel As System.Windows.Forms.Label
    Friend WithEvents MainFormatBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CustomMaskTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InvalidIcon As System.Windows.Forms.PictureBox
    Friend WithEvents InvalidIconToolTip As System.Windows.Forms.ToolTip

End Class
