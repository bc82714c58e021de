Option Strict Off
Option Explicit On

''' <summary>
''' The client report-writer licence the host grants (VPTINIT, Crystal code N, Y or C); NotSet
''' until the host has answered.
''' </summary>
Public Enum ClientRWLicenseType
    NotSet = 0
    None = 1
    UserBased = 2
    Named = 3
End Enum

''' <summary>Message level of a run (the /Q switch): N, 1, 2 or Y in a GALRINOR file.</summary>
Public Enum eMsgLevel
    none = 0
    Diagnostic = 1
    filesOnly = 2
End Enum

''' <summary>What the object dialog lists: the system's special lists, libraries, or a library's objects.</summary>
Friend Enum enum_listType
    LibraryList = 0
    libList = 1
    libObjs = 2
End Enum
