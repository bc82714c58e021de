<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinishPage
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
		Me.FinishLabel = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'FinishLabel
		'
		Me.FinishLabel.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.FinishLabel.AutoSize = True
		Me.FinishLabel.Location = New System.Drawing.Point(6, 7)
		Me.FinishLabel.Name = "FinishLabel"
		Me.FinishLabel.Size = New System.Drawing.Size(49, 13)
		Me.FinishLabel.TabIndex = 0
		Me.FinishLabel.Text = "Finished!"
		'
		'FinishPage
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.FinishLabel)
		Me.MinimumSize = New System.Drawing.Size(60, 25)
		Me.Name = "FinishPage"
		Me.Size = New System.Drawing.Size(61, 26)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents FinishLabel As System.Windows.Forms.Label
End Class
