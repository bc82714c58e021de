Namespace Global.SEQUEL.Common.Utilities
  ''' <summary>
  ''' User settings under HKCU\SOFTWARE\SEQUEL ViewPoint: the General subkey holds global options, a
  ''' subkey per system name holds that system's values. Writes create the subkey when it is missing.
  ''' </summary>
  Public NotInheritable Class RegUtil

    Private Const VIEWPOINT_KEY As String = "HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\"
    Private Const GENERAL As String = "General"

    Private Sub New()
    End Sub

    Public Shared Function GetGeneralSetting(ByVal name As String, ByVal defaultValue As Object) As Object
      Return GetSystemSetting(GENERAL, name, defaultValue)
    End Function

    Public Shared Sub SetGeneralSetting(ByVal name As String, ByVal value As Object)
      SetSystemSetting(GENERAL, name, value)
    End Sub

    Public Shared Function GetSystemSetting(ByVal systemName As String, ByVal name As String, ByVal defaultValue As Object) As Object
      ' A missing key gives Nothing, a missing value gives the default: both end as the default.
      Dim value As Object = My.Computer.Registry.GetValue(VIEWPOINT_KEY & systemName, name, defaultValue)
      Return If(value, defaultValue)
    End Function

    Public Shared Sub SetSystemSetting(ByVal systemName As String, ByVal name As String, ByVal value As Object)
      My.Computer.Registry.SetValue(VIEWPOINT_KEY & systemName, name, CStr(value))
    End Sub

  End Class
End Namespace
