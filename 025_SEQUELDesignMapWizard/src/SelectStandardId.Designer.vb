<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectStandardId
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
        Me.MarkerIDGrid = New System.Windows.Forms.DataGridView
        Me.MarkerIDConditionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.IDListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerIDConditionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerIdField = New SEQUEL.Design.Map.Wizard.ComboBoxFields
        Me.MarkerIdFieldLabel = New System.Windows.Forms.Label
        Me.MarkerIdCondition = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.MarkerIdValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MarkerIdId = New System.Windows.Forms.DataGridViewComboBoxColumn
        CType(Me.MarkerIDGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerIDConditionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IDListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerIDConditionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MarkerIDGrid
        '
        Me.MarkerIDGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MarkerIDGrid.AutoGenerateColumns = False
        Me.MarkerIDGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MarkerIDGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MarkerIdCondition, Me.MarkerIdValue, Me.MarkerIdId})
        Me.MarkerIDGrid.DataSource = Me.MarkerIDConditionsBindingSource
        Me.MarkerIDGrid.Location = New System.Drawing.Point(136, 3)
        Me.MarkerIDGrid.Name = "MarkerIDGrid"
        Me.MarkerIDGrid.Size = New System.Drawing.Size(506, 214)
        Me.MarkerIDGrid.TabIndex = 5
        '
        'MarkerIDConditionBindingSource
        '
        Me.MarkerIDConditionBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.ConditionCollection)
        '
        'IDListBindingSource
        '
        Me.IDListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.IdCollection)
        '
        'MarkerIDConditionsBindingSource
        '
        Me.MarkerIDConditionsBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.MarkerIdConditionCollection)
        '
        'MarkerIdField
        '
        Me.MarkerIdField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.MarkerIdField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.MarkerIdField.AvailableFields = Nothing
        Me.MarkerIdField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MarkerIdField.FormattingEnabled = True
        Me.MarkerIdField.Location = New System.Drawing.Point(9, 24)
        Me.MarkerIdField.Name = "MarkerIDField"
        Me.MarkerIdField.Size = New System.Drawing.Size(121, 21)
        Me.MarkerIdField.TabIndex = 4
        '
        'MarkerIdFieldLabel
        '
        Me.MarkerIdFieldLabel.AutoSize = True
        Me.MarkerIdFieldLabel.Location = New System.Drawing.Point(6, 8)
        Me.MarkerIdFieldLabel.Name = "MarkerIDFieldLabel"
        Me.MarkerIdFieldLabel.Size = New System.Drawing.Size(32, 13)
        Me.MarkerIdFieldLabel.TabIndex = 3
        Me.MarkerIdFieldLabel.Text = "Field:"
        '
        'MarkerIdCondition
        '
        Me.MarkerIdCondition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.MarkerIdCondition.DataPropertyName = "Condition"
        Me.MarkerIdCondition.DataSource = Me.MarkerIDConditionBindingSource
        Me.MarkerIdCondition.DisplayMember = "Name"
        Me.MarkerIdCondition.HeaderText = "Condition"
        Me.MarkerIdCondition.Name = "MarkerIDCondition"
        Me.MarkerIdCondition.ValueMember = "Condition"
        Me.MarkerIdCondition.Width = 57
        '
        'MarkerIdValue
        '
        Me.MarkerIdValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerIdValue.DataPropertyName = "Value"
        Me.MarkerIdValue.HeaderText = "Value"
        Me.MarkerIdValue.Name = "MarkerIDValue"
        Me.MarkerIdValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MarkerIdValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MarkerIdId
        '
        Me.MarkerIdId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MarkerIdId.DataPropertyName = "ID"
        Me.MarkerIdId.DataSource = Me.IDListBindingSource
        Me.MarkerIdId.HeaderText = "ID"
        Me.MarkerIdId.Name = "MarkerIDID"
        '
        'SelectStandardId
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MarkerIDGrid)
        Me.Controls.Add(Me.MarkerIdField)
        Me.Controls.Add(Me.MarkerIdFieldLabel)
        Me.Name = "SelectStandardID"
        Me.Size = New System.Drawing.Size(645, 220)
        CType(Me.MarkerIDGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerIDConditionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IDListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerIDConditionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MarkerIDGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MarkerIdField As SEQUEL.Design.Map.Wizard.ComboBoxFields
    Friend WithEvents MarkerIdFieldLabel As System.Windows.Forms.Label
    Friend WithEvents MarkerIDConditionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents IDListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerIDConditionsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerIdCondition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents MarkerIdValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarkerIdId As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
