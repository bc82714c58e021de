Partial Class SelectColorMarker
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
        Me.components = New System.ComponentModel.Container()
        Me.ColorGrid = New System.Windows.Forms.DataGridView()
        Me.ColorCondition = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ConditionListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColorValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Color = New SEQUEL.Common.Controls.DataGridViewColorColumn()
        Me.MarkerColorListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MarkerColorConditionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColorField = New SEQUEL.Design.Map.Wizard.ComboBoxFields()
        Me.ColorFieldLabel = New System.Windows.Forms.Label()
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConditionListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerColorListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerColorConditionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorGrid
        '
        Me.ColorGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorGrid.AutoGenerateColumns = False
        Me.ColorGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColorGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColorCondition, Me.ColorValue, Me.Color})
        Me.ColorGrid.DataSource = Me.MarkerColorConditionsBindingSource
        Me.ColorGrid.Location = New System.Drawing.Point(138, 3)
        Me.ColorGrid.Name = "ColorGrid"
        Me.ColorGrid.Size = New System.Drawing.Size(319, 135)
        Me.ColorGrid.TabIndex = 2
        '
        'ColorCondition
        '
        Me.ColorCondition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColorCondition.DataPropertyName = "Condition"
        Me.ColorCondition.DataSource = Me.ConditionListBindingSource
        Me.ColorCondition.DisplayMember = "Name"
        Me.ColorCondition.HeaderText = "Condition"
        Me.ColorCondition.Name = "ColorCondition"
        Me.ColorCondition.ValueMember = "Condition"
        Me.ColorCondition.Width = 57
        '
        'ConditionListBindingSource
        '
        Me.ConditionListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.ConditionCollection)
        '
        'ColorValue
        '
        Me.ColorValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColorValue.DataPropertyName = "Value"
        Me.ColorValue.HeaderText = "Value"
        Me.ColorValue.Name = "ColorValue"
        Me.ColorValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColorValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Color
        '
        Me.Color.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Color.DataPropertyName = "Color"
        Me.Color.DataSource = Me.MarkerColorListBindingSource
        Me.Color.DisplayMember = "DisplayName"
        Me.Color.HeaderText = "Color"
        Me.Color.Name = "Color"
        Me.Color.ValueMember = "Color"
        '
        'MarkerColorListBindingSource
        '
        Me.MarkerColorListBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.MarkerColorCollection)
        '
        'MarkerColorConditionsBindingSource
        '
        Me.MarkerColorConditionsBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.MarkerColorConditionCollection)
        '
        'ColorField
        '
        Me.ColorField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ColorField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ColorField.AvailableFields = Nothing
        Me.ColorField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColorField.FormattingEnabled = True
        Me.ColorField.Location = New System.Drawing.Point(11, 25)
        Me.ColorField.Name = "ColorField"
        Me.ColorField.Size = New System.Drawing.Size(121, 21)
        Me.ColorField.TabIndex = 1
        '
        'ColorFieldLabel
        '
        Me.ColorFieldLabel.AutoSize = True
        Me.ColorFieldLabel.Location = New System.Drawing.Point(8, 9)
        Me.ColorFieldLabel.Name = "ColorFieldLabel"
        Me.ColorFieldLabel.Size = New System.Drawing.Size(32, 13)
        Me.ColorFieldLabel.TabIndex = 0
        Me.ColorFieldLabel.Text = "Field:"
        '
        'SelectColorMarker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ColorGrid)
        Me.Controls.Add(Me.ColorField)
        Me.Controls.Add(Me.ColorFieldLabel)
        Me.Name = "SelectColorMarker"
        Me.Size = New System.Drawing.Size(460, 141)
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConditionListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerColorListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerColorConditionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ColorField As SEQUEL.Design.Map.Wizard.ComboBoxFields
    Friend WithEvents ColorFieldLabel As System.Windows.Forms.Label
    Friend WithEvents ConditionListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MarkerColorListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ColorCondition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColorValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Color As SEQUEL.Common.Controls.DataGridViewColorColumn
    Friend WithEvents MarkerColorConditionsBindingSource As System.Windows.Forms.BindingSource

End Class
