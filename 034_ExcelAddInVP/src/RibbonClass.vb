' Reads the install folder from the machine registry and opens viewpoint.chm there at the help
' topic whose number is passed in.
Imports Microsoft.Win32

Public Class RibbonClass

    Public Shared Sub ShowHelp(ByRef helpContextID As Integer)
        Dim helpFile As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\SEQUEL ViewPoint\CurrentVersion", "INSTALLPATH", ""))
        Dim helpFilename As String = My.Computer.FileSystem.CombinePath(helpFile, "viewpoint.chm")
        Help.ShowHelp(Nothing, helpFilename, HelpNavigator.TopicId, helpContextID.ToString)
    End Sub

End Class
