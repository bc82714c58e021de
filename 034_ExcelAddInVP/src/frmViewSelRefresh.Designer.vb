<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewSelRefresh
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
        Me.chkboxSelectViews = New System.Windows.Forms.CheckedListBox()
        Me.buttonRefreshView = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'chkboxSelectViews
        '
        Me.chkboxSelectViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkboxSelectViews.BackColor = System.Drawing.Color.Gainsboro
        Me.chkboxSelectViews.CheckOnClick = True
        Me.chkboxSelectViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkboxSelectViews.FormattingEnabled = True
        Me.chkboxSelectViews.HorizontalScrollbar = True
        Me.chkboxSelectViews.IntegralHeight = False
        Me.chkboxSelectViews.Location = New System.Drawing.Point(0, 0)
        Me.chkboxSelectViews.Name = "chkboxSelectViews"
        Me.chkboxSelectViews.Size = New System.Drawing.Size(450, 97)
        Me.chkboxSelectViews.Sorted = True
        Me.chkboxSelectViews.TabIndex = 0
        Me.chkboxSelectViews.ThreeDCheckBoxes = True
        '
        'buttonRefreshView
        '
        Me.buttonRefreshView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonRefreshView.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.buttonRefreshView.Location = New System.Drawing.Point(456, 33)
        Me.buttonRefreshView.Name = "buttonRefreshView"
        Me.buttonRefreshView.Size = New System.Drawing.Size(99, 23)
        Me.buttonRefreshView.TabIndex = 1
        Me.buttonRefreshView.Text = "Refresh Selected"
        Me.buttonRefreshView.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(456, 62)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(99, 23)
        Me.buttonCancel.TabIndex = 4
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'frmViewSelRefresh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(567, 97)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonRefreshView)
        Me.Controls.Add(Me.chkboxSelectViews)
        Me.HelpProvider1.SetHelpKeyword(Me, "99")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(200, 120)
        Me.Name = "frmViewSelRefresh"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Refresh Views"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkboxSelectViews As System.Windows.Forms.CheckedListBox
    Friend WithEvents buttonRefreshView As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
