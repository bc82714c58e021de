Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFilterTestValueDropdown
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
        Me.pnlFilter1 = New SEQUEL.TemplateWizard.ctlFilterTestValuePanel()
        Me.SuspendLayout()
        '
        'pnlFilter1
        '
        Me.pnlFilter1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilter1.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilter1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFilter1.Name = "pnlFilter1"
        Me.pnlFilter1.Size = New System.Drawing.Size(188, 151)
        Me.pnlFilter1.TabIndex = 2
        Me.pnlFilter1.Value = ""
        '
        'ctlFilterTestValueDropdown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlFilter1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ctlFilterTestValueDropdown"
        Me.Size = New System.Drawing.Size(188, 151)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFilter1 As SEQUEL.TemplateWizard.ctlFilterTestValuePanel
    Friend WithEvents _ctlFilterTestValue As SEQUEL.TemplateWizard.ctlFilterTestValue

End Class
End Namespace
