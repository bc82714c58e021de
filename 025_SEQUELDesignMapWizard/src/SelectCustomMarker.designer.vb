<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectCustomMarker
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
        Me.components = New System.ComponentModel.Container
        Me.MarkerGrid = New System.Windows.Forms.DataGridView
        Me.MarkerCustomCondition = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ConditionListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerCustomValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MarkerCustomCustom = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.CustomMarkerListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerCustomConditionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FieldLabel = New System.Windows.Forms.Label
        Me.GetConditionsPanel = New System.Windows.Forms.Panel
        Me.ChangeButton = New System.Windows.Forms.Button
        Me.CustomMarkerFileValue = New System.Windows.Forms.Label
        Me.CustomMarkerFileLabel = New System.Windows.Forms.Label
        Me.Field = New SEQUEL.Design.Map.Wizard.ComboBoxFields
        Me.SetMarkerURLPanel = New System.Windows.Forms.Panel
        Me.SetURLButton = New System.Windows.Forms.Button
        Me.MarkerURLLabel = New System.Windows.Forms.Label
        Me.MarkerURLTextBox = New System.Windows.Forms.TextBox
        Me.ConditionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CustomImageDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ResultDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.MarkerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConditionListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomMarkerListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerCustomConditionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetConditionsPanel.SuspendLayout()
        Me.SetMarkerURLPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MarkerGrid
        '
        Me.MarkerGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MarkerGrid.AutoGenerateColumns = False
        Me.MarkerGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MarkerGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MarkerCustomCondition, Me.MarkerCustomValue, Me.MarkerCustomCustom, Me.ConditionDataGridViewTextBoxColumn, Me.ValueDataGridViewTextBoxColumn, Me.CustomImageDataGridViewTextBoxColumn, Me.ResultDataGridViewTextBoxColumn})
        Me.MarkerGrid.DataSource = Me.MarkerCustomConditionsBindingSource
        Me.MarkerGrid.Location = New System.Drawing.Point(138, 3)
        Me.MarkerGrid.Name = "MarkerGrid"
        Me.MarkerGrid.Size = New System.Drawing.Size(566, 115)
        Me.MarkerGrid.TabIndex = 2
        '
        'MarkerCustomCondition
        '
        Me.MarkerCustomCondition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.MarkerCustomCondition.DataPropertyName = "Condition"
        Me.MarkerCustomCondition.DataSource = Me.ConditionListBindingSource
        Me.MarkerCustomCondition.DisplayMember = "Name"
        Me.MarkerCustomCondition.HeaderText = "Condition"
        Me.MarkerCustomCondition.Name = "MarkerCustomCondition"
        Me.MarkerCustomCondition.ValueMember = "Condition"
        Me.MarkerCustomCondition.Width = 57
        '
        'ConditionListBindingSource
        '
        Me.ConditionListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.ConditionCollection)
        '
        'MarkerCustomValue
        '
        Me.MarkerCustomValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerCustomValue.DataPropertyName = "Value"
        Me.MarkerCustomValue.HeaderText = "Value"
        Me.MarkerCustomValue.Name = "MarkerCustomValue"
        Me.MarkerCustomValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MarkerCustomValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MarkerCustomCustom
        '
        Me.MarkerCustomCustom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerCustomCustom.DataPropertyName = "CustomImage"
        Me.MarkerCustomCustom.DataSource = Me.CustomMarkerListBindingSource
        Me.MarkerCustomCustom.HeaderText = "Custom"
        Me.MarkerCustomCustom.Name = "MarkerCustomCustom"
        '
        'CustomMarkerListBindingSource
        '
        Me.CustomMarkerListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.CustomMarkerCollection)
        '
        'MarkerCustomConditionsBindingSource
        '
        Me.MarkerCustomConditionsBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.MarkerCustomConditionCollection)
        '
        'FieldLabel
        '
        Me.FieldLabel.AutoSize = True
        Me.FieldLabel.Location = New System.Drawing.Point(8, 3)
        Me.FieldLabel.Name = "FieldLabel"
        Me.FieldLabel.Size = New System.Drawing.Size(32, 13)
        Me.FieldLabel.TabIndex = 0
        Me.FieldLabel.Text = "Field:"
        '
        'GetConditionsPanel
        '
        Me.GetConditionsPanel.Controls.Add(Me.ChangeButton)
        Me.GetConditionsPanel.Controls.Add(Me.CustomMarkerFileValue)
        Me.GetConditionsPanel.Controls.Add(Me.CustomMarkerFileLabel)
        Me.GetConditionsPanel.Controls.Add(Me.MarkerGrid)
        Me.GetConditionsPanel.Controls.Add(Me.Field)
        Me.GetConditionsPanel.Controls.Add(Me.FieldLabel)
        Me.GetConditionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetConditionsPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetConditionsPanel.Name = "GetConditionsPanel"
        Me.GetConditionsPanel.Size = New System.Drawing.Size(707, 150)
        Me.GetConditionsPanel.TabIndex = 3
        '
        'ChangeButton
        '
        Me.ChangeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChangeButton.Location = New System.Drawing.Point(629, 124)
        Me.ChangeButton.Name = "ChangeButton"
        Me.ChangeButton.Size = New System.Drawing.Size(75, 23)
        Me.ChangeButton.TabIndex = 5
        Me.ChangeButton.Text = "Change"
        Me.ChangeButton.UseVisualStyleBackColor = True
        '
        'CustomMarkerFileValue
        '
        Me.CustomMarkerFileValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomMarkerFileValue.AutoSize = True
        Me.CustomMarkerFileValue.Location = New System.Drawing.Point(238, 130)
        Me.CustomMarkerFileValue.Name = "CustomMarkerFileValue"
        Me.CustomMarkerFileValue.Size = New System.Drawing.Size(39, 13)
        Me.CustomMarkerFileValue.TabIndex = 4
        Me.CustomMarkerFileValue.Text = "Label2"
        '
        'CustomMarkerFileLabel
        '
        Me.CustomMarkerFileLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomMarkerFileLabel.AutoSize = True
        Me.CustomMarkerFileLabel.Location = New System.Drawing.Point(135, 130)
        Me.CustomMarkerFileLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CustomMarkerFileLabel.Name = "CustomMarkerFileLabel"
        Me.CustomMarkerFileLabel.Size = New System.Drawing.Size(97, 13)
        Me.CustomMarkerFileLabel.TabIndex = 3
        Me.CustomMarkerFileLabel.Text = "Custom Marker file:"
        '
        'Field
        '
        Me.Field.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.Field.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Field.AvailableFields = Nothing
        Me.Field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Field.FormattingEnabled = True
        Me.Field.Location = New System.Drawing.Point(11, 19)
        Me.Field.Name = "Field"
        Me.Field.Size = New System.Drawing.Size(121, 21)
        Me.Field.TabIndex = 1
        '
        'SetMarkerURLPanel
        '
        Me.SetMarkerURLPanel.Controls.Add(Me.SetURLButton)
        Me.SetMarkerURLPanel.Controls.Add(Me.MarkerURLLabel)
        Me.SetMarkerURLPanel.Controls.Add(Me.MarkerURLTextBox)
        Me.SetMarkerURLPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetMarkerURLPanel.Location = New System.Drawing.Point(0, 0)
        Me.SetMarkerURLPanel.Name = "SetMarkerURLPanel"
        Me.SetMarkerURLPanel.Size = New System.Drawing.Size(707, 150)
        Me.SetMarkerURLPanel.TabIndex = 3
        '
        'SetURLButton
        '
        Me.SetURLButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SetURLButton.Location = New System.Drawing.Point(622, 64)
        Me.SetURLButton.Name = "SetURLButton"
        Me.SetURLButton.Size = New System.Drawing.Size(82, 23)
        Me.SetURLButton.TabIndex = 2
        Me.SetURLButton.Text = "Load Markers"
        Me.SetURLButton.UseVisualStyleBackColor = True
        '
        'MarkerURLLabel
        '
        Me.MarkerURLLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MarkerURLLabel.AutoSize = True
        Me.MarkerURLLabel.Location = New System.Drawing.Point(3, 69)
        Me.MarkerURLLabel.Name = "MarkerURLLabel"
        Me.MarkerURLLabel.Size = New System.Drawing.Size(168, 13)
        Me.MarkerURLLabel.TabIndex = 0
        Me.MarkerURLLabel.Text = "Custom Image Definition File URL:"
        '
        'MarkerURLTextBox
        '
        Me.MarkerURLTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarkerURLTextBox.Location = New System.Drawing.Point(177, 66)
        Me.MarkerURLTextBox.Name = "MarkerURLTextBox"
        Me.MarkerURLTextBox.Size = New System.Drawing.Size(439, 20)
        Me.MarkerURLTextBox.TabIndex = 1
        '
        'ConditionDataGridViewTextBoxColumn
        '
        Me.ConditionDataGridViewTextBoxColumn.DataPropertyName = "Condition"
        Me.ConditionDataGridViewTextBoxColumn.HeaderText = "Condition"
        Me.ConditionDataGridViewTextBoxColumn.Name = "ConditionDataGridViewTextBoxColumn"
        '
        'ValueDataGridViewTextBoxColumn
        '
        Me.ValueDataGridViewTextBoxColumn.DataPropertyName = "Value"
        Me.ValueDataGridViewTextBoxColumn.HeaderText = "Value"
        Me.ValueDataGridViewTextBoxColumn.Name = "ValueDataGridViewTextBoxColumn"
        '
        'CustomImageDataGridViewTextBoxColumn
        '
        Me.CustomImageDataGridViewTextBoxColumn.DataPropertyName = "CustomImage"
        Me.CustomImageDataGridViewTextBoxColumn.HeaderText = "CustomImage"
        Me.CustomImageDataGridViewTextBoxColumn.Name = "CustomImageDataGridViewTextBoxColumn"
        '
        'ResultDataGridViewTextBoxColumn
        '
        Me.ResultDataGridViewTextBoxColumn.DataPropertyName = "Result"
        Me.ResultDataGridViewTextBoxColumn.HeaderText = "Result"
        Me.ResultDataGridViewTextBoxColumn.Name = "ResultDataGridViewTextBoxColumn"
        '
        'SelectCustomMarker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GetConditionsPanel)
        Me.Controls.Add(Me.SetMarkerURLPanel)
        Me.Name = "SelectCustomMarker"
        Me.Size = New System.Drawing.Size(707, 150)
        CType(Me.MarkerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConditionListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomMarkerListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerCustomConditionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetConditionsPanel.ResumeLayout(False)
        Me.GetConditionsPanel.PerformLayout()
        Me.SetMarkerURLPanel.ResumeLayout(False)
        Me.SetMarkerURLPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MarkerGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Field As SEQUEL.Design.Map.Wizard.ComboBoxFields
    Friend WithEvents FieldLabel As System.Windows.Forms.Label
    Friend WithEvents ConditionListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GetConditionsPanel As System.Windows.Forms.Panel
    Friend WithEvents SetMarkerURLPanel As System.Windows.Forms.Panel
    Friend WithEvents SetURLButton As System.Windows.Forms.Button
    Friend WithEvents MarkerURLLabel As System.Windows.Forms.Label
    Friend WithEvents MarkerURLTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomMarkerListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerCustomConditionsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CustomMarkerFileLabel As System.Windows.Forms.Label
    Friend WithEvents CustomMarkerFileValue As System.Windows.Forms.Label
    Friend WithEvents ChangeButton As System.Windows.Forms.Button
    Friend WithEvents MarkerCustomCondition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents MarkerCustomValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarkerCustomCustom As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ConditionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomImageDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResultDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
