Imports System.Net
Imports System.Net.Sockets
Imports SEQUEL.Data

''' <summary>
''' The repository server stand-in (stubs/RepositoryServer), started on a free loopback port over a fresh folder,
''' as 003's cSwsServer and cSwsRepository reach it.
''' </summary>
Public Class RepositoryServerTests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp folder gives each test its own tree, since xUnit builds a new
    ''' instance, and so runs this constructor and Dispose, around every test.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly server As Process
    Private ReadOnly url As String

    Public Sub New()
        Directory.CreateDirectory(folder)
        Dim settings As String = Path.Combine(folder, "settings.json")
        ' One auth type, one user and two repositories on LOCALHOST. SignedOn relies on there
        ' being exactly one provider, and the login test expects Sales then Archive in this order.
        File.WriteAllText(settings, "{""authTypes"":[{""name"":""ibmi_LOCALHOST"",""description"":""IBM i LOCALHOST""}]," &
                          """users"":[{""name"":""VPUSER"",""password"":""VPPASS""}]," &
                          """repositories"":[{""id"":1,""name"":""Sales"",""host"":""LOCALHOST""},{""id"":2,""name"":""Archive"",""host"":""LOCALHOST""}]}")
        ' Port 0 lets the system pick a free loopback port; the listener is stopped at once so
        ' that the server process can bind that same port.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        url = $"http://127.0.0.1:{port}/"
        ' The server runs under mono from the test output folder, keeping its repositories inside
        ' the test's folder; output is redirected so its first line can be read.
        Dim start As New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RepositoryServer.exe")}"" --folder ""{Path.Combine(folder, "repositories")}"" --port {port} --settings ""{settings}""") With
            {.UseShellExecute = False, .RedirectStandardOutput = True}
        server = Process.Start(start)
        ' ReadLine blocks until the server prints a line or closes its output, which gives
        ' Nothing. If the constructor throws, there is no instance to dispose, so the process is
        ' killed here before the assertion fails.
        Dim started As String = server.StandardOutput.ReadLine()
        If started Is Nothing OrElse Not started.StartsWith("Listening on " & url) Then server.Kill()
        Assert.StartsWith("Listening on " & url, started)
        ' The rest of the output is drained in the background so that a full pipe cannot block the
        ' server's writes.
        server.StandardOutput.BaseStream.CopyToAsync(Stream.Null)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Waiting for exit before deleting lets the folder go once the server no longer holds
        ' files in it.
        server.Kill()
        server.WaitForExit()
        Directory.Delete(folder, True)
    End Sub

    ' Signed on as VPUSER, with the repositories loaded.
    Private Function SignedOn() As cSwsServer
        Dim sws As New cSwsServer()
        Assert.True(sws.ConnectToSwsServer(url))
        Assert.True(sws.Login("VPUSER", "VPPASS", sws.AuthenticationProviders.Single().name))
        Assert.True(sws.LoadRepositories())
        Return sws
    End Function

    ' A repository as after its host sign-on (the host stand-in refuses the product's authorization, so a
    ' repository's host connection is never made here).
    Private Shared Function Repository(sws As cSwsServer, name As String) As cSwsRepository
        Dim repo As cSwsRepository = sws.Repositories.Single(Function(r) r.name = name)
        repo.ConnectedTo400 = True
        Return repo
    End Function

    Private Shared Function Children(repo As cSwsRepository, Optional path As String = "") As String()
        ' An empty path lists the repository's root. Each entry becomes text|id|leaf; for example,
        ' a folder gives "Reports|/Sales/Reports|False" and a file gives True.
        Assert.True(repo.LoadChildren(path, "*ALL"))
        Return repo.CurrentFolderContents.Select(Function(c) $"{c.text}|{c.id}|{c.leaf}").ToArray()
    End Function

    <Fact>
    Public Sub Login_WithTheRightPassword_GivesATokenAndTheRepositories()
        Dim sws As cSwsServer = SignedOn()
        Assert.NotEqual("", sws.AuthToken)
        Assert.Equal({"Sales|/Sales|LOCALHOST", "Archive|/Archive|LOCALHOST"}, sws.Repositories.Select(Function(r) $"{r.name}|{r.path}|{r.host}").ToArray())
    End Sub

    <Fact>
    Public Sub Folder_CreatedRenamedAndDeleted_AsGetRepoChildrenShows()
        Dim repo As cSwsRepository = Repository(SignedOn(), "Sales")
        Assert.True(repo.createNewFolder("/Reports"))
        ' The parent is created first. The ids returned carry the repository's name in front of
        ' the path given here (/Reports/2024 becomes /Sales/Reports/2024).
        Assert.True(repo.createNewFolder("/Reports/2024"))
        Assert.Equal({"Reports|/Sales/Reports|False"}, Children(repo))
        Assert.Equal({"2024|/Sales/Reports/2024|False"}, Children(repo, "/Sales/Reports"))

        Assert.True(repo.renameRepoFolder("/Reports/2024", "Year 2024"))
        Assert.Equal({"Year 2024|/Sales/Reports/Year 2024|False"}, Children(repo, "/Sales/Reports"))

        Assert.True(repo.deleteRepoFolder("/Reports"))
        ' Deleting /Reports also removes its child Year 2024, so the root lists nothing.
        Assert.Empty(Children(repo))
    End Sub

    <Fact>
    Public Sub CopyRepoFolder_CopiesTheFolderWithItsFilesIntoAnotherRepository()
        Dim sws As cSwsServer = SignedOn()
        Dim sales As cSwsRepository = Repository(sws, "Sales")
        sales.createNewFolder("/Reports")
        ' The server keeps each repository as a folder named after it under repositories, so a
        ' file written there is listed as that folder's content.
        File.WriteAllText(Path.Combine(folder, "repositories", "Sales", "Reports", "Sales.vptview"), "[Data]")
        Assert.True(sales.copyRepoFolder("Sales", "/Reports", "Archive", "/2024"))
        ' The folder keeps its name under the target path: /Reports copied to /2024 in Archive is
        ' found at /Archive/2024/Reports.
        Assert.Equal({"Sales.vptview|/Archive/2024/Reports/Sales.vptview|True"}, Children(Repository(sws, "Archive"), "/Archive/2024/Reports"))
    End Sub

    <Fact>
    Public Sub GetGalrinorInfo_ReadsTheObjectThatTheRepositoryFileNames()
        Dim repo As cSwsRepository = Repository(SignedOn(), "Sales")
        repo.createNewFolder("/Reports")
        File.WriteAllLines(Path.Combine(folder, "repositories", "Sales", "Reports", "Sales.vptview"),
                           {"[Data]", "View=*LOCALSYS/QGPL/SALESV", "Text=Sales & returns"})
        ' The explorer passes the folder's id and the file name in lower case.
        Dim info As GalrinorFileStruct = repo.GetGalrinorInfo("/Sales/Reports", "sales.vptview")
        Assert.True(info.success)
        ' View=*LOCALSYS/QGPL/SALESV gives the alias, library and object, and the system comes out
        ' as LOCALHOST, the repository's host; the text keeps its & as written.
        Assert.Equal({"LOCALHOST", "QGPL", "SALESV", "Sales & returns", "*LOCALSYS"}, {info.system, info.lib, info.obj, info.text, info.datasourceinfo.dsAlias})
        Assert.False(info.datasourceinfo.prompt)
    End Sub

End Class
