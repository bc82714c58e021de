<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectStandardSize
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
        Me.components = New System.ComponentModel.Container()
        Me.MarkerSizeGrid = New System.Windows.Forms.DataGridView()
        Me.MarkerSizeCondition = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.MarkerSizeConditionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerSizeValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarkerSizeSize = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.SizeListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerSizeConditionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerSizeFieldLabel = New System.Windows.Forms.Label()
        Me.MarkerSizeField = New SEQUEL.Design.Map.Wizard.ComboBoxFields()
        Me.ConditionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ResultDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.MarkerSizeGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerSizeConditionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerSizeConditionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MarkerSizeGrid
        '
        Me.MarkerSizeGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarkerSizeGrid.AutoGenerateColumns = False
        Me.MarkerSizeGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MarkerSizeGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MarkerSizeCondition, Me.MarkerSizeValue, Me.MarkerSizeSize, Me.ConditionDataGridViewTextBoxColumn, Me.ValueDataGridViewTextBoxColumn, Me.SizeDataGridViewTextBoxColumn, Me.ResultDataGridViewTextBoxColumn})
        Me.MarkerSizeGrid.DataSource = Me.MarkerSizeConditionsBindingSource
        Me.MarkerSizeGrid.Location = New System.Drawing.Point(138, 3)
        Me.MarkerSizeGrid.Name = "MarkerSizeGrid"
        Me.MarkerSizeGrid.Size = New System.Drawing.Size(425, 235)
        Me.MarkerSizeGrid.TabIndex = 2
        '
        'MarkerSizeCondition
        '
        Me.MarkerSizeCondition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.MarkerSizeCondition.DataPropertyName = "Condition"
        Me.MarkerSizeCondition.DataSource = Me.MarkerSizeConditionBindingSource
        Me.MarkerSizeCondition.DisplayMember = "Name"
        Me.MarkerSizeCondition.HeaderText = "Condition"
        Me.MarkerSizeCondition.Name = "MarkerSizeCondition"
        Me.MarkerSizeCondition.ValueMember = "Condition"
        Me.MarkerSizeCondition.Width = 57
        '
        'MarkerSizeConditionBindingSource
        '
        Me.MarkerSizeConditionBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.ConditionCollection)
        '
        'MarkerSizeValue
        '
        Me.MarkerSizeValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerSizeValue.DataPropertyName = "Value"
        Me.MarkerSizeValue.HeaderText = "Value"
        Me.MarkerSizeValue.Name = "MarkerSizeValue"
        Me.MarkerSizeValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MarkerSizeValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MarkerSizeSize
        '
        Me.MarkerSizeSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerSizeSize.DataPropertyName = "Size"
        Me.MarkerSizeSize.DataSource = Me.SizeListBindingSource
        Me.MarkerSizeSize.HeaderText = "Size"
        Me.MarkerSizeSize.Name = "MarkerSizeSize"
        '
        'SizeListBindingSource
        '
        Me.SizeListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.SizeCollection)
        '
        'MarkerSizeConditionsBindingSource
        '
        Me.MarkerSizeConditionsBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.MarkerSizeConditionCollection)
        '
        'MarkerSizeFieldLabel
        '
        Me.MarkerSizeFieldLabel.AutoSize = True
        Me.MarkerSizeFieldLabel.Location = New System.Drawing.Point(8, 9)
        Me.MarkerSizeFieldLabel.Name = "MarkerSizeFieldLabel"
        Me.MarkerSizeFieldLabel.Size = New System.Drawing.Size(32, 13)
        Me.MarkerSizeFieldLabel.TabIndex = 0
        Me.MarkerSizeFieldLabel.Text = "Field:"
        '
        'MarkerSizeField
        '
        Me.MarkerSizeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.MarkerSizeField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.MarkerSizeField.AvailableFields = Nothing
        Me.MarkerSizeField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MarkerSizeField.FormattingEnabled = True
        Me.MarkerSizeField.Location = New System.Drawing.Point(11, 25)
        Me.MarkerSizeField.Name = "MarkerSizeField"
        Me.MarkerSizeField.Size = New System.Drawing.Size(121, 21)
        Me.MarkerSizeField.TabIndex = 1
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
        'SizeDataGridViewTextBoxColumn
        '
        Me.SizeDataGridViewTextBoxColumn.DataPropertyName = "Size"
        Me.SizeDataGridViewTextBoxColumn.HeaderText = "Size"
        Me.SizeDataGridViewTextBoxColumn.Name = "SizeDataGridViewTextBoxColumn"
        '
        'ResultDataGridViewTextBoxColumn
        '
        Me.ResultDataGridViewTextBoxColumn.DataPropertyName = "Result"
        Me.ResultDataGridViewTextBoxColumn.HeaderText = "Result"
        Me.ResultDataGridViewTextBoxColumn.Name = "ResultDataGridViewTextBoxColumn"
        '
        'SelectStandardSize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MarkerSizeGrid)
        Me.Controls.Add(Me.MarkerSizeField)
        Me.Controls.Add(Me.MarkerSizeFieldLabel)
        Me.Name = "SelectStandardSize"
        Me.Size = New System.Drawing.Size(566, 241)
        CType(Me.MarkerSizeGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerSizeConditionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerSizeConditionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MarkerSizeField As ComboBoxFields
    Friend WithEvents MarkerSizeFieldLabel As System.Windows.Forms.Label
    Friend WithEvents MarkerSizeConditionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SizeListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerSizeGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MarkerSizeConditionsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerSizeCondition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents MarkerSizeValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarkerSizeSize As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ConditionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResultDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
