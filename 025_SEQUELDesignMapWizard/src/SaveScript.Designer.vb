<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveScript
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
    Private Sub InitializeComponent()
        Me.LibraryNameText = New System.Windows.Forms.TextBox
        Me.LibraryLabel = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ScriptNameText = New SEQUEL.Common.Controls.TextBoxObjectName
        Me.ScriptNameLabel = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.RunScriptCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'LibraryNameText
        '
        Me.LibraryNameText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LibraryNameText.Location = New System.Drawing.Point(6, 65)
        Me.LibraryNameText.Name = "LibraryNameText"
        Me.LibraryNameText.Size = New System.Drawing.Size(425, 20)
        Me.LibraryNameText.TabIndex = 3
        '
        'LibraryLabel
        '
        Me.LibraryLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LibraryLabel.AutoSize = True
        Me.LibraryLabel.Location = New System.Drawing.Point(3, 49)
        Me.LibraryLabel.Name = "LibraryLabel"
        Me.LibraryLabel.Size = New System.Drawing.Size(41, 13)
        Me.LibraryLabel.TabIndex = 2
        Me.LibraryLabel.Text = "Library:"
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BrowseButton.Location = New System.Drawing.Point(437, 63)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 4
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'ScriptNameText
        '
        Me.ScriptNameText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScriptNameText.Location = New System.Drawing.Point(6, 26)
        Me.ScriptNameText.Name = "ScriptNameText"
        Me.ScriptNameText.Size = New System.Drawing.Size(425, 20)
        Me.ScriptNameText.TabIndex = 1
        '
        'ScriptNameLabel
        '
        Me.ScriptNameLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ScriptNameLabel.AutoSize = True
        Me.ScriptNameLabel.Location = New System.Drawing.Point(3, 10)
        Me.ScriptNameLabel.Name = "ScriptNameLabel"
        Me.ScriptNameLabel.Size = New System.Drawing.Size(83, 13)
        Me.ScriptNameLabel.TabIndex = 0
        Me.ScriptNameLabel.Text = "SEQUEL Script:"
        '
        'RunScriptCheckBox
        '
        Me.RunScriptCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RunScriptCheckBox.AutoSize = True
        Me.RunScriptCheckBox.Location = New System.Drawing.Point(6, 91)
        Me.RunScriptCheckBox.Name = "RunScriptCheckBox"
        Me.RunScriptCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.RunScriptCheckBox.TabIndex = 5
        Me.RunScriptCheckBox.Text = "Run Script When Finished"
        Me.RunScriptCheckBox.UseVisualStyleBackColor = True
        '
        'SaveScript
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RunScriptCheckBox)
        Me.Controls.Add(Me.LibraryNameText)
        Me.Controls.Add(Me.LibraryLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ScriptNameText)
        Me.Controls.Add(Me.ScriptNameLabel)
        Me.MinimumSize = New System.Drawing.Size(170, 70)
        Me.Name = "SaveScript"
        Me.Size = New System.Drawing.Size(515, 128)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LibraryNameText As System.Windows.Forms.TextBox
    Friend WithEvents LibraryLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ScriptNameText As SEQUEL.Common.Controls.TextBoxObjectName
    Friend WithEvents ScriptNameLabel As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents RunScriptCheckBox As System.Windows.Forms.CheckBox
End Class
