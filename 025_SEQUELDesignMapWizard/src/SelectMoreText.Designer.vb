<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectMoreText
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectMoreText))
        Me.FlyoverLabel = New System.Windows.Forms.Label
        Me.FlyoverText = New SEQUEL.Common.Controls.TextBoxShowKeywords
        Me.TabTextLabel = New System.Windows.Forms.Label
        Me.TabText = New SEQUEL.Common.Controls.TextBoxShowKeywords
        Me.SuspendLayout()
        '
        'FlyoverLabel
        '
        Me.FlyoverLabel.AutoSize = True
        Me.FlyoverLabel.Location = New System.Drawing.Point(0, 0)
        Me.FlyoverLabel.Name = "FlyoverLabel"
        Me.FlyoverLabel.Size = New System.Drawing.Size(117, 13)
        Me.FlyoverLabel.TabIndex = 0
        Me.FlyoverLabel.Text = "Flyover text/tooltip text:"
        '
        'FlyoverText
        '
        Me.FlyoverText.AllowDrop = True
        Me.FlyoverText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlyoverText.ControlHideSelection = False
        Me.FlyoverText.DragAndDropAdaptor = Nothing
        Me.FlyoverText.Keywords = CType(resources.GetObject("FlyoverText.Keywords"), System.Collections.Generic.IList(Of String))
        Me.FlyoverText.Location = New System.Drawing.Point(3, 16)
        Me.FlyoverText.Name = "FlyoverText"
        Me.FlyoverText.Size = New System.Drawing.Size(377, 20)
        Me.FlyoverText.TabIndex = 1
        '
        'TabTextLabel
        '
        Me.TabTextLabel.AutoSize = True
        Me.TabTextLabel.Location = New System.Drawing.Point(0, 39)
        Me.TabTextLabel.Name = "TabTextLabel"
        Me.TabTextLabel.Size = New System.Drawing.Size(53, 13)
        Me.TabTextLabel.TabIndex = 2
        Me.TabTextLabel.Text = "Tab Text:"
        '
        'TabText
        '
        Me.TabText.AllowDrop = True
        Me.TabText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabText.ControlHideSelection = False
        Me.TabText.DragAndDropAdaptor = Nothing
        Me.TabText.Keywords = CType(resources.GetObject("TabText.Keywords"), System.Collections.Generic.IList(Of String))
        Me.TabText.Location = New System.Drawing.Point(3, 55)
        Me.TabText.Name = "TabText"
        Me.TabText.Size = New System.Drawing.Size(377, 20)
        Me.TabText.TabIndex = 3
        '
        'SelectMoreText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabText)
        Me.Controls.Add(Me.TabTextLabel)
        Me.Controls.Add(Me.FlyoverText)
        Me.Controls.Add(Me.FlyoverLabel)
        Me.MinimumSize = New System.Drawing.Size(120, 80)
        Me.Name = "SelectMoreText"
        Me.Size = New System.Drawing.Size(383, 80)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlyoverLabel As System.Windows.Forms.Label
    Friend WithEvents FlyoverText As SEQUEL.Common.Controls.TextBoxShowKeywords
    Friend WithEvents TabTextLabel As System.Windows.Forms.Label
    Friend WithEvents TabText As SEQUEL.Common.Controls.TextBoxShowKeywords

End Class
