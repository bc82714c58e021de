<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectScriptOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.HtmlPageLabel = New System.Windows.Forms.Label()
        Me.HtmlPageText = New System.Windows.Forms.TextBox()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.ServerText = New System.Windows.Forms.TextBox()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserNameText = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordText = New System.Windows.Forms.TextBox()
        Me.XmlFileText = New System.Windows.Forms.TextBox()
        Me.XmlFileLabel = New System.Windows.Forms.Label()
        Me.OuterContainer = New System.Windows.Forms.SplitContainer()
        Me.XMLFileInvalid = New System.Windows.Forms.PictureBox()
        Me.InnerContainer = New System.Windows.Forms.SplitContainer()
        Me.FtpLocationText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.OuterContainer.Panel1.SuspendLayout()
        Me.OuterContainer.Panel2.SuspendLayout()
        Me.OuterContainer.SuspendLayout()
        CType(Me.XMLFileInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InnerContainer.Panel1.SuspendLayout()
        Me.InnerContainer.Panel2.SuspendLayout()
        Me.InnerContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(576, 16)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'HtmlPageLabel
        '
        Me.HtmlPageLabel.AutoSize = True
        Me.HtmlPageLabel.Location = New System.Drawing.Point(-1, 3)
        Me.HtmlPageLabel.Name = "HtmlPageLabel"
        Me.HtmlPageLabel.Size = New System.Drawing.Size(151, 13)
        Me.HtmlPageLabel.TabIndex = 0
        Me.HtmlPageLabel.Text = "Location of html page to open:"
        '
        'HtmlPageText
        '
        Me.HtmlPageText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlPageText.Location = New System.Drawing.Point(3, 19)
        Me.HtmlPageText.Name = "HtmlPageText"
        Me.HtmlPageText.Size = New System.Drawing.Size(648, 20)
        Me.HtmlPageText.TabIndex = 1
        '
        'ServerLabel
        '
        Me.ServerLabel.AutoSize = True
        Me.ServerLabel.Location = New System.Drawing.Point(0, 3)
        Me.ServerLabel.Name = "ServerLabel"
        Me.ServerLabel.Size = New System.Drawing.Size(41, 13)
        Me.ServerLabel.TabIndex = 0
        Me.ServerLabel.Text = "Server:"
        '
        'ServerText
        '
        Me.ServerText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServerText.Location = New System.Drawing.Point(3, 19)
        Me.ServerText.Name = "ServerText"
        Me.ServerText.Size = New System.Drawing.Size(436, 20)
        Me.ServerText.TabIndex = 1
        '
        'UserNameLabel
        '
        Me.UserNameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Location = New System.Drawing.Point(442, 2)
        Me.UserNameLabel.Name = "UserNameLabel"
        Me.UserNameLabel.Size = New System.Drawing.Size(63, 13)
        Me.UserNameLabel.TabIndex = 2
        Me.UserNameLabel.Text = "User Name:"
        '
        'UserNameText
        '
        Me.UserNameText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserNameText.Location = New System.Drawing.Point(445, 18)
        Me.UserNameText.Name = "UserNameText"
        Me.UserNameText.Size = New System.Drawing.Size(100, 20)
        Me.UserNameText.TabIndex = 3
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(548, 2)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(56, 13)
        Me.PasswordLabel.TabIndex = 4
        Me.PasswordLabel.Text = "Password:"
        '
        'PasswordText
        '
        Me.PasswordText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PasswordText.Location = New System.Drawing.Point(551, 18)
        Me.PasswordText.Name = "PasswordText"
        Me.PasswordText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordText.Size = New System.Drawing.Size(100, 20)
        Me.PasswordText.TabIndex = 5
        '
        'XmlFileText
        '
        Me.XmlFileText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XmlFileText.Location = New System.Drawing.Point(3, 18)
        Me.XmlFileText.Name = "XmlFileText"
        Me.XmlFileText.Size = New System.Drawing.Size(542, 20)
        Me.XmlFileText.TabIndex = 1
        '
        'XmlFileLabel
        '
        Me.XmlFileLabel.AutoSize = True
        Me.XmlFileLabel.Location = New System.Drawing.Point(0, 2)
        Me.XmlFileLabel.Name = "XmlFileLabel"
        Me.XmlFileLabel.Size = New System.Drawing.Size(51, 13)
        Me.XmlFileLabel.TabIndex = 0
        Me.XmlFileLabel.Text = "XML File:"
        '
        'OuterContainer
        '
        Me.OuterContainer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OuterContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.OuterContainer.Location = New System.Drawing.Point(0, 22)
        Me.OuterContainer.Name = "OuterContainer"
        Me.OuterContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'OuterContainer.Panel1
        '
        Me.OuterContainer.Panel1.Controls.Add(Me.XMLFileInvalid)
        Me.OuterContainer.Panel1.Controls.Add(Me.XmlFileText)
        Me.OuterContainer.Panel1.Controls.Add(Me.XmlFileLabel)
        Me.OuterContainer.Panel1.Controls.Add(Me.BrowseButton)
        '
        'OuterContainer.Panel2
        '
        Me.OuterContainer.Panel2.Controls.Add(Me.InnerContainer)
        Me.OuterContainer.Size = New System.Drawing.Size(669, 185)
        Me.OuterContainer.SplitterDistance = 49
        Me.OuterContainer.TabIndex = 0
        Me.OuterContainer.TabStop = False
        '
        'XMLFileInvalid
        '
        Me.XMLFileInvalid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XMLFileInvalid.Image = My.Resources.red_semaphore
        Me.XMLFileInvalid.Location = New System.Drawing.Point(552, 17)
        Me.XMLFileInvalid.Name = "XMLFileInvalid"
        Me.XMLFileInvalid.Size = New System.Drawing.Size(16, 20)
        Me.XMLFileInvalid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.XMLFileInvalid.TabIndex = 10
        Me.XMLFileInvalid.TabStop = False
        Me.XMLFileInvalid.Visible = False
        '
        'InnerContainer
        '
        Me.InnerContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.InnerContainer.Location = New System.Drawing.Point(0, 0)
        Me.InnerContainer.Name = "InnerContainer"
        Me.InnerContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'InnerContainer.Panel1
        '
        Me.InnerContainer.Panel1.Controls.Add(Me.FtpLocationText)
        Me.InnerContainer.Panel1.Controls.Add(Me.Label1)
        Me.InnerContainer.Panel1.Controls.Add(Me.PasswordText)
        Me.InnerContainer.Panel1.Controls.Add(Me.PasswordLabel)
        Me.InnerContainer.Panel1.Controls.Add(Me.UserNameText)
        Me.InnerContainer.Panel1.Controls.Add(Me.UserNameLabel)
        Me.InnerContainer.Panel1.Controls.Add(Me.ServerText)
        Me.InnerContainer.Panel1.Controls.Add(Me.ServerLabel)
        '
        'InnerContainer.Panel2
        '
        Me.InnerContainer.Panel2.Controls.Add(Me.HtmlPageText)
        Me.InnerContainer.Panel2.Controls.Add(Me.HtmlPageLabel)
        Me.InnerContainer.Size = New System.Drawing.Size(669, 132)
        Me.InnerContainer.SplitterDistance = 82
        Me.InnerContainer.TabIndex = 0
        Me.InnerContainer.TabStop = False
        '
        'FtpLocationText
        '
        Me.FtpLocationText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FtpLocationText.Location = New System.Drawing.Point(3, 58)
        Me.FtpLocationText.Name = "FtpLocationText"
        Me.FtpLocationText.Size = New System.Drawing.Size(648, 20)
        Me.FtpLocationText.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "FTP File to Remote Folder"
        '
        'SelectScriptOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OuterContainer)
        Me.Name = "SelectScriptOptions"
        Me.Size = New System.Drawing.Size(669, 229)
        Me.OuterContainer.Panel1.ResumeLayout(False)
        Me.OuterContainer.Panel1.PerformLayout()
        Me.OuterContainer.Panel2.ResumeLayout(False)
        Me.OuterContainer.ResumeLayout(False)
        CType(Me.XMLFileInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InnerContainer.Panel1.ResumeLayout(False)
        Me.InnerContainer.Panel1.PerformLayout()
        Me.InnerContainer.Panel2.ResumeLayout(False)
        Me.InnerContainer.Panel2.PerformLayout()
        Me.InnerContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents HtmlPageLabel As System.Windows.Forms.Label
    Friend WithEvents HtmlPageText As System.Windows.Forms.TextBox
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents ServerText As System.Windows.Forms.TextBox
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameText As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordText As System.Windows.Forms.TextBox
    Friend WithEvents XmlFileText As System.Windows.Forms.TextBox
    Friend WithEvents XmlFileLabel As System.Windows.Forms.Label
    Friend WithEvents OuterContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents InnerContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents FtpLocationText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents XMLFileInvalid As System.Windows.Forms.PictureBox

End Class
