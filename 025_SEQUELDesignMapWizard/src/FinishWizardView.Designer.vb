<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinishWizardView
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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
		Me.OKButton = New System.Windows.Forms.Button
		Me.CancelCommand = New System.Windows.Forms.Button
		Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
		Me.BackButton = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'OKButton
		'
		Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.OKButton.Location = New System.Drawing.Point(200, 248)
		Me.OKButton.Name = "OKButton"
		Me.OKButton.Size = New System.Drawing.Size(75, 23)
		Me.OKButton.TabIndex = 0
		Me.OKButton.Text = "OK"
		Me.OKButton.UseVisualStyleBackColor = True
		'
		'CancelCommand
		'
		Me.CancelCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CancelCommand.Location = New System.Drawing.Point(281, 248)
		Me.CancelCommand.Name = "CancelCommand"
		Me.CancelCommand.Size = New System.Drawing.Size(75, 23)
		Me.CancelCommand.TabIndex = 1
		Me.CancelCommand.Text = "Cancel"
		Me.CancelCommand.UseVisualStyleBackColor = True
		'
		'RichTextBox1
		'
		Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RichTextBox1.Location = New System.Drawing.Point(12, 12)
		Me.RichTextBox1.Name = "RichTextBox1"
		Me.RichTextBox1.Size = New System.Drawing.Size(344, 230)
		Me.RichTextBox1.TabIndex = 3
		Me.RichTextBox1.Text = ""
		'
		'BackButton
		'
		Me.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BackButton.Location = New System.Drawing.Point(119, 248)
		Me.BackButton.Name = "BackButton"
		Me.BackButton.Size = New System.Drawing.Size(75, 23)
		Me.BackButton.TabIndex = 4
		Me.BackButton.Text = "< Back"
		Me.BackButton.UseVisualStyleBackColor = True
		Me.BackButton.Visible = False
		'
		'FinishWizardView
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(368, 283)
		Me.Controls.Add(Me.BackButton)
		Me.Controls.Add(Me.RichTextBox1)
		Me.Controls.Add(Me.CancelCommand)
		Me.Controls.Add(Me.OKButton)
		Me.Name = "FinishWizardView"
		Me.Text = "Wizard Results"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents OKButton As System.Windows.Forms.Button
	Friend WithEvents CancelCommand As System.Windows.Forms.Button
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	Friend WithEvents BackButton As System.Windows.Forms.Button
End Class
