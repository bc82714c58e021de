<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveView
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
        Me.ViewLabel = New System.Windows.Forms.Label
        Me.ViewText = New SEQUEL.Common.Controls.TextBoxObjectName
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.SaveViewNow = New System.Windows.Forms.CheckBox
        Me.LibraryNameLabel = New System.Windows.Forms.Label
        Me.LibraryNameText = New System.Windows.Forms.TextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'ViewLabel
        '
        Me.ViewLabel.AutoSize = True
        Me.ViewLabel.Location = New System.Drawing.Point(3, 0)
        Me.ViewLabel.Name = "ViewLabel"
        Me.ViewLabel.Size = New System.Drawing.Size(77, 13)
        Me.ViewLabel.TabIndex = 0
        Me.ViewLabel.Text = "View Location:"
        '
        'ViewText
        '
        Me.ViewText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewText.Location = New System.Drawing.Point(6, 16)
        Me.ViewText.Name = "ViewText"
        Me.ViewText.Size = New System.Drawing.Size(218, 20)
        Me.ViewText.TabIndex = 1
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(227, 53)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 4
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'SaveViewNow
        '
        Me.SaveViewNow.AutoSize = True
        Me.SaveViewNow.Location = New System.Drawing.Point(3, 81)
        Me.SaveViewNow.Name = "SaveViewNow"
        Me.SaveViewNow.Size = New System.Drawing.Size(164, 17)
        Me.SaveViewNow.TabIndex = 5
        Me.SaveViewNow.Text = "Save View Before Continuing"
        Me.SaveViewNow.UseVisualStyleBackColor = True
        Me.SaveViewNow.Visible = False
        '
        'LibraryNameLabel
        '
        Me.LibraryNameLabel.AutoSize = True
        Me.LibraryNameLabel.Location = New System.Drawing.Point(3, 39)
        Me.LibraryNameLabel.Name = "LibraryNameLabel"
        Me.LibraryNameLabel.Size = New System.Drawing.Size(41, 13)
        Me.LibraryNameLabel.TabIndex = 2
        Me.LibraryNameLabel.Text = "Library:"
        '
        'LibraryNameText
        '
        Me.LibraryNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LibraryNameText.Location = New System.Drawing.Point(6, 55)
        Me.LibraryNameText.Name = "LibraryNameText"
        Me.LibraryNameText.Size = New System.Drawing.Size(215, 20)
        Me.LibraryNameText.TabIndex = 3
        '
        'SaveView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LibraryNameText)
        Me.Controls.Add(Me.LibraryNameLabel)
        Me.Controls.Add(Me.SaveViewNow)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ViewText)
        Me.Controls.Add(Me.ViewLabel)
        Me.MinimumSize = New System.Drawing.Size(170, 60)
        Me.Name = "SaveView"
        Me.Size = New System.Drawing.Size(305, 104)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ViewLabel As System.Windows.Forms.Label
    Friend WithEvents ViewText As SEQUEL.Common.Controls.TextBoxObjectName
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents SaveViewNow As System.Windows.Forms.CheckBox
    Friend WithEvents LibraryNameLabel As System.Windows.Forms.Label
    Friend WithEvents LibraryNameText As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
