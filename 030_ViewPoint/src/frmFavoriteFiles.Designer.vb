<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFavoriteFiles
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFavoriteFiles))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lvwFav = New System.Windows.Forms.ListView()
		Me._lvwFav_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader()
		Me._lvwFav_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me._lvwFav_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
		Me._lvwFav_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdApply = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdRemove = New System.Windows.Forms.Button()
		Me.cmdAdd = New System.Windows.Forms.Button()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.SuspendLayout()
		'
		'lvwFav
		'
		Me.lvwFav.BackColor = System.Drawing.SystemColors.Window
		Me.lvwFav.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwFav_ColumnHeader_4, Me._lvwFav_ColumnHeader_1, Me._lvwFav_ColumnHeader_2, Me._lvwFav_ColumnHeader_3})
		Me.lvwFav.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lvwFav.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvwFav.FullRowSelect = True
		Me.lvwFav.GridLines = True
		Me.lvwFav.LabelWrap = False
		Me.lvwFav.Location = New System.Drawing.Point(8, 8)
		Me.lvwFav.Name = "lvwFav"
		Me.lvwFav.Size = New System.Drawing.Size(497, 301)
		Me.lvwFav.TabIndex = 0
		Me.lvwFav.UseCompatibleStateImageBehavior = False
		Me.lvwFav.View = System.Windows.Forms.View.Details
		'
		'_lvwFav_ColumnHeader_4
		'
		Me._lvwFav_ColumnHeader_4.Text = "SortCol"
		Me._lvwFav_ColumnHeader_4.Width = 0
		'
		'_lvwFav_ColumnHeader_1
		'
		Me._lvwFav_ColumnHeader_1.Text = "Library"
		Me._lvwFav_ColumnHeader_1.Width = 124
		'
		'_lvwFav_ColumnHeader_2
		'
		Me._lvwFav_ColumnHeader_2.Text = "File"
		Me._lvwFav_ColumnHeader_2.Width = 146
		'
		'_lvwFav_ColumnHeader_3
		'
		Me._lvwFav_ColumnHeader_3.Text = "Text"
		Me._lvwFav_ColumnHeader_3.Width = 222
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(516, 276)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(109, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdApply
		'
		Me.cmdApply.BackColor = System.Drawing.Color.Transparent
		Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApply.Enabled = False
		Me.cmdApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApply.Location = New System.Drawing.Point(516, 244)
		Me.cmdApply.Name = "cmdApply"
		Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApply.Size = New System.Drawing.Size(109, 25)
		Me.cmdApply.TabIndex = 4
		Me.cmdApply.Text = "&Apply"
		Me.cmdApply.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.Transparent
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(516, 212)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(109, 25)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdRemove
		'
		Me.cmdRemove.BackColor = System.Drawing.Color.Transparent
		Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRemove.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRemove.Location = New System.Drawing.Point(516, 48)
		Me.cmdRemove.Name = "cmdRemove"
		Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRemove.Size = New System.Drawing.Size(109, 25)
		Me.cmdRemove.TabIndex = 2
		Me.cmdRemove.Text = "&Remove"
		Me.cmdRemove.UseVisualStyleBackColor = False
		'
		'cmdAdd
		'
		Me.cmdAdd.BackColor = System.Drawing.Color.Transparent
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Location = New System.Drawing.Point(516, 16)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(109, 25)
		Me.cmdAdd.TabIndex = 1
		Me.cmdAdd.Text = "&Add Files"
		Me.cmdAdd.UseVisualStyleBackColor = False
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
		'
		'frmFavoriteFiles
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(637, 319)
		Me.Controls.Add(Me.lvwFav)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdApply)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdRemove)
		Me.Controls.Add(Me.cmdAdd)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpProvider1.SetHelpKeyword(Me, "575")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 52)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFavoriteFiles"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpProvider1.SetShowHelp(Me, False)
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Favorite Files"
		Me.ResumeLayout(False)

	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _lvwFav_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwFav_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwFav_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwFav_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwFav As System.Windows.Forms.ListView
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdApply As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdRemove As System.Windows.Forms.Button
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
