<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVariables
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grdViews = New System.Windows.Forms.DataGridView()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.buttonLink = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.buttonRemoveVar = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSheet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRange = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVarSetFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdViews
        '
        Me.grdViews.AllowUserToAddRows = False
        Me.grdViews.AllowUserToDeleteRows = False
        Me.grdViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdViews.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdViews.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdViews.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdViews.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdViews.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colDesc, Me.colSheet, Me.colRange, Me.colVarSetFlag})
        Me.grdViews.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdViews.Location = New System.Drawing.Point(0, 0)
        Me.grdViews.MultiSelect = False
        Me.grdViews.Name = "grdViews"
        Me.grdViews.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdViews.RowHeadersVisible = False
        Me.grdViews.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdViews.Size = New System.Drawing.Size(634, 206)
        Me.grdViews.TabIndex = 0
        '
        'buttonCancel
        '
        Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonCancel.AutoSize = True
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(549, 212)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(75, 23)
        Me.buttonCancel.TabIndex = 1
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'buttonLink
        '
        Me.buttonLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonLink.AutoSize = True
        Me.buttonLink.Location = New System.Drawing.Point(387, 212)
        Me.buttonLink.Name = "buttonLink"
        Me.buttonLink.Size = New System.Drawing.Size(75, 23)
        Me.buttonLink.TabIndex = 2
        Me.buttonLink.Text = "Set"
        Me.buttonLink.UseVisualStyleBackColor = True
        '
        'buttonRemoveVar
        '
        Me.buttonRemoveVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonRemoveVar.AutoSize = True
        Me.buttonRemoveVar.Location = New System.Drawing.Point(283, 212)
        Me.buttonRemoveVar.Name = "buttonRemoveVar"
        Me.buttonRemoveVar.Size = New System.Drawing.Size(98, 23)
        Me.buttonRemoveVar.TabIndex = 3
        Me.buttonRemoveVar.Text = "Remove Variable"
        Me.buttonRemoveVar.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.AutoSize = True
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(468, 212)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'colName
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colName.DefaultCellStyle = DataGridViewCellStyle1
        Me.colName.HeaderText = "View"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 55
        '
        'colDesc
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colDesc.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 85
        '
        'colSheet
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colSheet.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSheet.HeaderText = "Sheet"
        Me.colSheet.Name = "colSheet"
        Me.colSheet.ReadOnly = True
        Me.colSheet.Width = 60
        '
        'colRange
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colRange.DefaultCellStyle = DataGridViewCellStyle4
        Me.colRange.HeaderText = "View Range"
        Me.colRange.Name = "colRange"
        Me.colRange.ReadOnly = True
        Me.colRange.Width = 90
        '
        'colVarSetFlag
        '
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colVarSetFlag.DefaultCellStyle = DataGridViewCellStyle5
        Me.colVarSetFlag.HeaderText = "Variable(s) Set"
        Me.colVarSetFlag.Name = "colVarSetFlag"
        Me.colVarSetFlag.ReadOnly = True
        '
        'frmVariables
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(634, 247)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.buttonRemoveVar)
        Me.Controls.Add(Me.buttonLink)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.grdViews)
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmVariables"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Query Variable"
        CType(Me.grdViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdViews As System.Windows.Forms.DataGridView
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents buttonLink As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents buttonRemoveVar As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSheet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRange As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVarSetFlag As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
