' Integer keys visible to COM, so COM callers pass 0, 1 or 2 to request the main, minimum or
' maximum value.
Imports System.Runtime.InteropServices

<ComVisible(True)> _
Public Enum ValueRequestedKeyType As Integer
    MainValue = 0
    MinValue = 1
    MaxValue = 2
End Enum
