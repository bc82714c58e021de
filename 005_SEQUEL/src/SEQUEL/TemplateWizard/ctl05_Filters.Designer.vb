Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl05_Filters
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.grdFilter = New System.Windows.Forms.DataGridView()
        Me.Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AndOr = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Field = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Condition = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TestValue = New SEQUEL.TemplateWizard.FilterTestValueColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FilterTestValueColumn1 = New SEQUEL.TemplateWizard.FilterTestValueColumn()
        CType(Me.grdFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'lblInstructions
        '
        Me.lblInstructions.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInstructions.Location = New System.Drawing.Point(0, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(603, 30)
        Me.lblInstructions.TabIndex = 7
        Me.lblInstructions.Text = "Filter view results by selecting fields and test values."
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdFilter
        '
        Me.grdFilter.AllowUserToAddRows = False
        Me.grdFilter.AllowUserToDeleteRows = False
        Me.grdFilter.AllowUserToResizeRows = False
        Me.grdFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFilter.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFilter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFilter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected, Me.AndOr, Me.Field, Me.Condition, Me.TestValue})
        Me.grdFilter.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFilter.GridColor = System.Drawing.SystemColors.Window
        Me.grdFilter.Location = New System.Drawing.Point(3, 46)
        Me.grdFilter.Name = "grdFilter"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFilter.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdFilter.RowHeadersVisible = False
        Me.grdFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdFilter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdFilter.ShowCellErrors = False
        Me.grdFilter.ShowEditingIcon = False
        Me.grdFilter.ShowRowErrors = False
        Me.grdFilter.Size = New System.Drawing.Size(597, 329)
        Me.grdFilter.TabIndex = 8
        '
        'Selected
        '
        Me.Selected.FalseValue = "False"
        Me.Selected.HeaderText = ""
        Me.Selected.Name = "Selected"
        Me.Selected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Selected.TrueValue = "True"
        Me.Selected.Width = 20
        '
        'AndOr
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.Window
        Me.AndOr.DefaultCellStyle = DataGridViewCellStyle5
        Me.AndOr.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.AndOr.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AndOr.HeaderText = "And/Or"
        Me.AndOr.Items.AddRange(New Object() {"AND", "OR"})
        Me.AndOr.Name = "AndOr"
        Me.AndOr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AndOr.Width = 60
        '
        'Field
        '
        Me.Field.HeaderText = "Field"
        Me.Field.Name = "Field"
        Me.Field.ReadOnly = True
        Me.Field.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Field.Width = 150
        '
        'Condition
        '
        Me.Condition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Condition.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Condition.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Condition.HeaderText = "Condition"
        Me.Condition.Items.AddRange(New Object() {"=", "<>", "<=", ">=", "<", ">", "Like", "Not Like"})
        Me.Condition.Name = "Condition"
        Me.Condition.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Condition.Width = 64
        '
        'TestValue
        '
        Me.TestValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TestValue.HeaderText = "Test Value(s)"
        Me.TestValue.Name = "TestValue"
        Me.TestValue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewComboBoxColumn1
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.Window
        Me.DataGridViewComboBoxColumn1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewComboBoxColumn1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DataGridViewComboBoxColumn1.HeaderText = "And/Or"
        Me.DataGridViewComboBoxColumn1.Items.AddRange(New Object() {"AND", "OR"})
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn2.HeaderText = "Condition"
        Me.DataGridViewComboBoxColumn2.Items.AddRange(New Object() {"=", "<>", "<=", ">=", "<", ">", "Between", "Not Between", "In", "Not In", "Contains", "Like", "Not Like"})
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'FilterTestValueColumn1
        '
        Me.FilterTestValueColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FilterTestValueColumn1.HeaderText = "Test Value(s)"
        Me.FilterTestValueColumn1.Name = "FilterTestValueColumn1"
        Me.FilterTestValueColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FilterTestValueColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ctl05_Filters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdFilter)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ctl05_Filters"
        Me.Size = New System.Drawing.Size(603, 383)
        CType(Me.grdFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents grdFilter As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FilterTestValueColumn1 As SEQUEL.TemplateWizard.FilterTestValueColumn
    Friend WithEvents Selected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AndOr As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Field As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Condition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TestValue As SEQUEL.TemplateWizard.FilterTestValueColumn

End Class
End Namespace
