Imports System.Reflection
Imports SEQUEL.Data
Imports Xunit

' The IFS folders of a .galrinor file's path are created on the host of the connection it is given.
Public Class GalrinorPathTests

    <Fact>
    Public Sub IfsPath_CreatesEachFolderOnTheGivenConnection()
        Dim sent As New List(Of String)
        Dim connection As SEQUELconnection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"RunAS400Command", Function(a)
                                    sent.Add(CStr(a(0)))
                                    Return CShort(1)
                                End Function}})
        GetType(SEQUELconnections).GetMethod("ValidateGalrinorPath", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New SEQUELconnections(), {connection, "/a/b/f.galrinor"})
        Assert.Equal({"CRTDIR DIR('/a/')", "CRTDIR DIR('/a/b/')"}, sent)
    End Sub

End Class
