<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(selectView))
        Me.btnBrowseObject = New System.Windows.Forms.Button()
        Me.txtObject = New System.Windows.Forms.TextBox()
        Me.cboLibraries = New System.Windows.Forms.ComboBox()
        Me.cboSystem = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDBQ = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboRepositories = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnBrowseObject
        '
        Me.btnBrowseObject.Location = New System.Drawing.Point(12, 277)
        Me.btnBrowseObject.Name = "btnBrowseObject"
        Me.btnBrowseObject.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseObject.TabIndex = 17
        Me.btnBrowseObject.Text = "Browse"
        Me.btnBrowseObject.UseVisualStyleBackColor = True
        '
        'txtObject
        '
        Me.txtObject.Location = New System.Drawing.Point(12, 249)
        Me.txtObject.Name = "txtObject"
        Me.txtObject.Size = New System.Drawing.Size(250, 20)
        Me.txtObject.TabIndex = 16
        '
        'cboLibraries
        '
        Me.cboLibraries.FormattingEnabled = True
        Me.cboLibraries.Location = New System.Drawing.Point(12, 199)
        Me.cboLibraries.Name = "cboLibraries"
        Me.cboLibraries.Size = New System.Drawing.Size(250, 21)
        Me.cboLibraries.TabIndex = 15
        '
        'cboSystem
        '
        Me.cboSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystem.DropDownWidth = 250
        Me.cboSystem.FormattingEnabled = True
        Me.cboSystem.Location = New System.Drawing.Point(12, 101)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(250, 21)
        Me.cboSystem.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 234)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(162, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Migrated SEQUEL Object Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Library:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "System:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(96, 337)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 18
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(187, 337)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "For the following .dbq"
        '
        'txtDBQ
        '
        Me.txtDBQ.Location = New System.Drawing.Point(9, 36)
        Me.txtDBQ.Name = "txtDBQ"
        Me.txtDBQ.ReadOnly = True
        Me.txtDBQ.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtDBQ.Size = New System.Drawing.Size(305, 20)
        Me.txtDBQ.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(206, 15)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Select Corresponding Migrated View"
        '
        'cboRepositories
        '
        Me.cboRepositories.FormattingEnabled = True
        Me.cboRepositories.Location = New System.Drawing.Point(12, 149)
        Me.cboRepositories.Name = "cboRepositories"
        Me.cboRepositories.Size = New System.Drawing.Size(250, 21)
        Me.cboRepositories.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Repository"
        '
        'selectView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboRepositories)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDBQ)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBrowseObject)
        Me.Controls.Add(Me.txtObject)
        Me.Controls.Add(Me.cboLibraries)
        Me.Controls.Add(Me.cboSystem)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "selectView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Showcase 9 Spreadsheet Migration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBrowseObject As System.Windows.Forms.Button
    Friend WithEvents txtObject As System.Windows.Forms.TextBox
    Friend WithEvents cboLibraries As System.Windows.Forms.ComboBox
    Friend WithEvents cboSystem As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDBQ As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboRepositories As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
