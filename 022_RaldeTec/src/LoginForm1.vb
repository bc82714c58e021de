''' <summary>
''' Checks the entered user ID and password against hostName through a new frmMain's verifyHost,
''' then stores the password, encrypted with hasloSzyfrowania, in encryptedPass and closes.
''' encryptedPass stays empty after Cancel or a failed check.
''' </summary>
Public Class LoginForm1

    Public errMsg As String
    Public serviceName As String
    Public hostName As String
    Public hasloSzyfrowania As String
    Public encryptedPass As String = ""

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim mainForm As New frmMain

        ' Either empty field stops here, and the form stays open for another try.
        If (UsernameTextBox.Text = "" Or PasswordTextBox.Text = "") Then
            MessageBox.Show("Please make sure you enter both values", "ID/Password update")
            Return
        End If

        If mainForm.verifyHost(errMsg, hostName, UsernameTextBox.Text, PasswordTextBox.Text, True) Then
            encryptedPass = mainForm.Encrypt(PasswordTextBox.Text, hasloSzyfrowania)
        Else
            MessageBox.Show("UserID/Password is not valid try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Returning instead of closing lets the user correct the entries.
            Return
        End If

        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


End Class
