Imports System.IO
Imports System.Security.Principal
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports OBTARIX.SEQUEL.RegistryAccess
Imports Xunit

' 022's listener installer as its start shows it (frmMain), over the IBM i host stand-in: the listener values
' it writes to the registry for a host, which 014's getUserPassword reads back for 030's /RSP switch.
Public Class ListenerInstallerTests

    ' Host settings of their own (a second user for the password update, a fresh data-queue folder), a registry
    ' of their own (Mono keeps the machine's keys under MONO_REGISTRY_PATH), the install path ViewPoint's
    ' installer leaves there, and the listener's data queue on the host.
    Shared Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "RaldeTec.Tests")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim settings As String = Path.Combine(folder, "ClientAccess.ini")
        File.WriteAllLines(settings, {"[ClientAccess]", "Systems=LOCALHOST", "DefaultSystem=LOCALHOST", "ClientCCSID=1252",
                                      "DataQueueFolder=dataqueues", "[LOCALHOST]", "CCSID=37",
                                      "Password.VPUSER=VPPASS", "Password.VPUSER2=NEWPASS"})
        Environment.SetEnvironmentVariable("CLIENTACCESS_SETTINGS", settings)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(folder, "registry"))
        Registry.LocalMachine.CreateSubKey("SOFTWARE\WOW6432Node\Sequel ViewPoint\CurrentVersion").SetValue("INSTALLPATH", folder)
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Sequel ViewPoint\CurrentVersion").SetValue("INSTALLPATH", folder)
        Dim system As New cwbx.AS400SystemClass()
        system.Define("LOCALHOST")
        system.UserID = "VPUSER"
        system.Password = "VPPASS"
        system.Connect(cwbx.cwbcoServiceEnum.cwbcoServiceDataQueues)
        Dim queue As New cwbx.DataQueueClass() With {.LibraryName = "SEQUEL", .QueueName = "VPTRMTDQ", .system = system}
        queue.Create(New cwbx.DataQueueAttributesClass() With {.MaxRecordLength = 1024})
        ' The program's start (My.Application, Windows authentication) signs the user on as the form's check expects.
        Threading.Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
    End Sub

    ' Each test begins with no listeners.
    Public Sub New()
        Registry.LocalMachine.DeleteSubKeyTree(Listeners, False)
    End Sub

    Private Const Listeners As String = "SOFTWARE\WOW6432Node\Sequel ViewPoint\VPTRMTCMD\"

    ' Runs act while answering the dialogs it opens, each once: a message box (a form of its own under Mono) is
    ' closed with OK, its text kept; any other dialog goes to other, called after the timer's tick (Mono ticks
    ' no timer inside a tick) so that what other opens is answered as well.
    Private Shared Function Dialogs(act As Action, Optional other As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim messageBox As Type = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso answered.Add(f)).ToArray()
                                           If dialog.GetType() Is messageBox Then
                                               texts.Add(CStr(messageBox.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)))
                                               dialog.DialogResult = DialogResult.OK
                                           ElseIf other IsNot Nothing Then
                                               dialog.BeginInvoke(other, dialog)
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            act()
        End Using
        Return texts
    End Function

    ' A shown installer form, host user and password filled in as the user types them.
    Private Shared Function Installer(Optional password As String = "VPPASS", Optional queueName As String = "VPTRMTDQ") As RaldeTec.frmMain
        Dim form As New RaldeTec.frmMain()
        Dialogs(AddressOf form.Show)
        form.textboxUserID.Text = "VPUSER"
        form.textboxPassword.Text = password
        form.textboxDataQName.Text = queueName
        Return form
    End Function

    <Fact>
    Public Sub CreateService_WritesTheListenerValues_ThatGetUserPasswordReadsBackDecrypted()
        Using form As RaldeTec.frmMain = Installer()
            Dim service As String = form.textboxServiceName.Text
            Dim messages As List(Of String) = Dialogs(AddressOf form.btnCreate.PerformClick)
            ' No Windows service tool here: the service itself is not made, the listener's values are.
            Assert.StartsWith("Error creating Windows Service", Assert.Single(messages))
            Assert.Equal({"VPUSER", "VPPASS"}, New VPTRMTCMD().getUserPassword(service))
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(Listeners & service)
            Assert.Equal({"LOCALHOST", "SEQUEL", "VPTRMTDQ", "True", "SEQUEL"},
                         {"Host", "DataQLib", "DataQName", "DebugLog", "ProdInstallLib"}.Select(Function(name) CStr(key.GetValue(name))))
            Assert.NotEqual("VPPASS", key.GetValue("Password"))
        End Using
    End Sub

    <Theory>
    <InlineData("WRONG", "VPTRMTDQ", "UserID/Password is not valid try again.")>
    <InlineData("VPPASS", "NOSUCHDQ", "Data Queue : SEQUEL/NOSUCHDQ does NOT exist, please try again.")>
    Public Sub CreateService_WhenTheHostRefusesSignOnOrQueue_WritesNothing(password As String, queueName As String, message As String)
        Using form As RaldeTec.frmMain = Installer(password, queueName)
            Dim service As String = form.textboxServiceName.Text
            Assert.Equal({message}, Dialogs(AddressOf form.btnCreate.PerformClick))
            Assert.Null(Registry.LocalMachine.OpenSubKey(Listeners & service))
        End Using
    End Sub

    <Fact>
    Public Sub NextListenerName_CountsOnFromTheLastListenersWholeNumber()
        Registry.LocalMachine.CreateSubKey(Listeners & "Galrinor_Listener_09").SetValue("Host", "LOCALHOST")
        Using form As RaldeTec.frmMain = Installer()
            Assert.Equal("Galrinor_Listener_10", form.textboxServiceName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateUserIDPassword_WritesTheNewSignOn_ThatGetUserPasswordReadsBack()
        Dim service As String
        Using form As RaldeTec.frmMain = Installer()
            service = form.textboxServiceName.Text
            Dialogs(AddressOf form.btnCreate.PerformClick)
        End Using
        Using form As New RaldeTec.frmMain()
            Dialogs(AddressOf form.Show)
            form.TabControl1.SelectTab(1)
            ' The listener in the grid of tab 2 (Mono's registry gives key names in lower case).
            Dim row As DataGridViewRow = form.gridView.Rows.Cast(Of DataGridViewRow).Single(Function(r) String.Equals(CStr(r.Cells("colName").Value), service, StringComparison.OrdinalIgnoreCase))
            form.gridView.CurrentCell = row.Cells(0)
            Dim shownUser As String = Nothing
            Dialogs(AddressOf form.buttonTab2UserID.PerformClick, Sub(dialog)
                                                                      Dim login = DirectCast(dialog, RaldeTec.LoginForm1)
                                                                      shownUser = login.UsernameTextBox.Text
                                                                      login.UsernameTextBox.Text = "VPUSER2"
                                                                      login.PasswordTextBox.Text = "NEWPASS"
                                                                      login.OK.PerformClick()
                                                                      ' Closed already when the host took the sign-on; a refused one fails the test instead of hanging it.
                                                                      login.Close()
                                                                  End Sub)
            Assert.Equal("VPUSER", shownUser)
        End Using
        Assert.Equal({"VPUSER2", "NEWPASS"}, New VPTRMTCMD().getUserPassword(service))
    End Sub
End Class
