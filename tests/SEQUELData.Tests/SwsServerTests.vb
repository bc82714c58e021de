Imports System.Net
Imports System.Text
Imports System.Web
Imports SEQUEL.Data
Imports Xunit

' The repository server's replies as cSwsServer reads them, served from this machine.
Public Class SwsServerTests
    Implements IDisposable

    ''' <summary>
    ''' The listener plays the repository server, and replies maps each func name to the body it
    ''' sends.
    ''' </summary>
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly replies As New Dictionary(Of String, String)
    Private ReadOnly url As String

    Public Sub New()
        ' A random port from 20000 to 59999 gives each test instance its own prefix, and Dispose
        ' closes the listener afterwards.
        Dim port As Integer = New Random().Next(20000, 60000)
        url = $"http://localhost:{port}/sws/"
        listener.Prefixes.Add(url)
        listener.Start()
        ' Only one request is awaited at a time, and Answer arms the next wait as each request
        ' arrives.
        listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    ' Answers each request with the reply set for its func, given in the query or the posted form.
    Private Sub Answer(ar As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            ' EndGetContext throws once the listener has been closed. The handler then returns
            ' without waiting again.
            context = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf Answer, Nothing)
        Catch ex As Exception
            Return
        End Try
        ' func is read from the query string first. If it is absent, the posted body is parsed as
        ' form data.
        Dim func As String = context.Request.QueryString("func")
        If func Is Nothing Then
            Using reader As New IO.StreamReader(context.Request.InputStream)
                func = HttpUtility.ParseQueryString(reader.ReadToEnd())("func")
            End Using
        End If
        ' A func with no reply set gets "[]", an empty JSON array.
        Dim body() As Byte = Encoding.UTF8.GetBytes(If(replies.ContainsKey(func), replies(func), "[]"))
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub

    <Fact>
    Public Sub ConnectToSwsServer_ReadsUrlEncodedSignOnTypes()
        ' The sign-on types come URL-encoded. cSwsServer must decode them and find exactly one
        ' provider, ibmi_SYS1.
        replies("GETAUTHTYPES") = HttpUtility.UrlEncode("[{""name"":""ibmi_SYS1"",""description"":""IBM i SYS1""}]")
        Dim server As New cSwsServer()
        Assert.True(server.ConnectToSwsServer(url))
        Assert.Equal("ibmi_SYS1", server.AuthenticationProviders.Single().name)
    End Sub

    <Fact>
    Public Sub ConnectToSwsServer_ErrorReplyGivesAccessDeniedMessage()
        ' This error JSON is not encoded. The expected ErrorMsg is not the joblog text but the
        ' client's own wording for an access denial.
        replies("GETAUTHTYPES") = "{""success"":false,""errorCode"":-1,""joblog"":""CPF9802: Access to request was denied.""}"
        Dim server As New cSwsServer()
        Assert.False(server.ConnectToSwsServer(url))
        Assert.Equal("Access to object or folder is denied.", server.ErrorMsg)
    End Sub

    <Fact>
    Public Sub Login_KeepsTokenAndSkipsLocalSystemDataSource()
        replies("REMOTELOGIN") = "{""success"":true,""authToken"":""T1"",""errorCode"":0}"
        ' There are two data sources: SYS1_LOCALSYS, which uses the IBM i JDBC driver, and SALES.
        ' After Login only SALES may remain.
        replies("LISTDATASOURCES") = HttpUtility.UrlEncode(
            "[{""id"":1,""alias"":""SYS1_LOCALSYS"",""driver"":""com.ibm.as400.access.AS400JDBCDriver"",""defCredId"":0}," &
            "{""id"":2,""alias"":""SALES"",""driver"":""com.microsoft.sqlserver.jdbc.SQLServerDriver"",""defCredId"":0}]")
        replies("GETABOUTINFO") = HttpUtility.UrlEncode("{""product"":""SWS"",""version"":""1.0""}")
        Dim server As New cSwsServer()
        server.ConnectToSwsServer(url)
        ' Login must succeed and keep T1, the token from the REMOTELOGIN reply.
        Assert.True(server.Login("USER1", "secret", "ibmi_SYS1"))
        Assert.Equal("T1", server.AuthToken)
        Assert.Equal("SALES", server.DataSources.Single().alias)
    End Sub

    <Fact>
    Public Sub Login_AgainListsEachDataSourceOnce()
        replies("REMOTELOGIN") = "{""success"":true,""authToken"":""T1"",""errorCode"":0}"
        replies("LISTDATASOURCES") = HttpUtility.UrlEncode("[{""id"":2,""alias"":""SALES"",""driver"":""com.microsoft.sqlserver.jdbc.SQLServerDriver"",""defCredId"":0}]")
        replies("GETABOUTINFO") = HttpUtility.UrlEncode("{""product"":""SWS"",""version"":""1.0""}")
        Dim server As New cSwsServer()
        server.ConnectToSwsServer(url)
        Assert.True(server.Login("USER1", "secret", "ibmi_SYS1"))
        ' The second Login gets the same one-entry list, and DataSources must still hold it only
        ' once.
        Assert.True(server.Login("USER1", "secret", "ibmi_SYS1"))
        Assert.Equal("SALES", server.DataSources.Single().alias)
    End Sub

End Class
