<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditLabelsView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
            _controller = Nothing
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
        Me.CustomLabelsGrid = New System.Windows.Forms.DataGridView
        Me.Ok = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.ScaleValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CustomLabelDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CustomLabelsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.CustomLabelsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomLabelsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomLabelsGrid
        '
        Me.CustomLabelsGrid.AllowUserToAddRows = False
        Me.CustomLabelsGrid.AllowUserToResizeRows = False
        Me.CustomLabelsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomLabelsGrid.AutoGenerateColumns = False
        Me.CustomLabelsGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.CustomLabelsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CustomLabelsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomLabelsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ScaleValueDataGridViewTextBoxColumn, Me.CustomLabelDataGridViewTextBoxColumn})
        Me.CustomLabelsGrid.DataSource = Me.CustomLabelsBindingSource
        Me.CustomLabelsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.CustomLabelsGrid.Location = New System.Drawing.Point(6, 7)
        Me.CustomLabelsGrid.MultiSelect = False
        Me.CustomLabelsGrid.Name = "CustomLabelsGrid"
        Me.CustomLabelsGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.CustomLabelsGrid.RowHeadersVisible = False
        Me.CustomLabelsGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CustomLabelsGrid.Size = New System.Drawing.Size(362, 183)
        Me.CustomLabelsGrid.TabIndex = 0
        '
        'Ok
        '
        Me.Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ok.Location = New System.Drawing.Point(206, 221)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 1
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(287, 221)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 2
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'WarningLabel
        '
        Me.WarningLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.Location = New System.Drawing.Point(3, 193)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Size = New System.Drawing.Size(0, 13)
        Me.WarningLabel.TabIndex = 4
        '
        'ScaleValueDataGridViewTextBoxColumn
        '
        Me.ScaleValueDataGridViewTextBoxColumn.DataPropertyName = "DisplayScaleValue"
        Me.ScaleValueDataGridViewTextBoxColumn.HeaderText = "Value"
        Me.ScaleValueDataGridViewTextBoxColumn.Name = "ScaleValueDataGridViewTextBoxColumn"
        Me.ScaleValueDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CustomLabelDataGridViewTextBoxColumn
        '
        Me.CustomLabelDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CustomLabelDataGridViewTextBoxColumn.DataPropertyName = "CustomLabel"
        Me.CustomLabelDataGridViewTextBoxColumn.HeaderText = "Label"
        Me.CustomLabelDataGridViewTextBoxColumn.Name = "CustomLabelDataGridViewTextBoxColumn"
        '
        'CustomLabelsBindingSource
        '
        Me.CustomLabelsBindingSource.DataSource = GetType(ViewPointNetGauge.CustomLabel)
        '
        'EditLabelsView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 250)
        Me.Controls.Add(Me.WarningLabel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.CustomLabelsGrid)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(190, 200)
        Me.Name = "EditLabelsView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.CustomLabelsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomLabelsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents CustomLabelsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CustomLabelsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ScaleValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomLabelDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
End Class
