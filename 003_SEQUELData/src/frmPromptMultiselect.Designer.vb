<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPromptMultiselect
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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
		Me.lstValues = New System.Windows.Forms.CheckedListBox
		Me.SuspendLayout()
		'
		'lstValues
		'
		Me.lstValues.CheckOnClick = True
		Me.lstValues.FormattingEnabled = True
		Me.lstValues.Items.AddRange(New Object() {"multiselect"})
		Me.lstValues.Location = New System.Drawing.Point(0, 0)
		Me.lstValues.Name = "lstValues"
		Me.lstValues.Size = New System.Drawing.Size(47, 94)
		Me.lstValues.TabIndex = 1
		'
		'frmPromptMultiselect
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(125, 250)
		Me.ControlBox = False
		Me.Controls.Add(Me.lstValues)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPromptMultiselect"
		Me.ShowInTaskbar = False
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents lstValues As System.Windows.Forms.CheckedListBox
End Class
