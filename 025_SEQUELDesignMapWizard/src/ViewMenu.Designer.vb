<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewMenu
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
        Me.MoreTextCheckBox = New System.Windows.Forms.CheckBox
        Me.MarkerSizeCheckBox = New System.Windows.Forms.CheckBox
        Me.MarkerIDCheckBox = New System.Windows.Forms.CheckBox
        Me.MarkerColorCheckBox = New System.Windows.Forms.CheckBox
        Me.MarkerImageCheckBox = New System.Windows.Forms.CheckBox
        Me.BalloonTextCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'MoreTextCheckBox
        '
        Me.MoreTextCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MoreTextCheckBox.AutoSize = True
        Me.MoreTextCheckBox.Location = New System.Drawing.Point(4, 36)
        Me.MoreTextCheckBox.Name = "MoreTextCheckBox"
        Me.MoreTextCheckBox.Size = New System.Drawing.Size(222, 17)
        Me.MoreTextCheckBox.TabIndex = 1
        Me.MoreTextCheckBox.Text = "Do you wish to specify flyover or tab text?"
        Me.MoreTextCheckBox.UseVisualStyleBackColor = True
        '
        'MarkerSizeCheckBox
        '
        Me.MarkerSizeCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MarkerSizeCheckBox.AutoSize = True
        Me.MarkerSizeCheckBox.Location = New System.Drawing.Point(4, 59)
        Me.MarkerSizeCheckBox.Name = "MarkerSizeCheckBox"
        Me.MarkerSizeCheckBox.Size = New System.Drawing.Size(213, 17)
        Me.MarkerSizeCheckBox.TabIndex = 2
        Me.MarkerSizeCheckBox.Text = "Do you wish to customize marker sizes?"
        Me.MarkerSizeCheckBox.UseVisualStyleBackColor = True
        '
        'MarkerIDCheckBox
        '
        Me.MarkerIDCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MarkerIDCheckBox.AutoSize = True
        Me.MarkerIDCheckBox.Location = New System.Drawing.Point(4, 82)
        Me.MarkerIDCheckBox.Name = "MarkerIDCheckBox"
        Me.MarkerIDCheckBox.Size = New System.Drawing.Size(206, 17)
        Me.MarkerIDCheckBox.TabIndex = 3
        Me.MarkerIDCheckBox.Text = "Do you wish to customize marker IDs?"
        Me.MarkerIDCheckBox.UseVisualStyleBackColor = True
        '
        'MarkerColorCheckBox
        '
        Me.MarkerColorCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MarkerColorCheckBox.AutoSize = True
        Me.MarkerColorCheckBox.Location = New System.Drawing.Point(4, 105)
        Me.MarkerColorCheckBox.Name = "MarkerColorCheckBox"
        Me.MarkerColorCheckBox.Size = New System.Drawing.Size(218, 17)
        Me.MarkerColorCheckBox.TabIndex = 4
        Me.MarkerColorCheckBox.Text = "Do you wish to customize marker colors?"
        Me.MarkerColorCheckBox.UseVisualStyleBackColor = True
        '
        'MarkerImageCheckBox
        '
        Me.MarkerImageCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MarkerImageCheckBox.AutoSize = True
        Me.MarkerImageCheckBox.Location = New System.Drawing.Point(4, 128)
        Me.MarkerImageCheckBox.Name = "MarkerImageCheckBox"
        Me.MarkerImageCheckBox.Size = New System.Drawing.Size(223, 17)
        Me.MarkerImageCheckBox.TabIndex = 5
        Me.MarkerImageCheckBox.Text = "Do you wish to customize marker images?"
        Me.MarkerImageCheckBox.UseVisualStyleBackColor = True
        '
        'BalloonTextCheckBox
        '
        Me.BalloonTextCheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BalloonTextCheckBox.AutoSize = True
        Me.BalloonTextCheckBox.Location = New System.Drawing.Point(4, 13)
        Me.BalloonTextCheckBox.Name = "BalloonTextCheckBox"
        Me.BalloonTextCheckBox.Size = New System.Drawing.Size(195, 17)
        Me.BalloonTextCheckBox.TabIndex = 0
        Me.BalloonTextCheckBox.Text = "Do you wish to specify balloon text?"
        Me.BalloonTextCheckBox.UseVisualStyleBackColor = True
        '
        'ViewMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BalloonTextCheckBox)
        Me.Controls.Add(Me.MarkerImageCheckBox)
        Me.Controls.Add(Me.MarkerColorCheckBox)
        Me.Controls.Add(Me.MarkerIDCheckBox)
        Me.Controls.Add(Me.MarkerSizeCheckBox)
        Me.Controls.Add(Me.MoreTextCheckBox)
        Me.MinimumSize = New System.Drawing.Size(230, 140)
        Me.Name = "ViewMenu"
        Me.Size = New System.Drawing.Size(230, 158)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MoreTextCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MarkerSizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MarkerIDCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MarkerColorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MarkerImageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BalloonTextCheckBox As System.Windows.Forms.CheckBox

End Class
