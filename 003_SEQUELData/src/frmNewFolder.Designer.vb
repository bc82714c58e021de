<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewFolder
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNewFolderInputBox = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNewFolderPath = New System.Windows.Forms.Label()
        Me.txtboxFolderPath = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(215, 69)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 26)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(302, 69)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Create folder named:"
        '
        'txtNewFolderInputBox
        '
        Me.txtNewFolderInputBox.Location = New System.Drawing.Point(2, 2)
        Me.txtNewFolderInputBox.MaxLength = 80
        Me.txtNewFolderInputBox.Name = "txtNewFolderInputBox"
        Me.txtNewFolderInputBox.Size = New System.Drawing.Size(253, 20)
        Me.txtNewFolderInputBox.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.txtNewFolderInputBox)
        Me.Panel1.Location = New System.Drawing.Point(118, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 24)
        Me.Panel1.TabIndex = 4
        '
        'lblNewFolderPath
        '
        Me.lblNewFolderPath.AutoSize = True
        Me.lblNewFolderPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewFolderPath.Location = New System.Drawing.Point(7, 12)
        Me.lblNewFolderPath.Name = "lblNewFolderPath"
        Me.lblNewFolderPath.Size = New System.Drawing.Size(89, 13)
        Me.lblNewFolderPath.TabIndex = 5
        Me.lblNewFolderPath.Text = "New Folder Path:"
        '
        'txtboxFolderPath
        '
        Me.txtboxFolderPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtboxFolderPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtboxFolderPath.Location = New System.Drawing.Point(97, 12)
        Me.txtboxFolderPath.Name = "txtboxFolderPath"
        Me.txtboxFolderPath.Size = New System.Drawing.Size(282, 13)
        Me.txtboxFolderPath.TabIndex = 6
        '
        'frmNewFolder
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 101)
        Me.Controls.Add(Me.txtboxFolderPath)
        Me.Controls.Add(Me.lblNewFolderPath)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 140)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 140)
        Me.Name = "frmNewFolder"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Folder"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents txtNewFolderInputBox As System.Windows.Forms.TextBox
    Friend WithEvents lblNewFolderPath As System.Windows.Forms.Label
    Friend WithEvents txtboxFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents tmpConnection As SEQUEL.Data.SEQUELconnection
End Class
