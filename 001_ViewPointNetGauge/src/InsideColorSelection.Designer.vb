<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsideColorSelection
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
        Me.components = New System.ComponentModel.Container()
        Me.ImageFileLabel = New System.Windows.Forms.Label()
        Me.ImageFileTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseInsideImage = New System.Windows.Forms.Button()
        Me.CustomInsideColorLabel = New System.Windows.Forms.Label()
        Me.CustomInsideColor = New SEQUEL.Common.Controls.ComboBoxColor()
        Me.ColorListWithDefaultAndImageBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.StretchImageCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.ColorListWithDefaultAndImageBindingSource,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'ImageFileLabel
        '
        Me.ImageFileLabel.AutoSize = true
        Me.ImageFileLabel.Location = New System.Drawing.Point(0, 32)
        Me.ImageFileLabel.Name = "ImageFileLabel"
        Me.ImageFileLabel.Size = New System.Drawing.Size(0, 13)
        Me.ImageFileLabel.TabIndex = 2
        '
        'ImageFileTextBox
        '
        Me.ImageFileTextBox.Location = New System.Drawing.Point(80, 28)
        Me.ImageFileTextBox.Name = "ImageFileTextBox"
        Me.ImageFileTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ImageFileTextBox.TabIndex = 3
        '
        'BrowseInsideImage
        '
        Me.BrowseInsideImage.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.BrowseInsideImage.Location = New System.Drawing.Point(185, 27)
        Me.BrowseInsideImage.Name = "BrowseInsideImage"
        Me.BrowseInsideImage.Size = New System.Drawing.Size(24, 22)
        Me.BrowseInsideImage.TabIndex = 4
        Me.BrowseInsideImage.Text = Global.ViewPointNetGauge.My.Resources.Resources.LabelBrowse
        Me.BrowseInsideImage.UseVisualStyleBackColor = true
        '
        'CustomInsideColorLabel
        '
        Me.CustomInsideColorLabel.AutoSize = true
        Me.CustomInsideColorLabel.Location = New System.Drawing.Point(0, 4)
        Me.CustomInsideColorLabel.Name = "CustomInsideColorLabel"
        Me.CustomInsideColorLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomInsideColorLabel.TabIndex = 0
        '
        'CustomInsideColor
        '
        Me.CustomInsideColor.DataSource = Me.ColorListWithDefaultAndImageBindingSource
        Me.CustomInsideColor.DisplayMember = "DisplayName"
        Me.CustomInsideColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CustomInsideColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomInsideColor.FormattingEnabled = true
        Me.CustomInsideColor.Location = New System.Drawing.Point(80, 0)
        Me.CustomInsideColor.Name = "CustomInsideColor"
        Me.CustomInsideColor.Size = New System.Drawing.Size(129, 21)
        Me.CustomInsideColor.TabIndex = 1
        '
        'ColorListWithDefaultAndImageBindingSource
        '
        Me.ColorListWithDefaultAndImageBindingSource.DataSource = GetType(ColorListWithDefaultAndImage)
        '
        'StretchImageCheckBox
        '
        Me.StretchImageCheckBox.AutoSize = true
        Me.StretchImageCheckBox.Checked = true
        Me.StretchImageCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StretchImageCheckBox.Location = New System.Drawing.Point(80, 54)
        Me.StretchImageCheckBox.Name = "StretchImageCheckBox"
        Me.StretchImageCheckBox.Size = New System.Drawing.Size(92, 17)
        Me.StretchImageCheckBox.TabIndex = 5
        Me.StretchImageCheckBox.Text = Global.ViewPointNetGauge.My.Resources.Resources.LabelStretchImage
        Me.StretchImageCheckBox.UseVisualStyleBackColor = true
        '
        'InsideColorSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImageFileLabel)
        Me.Controls.Add(Me.ImageFileTextBox)
        Me.Controls.Add(Me.BrowseInsideImage)
        Me.Controls.Add(Me.CustomInsideColorLabel)
        Me.Controls.Add(Me.CustomInsideColor)
        Me.Controls.Add(Me.StretchImageCheckBox)
        Me.Name = "InsideColorSelection"
        Me.Size = New System.Drawing.Size(217, 71)
        CType(Me.ColorListWithDefaultAndImageBindingSource,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents ImageFileLabel As System.Windows.Forms.Label
    Friend WithEvents ImageFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseInsideImage As System.Windows.Forms.Button
    Friend WithEvents CustomInsideColorLabel As System.Windows.Forms.Label
    Friend WithEvents CustomInsideColor As SEQUEL.Common.Controls.ComboBoxColor
    Friend WithEvents StretchImageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ColorListWithDefaultAndImageBindingSource As System.Windows.Forms.BindingSource

End Class
