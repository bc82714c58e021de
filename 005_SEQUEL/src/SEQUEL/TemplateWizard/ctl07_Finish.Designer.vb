Namespace SEQUEL.TemplateWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl07_Finish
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctl07_Finish))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblTest = New System.Windows.Forms.Label()
        Me.cmdDisplay = New System.Windows.Forms.Button()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.cmdExcel = New System.Windows.Forms.Button()
        Me.lblExcel = New System.Windows.Forms.Label()
        Me.cmdEmail = New System.Windows.Forms.Button()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FilterTestValueColumn1 = New SEQUEL.TemplateWizard.FilterTestValueColumn()
        Me.FlowLayoutPanel1.SuspendLayout()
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
        Me.Label3.Text = "Done! Choose from the actions below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdTest)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblTest)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdDisplay)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblDisplay)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdExcel)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblExcel)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdEmail)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblEmail)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 30)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(603, 353)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'cmdTest
        '
        Me.cmdTest.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTest.Image = CType(resources.GetObject("cmdTest.Image"), System.Drawing.Image)
        Me.cmdTest.Location = New System.Drawing.Point(3, 3)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(52, 48)
        Me.cmdTest.TabIndex = 8
        Me.cmdTest.UseVisualStyleBackColor = True
        '
        'lblTest
        '
        Me.lblTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblTest, True)
        Me.lblTest.Location = New System.Drawing.Point(61, 0)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(246, 51)
        Me.lblTest.TabIndex = 9
        Me.lblTest.Text = "Show SQL"
        Me.lblTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDisplay
        '
        Me.cmdDisplay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDisplay.Image = CType(resources.GetObject("cmdDisplay.Image"), System.Drawing.Image)
        Me.cmdDisplay.Location = New System.Drawing.Point(3, 57)
        Me.cmdDisplay.Name = "cmdDisplay"
        Me.cmdDisplay.Size = New System.Drawing.Size(52, 48)
        Me.cmdDisplay.TabIndex = 2
        Me.cmdDisplay.UseVisualStyleBackColor = True
        '
        'lblDisplay
        '
        Me.lblDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblDisplay, True)
        Me.lblDisplay.Location = New System.Drawing.Point(61, 54)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(246, 51)
        Me.lblDisplay.TabIndex = 3
        Me.lblDisplay.Text = "Display the results of this view"
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSave
        '
        Me.cmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(3, 111)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(52, 48)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblSave
        '
        Me.lblSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblSave, True)
        Me.lblSave.Location = New System.Drawing.Point(61, 108)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(246, 51)
        Me.lblSave.TabIndex = 1
        Me.lblSave.Text = "Save the view definition"
        Me.lblSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdExcel
        '
        Me.cmdExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExcel.Image = CType(resources.GetObject("cmdExcel.Image"), System.Drawing.Image)
        Me.cmdExcel.Location = New System.Drawing.Point(3, 165)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(52, 48)
        Me.cmdExcel.TabIndex = 4
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'lblExcel
        '
        Me.lblExcel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblExcel, True)
        Me.lblExcel.Location = New System.Drawing.Point(61, 162)
        Me.lblExcel.Name = "lblExcel"
        Me.lblExcel.Size = New System.Drawing.Size(246, 51)
        Me.lblExcel.TabIndex = 5
        Me.lblExcel.Text = "Display results in Excel"
        Me.lblExcel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdEmail
        '
        Me.cmdEmail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEmail.Image = CType(resources.GetObject("cmdEmail.Image"), System.Drawing.Image)
        Me.cmdEmail.Location = New System.Drawing.Point(3, 219)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(52, 48)
        Me.cmdEmail.TabIndex = 6
        Me.cmdEmail.UseVisualStyleBackColor = True
        '
        'lblEmail
        '
        Me.lblEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblEmail, True)
        Me.lblEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmail.Location = New System.Drawing.Point(61, 216)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(246, 51)
        Me.lblEmail.TabIndex = 7
        Me.lblEmail.Text = "Email the view results"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'ctl07_Finish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ctl07_Finish"
        Me.Size = New System.Drawing.Size(603, 383)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FilterTestValueColumn1 As SEQUEL.TemplateWizard.FilterTestValueColumn
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents cmdDisplay As System.Windows.Forms.Button
    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents cmdExcel As System.Windows.Forms.Button
    Friend WithEvents lblExcel As System.Windows.Forms.Label
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents lblTest As System.Windows.Forms.Label

End Class
End Namespace
