Namespace Global.SEQUEL.Common.Utilities
  ''' <summary>
  ''' The default system (General\DefaultSystem) and the last library list and library used per
  ''' system (&lt;system&gt;\LastLibl, &lt;system&gt;\LastLibrary). Unset values read as "".
  ''' </summary>
  Public NotInheritable Class RegistrySettings

    Private Sub New()
    End Sub

    Public Shared Function GetDefaultSystem() As String
      Return CStr(RegUtil.GetGeneralSetting("DefaultSystem", "")).Trim()
    End Function

    Public Shared Sub SaveDefaultSystem(ByVal systemName As String)
      RegUtil.SetGeneralSetting("DefaultSystem", systemName)
    End Sub

    Public Shared Function GetLastLibl(ByVal systemName As String) As String
      Return CStr(RegUtil.GetSystemSetting(systemName, "LastLibl", ""))
    End Function

    Public Shared Function GetLastLibrary(ByVal systemName As String) As String
      Return CStr(RegUtil.GetSystemSetting(systemName, "LastLibrary", ""))
    End Function

  End Class
End Namespace
