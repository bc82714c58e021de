<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewReferences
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grdRefs = New System.Windows.Forms.DataGridView()
        Me.colSys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLib = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRepoName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRepoPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSheet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRange = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumRows = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHeaders = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtendArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colColumnSelection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdGoTo = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdUnlink = New System.Windows.Forms.Button()
        Me.cmdDeleteExtendable = New System.Windows.Forms.Button()
        Me.cmdSelectColumns = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.chkPromptOnOpen = New System.Windows.Forms.CheckBox()
        CType(Me.grdRefs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdRefs
        '
        Me.grdRefs.AllowUserToAddRows = False
        Me.grdRefs.AllowUserToDeleteRows = False
        Me.grdRefs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRefs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdRefs.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdRefs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRefs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdRefs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRefs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSys, Me.colName, Me.colLib, Me.colRepoName, Me.colRepoPath, Me.colType, Me.colDesc, Me.colSheet, Me.colRange, Me.colNumRows, Me.colNumCol, Me.colHeaders, Me.colExtendArea, Me.colColumnSelection})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdRefs.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdRefs.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdRefs.Location = New System.Drawing.Point(0, 0)
        Me.grdRefs.MultiSelect = False
        Me.grdRefs.Name = "grdRefs"
        Me.grdRefs.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdRefs.RowHeadersVisible = False
        Me.grdRefs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdRefs.Size = New System.Drawing.Size(1081, 235)
        Me.grdRefs.TabIndex = 0
        '
        'colSys
        '
        Me.colSys.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colSys.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSys.HeaderText = "System"
        Me.colSys.MaxInputLength = 10
        Me.colSys.Name = "colSys"
        Me.colSys.ReadOnly = True
        Me.colSys.Width = 90
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colName.DefaultCellStyle = DataGridViewCellStyle4
        Me.colName.HeaderText = "Name"
        Me.colName.MaxInputLength = 10
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 90
        '
        'colLib
        '
        Me.colLib.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colLib.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLib.HeaderText = "Library"
        Me.colLib.MaxInputLength = 10
        Me.colLib.Name = "colLib"
        Me.colLib.ReadOnly = True
        Me.colLib.Width = 90
        '
        'colRepoName
        '
        Me.colRepoName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colRepoName.DefaultCellStyle = DataGridViewCellStyle6
        Me.colRepoName.HeaderText = "Repository"
        Me.colRepoName.MaxInputLength = 99
        Me.colRepoName.Name = "colRepoName"
        '
        'colRepoPath
        '
        Me.colRepoPath.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colRepoPath.DefaultCellStyle = DataGridViewCellStyle7
        Me.colRepoPath.HeaderText = "Repository Path"
        Me.colRepoPath.MaxInputLength = 365
        Me.colRepoPath.Name = "colRepoPath"
        Me.colRepoPath.ReadOnly = True
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colType.DefaultCellStyle = DataGridViewCellStyle8
        Me.colType.HeaderText = "Type"
        Me.colType.MaxInputLength = 10
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 80
        '
        'colDesc
        '
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colDesc.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MaxInputLength = 80
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 85
        '
        'colSheet
        '
        Me.colSheet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colSheet.DefaultCellStyle = DataGridViewCellStyle10
        Me.colSheet.HeaderText = "Sheet"
        Me.colSheet.MaxInputLength = 180
        Me.colSheet.Name = "colSheet"
        Me.colSheet.ReadOnly = True
        Me.colSheet.Width = 80
        '
        'colRange
        '
        Me.colRange.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colRange.DefaultCellStyle = DataGridViewCellStyle11
        Me.colRange.HeaderText = "Range"
        Me.colRange.MaxInputLength = 180
        Me.colRange.Name = "colRange"
        Me.colRange.ReadOnly = True
        Me.colRange.Width = 120
        '
        'colNumRows
        '
        Me.colNumRows.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colNumRows.DefaultCellStyle = DataGridViewCellStyle12
        Me.colNumRows.HeaderText = "Max Number of Rows"
        Me.colNumRows.MaxInputLength = 9
        Me.colNumRows.Name = "colNumRows"
        Me.colNumRows.Width = 60
        '
        'colNumCol
        '
        Me.colNumCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colNumCol.DefaultCellStyle = DataGridViewCellStyle13
        Me.colNumCol.HeaderText = "Number of Columns"
        Me.colNumCol.MaxInputLength = 5
        Me.colNumCol.Name = "colNumCol"
        Me.colNumCol.ReadOnly = True
        Me.colNumCol.Width = 60
        '
        'colHeaders
        '
        Me.colHeaders.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colHeaders.DefaultCellStyle = DataGridViewCellStyle14
        Me.colHeaders.HeaderText = "Headers Set"
        Me.colHeaders.MaxInputLength = 4
        Me.colHeaders.Name = "colHeaders"
        Me.colHeaders.ReadOnly = True
        Me.colHeaders.Width = 60
        '
        'colExtendArea
        '
        Me.colExtendArea.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colExtendArea.DefaultCellStyle = DataGridViewCellStyle15
        Me.colExtendArea.HeaderText = "Extendable Area"
        Me.colExtendArea.MaxInputLength = 4
        Me.colExtendArea.Name = "colExtendArea"
        Me.colExtendArea.ReadOnly = True
        '
        'colColumnSelection
        '
        Me.colColumnSelection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.colColumnSelection.DefaultCellStyle = DataGridViewCellStyle16
        Me.colColumnSelection.HeaderText = "Columns Selected"
        Me.colColumnSelection.Name = "colColumnSelection"
        Me.colColumnSelection.ReadOnly = True
        Me.colColumnSelection.Width = 60
        '
        'cmdGoTo
        '
        Me.cmdGoTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGoTo.Location = New System.Drawing.Point(625, 241)
        Me.cmdGoTo.Name = "cmdGoTo"
        Me.cmdGoTo.Size = New System.Drawing.Size(75, 22)
        Me.cmdGoTo.TabIndex = 3
        Me.cmdGoTo.Text = "Jump"
        Me.cmdGoTo.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(913, 241)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 22)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.Location = New System.Drawing.Point(994, 241)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(75, 22)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(544, 241)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 22)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdUnlink
        '
        Me.cmdUnlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUnlink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnlink.Location = New System.Drawing.Point(463, 241)
        Me.cmdUnlink.Name = "cmdUnlink"
        Me.cmdUnlink.Size = New System.Drawing.Size(75, 22)
        Me.cmdUnlink.TabIndex = 1
        Me.cmdUnlink.Text = "Unlink"
        Me.cmdUnlink.UseVisualStyleBackColor = True
        '
        'cmdDeleteExtendable
        '
        Me.cmdDeleteExtendable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteExtendable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteExtendable.Location = New System.Drawing.Point(787, 241)
        Me.cmdDeleteExtendable.Name = "cmdDeleteExtendable"
        Me.cmdDeleteExtendable.Size = New System.Drawing.Size(120, 22)
        Me.cmdDeleteExtendable.TabIndex = 5
        Me.cmdDeleteExtendable.Text = "Delete Extendable"
        Me.cmdDeleteExtendable.UseVisualStyleBackColor = True
        '
        'cmdSelectColumns
        '
        Me.cmdSelectColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectColumns.Location = New System.Drawing.Point(706, 241)
        Me.cmdSelectColumns.Name = "cmdSelectColumns"
        Me.cmdSelectColumns.Size = New System.Drawing.Size(75, 22)
        Me.cmdSelectColumns.TabIndex = 4
        Me.cmdSelectColumns.Text = "Columns"
        Me.cmdSelectColumns.UseVisualStyleBackColor = True
        '
        'chkPromptOnOpen
        '
        Me.chkPromptOnOpen.AutoSize = True
        Me.chkPromptOnOpen.Location = New System.Drawing.Point(12, 245)
        Me.chkPromptOnOpen.Name = "chkPromptOnOpen"
        Me.chkPromptOnOpen.Size = New System.Drawing.Size(276, 17)
        Me.chkPromptOnOpen.TabIndex = 8
        Me.chkPromptOnOpen.Text = "Prompt to refresh data on open (applies to all objects)"
        Me.chkPromptOnOpen.UseVisualStyleBackColor = True
        '
        'frmViewReferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1081, 275)
        Me.Controls.Add(Me.chkPromptOnOpen)
        Me.Controls.Add(Me.cmdSelectColumns)
        Me.Controls.Add(Me.cmdDeleteExtendable)
        Me.Controls.Add(Me.cmdUnlink)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdGoTo)
        Me.Controls.Add(Me.grdRefs)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 225)
        Me.Name = "frmViewReferences"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "References"
        CType(Me.grdRefs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdRefs As System.Windows.Forms.DataGridView
    Friend WithEvents cmdGoTo As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdUnlink As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteExtendable As System.Windows.Forms.Button
    Friend WithEvents cmdSelectColumns As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents colSys As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLib As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRepoName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRepoPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSheet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRange As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumRows As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHeaders As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtendArea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colColumnSelection As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkPromptOnOpen As System.Windows.Forms.CheckBox
End Class
