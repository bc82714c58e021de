' Pairs a system with the library currently selected for display.
Imports SEQUEL.Data
Public Interface ISystemDisplayInfo
    Property CurrentLibrary As String
    Property SystemInfo As ISystemInfo

End Interface
