Imports SEQUEL.Design.Map.Wizard
Namespace Global.SEQUEL.Design.Map.Wizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectBalloonText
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
        Me.BalloonLabel = New System.Windows.Forms.Label()
        Me.HtmlEditor = New SEQUEL.Common.Controls.Html.HtmlEditor()
        Me.SuspendLayout()
        '
        'BalloonLabel
        '
        Me.BalloonLabel.AutoSize = True
        Me.BalloonLabel.Location = New System.Drawing.Point(0, 3)
        Me.BalloonLabel.Name = "BalloonLabel"
        Me.BalloonLabel.Size = New System.Drawing.Size(69, 13)
        Me.BalloonLabel.TabIndex = 0
        Me.BalloonLabel.Text = "Text Balloon:"
        '
        'HtmlEditor
        '
        Me.HtmlEditor.AllowDrop = True
        Me.HtmlEditor.AllowDropKeywordExtenderItem = True
        Me.HtmlEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlEditor.Html = ""
        Me.HtmlEditor.Keywords = Nothing
        Me.HtmlEditor.Location = New System.Drawing.Point(3, 21)
        Me.HtmlEditor.Margin = New System.Windows.Forms.Padding(0)
        Me.HtmlEditor.Name = "HtmlEditor"
        Me.HtmlEditor.SelectionStartKeywordExtenderItem = 0
        Me.HtmlEditor.Size = New System.Drawing.Size(392, 233)
        Me.HtmlEditor.TabIndex = 1
        Me.HtmlEditor.TextKeywordExtenderItem = ""
        '
        'SelectBalloonText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BalloonLabel)
        Me.Controls.Add(Me.HtmlEditor)
        Me.Name = "SelectBalloonText"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(398, 257)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BalloonLabel As System.Windows.Forms.Label
    Friend WithEvents HtmlEditor As SEQUEL.Common.Controls.Html.HtmlEditor

End Class
End Namespace
