<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectFields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectFields))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.FieldsLabel = New System.Windows.Forms.Label
        Me.FieldGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Address = New System.Windows.Forms.TextBox
        Me.AddressLabel = New System.Windows.Forms.Label
        Me.ShowHtmlCheckBox = New System.Windows.Forms.CheckBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.BalloonTextLabel = New System.Windows.Forms.Label
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FieldsLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FieldGrid)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(696, 339)
        Me.SplitContainer1.SplitterDistance = 287
        Me.SplitContainer1.TabIndex = 0
        '
        'FieldsLabel
        '
        Me.FieldsLabel.AutoSize = True
        Me.FieldsLabel.Location = New System.Drawing.Point(3, 0)
        Me.FieldsLabel.Name = "FieldsLabel"
        Me.FieldsLabel.Size = New System.Drawing.Size(60, 13)
        Me.FieldsLabel.TabIndex = 0
        Me.FieldsLabel.Text = "FieldsLabel"
        '
        'FieldGrid
        '
        Me.FieldGrid.AllowEditing = False
        Me.FieldGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldGrid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.FieldGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.FieldGrid.ColumnInfo = resources.GetString("FieldGrid.ColumnInfo")
        Me.FieldGrid.Location = New System.Drawing.Point(3, 16)
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.Rows.DefaultSize = 17
        Me.FieldGrid.Size = New System.Drawing.Size(282, 320)
        Me.FieldGrid.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Address)
        Me.SplitContainer2.Panel1.Controls.Add(Me.AddressLabel)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ShowHtmlCheckBox)
        Me.SplitContainer2.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.BalloonTextLabel)
        Me.SplitContainer2.Size = New System.Drawing.Size(405, 339)
        Me.SplitContainer2.SplitterDistance = 46
        Me.SplitContainer2.TabIndex = 0
        '
        'Address
        '
        Me.Address.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Address.Location = New System.Drawing.Point(80, 13)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(322, 20)
        Me.Address.TabIndex = 1
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Location = New System.Drawing.Point(3, 16)
        Me.AddressLabel.Name = "AddressLabel"
        Me.AddressLabel.Size = New System.Drawing.Size(71, 13)
        Me.AddressLabel.TabIndex = 0
        Me.AddressLabel.Text = "AddressLabel"
        '
        'ShowHtmlCheckBox
        '
        Me.ShowHtmlCheckBox.AutoSize = True
        Me.ShowHtmlCheckBox.Location = New System.Drawing.Point(288, 2)
        Me.ShowHtmlCheckBox.Name = "ShowHtmlCheckBox"
        Me.ShowHtmlCheckBox.Size = New System.Drawing.Size(123, 17)
        Me.ShowHtmlCheckBox.TabIndex = 1
        Me.ShowHtmlCheckBox.Text = "ShowHtmlCheckBox"
        Me.ShowHtmlCheckBox.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 25)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(396, 259)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = My.Resources.Resources.MessageFree
        '
        'BalloonTextLabel
        '
        Me.BalloonTextLabel.AutoSize = True
        Me.BalloonTextLabel.Location = New System.Drawing.Point(0, 3)
        Me.BalloonTextLabel.Name = "BalloonTextLabel"
        Me.BalloonTextLabel.Size = New System.Drawing.Size(89, 13)
        Me.BalloonTextLabel.TabIndex = 0
        Me.BalloonTextLabel.Text = "BalloonTextLabel"
        '
        'SelectFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "SelectFields"
        Me.Size = New System.Drawing.Size(696, 339)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents FieldsLabel As System.Windows.Forms.Label
    Friend WithEvents FieldGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents Address As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents BalloonTextLabel As System.Windows.Forms.Label
    Friend WithEvents ShowHtmlCheckBox As System.Windows.Forms.CheckBox

End Class
