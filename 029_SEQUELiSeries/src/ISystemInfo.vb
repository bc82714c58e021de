''' <summary>
''' Describes one configured system: its name, whether it is active or the default, and the last
''' library and library list used. It also has a read-only select library and a separate permissions
''' interface of Boolean flags.
''' </summary>
Public Interface ISystemInfo
    Property IsActiveSystem() As Boolean
    Property IsDefaultSystem() As Boolean
    Property LastLibraryList() As String
    Property LastLibrary() As String ' Last library selected for View command or Open command
    Property SystemName() As String
    ReadOnly Property SelectLibrary() As String
    Function ToString() As String
    Property SystemPermissions() As ISystemPermissions
End Interface

Public Interface ISystemPermissions
    Property AllowClientRW() As Boolean
    Property AllowRW As Boolean
    Property AllowScript As Boolean
    Property DesignAllowed As Boolean
    Property AllowTable As Boolean
End Interface
