''' <summary>
''' Windows API entry points used by Utility (imported there as SYNEZA.Common.Utilities.NativeMethods).
''' </summary>
Friend NotInheritable Class NativeMethods

  ''' <summary>
  ''' The private constructor blocks instances, and Declare members are shared, so callers reach
  ''' them through the class name.
  ''' </summary>
  Private Sub New()
  End Sub

  Friend Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

  Friend Declare Auto Function ShellExecute Lib "shell32.dll" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr

  ''' <summary>
  ''' cchData gives lpLCData's length in characters; with cchData 0 the call writes nothing and
  ''' returns the size needed.
  ''' </summary>
  Friend Declare Auto Function GetLocaleInfo Lib "kernel32.dll" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer

  Friend Declare Function GetUserDefaultLCID Lib "kernel32.dll" () As Integer

End Class
