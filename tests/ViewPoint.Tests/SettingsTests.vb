Imports Microsoft.Win32

' What the program keeps for its user under HKCU\SOFTWARE\SEQUEL ViewPoint.
Public Class SettingsTests
    <Fact>
    Public Sub LastLibrarySavedForASystemIsReadBack()
        Try
            ViewPoint.modDesignCommon.SaveLastLibrary("LASTLIBTEST", "SALESLIB")
            Assert.Equal("SALESLIB", ViewPoint.modDesignCommon.GetLastLibrary("LASTLIBTEST"))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SEQUEL ViewPoint\LASTLIBTEST", False)
        End Try
    End Sub
End Class
