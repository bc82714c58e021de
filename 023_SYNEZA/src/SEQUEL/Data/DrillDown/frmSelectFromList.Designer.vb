Namespace SEQUEL.Data.DrillDown
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFromList
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lstMultiselect As System.Windows.Forms.CheckedListBox
	Public WithEvents txtObject As System.Windows.Forms.TextBox
	Public WithEvents lstObject As System.Windows.Forms.ListBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblFile As System.Windows.Forms.Label
	Public WithEvents lblInstruct As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.lstMultiselect = New System.Windows.Forms.CheckedListBox
Me.txtObject = New System.Windows.Forms.TextBox
Me.lstObject = New System.Windows.Forms.ListBox
Me.cmdOK = New System.Windows.Forms.Button
Me.lblFile = New System.Windows.Forms.Label
Me.lblInstruct = New System.Windows.Forms.Label
Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
Me.SuspendLayout()
Me.lstMultiselect.BackColor = System.Drawing.SystemColors.Window
Me.lstMultiselect.CheckOnClick = True
Me.lstMultiselect.Cursor = System.Windows.Forms.Cursors.Default
Me.lstMultiselect.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lstMultiselect.ForeColor = System.Drawing.SystemColors.WindowText
Me.lstMultiselect.Location = New System.Drawing.Point(4, 24)
Me.lstMultiselect.Name = "lstMultiselect"
Me.lstMultiselect.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lstMultiselect.Size = New System.Drawing.Size(37, 34)
Me.lstMultiselect.TabIndex = 1
Me.lstMultiselect.Visible = False
Me.txtObject.AcceptsReturn = True
Me.txtObject.BackColor = System.Drawing.SystemColors.Window
Me.txtObject.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtObject.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtObject.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtObject.Location = New System.Drawing.Point(4, 52)
Me.txtObject.MaxLength = 0
Me.txtObject.Name = "txtObject"
Me.txtObject.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtObject.Size = New System.Drawing.Size(133, 20)
Me.txtObject.TabIndex = 2
Me.txtObject.TabStop = False
Me.lstObject.BackColor = System.Drawing.SystemColors.Window
Me.lstObject.Cursor = System.Windows.Forms.Cursors.Default
Me.lstObject.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lstObject.ForeColor = System.Drawing.SystemColors.WindowText
Me.lstObject.ItemHeight = 14
Me.lstObject.Location = New System.Drawing.Point(4, 72)
Me.lstObject.Name = "lstObject"
Me.lstObject.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lstObject.Size = New System.Drawing.Size(133, 102)
Me.lstObject.TabIndex = 3
Me.cmdOK.BackColor = System.Drawing.Color.Transparent
Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdOK.Location = New System.Drawing.Point(72, 188)
Me.cmdOK.Name = "cmdOK"
Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdOK.Size = New System.Drawing.Size(65, 21)
Me.cmdOK.TabIndex = 4
Me.cmdOK.Text = "&OK"
Me.cmdOK.UseVisualStyleBackColor = False
Me.lblFile.BackColor = System.Drawing.SystemColors.Control
Me.lblFile.Cursor = System.Windows.Forms.Cursors.Default
Me.lblFile.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblFile.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblFile.Location = New System.Drawing.Point(0, 24)
Me.lblFile.Name = "lblFile"
Me.lblFile.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblFile.Size = New System.Drawing.Size(149, 17)
Me.lblFile.TabIndex = 2
Me.lblFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
Me.lblInstruct.BackColor = System.Drawing.SystemColors.Control
Me.lblInstruct.Cursor = System.Windows.Forms.Cursors.Default
Me.lblInstruct.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblInstruct.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblInstruct.Location = New System.Drawing.Point(0, 4)
Me.lblInstruct.Name = "lblInstruct"
Me.lblInstruct.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblInstruct.Size = New System.Drawing.Size(149, 17)
Me.lblInstruct.TabIndex = 0
Me.lblInstruct.Text = "Select format for:"
Me.lblInstruct.TextAlign = System.Drawing.ContentAlignment.TopCenter
Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\jsmith\Local Settings\Application Data\Microsoft\Visual" & _
"Studio\8.0\ProjectAssemblies\rejhnj0701\viewpoint.chm"
Me.AcceptButton = Me.cmdOK
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(144, 214)
Me.Controls.Add(lstMultiselect)
Me.Controls.Add(txtObject)
Me.Controls.Add(lstObject)
Me.Controls.Add(cmdOK)
Me.Controls.Add(lblFile)
Me.Controls.Add(lblInstruct)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.HelpProvider1.SetHelpKeyword(Me, "1")
Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
Me.Location = New System.Drawing.Point(441, 298)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmSelectFromList"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.HelpProvider1.SetShowHelp(Me, False)
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "File Format"
Me.ResumeLayout(False)
Me.PerformLayout()
End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region 
End Class
End Namespace
