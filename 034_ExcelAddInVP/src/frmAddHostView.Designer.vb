<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddHostView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddHostView))
        Me.lblSystem = New System.Windows.Forms.Label()
        Me.cboSystem = New System.Windows.Forms.ComboBox()
        Me.lblLibrary = New System.Windows.Forms.Label()
        Me.lblObject = New System.Windows.Forms.Label()
        Me.txtObject = New System.Windows.Forms.TextBox()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnBrowseObject = New System.Windows.Forms.Button()
        Me.cboLibraries = New System.Windows.Forms.ComboBox()
        Me.chkInclColumnHdrs = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.btnReference = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRowCount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.buttonSelCol = New System.Windows.Forms.Button()
        Me.Tool_Tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSystem
        '
        Me.lblSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSystem.AutoSize = True
        Me.lblSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystem.Location = New System.Drawing.Point(10, 20)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(44, 13)
        Me.lblSystem.TabIndex = 0
        Me.lblSystem.Text = "System:"
        '
        'cboSystem
        '
        Me.cboSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystem.FormattingEnabled = True
        Me.cboSystem.Location = New System.Drawing.Point(12, 40)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(250, 21)
        Me.cboSystem.TabIndex = 1
        '
        'lblLibrary
        '
        Me.lblLibrary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLibrary.AutoSize = True
        Me.lblLibrary.Location = New System.Drawing.Point(10, 75)
        Me.lblLibrary.Name = "lblLibrary"
        Me.lblLibrary.Size = New System.Drawing.Size(41, 13)
        Me.lblLibrary.TabIndex = 2
        Me.lblLibrary.Text = "Library:"
        '
        'lblObject
        '
        Me.lblObject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblObject.AutoSize = True
        Me.lblObject.Location = New System.Drawing.Point(10, 130)
        Me.lblObject.Name = "lblObject"
        Me.lblObject.Size = New System.Drawing.Size(118, 13)
        Me.lblObject.TabIndex = 4
        Me.lblObject.Text = "SEQUEL Object Name:"
        '
        'txtObject
        '
        Me.txtObject.Location = New System.Drawing.Point(12, 150)
        Me.txtObject.Name = "txtObject"
        Me.txtObject.Size = New System.Drawing.Size(250, 20)
        Me.txtObject.TabIndex = 3
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubmit.Location = New System.Drawing.Point(191, 394)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 10
        Me.btnSubmit.Text = "OK"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(272, 394)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnBrowseObject
        '
        Me.btnBrowseObject.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseObject.Location = New System.Drawing.Point(272, 148)
        Me.btnBrowseObject.Name = "btnBrowseObject"
        Me.btnBrowseObject.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseObject.TabIndex = 4
        Me.btnBrowseObject.Text = "Browse"
        Me.btnBrowseObject.UseVisualStyleBackColor = True
        '
        'cboLibraries
        '
        Me.cboLibraries.FormattingEnabled = True
        Me.cboLibraries.Location = New System.Drawing.Point(12, 95)
        Me.cboLibraries.Name = "cboLibraries"
        Me.cboLibraries.Size = New System.Drawing.Size(250, 21)
        Me.cboLibraries.TabIndex = 2
        '
        'chkInclColumnHdrs
        '
        Me.chkInclColumnHdrs.AutoSize = True
        Me.chkInclColumnHdrs.Checked = True
        Me.chkInclColumnHdrs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInclColumnHdrs.Location = New System.Drawing.Point(12, 185)
        Me.chkInclColumnHdrs.Name = "chkInclColumnHdrs"
        Me.chkInclColumnHdrs.Size = New System.Drawing.Size(139, 17)
        Me.chkInclColumnHdrs.TabIndex = 6
        Me.chkInclColumnHdrs.Text = "Include column headers"
        Me.chkInclColumnHdrs.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Reference:"
        '
        'txtReference
        '
        Me.txtReference.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtReference.Location = New System.Drawing.Point(12, 260)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.ReadOnly = True
        Me.txtReference.Size = New System.Drawing.Size(222, 20)
        Me.txtReference.TabIndex = 8
        '
        'btnReference
        '
        Me.btnReference.Image = CType(resources.GetObject("btnReference.Image"), System.Drawing.Image)
        Me.btnReference.Location = New System.Drawing.Point(239, 259)
        Me.btnReference.Name = "btnReference"
        Me.btnReference.Size = New System.Drawing.Size(23, 23)
        Me.btnReference.TabIndex = 9
        Me.btnReference.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 215)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Return top"
        '
        'txtRowCount
        '
        Me.txtRowCount.Location = New System.Drawing.Point(70, 213)
        Me.txtRowCount.Name = "txtRowCount"
        Me.txtRowCount.Size = New System.Drawing.Size(40, 20)
        Me.txtRowCount.TabIndex = 7
        Me.txtRowCount.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(113, 215)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "rows only."
        '
        'buttonSelCol
        '
        Me.buttonSelCol.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSelCol.Location = New System.Drawing.Point(272, 181)
        Me.buttonSelCol.Name = "buttonSelCol"
        Me.buttonSelCol.Size = New System.Drawing.Size(75, 23)
        Me.buttonSelCol.TabIndex = 5
        Me.buttonSelCol.Text = "Columns"
        Me.Tool_Tip.SetToolTip(Me.buttonSelCol, "Click here to Select specific columns (fields) from the View" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.buttonSelCol.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 288)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 90)
        Me.GroupBox1.TabIndex = 17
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
        'frmAddHostView
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(359, 429)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.buttonSelCol)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRowCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnReference)
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkInclColumnHdrs)
        Me.Controls.Add(Me.cboLibraries)
        Me.Controls.Add(Me.btnBrowseObject)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.txtObject)
        Me.Controls.Add(Me.lblObject)
        Me.Controls.Add(Me.lblLibrary)
        Me.Controls.Add(Me.cboSystem)
        Me.Controls.Add(Me.lblSystem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddHostView"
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
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents cboSystem As System.Windows.Forms.ComboBox
    Friend WithEvents lblLibrary As System.Windows.Forms.Label
    Friend WithEvents lblObject As System.Windows.Forms.Label
    Friend WithEvents txtObject As System.Windows.Forms.TextBox
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnBrowseObject As System.Windows.Forms.Button
    Friend WithEvents cboLibraries As System.Windows.Forms.ComboBox
    Friend WithEvents chkInclColumnHdrs As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtReference As TextBox
    Friend WithEvents btnReference As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRowCount As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents buttonSelCol As Button
    Friend WithEvents Tool_Tip As ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton

End Class
