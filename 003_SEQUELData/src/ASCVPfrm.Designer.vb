<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASCVPfrm
#Region "Windows Form Designer generated code "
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
    Friend WithEvents rtbSQL As System.Windows.Forms.RichTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.rtbSQL = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'rtbSQL
        '
        Me.rtbSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbSQL.Location = New System.Drawing.Point(0, 0)
        Me.rtbSQL.Name = "rtbSQL"
        Me.rtbSQL.Size = New System.Drawing.Size(469, 287)
        Me.rtbSQL.TabIndex = 1
        Me.rtbSQL.Text = ""
        Me.rtbSQL.WordWrap = False
        '
        'ASCVPfrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(469, 287)
        Me.Controls.Add(Me.rtbSQL)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(3, 18)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(324, 205)
        Me.Name = "ASCVPfrm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Merged SQL Statement"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
