Option Strict Off
Option Explicit On

''' <summary>
''' Sign-on to the repository server (SWS): asks the server for its sign-on types, then logs in
''' with the one chosen and the user and password typed; OK only when the server accepts them.
''' </summary>
Friend Class frmLoginSws
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set by the caller before the form is shown, because Load uses it at once.
    ''' </summary>
    Public mySwsServer As cSwsServer
    Friend WithEvents cboAuthType As System.Windows.Forms.ComboBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        cboAuthType = New System.Windows.Forms.ComboBox With {.Location = New Point(96, 12), .Size = New Size(180, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        txtUser = New System.Windows.Forms.TextBox With {.Location = New Point(96, 40), .Size = New Size(180, 20)}
        txtPwd = New System.Windows.Forms.TextBox With {.Location = New Point(96, 66), .Size = New Size(180, 20), .UseSystemPasswordChar = True}
        ' OK has no DialogResult, so the form stays open unless cmdOK_Click sets one after a
        ' successful login.
        cmdOK = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(120, 98), .Size = New Size(75, 23)}
        cmdCancel = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(201, 98), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Text = "Sign on to the SEQUEL Web Server"
        ClientSize = New Size(288, 131)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New System.Windows.Forms.Control() {
            New System.Windows.Forms.Label With {.Text = "Sign on with:", .Location = New Point(8, 15), .AutoSize = True},
            New System.Windows.Forms.Label With {.Text = "User:", .Location = New Point(8, 43), .AutoSize = True},
            New System.Windows.Forms.Label With {.Text = "Password:", .Location = New Point(8, 69), .AutoSize = True},
            cboAuthType, txtUser, txtPwd, cmdOK, cmdCancel})
    End Sub

    Private Sub frmLoginSws_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' If the connection fails, the server's error is shown and the dialog ends as cancelled
        ' before any sign-on types are listed.
        If Not mySwsServer.ConnectToSwsServer() Then
            MessageBox.Show(mySwsServer.ErrorMsg, Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        If mySwsServer.AuthenticationProviders IsNot Nothing Then
            For Each auth As AuthStruct In mySwsServer.AuthenticationProviders
                ' Items are added in the order of AuthenticationProviders, so a combo index maps
                ' back to its provider. The description is shown, or the name when the description
                ' is empty.
                cboAuthType.Items.Add(If(String.IsNullOrEmpty(auth.description), auth.name, auth.description))
            Next
        End If
        ' The first type is preselected. With no types, the index stays -1 and OK does nothing.
        If cboAuthType.Items.Count > 0 Then cboAuthType.SelectedIndex = 0
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If cboAuthType.SelectedIndex < 0 Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The user name is trimmed but the password is passed as typed. The provider's name, not
        ' the displayed description, is what is sent.
        If mySwsServer.Login(txtUser.Text.Trim(), txtPwd.Text, mySwsServer.AuthenticationProviders(cboAuthType.SelectedIndex).name) Then
            ' The callers of ShowLogin read the server's Repositories next.
            mySwsServer.LoadRepositories()
            ' On a failed login nothing is shown here and the form stays open for another try.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        ' Restored whether the login succeeded or not.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

End Class
