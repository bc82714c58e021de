Imports System.IO

Public Class UtilityTests

  <Fact>
  Public Sub DebugPrintWritesTheLogFileItNames()
    ' DebugPrint writes nothing while gbDebugLogging is off, so the test turns it on before either
    ' call.
    Utility.gbDebugLogging = True

    ' The first call starts the file with its header, later calls add the messages.
    Utility.DebugPrint("first message")
    Utility.DebugPrint("second message")

    ' Both calls must land in the file at Utility.LogPath: the header from the first and the text
    ' of the later one.
    Dim log As String = File.ReadAllText(Utility.LogPath)
    Assert.Contains("ViewPoint Debug Logging", log)
    Assert.Contains("second message", log)
  End Sub

  ''' <summary>
  ''' Each row is the date, its format and separator, then the job's format and separator. For
  ''' example, "12/31/24" in *MDY with "/" becomes "24-12-31" in *YMD with "-", while "n/a" comes
  ''' back unchanged.
  ''' </summary>
  <Theory>
  <InlineData("12/31/24", "*MDY", "/", "*YMD", "-", "24-12-31")>
  <InlineData("31.12.2024", "*EUR", "*JOB", "*MDY", "/", "12/31/2024")>
  <InlineData("2024-12-31", "*ISO", "", "*DMY", ".", "31.12.2024")>
  <InlineData("n/a", "*MDY", "/", "*YMD", "-", "n/a")>
  Public Sub GetValidDateRewritesTheDateInTheJobFormat(data As String, execFormat As String, execSep As String,
                                                       jobFormat As String, jobSep As String, expected As String)
    Assert.Equal(expected, Utility.GetValidDate(data, execFormat, execSep, jobFormat, jobSep))
  End Sub

End Class
