Imports System.IO
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data
Imports Xunit

Public Class DebugPrintTests

    <Fact>
    Public Sub DebugPrint_WritesTimedLineWhenDataLayerLoggingIsOn()
        ' The data layer's logging flag is switched on, and the first message makes sure the log
        ' file exists before it is read.
        modCommon.gbDebugLogging = True
        VPConnector.DebugPrint("first message opens the log")
        VPConnector.DebugPrint("SEQUELData.Tests line")
        ' Only the last line is checked: four colon-separated digit groups of 2, 2, 2 and 3, one
        ' space, then the message.
        Dim lastLine As String = File.ReadAllLines(Utility.LogPath).Last()
        Assert.Matches("^\d\d:\d\d:\d\d:\d{3} SEQUELData\.Tests line$", lastLine)
    End Sub

End Class
