<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSystem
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
        Me.SelectSystemLabel = New System.Windows.Forms.Label
        Me.SelectSystemCombo = New System.Windows.Forms.ComboBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ViewNameText = New SEQUEL.Common.Controls.TextBoxObjectName
        Me.SelectViewLabel = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.LibraryLabel = New System.Windows.Forms.Label
        Me.LibraryNameText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'SelectSystemLabel
        '
        Me.SelectSystemLabel.AutoSize = True
        Me.SelectSystemLabel.Location = New System.Drawing.Point(3, 0)
        Me.SelectSystemLabel.Name = "SelectSystemLabel"
        Me.SelectSystemLabel.Size = New System.Drawing.Size(97, 13)
        Me.SelectSystemLabel.TabIndex = 0
        Me.SelectSystemLabel.Text = "SelectSystemLabel"
        '
        'SelectSystemCombo
        '
        Me.SelectSystemCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectSystemCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectSystemCombo.FormattingEnabled = True
        Me.SelectSystemCombo.Location = New System.Drawing.Point(6, 16)
        Me.SelectSystemCombo.Name = "SelectSystemCombo"
        Me.SelectSystemCombo.Size = New System.Drawing.Size(396, 21)
        Me.SelectSystemCombo.TabIndex = 1
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(408, 93)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 6
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'ViewNameText
        '
        Me.ViewNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewNameText.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ViewName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ViewNameText.Location = New System.Drawing.Point(6, 56)
        Me.ViewNameText.Name = "ViewNameText"
        Me.ViewNameText.Size = New System.Drawing.Size(396, 20)
        Me.ViewNameText.TabIndex = 3
        Me.ViewNameText.Text = My.MySettings.Default.ViewName
        '
        'SelectViewLabel
        '
        Me.SelectViewLabel.AutoSize = True
        Me.SelectViewLabel.Location = New System.Drawing.Point(3, 40)
        Me.SelectViewLabel.Name = "SelectViewLabel"
        Me.SelectViewLabel.Size = New System.Drawing.Size(86, 13)
        Me.SelectViewLabel.TabIndex = 2
        Me.SelectViewLabel.Text = "SelectViewLabel"
        '
        'LibraryLabel
        '
        Me.LibraryLabel.AutoSize = True
        Me.LibraryLabel.Location = New System.Drawing.Point(3, 79)
        Me.LibraryLabel.Name = "LibraryLabel"
        Me.LibraryLabel.Size = New System.Drawing.Size(41, 13)
        Me.LibraryLabel.TabIndex = 4
        Me.LibraryLabel.Text = "Library:"
        '
        'LibraryNameText
        '
        Me.LibraryNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LibraryNameText.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ViewLibrary", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LibraryNameText.Location = New System.Drawing.Point(6, 95)
        Me.LibraryNameText.Name = "LibraryNameText"
        Me.LibraryNameText.Size = New System.Drawing.Size(396, 20)
        Me.LibraryNameText.TabIndex = 5
        Me.LibraryNameText.Text = My.MySettings.Default.ViewLibrary
        '
        'SelectSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LibraryNameText)
        Me.Controls.Add(Me.LibraryLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ViewNameText)
        Me.Controls.Add(Me.SelectViewLabel)
        Me.Controls.Add(Me.SelectSystemCombo)
        Me.Controls.Add(Me.SelectSystemLabel)
        Me.MinimumSize = New System.Drawing.Size(290, 80)
        Me.Name = "SelectSystem"
        Me.Size = New System.Drawing.Size(486, 125)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectSystemLabel As System.Windows.Forms.Label
    Friend WithEvents SelectSystemCombo As System.Windows.Forms.ComboBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ViewNameText As SEQUEL.Common.Controls.TextBoxObjectName
    Friend WithEvents SelectViewLabel As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents LibraryLabel As System.Windows.Forms.Label
    Friend WithEvents LibraryNameText As System.Windows.Forms.TextBox

End Class
