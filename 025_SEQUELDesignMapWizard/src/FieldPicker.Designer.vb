<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldPicker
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
		Me.RemoveButton = New System.Windows.Forms.Button
		Me.AddAllFields = New System.Windows.Forms.Button
		Me.AddField = New System.Windows.Forms.Button
		Me.AvailableFieldsListView = New SEQUEL.Design.Map.Wizard.ListViewFields
		Me.FieldsLabel = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'RemoveButton
		'
        Me.RemoveButton.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.RemoveButton.Location = New System.Drawing.Point(324, 207)
		Me.RemoveButton.Name = "RemoveButton"
		Me.RemoveButton.Size = New System.Drawing.Size(37, 23)
		Me.RemoveButton.TabIndex = 4
		Me.RemoveButton.Text = "<<"
		Me.RemoveButton.UseVisualStyleBackColor = True
		'
		'AddAllFields
		'
        Me.AddAllFields.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.AddAllFields.Location = New System.Drawing.Point(324, 151)
		Me.AddAllFields.Name = "AddAllFields"
		Me.AddAllFields.Size = New System.Drawing.Size(37, 23)
		Me.AddAllFields.TabIndex = 3
		Me.AddAllFields.Text = ">>"
		Me.AddAllFields.UseVisualStyleBackColor = True
		'
		'AddField
		'
        Me.AddField.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.AddField.Location = New System.Drawing.Point(324, 122)
		Me.AddField.Name = "AddField"
		Me.AddField.Size = New System.Drawing.Size(37, 23)
		Me.AddField.TabIndex = 2
		Me.AddField.Text = ">"
		Me.AddField.UseVisualStyleBackColor = True
		'
		'AvailableFieldsListView
		'
        Me.AvailableFieldsListView.AllowDragAndDrop = True
		Me.AvailableFieldsListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AvailableFieldsListView.AvailableFields = Nothing
        Me.AvailableFieldsListView.FullRowSelect = True
        Me.AvailableFieldsListView.HideSelection = False
        Me.AvailableFieldsListView.Location = New System.Drawing.Point(6, 16)
        Me.AvailableFieldsListView.Name = "AvailableFieldsListView"
		Me.AvailableFieldsListView.Size = New System.Drawing.Size(312, 334)
		Me.AvailableFieldsListView.TabIndex = 1
        Me.AvailableFieldsListView.UseCompatibleStateImageBehavior = False
        Me.AvailableFieldsListView.View = System.Windows.Forms.View.Details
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
        'FieldPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.AddAllFields)
        Me.Controls.Add(Me.AddField)
        Me.Controls.Add(Me.AvailableFieldsListView)
        Me.Controls.Add(Me.FieldsLabel)
        Me.Name = "FieldPicker"
        Me.Size = New System.Drawing.Size(364, 353)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddAllFields As System.Windows.Forms.Button
    Friend WithEvents AddField As System.Windows.Forms.Button
    Friend WithEvents AvailableFieldsListView As SEQUEL.Design.Map.Wizard.ListViewFields
    Friend WithEvents FieldsLabel As System.Windows.Forms.Label

End Class
