' How a script run handed to the pool ends for the one waiting on it.
Public Class RunScriptProxyTests

    <Fact>
    Public Sub ScriptRunThatFails_EndsWithItsError()
        Dim adaptor = CType(SystemFactory.GetSystemAdaptor(), SystemAdaptor)
        Using proxy As New RunScriptProxy()
            ' A script of no system: its run throws on the pool thread.
            Dim run = CType(proxy.BeginInvoke(New SEQUELobject(), adaptor, 3, Nothing, Nothing), RunScriptProxyResults)
            Assert.True(run.AsyncWaitHandle.WaitOne(5000))
            Assert.NotEmpty(run.ErrorMessage)
        End Using
    End Sub

End Class
