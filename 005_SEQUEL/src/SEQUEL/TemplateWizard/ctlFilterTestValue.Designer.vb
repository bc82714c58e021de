Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFilterTestValue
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

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboFilterValue = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cboFilterValue
        '
        Me.cboFilterValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilterValue.DropDownHeight = 1
        Me.cboFilterValue.DropDownWidth = 1
        Me.cboFilterValue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboFilterValue.FormattingEnabled = True
        Me.cboFilterValue.IntegralHeight = False
        Me.cboFilterValue.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterValue.Name = "cboFilterValue"
        Me.cboFilterValue.Size = New System.Drawing.Size(295, 21)
        Me.cboFilterValue.TabIndex = 0
        '
        'ctlFilterTestValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboFilterValue)
        Me.Name = "ctlFilterTestValue"
        Me.Size = New System.Drawing.Size(295, 56)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboFilterValue As System.Windows.Forms.ComboBox

End Class
End Namespace
