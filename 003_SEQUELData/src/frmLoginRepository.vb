Option Strict Off
Option Explicit On

''' <summary>
''' Sign-on to a repository's host or data source: a stored credential from cboCredentials, or
''' (entry 0, "Custom") the user and password typed in. The caller fills cboCredentials and reads
''' the choice after OK.
''' </summary>
Friend Class frmLoginRepository
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboCredentials As System.Windows.Forms.ComboBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        cboCredentials = New System.Windows.Forms.ComboBox With {.Location = New Point(96, 12), .Size = New Size(180, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        txtUser = New System.Windows.Forms.TextBox With {.Location = New Point(96, 40), .Size = New Size(180, 20)}
        txtPwd = New System.Windows.Forms.TextBox With {.Location = New Point(96, 66), .Size = New Size(180, 20), .UseSystemPasswordChar = True}
        cmdOK = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(120, 98), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.OK}
        cmdCancel = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(201, 98), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        ClientSize = New Size(288, 131)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New System.Windows.Forms.Control() {
            New System.Windows.Forms.Label With {.Text = "Credentials:", .Location = New Point(8, 15), .AutoSize = True},
            New System.Windows.Forms.Label With {.Text = "User:", .Location = New Point(8, 43), .AutoSize = True},
            New System.Windows.Forms.Label With {.Text = "Password:", .Location = New Point(8, 69), .AutoSize = True},
            cboCredentials, txtUser, txtPwd, cmdOK, cmdCancel})
    End Sub

    ''' <summary>
    ''' Call for the repository signing on, after cboCredentials is filled: user and password are
    ''' open only for "Custom".
    ''' </summary>
    Public Sub Initialize(ByVal repository As cSwsRepository)
        cboCredentials_SelectedIndexChanged(cboCredentials, EventArgs.Empty)
    End Sub

    Private Sub cboCredentials_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCredentials.SelectedIndexChanged
        txtUser.Enabled = (cboCredentials.SelectedIndex <= 0)
        txtPwd.Enabled = txtUser.Enabled
    End Sub

End Class
