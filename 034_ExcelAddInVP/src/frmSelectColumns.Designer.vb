<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumns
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
        Me.listboxAvailable = New System.Windows.Forms.ListBox()
        Me.listboxChosen = New System.Windows.Forms.ListBox()
        Me.buttonAdd = New System.Windows.Forms.Button()
        Me.buttonRemove = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.buttonAdd_All = New System.Windows.Forms.Button()
        Me.buttonRemove_All = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'listboxAvailable
        '
        Me.listboxAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.listboxAvailable.FormattingEnabled = True
        Me.listboxAvailable.HorizontalScrollbar = True
        Me.listboxAvailable.Location = New System.Drawing.Point(13, 25)
        Me.listboxAvailable.Name = "listboxAvailable"
        Me.listboxAvailable.ScrollAlwaysVisible = True
        Me.listboxAvailable.Size = New System.Drawing.Size(291, 355)
        Me.listboxAvailable.TabIndex = 0
        '
        'listboxChosen
        '
        Me.listboxChosen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.listboxChosen.FormattingEnabled = True
        Me.listboxChosen.HorizontalScrollbar = True
        Me.listboxChosen.Location = New System.Drawing.Point(425, 25)
        Me.listboxChosen.Name = "listboxChosen"
        Me.listboxChosen.ScrollAlwaysVisible = True
        Me.listboxChosen.Size = New System.Drawing.Size(291, 355)
        Me.listboxChosen.TabIndex = 1
        '
        'buttonAdd
        '
        Me.buttonAdd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.buttonAdd.Location = New System.Drawing.Point(322, 129)
        Me.buttonAdd.Name = "buttonAdd"
        Me.buttonAdd.Size = New System.Drawing.Size(85, 23)
        Me.buttonAdd.TabIndex = 1
        Me.buttonAdd.Text = "Add >"
        Me.buttonAdd.UseVisualStyleBackColor = True
        '
        'buttonRemove
        '
        Me.buttonRemove.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.buttonRemove.Location = New System.Drawing.Point(322, 208)
        Me.buttonRemove.Name = "buttonRemove"
        Me.buttonRemove.Size = New System.Drawing.Size(85, 23)
        Me.buttonRemove.TabIndex = 3
        Me.buttonRemove.Text = "< Remove"
        Me.buttonRemove.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Available:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(425, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Chosen/To Display:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(722, 357)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'buttonOK
        '
        Me.buttonOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.buttonOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.buttonOK.Location = New System.Drawing.Point(722, 319)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(75, 23)
        Me.buttonOK.TabIndex = 5
        Me.buttonOK.Text = "OK"
        Me.buttonOK.UseVisualStyleBackColor = True
        '
        'buttonAdd_All
        '
        Me.buttonAdd_All.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.buttonAdd_All.Location = New System.Drawing.Point(322, 158)
        Me.buttonAdd_All.Name = "buttonAdd_All"
        Me.buttonAdd_All.Size = New System.Drawing.Size(85, 23)
        Me.buttonAdd_All.TabIndex = 2
        Me.buttonAdd_All.Text = "Add All >"
        Me.buttonAdd_All.UseVisualStyleBackColor = True
        '
        'buttonRemove_All
        '
        Me.buttonRemove_All.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.buttonRemove_All.Location = New System.Drawing.Point(322, 237)
        Me.buttonRemove_All.Name = "buttonRemove_All"
        Me.buttonRemove_All.Size = New System.Drawing.Size(85, 23)
        Me.buttonRemove_All.TabIndex = 4
        Me.buttonRemove_All.Text = "< Remove All"
        Me.buttonRemove_All.UseVisualStyleBackColor = True
        '
        'frmSelectColumns
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(806, 386)
        Me.ControlBox = False
        Me.Controls.Add(Me.buttonRemove_All)
        Me.Controls.Add(Me.buttonAdd_All)
        Me.Controls.Add(Me.buttonOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.buttonRemove)
        Me.Controls.Add(Me.buttonAdd)
        Me.Controls.Add(Me.listboxChosen)
        Me.Controls.Add(Me.listboxAvailable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumns"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Columns Selection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents listboxAvailable As System.Windows.Forms.ListBox
    Friend WithEvents listboxChosen As System.Windows.Forms.ListBox
    Friend WithEvents buttonAdd As System.Windows.Forms.Button
    Friend WithEvents buttonRemove As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonAdd_All As System.Windows.Forms.Button
    Friend WithEvents buttonRemove_All As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
