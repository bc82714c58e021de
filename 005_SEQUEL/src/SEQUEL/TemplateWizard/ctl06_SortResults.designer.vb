Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl06_SortResults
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.FilterTestValueColumn1 = New SEQUEL.TemplateWizard.FilterTestValueColumn
        Me.grdOrderBy = New System.Windows.Forms.DataGridView
        Me.Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Sequence = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Field = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SortType = New System.Windows.Forms.DataGridViewComboBoxColumn
        CType(Me.grdOrderBy, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(603, 30)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Sort view results by selecting fields and sort type."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridViewComboBoxColumn1
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.Window
        Me.DataGridViewComboBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewComboBoxColumn1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DataGridViewComboBoxColumn1.HeaderText = "And/Or"
        Me.DataGridViewComboBoxColumn1.Items.AddRange(New Object() {"AND", "OR"})
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewComboBoxColumn1.Width = 60
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewComboBoxColumn2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DataGridViewComboBoxColumn2.HeaderText = "Condition"
        Me.DataGridViewComboBoxColumn2.Items.AddRange(New Object() {"=", "<>", "<=", ">=", "<", ">", "Between", "Not Between", "In", "Not In", "Contains", "Like", "Not Like"})
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewComboBoxColumn2.Width = 125
        '
        'FilterTestValueColumn1
        '
        Me.FilterTestValueColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FilterTestValueColumn1.HeaderText = "Test Value(s)"
        Me.FilterTestValueColumn1.Name = "FilterTestValueColumn1"
        Me.FilterTestValueColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FilterTestValueColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdOrderBy
        '
        Me.grdOrderBy.AllowUserToAddRows = False
        Me.grdOrderBy.AllowUserToDeleteRows = False
        Me.grdOrderBy.AllowUserToResizeColumns = False
        Me.grdOrderBy.AllowUserToResizeRows = False
        Me.grdOrderBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grdOrderBy.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdOrderBy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOrderBy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected, Me.Sequence, Me.Field, Me.SortType})
        Me.grdOrderBy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdOrderBy.GridColor = System.Drawing.SystemColors.Window
        Me.grdOrderBy.Location = New System.Drawing.Point(3, 46)
        Me.grdOrderBy.Name = "grdOrderBy"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOrderBy.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdOrderBy.RowHeadersVisible = False
        Me.grdOrderBy.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdOrderBy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdOrderBy.ShowCellErrors = False
        Me.grdOrderBy.ShowCellToolTips = False
        Me.grdOrderBy.ShowEditingIcon = False
        Me.grdOrderBy.ShowRowErrors = False
        Me.grdOrderBy.Size = New System.Drawing.Size(597, 329)
        Me.grdOrderBy.TabIndex = 8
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
        'Sequence
        '
        Me.Sequence.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.Window
        Me.Sequence.DefaultCellStyle = DataGridViewCellStyle3
        Me.Sequence.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Sequence.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Sequence.HeaderText = "Sequence"
        Me.Sequence.Name = "Sequence"
        Me.Sequence.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sequence.Width = 62
        '
        'Field
        '
        Me.Field.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Field.HeaderText = "Field"
        Me.Field.Name = "Field"
        Me.Field.ReadOnly = True
        Me.Field.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SortType
        '
        Me.SortType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.SortType.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.SortType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SortType.HeaderText = "Sort Type"
        Me.SortType.Items.AddRange(New Object() {"Ascending", "Descending"})
        Me.SortType.Name = "SortType"
        Me.SortType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SortType.Width = 125
        '
        'ctl06_SortResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdOrderBy)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ctl06_SortResults"
        Me.Size = New System.Drawing.Size(603, 383)
        CType(Me.grdOrderBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FilterTestValueColumn1 As SEQUEL.TemplateWizard.FilterTestValueColumn
    Friend WithEvents grdOrderBy As System.Windows.Forms.DataGridView
    Friend WithEvents Selected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Sequence As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Field As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SortType As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
End Namespace
