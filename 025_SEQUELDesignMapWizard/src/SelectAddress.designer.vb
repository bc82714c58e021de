Imports SEQUEL.Design.Map.Wizard
Namespace Global.SEQUEL.Design.Map.Wizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAddress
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
        Me.AddressFields = New SEQUEL.Common.Controls.TextBoxShowKeywords()
        Me.AddressFieldsLabel = New System.Windows.Forms.Label()
        Me.LongitudeField = New SEQUEL.Common.Controls.TextBoxShowKeywords()
        Me.LatitudeField = New SEQUEL.Common.Controls.TextBoxShowKeywords()
        Me.LongitudeLabel = New System.Windows.Forms.Label()
        Me.LatitudeLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AddressFields
        '
        Me.AddressFields.AllowDrop = True
        Me.AddressFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressFields.ControlHideSelection = False
        Me.AddressFields.Keywords = Nothing
        Me.AddressFields.Location = New System.Drawing.Point(0, 16)
        Me.AddressFields.Multiline = True
        Me.AddressFields.Name = "AddressFields"
        Me.AddressFields.Size = New System.Drawing.Size(425, 61)
        Me.AddressFields.TabIndex = 1
        '
        'AddressFieldsLabel
        '
        Me.AddressFieldsLabel.AutoSize = True
        Me.AddressFieldsLabel.Location = New System.Drawing.Point(-3, 0)
        Me.AddressFieldsLabel.Name = "AddressFieldsLabel"
        Me.AddressFieldsLabel.Size = New System.Drawing.Size(48, 13)
        Me.AddressFieldsLabel.TabIndex = 0
        Me.AddressFieldsLabel.Text = "Address:"
        '
        'LongitudeField
        '
        Me.LongitudeField.AllowDrop = True
        Me.LongitudeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LongitudeField.ControlHideSelection = False
        Me.LongitudeField.Keywords = Nothing
        Me.LongitudeField.Location = New System.Drawing.Point(0, 135)
        Me.LongitudeField.Name = "LongitudeField"
        Me.LongitudeField.Size = New System.Drawing.Size(422, 20)
        Me.LongitudeField.TabIndex = 5
        '
        'LatitudeField
        '
        Me.LatitudeField.AllowDrop = True
        Me.LatitudeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LatitudeField.ControlHideSelection = False
        Me.LatitudeField.Keywords = Nothing
        Me.LatitudeField.Location = New System.Drawing.Point(0, 96)
        Me.LatitudeField.Name = "LatitudeField"
        Me.LatitudeField.Size = New System.Drawing.Size(422, 20)
        Me.LatitudeField.TabIndex = 3
        '
        'LongitudeLabel
        '
        Me.LongitudeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LongitudeLabel.AutoSize = True
        Me.LongitudeLabel.Location = New System.Drawing.Point(-3, 119)
        Me.LongitudeLabel.Name = "LongitudeLabel"
        Me.LongitudeLabel.Size = New System.Drawing.Size(57, 13)
        Me.LongitudeLabel.TabIndex = 4
        Me.LongitudeLabel.Text = "Longitude:"
        '
        'LatitudeLabel
        '
        Me.LatitudeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LatitudeLabel.AutoSize = True
        Me.LatitudeLabel.Location = New System.Drawing.Point(-3, 80)
        Me.LatitudeLabel.Name = "LatitudeLabel"
        Me.LatitudeLabel.Size = New System.Drawing.Size(48, 13)
        Me.LatitudeLabel.TabIndex = 2
        Me.LatitudeLabel.Text = "Latitude:"
        '
        'SelectAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LongitudeField)
        Me.Controls.Add(Me.LatitudeField)
        Me.Controls.Add(Me.LongitudeLabel)
        Me.Controls.Add(Me.LatitudeLabel)
        Me.Controls.Add(Me.AddressFields)
        Me.Controls.Add(Me.AddressFieldsLabel)
        Me.Name = "SelectAddress"
        Me.Size = New System.Drawing.Size(425, 158)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AddressFields As SEQUEL.Common.Controls.TextBoxShowKeywords
    Friend WithEvents AddressFieldsLabel As System.Windows.Forms.Label
    Friend WithEvents LongitudeField As SEQUEL.Common.Controls.TextBoxShowKeywords
    Friend WithEvents LatitudeField As SEQUEL.Common.Controls.TextBoxShowKeywords
    Friend WithEvents LongitudeLabel As System.Windows.Forms.Label
    Friend WithEvents LatitudeLabel As System.Windows.Forms.Label

End Class
End Namespace
