Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl04_SelectColumns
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.grdFieldsAvailable = New System.Windows.Forms.DataGridView
        Me.FieldName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CmdAllLeft = New System.Windows.Forms.Button
        Me.cmdSelectedLeft = New System.Windows.Forms.Button
        Me.cmdAllRight = New System.Windows.Forms.Button
        Me.cmdSelectedRight = New System.Windows.Forms.Button
        Me.pnlSelected = New System.Windows.Forms.Panel
        Me.grdFieldsSelected = New System.Windows.Forms.DataGridView
        Me.SelFieldName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AggFunc = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.lblSelectedText = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grdFieldsAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlSelected.SuspendLayout()
        CType(Me.grdFieldsSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Template Columns"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grdFieldsAvailable, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlSelected, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 46)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(840, 481)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'grdFieldsAvailable
        '
        Me.grdFieldsAvailable.AllowUserToAddRows = False
        Me.grdFieldsAvailable.AllowUserToDeleteRows = False
        Me.grdFieldsAvailable.AllowUserToResizeColumns = False
        Me.grdFieldsAvailable.AllowUserToResizeRows = False
        Me.grdFieldsAvailable.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFieldsAvailable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFieldsAvailable.ColumnHeadersVisible = False
        Me.grdFieldsAvailable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldName})
        Me.grdFieldsAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFieldsAvailable.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFieldsAvailable.EnableHeadersVisualStyles = False
        Me.grdFieldsAvailable.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.grdFieldsAvailable.Location = New System.Drawing.Point(3, 3)
        Me.grdFieldsAvailable.Name = "grdFieldsAvailable"
        Me.grdFieldsAvailable.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdFieldsAvailable.RowHeadersVisible = False
        Me.grdFieldsAvailable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdFieldsAvailable.RowTemplate.Height = 20
        Me.grdFieldsAvailable.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdFieldsAvailable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFieldsAvailable.ShowCellErrors = False
        Me.grdFieldsAvailable.ShowCellToolTips = False
        Me.grdFieldsAvailable.ShowEditingIcon = False
        Me.grdFieldsAvailable.ShowRowErrors = False
        Me.grdFieldsAvailable.Size = New System.Drawing.Size(383, 475)
        Me.grdFieldsAvailable.TabIndex = 12
        '
        'FieldName
        '
        Me.FieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FieldName.HeaderText = "FieldName"
        Me.FieldName.Name = "FieldName"
        Me.FieldName.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CmdAllLeft)
        Me.Panel1.Controls.Add(Me.cmdSelectedLeft)
        Me.Panel1.Controls.Add(Me.cmdAllRight)
        Me.Panel1.Controls.Add(Me.cmdSelectedRight)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(392, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(56, 475)
        Me.Panel1.TabIndex = 7
        '
        'CmdAllLeft
        '
        Me.CmdAllLeft.Location = New System.Drawing.Point(3, 151)
        Me.CmdAllLeft.Name = "CmdAllLeft"
        Me.CmdAllLeft.Size = New System.Drawing.Size(50, 23)
        Me.CmdAllLeft.TabIndex = 9
        Me.CmdAllLeft.Text = "<<"
        Me.CmdAllLeft.UseVisualStyleBackColor = True
        '
        'cmdSelectedLeft
        '
        Me.cmdSelectedLeft.Location = New System.Drawing.Point(3, 122)
        Me.cmdSelectedLeft.Name = "cmdSelectedLeft"
        Me.cmdSelectedLeft.Size = New System.Drawing.Size(50, 23)
        Me.cmdSelectedLeft.TabIndex = 8
        Me.cmdSelectedLeft.Text = "<"
        Me.cmdSelectedLeft.UseVisualStyleBackColor = True
        '
        'cmdAllRight
        '
        Me.cmdAllRight.Location = New System.Drawing.Point(3, 55)
        Me.cmdAllRight.Name = "cmdAllRight"
        Me.cmdAllRight.Size = New System.Drawing.Size(50, 23)
        Me.cmdAllRight.TabIndex = 7
        Me.cmdAllRight.Text = ">>"
        Me.cmdAllRight.UseVisualStyleBackColor = True
        '
        'cmdSelectedRight
        '
        Me.cmdSelectedRight.Location = New System.Drawing.Point(3, 26)
        Me.cmdSelectedRight.Name = "cmdSelectedRight"
        Me.cmdSelectedRight.Size = New System.Drawing.Size(50, 23)
        Me.cmdSelectedRight.TabIndex = 6
        Me.cmdSelectedRight.Text = ">"
        Me.cmdSelectedRight.UseVisualStyleBackColor = True
        '
        'pnlSelected
        '
        Me.pnlSelected.Controls.Add(Me.grdFieldsSelected)
        Me.pnlSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelected.Location = New System.Drawing.Point(454, 3)
        Me.pnlSelected.Name = "pnlSelected"
        Me.pnlSelected.Size = New System.Drawing.Size(383, 475)
        Me.pnlSelected.TabIndex = 11
        '
        'grdFieldsSelected
        '
        Me.grdFieldsSelected.AllowUserToAddRows = False
        Me.grdFieldsSelected.AllowUserToDeleteRows = False
        Me.grdFieldsSelected.AllowUserToResizeColumns = False
        Me.grdFieldsSelected.AllowUserToResizeRows = False
        Me.grdFieldsSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdFieldsSelected.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFieldsSelected.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFieldsSelected.ColumnHeadersVisible = False
        Me.grdFieldsSelected.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelFieldName, Me.AggFunc})
        Me.grdFieldsSelected.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFieldsSelected.EnableHeadersVisualStyles = False
        Me.grdFieldsSelected.GridColor = System.Drawing.SystemColors.Window
        Me.grdFieldsSelected.Location = New System.Drawing.Point(0, 0)
        Me.grdFieldsSelected.Name = "grdFieldsSelected"
        Me.grdFieldsSelected.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdFieldsSelected.RowHeadersVisible = False
        Me.grdFieldsSelected.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdFieldsSelected.RowTemplate.Height = 20
        Me.grdFieldsSelected.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdFieldsSelected.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFieldsSelected.ShowCellErrors = False
        Me.grdFieldsSelected.ShowCellToolTips = False
        Me.grdFieldsSelected.ShowEditingIcon = False
        Me.grdFieldsSelected.ShowRowErrors = False
        Me.grdFieldsSelected.Size = New System.Drawing.Size(383, 475)
        Me.grdFieldsSelected.TabIndex = 9
        '
        'SelFieldName
        '
        Me.SelFieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.SelFieldName.HeaderText = "SelFieldName"
        Me.SelFieldName.Name = "SelFieldName"
        Me.SelFieldName.ReadOnly = True
        '
        'AggFunc
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.AggFunc.DefaultCellStyle = DataGridViewCellStyle1
        Me.AggFunc.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.AggFunc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AggFunc.HeaderText = "AggFunc"
        Me.AggFunc.Items.AddRange(New Object() {"Count", "Sum", "Avg", "Min", "Max", ""})
        Me.AggFunc.Name = "AggFunc"
        Me.AggFunc.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AggFunc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.AggFunc.Width = 70
        '
        'lblSelectedText
        '
        Me.lblSelectedText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblSelectedText.AutoSize = True
        Me.lblSelectedText.Location = New System.Drawing.Point(496, 33)
        Me.lblSelectedText.Name = "lblSelectedText"
        Me.lblSelectedText.Size = New System.Drawing.Size(92, 13)
        Me.lblSelectedText.TabIndex = 6
        Me.lblSelectedText.Text = "Selected Columns"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(840, 30)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Select the columns that you want in your view."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdUp
        '
        Me.cmdUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUp.Image = Global.My.Resources.Resources.tsbPrevRec_16
        Me.cmdUp.Location = New System.Drawing.Point(795, 24)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(22, 22)
        Me.cmdUp.TabIndex = 6
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDown.Image = Global.My.Resources.Resources.tsbNextRec_16
        Me.cmdDown.Location = New System.Drawing.Point(818, 24)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(22, 22)
        Me.cmdDown.TabIndex = 7
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'ctl04_SelectColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblSelectedText)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ctl04_SelectColumns"
        Me.Size = New System.Drawing.Size(840, 530)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.grdFieldsAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlSelected.ResumeLayout(False)
        CType(Me.grdFieldsSelected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdAllLeft As System.Windows.Forms.Button
    Friend WithEvents cmdSelectedLeft As System.Windows.Forms.Button
    Friend WithEvents cmdAllRight As System.Windows.Forms.Button
    Friend WithEvents cmdSelectedRight As System.Windows.Forms.Button
    Friend WithEvents pnlSelected As System.Windows.Forms.Panel
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grdFieldsSelected As System.Windows.Forms.DataGridView
    Friend WithEvents grdFieldsAvailable As System.Windows.Forms.DataGridView
    Friend WithEvents FieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SelFieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AggFunc As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
End Namespace
