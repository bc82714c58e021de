Imports Microsoft.Win32

Namespace Global.SEQUEL.Common.Utilities
  ''' <summary>
  ''' Reads the installed IBM i Access (Client Access) level from HKLM\SOFTWARE\IBM\Client Access\CurrentVersion.
  ''' </summary>
  Public NotInheritable Class ClientAccess

    Private Const CLIENT_ACCESS_KEY As String = "SOFTWARE\IBM\Client Access\CurrentVersion"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Fills access with "Version.Release.Modification" and fixLevel with CurrentFixLevel. Both stay
    ''' unchanged when Client Access is not installed.
    ''' </summary>
    Public Shared Sub GetFixLevel(ByRef access As String, ByRef fixLevel As String)
      Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(CLIENT_ACCESS_KEY, False)
        If key IsNot Nothing Then
          access = String.Format("{0}.{1}.{2}", key.GetValue("Version"), key.GetValue("Release"), key.GetValue("ModificationLevel"))
          fixLevel = CStr(key.GetValue("CurrentFixLevel", ""))
        End If
      End Using
    End Sub

  End Class
End Namespace
