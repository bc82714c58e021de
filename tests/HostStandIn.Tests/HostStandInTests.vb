Imports System.IO
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data
Imports Xunit

' The IBM i host stand-in (stubs/ClientAccess, stubs/cwbx) as the data layer reaches it: signing on
' to a system, the product's authorization and the explorer's system list.
Public Class HostStandInTests

    ' Settings of its own for these tests (systems, user, product library), with a fresh data-queue folder.
    Shared Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "HostStandIn.Tests")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim settings As String = Path.Combine(folder, "ClientAccess.ini")
        File.WriteAllLines(settings, {"[ClientAccess]", "Systems=LOCALHOST, TESTSYS2", "DefaultSystem=LOCALHOST",
                                      "ClientCCSID=1252", "DataQueueFolder=dataqueues", "[LOCALHOST]", "CCSID=37",
                                      "ProductLibrary=SEQUEL", "ProductObjects=VPTINIT *PGM, VPTROUTER *PGM",
                                      "Password.VPUSER=VPPASS"})
        Environment.SetEnvironmentVariable("CLIENTACCESS_SETTINGS", settings)
    End Sub

    ' What the data layer logged, its messages included (no window shows them here), while act ran.
    Private Shared Function Logged(act As Action) As String
        modCommon.gbDebugLogging = True
        VPConnector.DebugPrint("HostStandIn.Tests")
        Dim start As Long = New FileInfo(Utility.LogPath).Length
        act()
        Using log As New FileStream(Utility.LogPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            log.Seek(start, SeekOrigin.Begin)
            Return New StreamReader(log).ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub Add_WithTheRightPassword_EndsAtTheAuthorizationRefusal()
        Dim connections As New SEQUELconnections()
        Dim log As String = Logged(Sub() Assert.ThrowsAny(Of Exception)(Function() connections.Add("LOCALHOST", "VPUSER", "VPPASS")))
        Assert.Contains("ViewPoint authorization invalid", log)
        Assert.Equal(0, connections.count)
    End Sub

    <Fact>
    Public Sub Add_WithAWrongPassword_EndsAtTheSignOnError()
        Dim connections As New SEQUELconnections()
        Dim log As String = Logged(Sub() Assert.ThrowsAny(Of Exception)(Function() connections.Add("LOCALHOST", "VPUSER", "WRONG")))
        Assert.Contains("CWBSY0002 - Password for user VPUSER on system LOCALHOST is not correct.", log)
        Assert.DoesNotContain("authorization invalid", log)
        Assert.Equal(0, connections.count)
    End Sub

    <Fact>
    Public Sub ConfiguredSystems_AreTheSystemsOfTheSettings()
        Assert.Equal({"LOCALHOST", "TESTSYS2"}, New SEQUELconnections().ConfiguredSystems)
    End Sub

End Class
