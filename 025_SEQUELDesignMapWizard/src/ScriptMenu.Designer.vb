<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptMenu
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.CreateVPScript = New System.Windows.Forms.CheckBox
        Me.CreateSwiScript = New System.Windows.Forms.CheckBox
        Me.FtpXmlFileCheckBox = New System.Windows.Forms.CheckBox
        Me.CreateXmlCheckBox = New System.Windows.Forms.CheckBox
        Me.FtpMapPageCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'CreateVPScript
        '
        Me.CreateVPScript.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CreateVPScript.AutoSize = True
        Me.CreateVPScript.Location = New System.Drawing.Point(10, 75)
        Me.CreateVPScript.Name = "CreateVPScript"
        Me.CreateVPScript.Size = New System.Drawing.Size(330, 17)
        Me.CreateVPScript.TabIndex = 3
        Me.CreateVPScript.Text = "Do you wish to open the map page using a SEQUEL ViewPoint?"
        Me.CreateVPScript.UseVisualStyleBackColor = True
        '
        'CreateSwiScript
        '
        Me.CreateSwiScript.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CreateSwiScript.AutoSize = True
        Me.CreateSwiScript.Location = New System.Drawing.Point(10, 98)
        Me.CreateSwiScript.Name = "CreateSwiScript"
        Me.CreateSwiScript.Size = New System.Drawing.Size(351, 17)
        Me.CreateSwiScript.TabIndex = 4
        Me.CreateSwiScript.Text = "Do you wish to open the map page using a SEQUEL Web Interface?"
        Me.CreateSwiScript.UseVisualStyleBackColor = True
        '
        'FtpXmlFileCheckBox
        '
        Me.FtpXmlFileCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FtpXmlFileCheckBox.AutoSize = True
        Me.FtpXmlFileCheckBox.Location = New System.Drawing.Point(10, 29)
        Me.FtpXmlFileCheckBox.Name = "FtpXmlFileCheckBox"
        Me.FtpXmlFileCheckBox.Size = New System.Drawing.Size(282, 17)
        Me.FtpXmlFileCheckBox.TabIndex = 1
        Me.FtpXmlFileCheckBox.Text = "Do you wish to FTP the XML file when the script runs?"
        Me.FtpXmlFileCheckBox.UseVisualStyleBackColor = True
        '
        'CreateXmlCheckBox
        '
        Me.CreateXmlCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CreateXmlCheckBox.AutoSize = True
        Me.CreateXmlCheckBox.Location = New System.Drawing.Point(10, 6)
        Me.CreateXmlCheckBox.Name = "CreateXmlCheckBox"
        Me.CreateXmlCheckBox.Size = New System.Drawing.Size(253, 17)
        Me.CreateXmlCheckBox.TabIndex = 0
        Me.CreateXmlCheckBox.Text = "Do you wish to create the XML file with a script?"
        Me.CreateXmlCheckBox.UseVisualStyleBackColor = True
        '
        'FtpMapPageCheckBox
        '
        Me.FtpMapPageCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FtpMapPageCheckBox.AutoSize = True
        Me.FtpMapPageCheckBox.Location = New System.Drawing.Point(10, 52)
        Me.FtpMapPageCheckBox.Name = "FtpMapPageCheckBox"
        Me.FtpMapPageCheckBox.Size = New System.Drawing.Size(291, 17)
        Me.FtpMapPageCheckBox.TabIndex = 2
        Me.FtpMapPageCheckBox.Text = "Do you wish to FTP the map page when the script runs?"
        Me.FtpMapPageCheckBox.UseVisualStyleBackColor = True
        '
        'ScriptMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FtpMapPageCheckBox)
        Me.Controls.Add(Me.CreateXmlCheckBox)
        Me.Controls.Add(Me.FtpXmlFileCheckBox)
        Me.Controls.Add(Me.CreateSwiScript)
        Me.Controls.Add(Me.CreateVPScript)
        Me.MinimumSize = New System.Drawing.Size(370, 120)
        Me.Name = "ScriptMenu"
        Me.Size = New System.Drawing.Size(370, 123)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CreateVPScript As System.Windows.Forms.CheckBox
    Friend WithEvents CreateSwiScript As System.Windows.Forms.CheckBox
    Friend WithEvents FtpXmlFileCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CreateXmlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FtpMapPageCheckBox As System.Windows.Forms.CheckBox

End Class
