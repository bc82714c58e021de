<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddRepositoryView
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddRepositoryView))
        Me.buttonSelCol = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRowCount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkInclColumnHdrs = New System.Windows.Forms.CheckBox()
        Me.btnBrowseObject = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.txtObject = New System.Windows.Forms.TextBox()
        Me.lblObject = New System.Windows.Forms.Label()
        Me.cboRepository = New System.Windows.Forms.ComboBox()
        Me.lblRepo = New System.Windows.Forms.Label()
        Me.btnReference = New System.Windows.Forms.Button()
        Me.Tool_Tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'buttonSelCol
        '
        Me.buttonSelCol.Location = New System.Drawing.Point(274, 118)
        Me.buttonSelCol.Name = "buttonSelCol"
        Me.buttonSelCol.Size = New System.Drawing.Size(75, 23)
        Me.buttonSelCol.TabIndex = 24
        Me.buttonSelCol.Text = "Columns"
        Me.buttonSelCol.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(115, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "rows only."
        '
        'txtRowCount
        '
        Me.txtRowCount.Location = New System.Drawing.Point(72, 146)
        Me.txtRowCount.Name = "txtRowCount"
        Me.txtRowCount.Size = New System.Drawing.Size(40, 20)
        Me.txtRowCount.TabIndex = 26
        Me.txtRowCount.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Return top"
        '
        'txtReference
        '
        Me.txtReference.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtReference.Location = New System.Drawing.Point(14, 193)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.ReadOnly = True
        Me.txtReference.Size = New System.Drawing.Size(222, 20)
        Me.txtReference.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Reference:"
        '
        'chkInclColumnHdrs
        '
        Me.chkInclColumnHdrs.AutoSize = True
        Me.chkInclColumnHdrs.Checked = True
        Me.chkInclColumnHdrs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInclColumnHdrs.Location = New System.Drawing.Point(14, 118)
        Me.chkInclColumnHdrs.Name = "chkInclColumnHdrs"
        Me.chkInclColumnHdrs.Size = New System.Drawing.Size(139, 17)
        Me.chkInclColumnHdrs.TabIndex = 25
        Me.chkInclColumnHdrs.Text = "Include column headers"
        Me.chkInclColumnHdrs.UseVisualStyleBackColor = True
        '
        'btnBrowseObject
        '
        Me.btnBrowseObject.Location = New System.Drawing.Point(274, 81)
        Me.btnBrowseObject.Name = "btnBrowseObject"
        Me.btnBrowseObject.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseObject.TabIndex = 23
        Me.btnBrowseObject.Text = "Browse"
        Me.btnBrowseObject.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(274, 329)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubmit.Location = New System.Drawing.Point(189, 329)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 30
        Me.btnSubmit.Text = "OK"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'txtObject
        '
        Me.txtObject.Location = New System.Drawing.Point(14, 83)
        Me.txtObject.Name = "txtObject"
        Me.txtObject.Size = New System.Drawing.Size(250, 20)
        Me.txtObject.TabIndex = 21
        '
        'lblObject
        '
        Me.lblObject.AutoSize = True
        Me.lblObject.Location = New System.Drawing.Point(12, 63)
        Me.lblObject.Name = "lblObject"
        Me.lblObject.Size = New System.Drawing.Size(79, 13)
        Me.lblObject.TabIndex = 22
        Me.lblObject.Text = "Repository File:"
        '
        'cboRepository
        '
        Me.cboRepository.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRepository.FormattingEnabled = True
        Me.cboRepository.Location = New System.Drawing.Point(14, 29)
        Me.cboRepository.Name = "cboRepository"
        Me.cboRepository.Size = New System.Drawing.Size(250, 21)
        Me.cboRepository.TabIndex = 18
        '
        'lblRepo
        '
        Me.lblRepo.AutoSize = True
        Me.lblRepo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepo.Location = New System.Drawing.Point(12, 9)
        Me.lblRepo.Name = "lblRepo"
        Me.lblRepo.Size = New System.Drawing.Size(65, 13)
        Me.lblRepo.TabIndex = 17
        Me.lblRepo.Text = "Repositories"
        '
        'btnReference
        '
        Me.btnReference.Image = CType(resources.GetObject("btnReference.Image"), System.Drawing.Image)
        Me.btnReference.Location = New System.Drawing.Point(241, 192)
        Me.btnReference.Name = "btnReference"
        Me.btnReference.Size = New System.Drawing.Size(23, 23)
        Me.btnReference.TabIndex = 28
        Me.btnReference.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 221)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 90)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data Options"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(8, 66)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(171, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Prompt to refresh data on open"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 43)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(141, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Manual data refresh only"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(7, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(247, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Import data for static snapshot (no data refresh)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'frmAddRepositoryView
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(359, 364)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.buttonSelCol)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRowCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnReference)
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkInclColumnHdrs)
        Me.Controls.Add(Me.btnBrowseObject)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.txtObject)
        Me.Controls.Add(Me.lblObject)
        Me.Controls.Add(Me.cboRepository)
        Me.Controls.Add(Me.lblRepo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddRepositoryView"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add View"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents buttonSelCol As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRowCount As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnReference As System.Windows.Forms.Button
    Friend WithEvents txtReference As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkInclColumnHdrs As System.Windows.Forms.CheckBox
    Friend WithEvents btnBrowseObject As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents txtObject As System.Windows.Forms.TextBox
    Friend WithEvents lblObject As System.Windows.Forms.Label
    Friend WithEvents cboRepository As System.Windows.Forms.ComboBox
    Friend WithEvents lblRepo As System.Windows.Forms.Label
    Friend WithEvents Tool_Tip As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
End Class
