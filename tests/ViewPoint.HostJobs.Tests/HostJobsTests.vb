Imports Microsoft.Win32

' 030's host and repository jobs over the stand-ins: the /RSP switch's messages on the listener's keyed data
' queue (the host refuses the product's authorization, VPTINIT, so its connect ends there), and the
' repository login that the explorer's repository mode starts with.
Public Class HostJobsTests

    Private Shared ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ViewPoint.HostJobs.Tests")

    ' Host settings of their own (the product library also holds VPTTERM, which ends a session) with a fresh
    ' data-queue folder, and a registry of their own (Mono keeps the machine's keys under MONO_REGISTRY_PATH).
    Shared Sub New()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim settings As String = Path.Combine(folder, "ClientAccess.ini")
        File.WriteAllLines(settings, {"[ClientAccess]", "Systems=LOCALHOST", "DefaultSystem=LOCALHOST", "ClientCCSID=1252",
                                      "DataQueueFolder=dataqueues", "[LOCALHOST]", "CCSID=37", "ProductLibrary=SEQUEL",
                                      "ProductObjects=VPTINIT *PGM, VPTROUTER *PGM, VPTTERM *PGM", "Password.VPUSER=VPPASS"})
        Environment.SetEnvironmentVariable("CLIENTACCESS_SETTINGS", settings)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(folder, "registry"))
    End Sub

    <Fact>
    Public Sub RspSwitch_WritesItsAck_ThenItsErrAfterTheAuthorizationRefusal()
        ' The listener VPLISTEN as the listener installer (022) writes it, and its keyed data queue on the host.
        Dim listener As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\WOW6432Node\Sequel ViewPoint\VPTRMTCMD\VPLISTEN")
        listener.SetValue("Host", "LOCALHOST")
        listener.SetValue("UserID", "VPUSER")
        listener.SetValue("Password", New RaldeTec.frmMain().Encrypt("VPPASS", "LOCALHOST_Sequel"))
        Dim system As New cwbx.AS400SystemClass()
        system.Define("LOCALHOST")
        system.UserID = "VPUSER"
        system.Password = "VPPASS"
        Dim queue As New cwbx.KeyedDataQueueClass() With {.system = system, .LibraryName = "SEQUEL", .QueueName = "VPRSPDQ"}
        queue.Create(New cwbx.DataQueueAttributesClass() With {.MaxRecordLength = 1024, .KeyLength = 10})

        ViewPoint.ParseParameters.ParseParms("/RSP LOCALHOST,SEQUEL,VPRSPDQ,VP00000001,VPLISTEN /S:LOCALHOST /V:SEQUEL/MYVIEW /L:VPUSER,VPPASS")

        Dim converter As New cwbx.StringConverterClass()
        Dim key As Object = converter.ToBytes("VP00000001")
        Assert.StartsWith("ACKVPT0003", converter.FromBytes(queue.Read(key, cwbx.cwbdqSearchOrderEnum.cwbdqEqual, 0)))
        Assert.Equal("ERRVPT0005 Unable to initialize session.", converter.FromBytes(queue.Read(key, cwbx.cwbdqSearchOrderEnum.cwbdqEqual, 0)))
    End Sub

    <Fact>
    Public Sub RepositoryLogin_InItsWindow_RefusesAWrongPassword_ThenLoadsTheRepositoriesTheExplorerLists()
        ' The repository server stand-in with its own settings (user VPUSER, repository Sales) on a free port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", $"RepositoryServer.exe --folder ""{Path.Combine(folder, "repositories")}"" --port {port}") With
                                              {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            Assert.StartsWith("Listening on", server.StandardOutput.ReadLine())
            Dim sws As SEQUEL.Data.cSwsServer = New SEQUEL.Data.SEQUELconnections().SwsServer
            Assert.True(sws.ConnectToSwsServer($"http://127.0.0.1:{port}/"))
            ' The login window as the user fills it: first a wrong password (its refusal is closed), then the right
            ' one. OK is clicked after the tick, as Mono ticks no timer inside a tick.
            Dim passwords As New Queue(Of String)({"WRONG", "VPPASS"})
            Dim refusals As Integer
            Using answer As New Timer With {.Interval = 100}
                AddHandler answer.Tick, Sub()
                                            For Each window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
                                                If window.Text = "Error returned from SWS server." Then
                                                    refusals += 1
                                                    window.Close()
                                                ElseIf window.Text = "Sign on to the SEQUEL Web Server" AndAlso window.Enabled AndAlso passwords.Count > 0 Then
                                                    Dim boxes() As TextBox = window.Controls.OfType(Of TextBox)().ToArray()
                                                    boxes(0).Text = "VPUSER"
                                                    boxes(1).Text = passwords.Dequeue()
                                                    window.BeginInvoke(New Action(AddressOf CType(window.AcceptButton, Button).PerformClick))
                                                End If
                                            Next
                                        End Sub
                answer.Start()
                Assert.True(sws.ShowLogin())
            End Using
            Assert.Equal(1, refusals)
            Assert.Equal("Sign-on refused: user VPUSER or its password is not valid.", sws.ErrorMsg)
            Assert.Equal({"Sales"}, sws.Repositories.Select(Function(r) r.name))
        Finally
            server.Kill()
        End Try
    End Sub

End Class
