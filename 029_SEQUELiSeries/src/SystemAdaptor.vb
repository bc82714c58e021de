' Manages connections to configured SEQUEL systems through one lazily created shared instance that
' wraps a SEQUELconnections collection. GetSystem builds each system description from the
' configured name, registry values for the default system and last library, and the connection
' list, which also supplies permissions for active systems. The dialog, IFS and object-existence
' methods all look for a connection by system name first, add one when none exists, and then drive
' that connection's dialog or command runner. Dispose clears both the collection and the shared
' instance, so the next GetObject builds a fresh adaptor.
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data
Imports VP = SEQUEL.Data.modCommon

Public Class SystemAdaptor : Implements ISystemAdaptor, IDisposable

#Region "CallService accepts one of these return codes.  For success means CWB_OK"
    ''' <summary>
    ''' The IFS checks compare the RunAS400Command result with this value; any other code counts as
    ''' false.
    ''' </summary>
    Public Const CWB_OK As Short = 0  'The request was completed successfully.
#End Region

#Region "Fields"
    ''' <summary>
    ''' Every method reads this collection; it is the same object VPConnector holds when VPConnector
    ''' already has one, so both see the same connections.
    ''' </summary>
    Friend _activeConnections As SEQUELconnections
    ''' <summary>
    ''' Set by GetObject and cleared by Dispose.
    ''' </summary>
    Private Shared _systemAdaptor As SystemAdaptor
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Private so that instances can only come from GetObject.
    ''' </summary>
    Private Sub New()
        InitializeClass()
    End Sub
#End Region

#Region "Factory methods"
    ''' <summary>
    ''' Creates the adaptor on the first call and returns it until Dispose clears it.
    ''' </summary>
    Friend Shared Function GetObject() As SystemAdaptor
        If _systemAdaptor Is Nothing Then
            _systemAdaptor = New SystemAdaptor
        End If
        Return _systemAdaptor
    End Function

    ''' <summary>
    ''' Lets callers check for an instance without creating one, which GetObject would do.
    ''' </summary>
    Public Shared Function IsInstantiated() As Boolean
        Return (_systemAdaptor Is Nothing = False)
    End Function
#End Region

#Region "Setup"
    Private Sub InitializeClass()
        ' Reuses VPConnector's collection when one exists; otherwise starts with an empty one.
        If VPConnector.Connections Is Nothing Then
            _activeConnections = New SEQUELconnections
        Else
            _activeConnections = VPConnector.Connections
        End If
    End Sub
#End Region

#Region "Connection management"
    ''' <summary>
    ''' Counts configured systems, not open connections: three configured systems with one open
    ''' connection gives 3.
    ''' </summary>
    Public ReadOnly Property ConnectionCount() As Integer Implements ISystemAdaptor.ConnectionCount
        Get
            Return _activeConnections.ConfiguredSystems.Length
        End Get
    End Property

    ''' <summary>
    ''' Adds a connection with the same fixed arguments the other methods use; a failure is logged
    ''' and returns Nothing instead of throwing.
    ''' </summary>
    Public Function CreateConnection(ByVal serverName As String) As Data.SEQUELconnection Implements ISystemAdaptor.CreateConnection
        Dim connection As Data.SEQUELconnection

        Try
            connection = _activeConnections.Add(serverName, "", "", "*SEQUEL")
        Catch exception As Exception
            Utility.DebugPrint(exception, Utility.NotifyPolicy.LogOnlyPolicy)
            connection = Nothing
        End Try

        Return connection
    End Function

#End Region

#Region "System information"
    ''' <summary>
    ''' Calls GetSystem once per configured name, in configured order; with no configured systems
    ''' the list is empty.
    ''' </summary>
    Public Function GetSystems() As System.Collections.Generic.IList(Of ISystemInfo) Implements ISystemAdaptor.GetSystems
        Dim systems As New List(Of ISystemInfo)
        For Each systemName As String In _activeConnections.ConfiguredSystems
            systems.Add(GetSystem(systemName))
        Next

        Return systems
    End Function

    ''' <summary>
    ''' Builds a new SystemInfo on every call with nothing cached, so the registry reads and the
    ''' default-system lookup run again for each system.
    ''' </summary>
    Public Function GetSystem(ByVal systemName As String) As ISystemInfo Implements ISystemAdaptor.GetSystem
        Dim system As SystemInfo

        system = New SystemInfo()
        With system
            .SystemName = systemName

            ' The default match ignores case, and GetDefaultSystem may write the registry the
            ' first time it is called.
            If String.Equals(systemName, GetDefaultSystem(), StringComparison.CurrentCultureIgnoreCase) Then
                .IsDefaultSystem = True
            End If

            .LastLibrary = SystemAdaptor.GetLastLibrary(systemName)
            .LastLibraryList = SystemAdaptor.GetLastLibraryList(systemName)

            ' Active means some connection carries this name; the permissions below are filled
            ' only then, so inactive systems keep Nothing.
            .IsActiveSystem = Me.IsSystemActive(system)
            Dim activeConnection As SEQUELconnection
            If .IsActiveSystem Then
                activeConnection = Me._activeConnections.Item(systemName)
            Else
                activeConnection = Nothing
            End If

            If (Not (activeConnection Is Nothing)) Then
                .SystemPermissions = GetPermissions(activeConnection)
            End If
        End With

        Return system
    End Function

    ''' <summary>
    ''' Copies the connection's flags into a new permissions object; AllowClientRW is True only when
    ''' AllowClientReport is empty or Nothing, so any other value denies it.
    ''' </summary>
    Private Shared Function GetPermissions(ByVal connection As SEQUELconnection) As ISystemPermissions
        Dim permissions As ISystemPermissions

        permissions = New SystemPermissions()
        With permissions
            .AllowClientRW = (connection.AllowClientReport = "")
            .AllowRW = connection.AllowRW
            .AllowScript = connection.DftAllowCmd
            .AllowTable = connection.AllowTBL
            .DesignAllowed = connection.DftAllowDesign
        End With

        Return permissions
    End Function

    ''' <summary>
    ''' Prefers the registry value; when it is empty or the read throws, it takes the collection's
    ''' DefaultSystem and writes a non-empty result back, so later calls find it in the registry.
    ''' </summary>
    Public Function GetDefaultSystem() As String Implements ISystemAdaptor.GetDefaultSystem
        Dim systemName As String

        systemName = ""

        'Get system name from system registry
        Try
            systemName = SEQUEL.Common.Utilities.RegistrySettings.GetDefaultSystem()
        Catch exception As Exception
            Utility.DebugPrint(exception, Utility.NotifyPolicy.LogOnlyPolicy)
            ' Nothing sends a failed read into the fallback below.
            systemName = Nothing
        End Try

        'If no name on system registry, try seqlini
        If systemName = Nothing Then
            ' In VB string comparison an empty registry value also equals Nothing, so an empty
            ' value reaches this line too.
            systemName = _activeConnections.DefaultSystem

            'Save as system registry value
            If Len(systemName) > 0 Then
                SystemAdaptor.SaveDefaultSystem(systemName)
            End If
        End If

        Return systemName
    End Function

    ''' <summary>
    ''' Failures are swallowed after a debug message, so callers never see a registry write error.
    ''' </summary>
    Public Shared Sub SaveDefaultSystem(ByVal systemName As String)
        Try
            SEQUEL.Common.Utilities.RegistrySettings.SaveDefaultSystem(systemName)
        Catch exception As Exception
            Utility.DebugPrint("SaveDefaultSystem failed")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the registry directly; it does not go through a connection.
    ''' </summary>
    Public Shared Function GetLastLibraryList(ByVal systemName As String) As String
        Return SEQUEL.Common.Utilities.RegistrySettings.GetLastLibl(systemName)
    End Function

    Public Shared Function GetLastLibrary(ByVal systemName As String) As String
        Return SEQUEL.Common.Utilities.RegistrySettings.GetLastLibrary(systemName)
    End Function

    ''' <summary>
    ''' Throws ArgumentNullException for a Nothing system and compares names with VB's = operator,
    ''' while FindConnection ignores case explicitly.
    ''' </summary>
    Public Function IsSystemActive(ByVal system As ISystemInfo) As Boolean Implements ISystemAdaptor.IsSystemActive
        ValidateParameters(system)

        For Each activeConnection As SEQUELconnection In Me._activeConnections
            If activeConnection.SystemName = system.SystemName Then
                Return True
            End If
        Next

        Return False
    End Function

    'Explorer requires an active connection, so we need to see if there is already one for a system
    Public Function FindConnection(ByVal systemName As ISystemInfo) As SEQUELconnection Implements ISystemAdaptor.FindConnection
        ' Returns the first connection whose name matches, ignoring case under the current
        ' culture; entries that are Nothing are skipped, and no match returns Nothing.
        ValidateParameters(systemName)

        For Each connection As SEQUELconnection In _activeConnections
            If connection IsNot Nothing AndAlso String.Equals(connection.SystemName, systemName.SystemName, StringComparison.CurrentCultureIgnoreCase) Then
                Return connection
            End If
        Next
        Return Nothing
    End Function

    'Explorer requires an active connection, so we need to see if there is already one for a system
    Public Function FindConnection(ByVal systemName As String) As SEQUELconnection Implements ISystemAdaptor.FindConnection
        Dim system As ISystemInfo
        ' Builds a full SystemInfo, registry reads included, only to search by its name.
        system = GetSystem(systemName)

        If system IsNot Nothing Then
            Return FindConnection(system)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns True when a connection already exists or a new one was created, and False for a
    ''' Nothing or empty name or when CreateConnection returned Nothing.
    ''' </summary>
    Public Function OpenConnection(ByVal serverName As String) As Boolean Implements ISystemAdaptor.OpenConnection
        If String.IsNullOrEmpty(serverName) = False Then
            Dim connection As SEQUELconnection
            connection = FindConnection(serverName)

            If connection Is Nothing Then
                connection = CreateConnection(serverName)
                Return (Not (connection Is Nothing))
                'Else we already have a connection, no need to create a new one
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

#End Region

#Region "Dialogs"
    ''' <summary>
    ''' Configures the connection's SEQUELdialog to open an existing view and shows it. With
    ''' CancelError set, a cancel surfaces as an exception, which is returned as Cancel. On OK, the
    ''' chosen library becomes the system's LastLibrary and is returned through libraryName together
    ''' with viewName.
    ''' </summary>
    Public Function ShowOpenViewDialog(ByVal system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, ByVal helpContextId As Integer,
                                       ByVal parentForm As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult Implements ISystemAdaptor.ShowOpenViewDialog
        Dim result As System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Dim connection As SEQUELconnection

        ValidateParameters(system, parentForm)

        connection = FindConnection(system)
        If connection Is Nothing Then
            ' Creates the connection on demand; unlike CreateConnection, a failure here propagates
            ' to the caller.
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        With connection.SEQUELdialog
            .HelpContextID = helpContextId
            .flags = SEQUELdialog.dlgFlags.dlgWarnIfExists
            .objectMustExist = True

            ' Set type
            .objType = "*USRSPC"
            .objSubtype = "SQLV*"
            .objDatabase = "*SEQUEL"
            ' A Nothing or empty library falls back to the system's last library.
            If String.IsNullOrEmpty(libraryName) Then
                .objLibrary = system.LastLibrary
            Else
                .objLibrary = libraryName
            End If

            .DialogTitle = "Select SEQUEL view"
            .NameLabel = "SEQUEL view:"
            .CallingFormHwnd = parentForm.Handle.ToInt32()
            .CancelError = True
            Try
                .ShowOpen(parentForm.Handle)
                system.LastLibrary = .objLibrary
                libraryName = .objLibrary
                viewName = .objName
            Catch ex As Exception
                ' Any exception from ShowOpen, a cancel included, returns Cancel and leaves the
                ' ByRef arguments and LastLibrary unchanged.
                result = Global.System.Windows.Forms.DialogResult.Cancel
            End Try
        End With

        Return result
    End Function

    ''' <summary>
    ''' Works like ShowOpenViewDialog, but uses ShowSave and lets the named view not exist yet.
    ''' </summary>
    Public Function ShowSaveViewDialog(ByVal system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, ByVal helpContextId As Integer,
                                       ByVal parentForm As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult Implements ISystemAdaptor.ShowSaveViewDialog
        Dim result As System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Dim connection As SEQUELconnection

        ValidateParameters(system, parentForm)

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        With connection.SEQUELdialog
            .HelpContextID = helpContextId
            .flags = SEQUELdialog.dlgFlags.dlgWarnIfExists

            .objectMustExist = False

            ' Set type
            .objType = "*USRSPC"
            .objSubtype = "SQLV*"
            .objDatabase = "*SEQUEL"

            ' Only Nothing falls back here: an empty string is passed on as the library, unlike
            ' the IsNullOrEmpty check in the open dialog.
            If libraryName Is Nothing Then
                .objLibrary = system.LastLibrary
            Else
                .objLibrary = libraryName
            End If

            .DialogTitle = "Select SEQUEL view"
            .NameLabel = "SEQUEL view:"
            .CallingFormHwnd = parentForm.Handle.ToInt32()
            .CancelError = True
            Try
                .ShowSave(parentForm.Handle)
                system.LastLibrary = .objLibrary
                libraryName = .objLibrary
                viewName = .objName
            Catch ex As Exception
                result = Global.System.Windows.Forms.DialogResult.Cancel
            End Try
        End With

        Return result
    End Function

    ''' <summary>
    ''' Filters on the table subtype and always starts in the system's LastLibrary, whatever
    ''' libraryName holds on entry; the chosen table name comes back through viewName.
    ''' </summary>
    Public Function ShowOpenTableDialog(ByVal system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String,
                                        ByVal helpContextId As Integer, ByVal parentForm As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult Implements ISystemAdaptor.ShowOpenTableDialog
        Dim result As System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Dim connection As SEQUELconnection

        ValidateParameters(system, parentForm)

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        With connection.SEQUELdialog
            .HelpContextID = helpContextId
            .flags = SEQUELdialog.dlgFlags.dlgWarnIfExists

            .objectMustExist = True

            ' Set type
            .objType = "*USRSPC"
            .objSubtype = "SQLTBLV"
            .objDatabase = "*SEQUEL"
            .objLibrary = system.LastLibrary

            .DialogTitle = "Select SEQUEL table"
            .NameLabel = "SEQUEL table:"
            .CallingFormHwnd = parentForm.Handle.ToInt32()
            .CancelError = True
            Try
                .ShowOpen(parentForm.Handle)
                system.LastLibrary = .objLibrary
                libraryName = .objLibrary
                viewName = .objName
            Catch ex As Exception
                result = Global.System.Windows.Forms.DialogResult.Cancel
            End Try
        End With

        Return result
    End Function

    ''' <summary>
    ''' Works like ShowSaveViewDialog but filters on the script subtype; the chosen script name
    ''' comes back through viewName.
    ''' </summary>
    Public Function ShowSaveScriptDialog(ByVal system As ISystemInfo, ByRef libraryName As String, ByRef viewName As String, ByVal helpContextId As Integer,
                                         ByVal parentForm As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult Implements ISystemAdaptor.ShowSaveScriptDialog
        Dim result As System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Dim connection As SEQUELconnection

        ValidateParameters(system, parentForm)

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        With connection.SEQUELdialog
            .HelpContextID = helpContextId
            .flags = SEQUELdialog.dlgFlags.dlgWarnIfExists

            .objectMustExist = False

            ' Set type
            .objType = "*USRSPC"
            .objSubtype = "SQLS*"
            .objDatabase = "*SEQUEL"

            If libraryName Is Nothing Then
                .objLibrary = system.LastLibrary
            Else
                .objLibrary = libraryName
            End If


            .DialogTitle = "Select SEQUEL Script"
            .NameLabel = "SEQUEL script:"
            .CallingFormHwnd = parentForm.Handle.ToInt32()
            .CancelError = True
            Try
                .ShowSave(parentForm.Handle)
                system.LastLibrary = .objLibrary
                libraryName = .objLibrary
                viewName = .objName
            Catch ex As Exception
                result = Global.System.Windows.Forms.DialogResult.Cancel
            End Try
        End With

        Return result
    End Function

    ''' <summary>
    ''' Throws ArgumentNullException with a resource message when system is Nothing.
    ''' </summary>
    Private Shared Sub ValidateParameters(ByVal system As ISystemInfo)
        If system Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionSystemNull)
        End If
    End Sub

    ''' <summary>
    ''' Checks system first, so a call where both arguments are Nothing reports the system message.
    ''' </summary>
    Private Shared Sub ValidateParameters(ByVal system As ISystemInfo, ByVal parentForm As System.Windows.Forms.IWin32Window)
        ValidateParameters(system)
        If parentForm Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionParentForm)
        End If
    End Sub

    ''' <summary>
    ''' Shows the connection's IFS dialog in select mode with the given filter and filter index,
    ''' starting at fileName as the path. On success it replaces fileName with the selected path and
    ''' name; any exception, a cancel included, returns Cancel and leaves fileName unchanged.
    ''' </summary>
    Public Function ShowSaveIfsDialog(ByVal system As ISystemInfo, ByRef fileName As String,
                                      ByVal typeFilter As String, ByVal filterIndex As Integer, ByVal helpContextId As Integer, ByVal parentForm As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult Implements ISystemAdaptor.ShowSaveIfsDialog

        Dim result As System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.OK
        Dim connection As SEQUELconnection

        ValidateParameters(system, parentForm)

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        With connection.SEQUELdialogIFS
            'sets the dialog to throw exceptions on errors
            .CancelError = True

            'set some flags for the dialog
            .flags = SEQUELdialogIFS.IFSdlgFlags.IFSdlgFileMustExist Or SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog
            'the parent hwnd is required to get things to work right
            .CallingFormHwnd = parentForm.Handle.ToInt32()

            ' a few properties that aren't spelled out in the dialog
            .FilePath = fileName
            ' Clears any name left from an earlier use of this connection's dialog, so it cannot
            ' leak into the result.
            .FileName = ""
            .DialogTitle = "IFS Dialog"

            ' setup the filters on the dialog for the desired filetypes
            .filter = typeFilter
            .FilterIndex = filterIndex

            .HelpContextID = helpContextId
            Try
                'use the dialogs showselect method
                'the Nothing is manadory, a vb goody, some optional parameter.
                'if you check the dialogs API for showSelect you can see the real paramters
                'the true is used to specify that you are selecting a file not a DIR
                .ShowSelect(Nothing, True)
                fileName = String.Format(My.Application.Culture, "{0}/{1}", .FilePath, .FileName)
            Catch ex As Exception
                result = Global.System.Windows.Forms.DialogResult.Cancel
            End Try
        End With

        Return result
    End Function
#End Region

#Region "IFS Commands"
    ''' <summary>
    ''' Tests for existence by running CPY to copy the object onto itself; any non-zero return code,
    ''' whether from a missing object or another failure, reads as False.
    ''' </summary>
    Public Function IfsObjectExists(ByVal system As ISystemInfo, ByVal objName As String) As Boolean Implements ISystemAdaptor.IfsObjectExists
        Dim connection As SEQUELconnection
        Dim cwbRetCode As Short

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If
        ' Doubles single quotes so the name stays inside the quoted parameter; for example, a'b
        ' becomes a''b.
        Dim ifsCmd As String = "cpy OBJ('" + Replace(objName, "'", "''") + "') toobj('" + Replace(objName, "'", "''") + "')"
        cwbRetCode = connection.RunAS400Command(ifsCmd, False)

        If cwbRetCode = CWB_OK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs CHGCURDIR on the path and treats success as meaning it is a directory; on success the
    ''' host's current directory is left at that path.
    ''' </summary>
    Public Function IfsObjectIsDir(ByVal system As ISystemInfo, ByVal objName As String) As Boolean Implements ISystemAdaptor.IfsObjectIsDir
        Dim connection As SEQUELconnection
        Dim cwbRetCode As Short

        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If
        Dim ifsCmd As String = "chgcurdir dir('" + Replace(objName, "'", "''") + "') "
        cwbRetCode = connection.RunAS400Command(ifsCmd, False)

        If cwbRetCode = CWB_OK Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region " IDisposable Support "
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Clears the shared reference so GetObject builds a new adaptor; this instance's collection is
    ''' Nothing afterwards, so it should not be used again.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _activeConnections = Nothing
                _systemAdaptor = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose, ISystemAdaptor.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the collection's progress object as a late-bound Object.
    ''' </summary>
    Public Function GetProgress() As Object Implements ISystemAdaptor.GetProgress
        Return _activeConnections.Progress
    End Function

    ''' <summary>
    ''' The flag is stored in the shared VP module, so it affects every user of that module, not
    ''' only this adaptor.
    ''' </summary>
    Public Sub SetVisibleMessages(ByVal setVisible As Boolean) Implements ISystemAdaptor.SetVisibleMessages
        'Can set this message level to something less than 3 to show the animation
        VP.appTaskVisible = setVisible
    End Sub

    ''' <summary>
    ''' Checks for a *USRSPC object with the given name in libaryName, adding a connection for the
    ''' system first if none exists.
    ''' </summary>
    Public Function ObjectExists(ByVal system As ISystemInfo, ByVal libaryName As String,
                                 ByVal objectName As String) As Boolean Implements ISystemAdaptor.ObjectExists

        Dim connection As SEQUELconnection
        connection = FindConnection(system)
        If connection Is Nothing Then
            connection = _activeConnections.Add(system.SystemName, "", "", "*SEQUEL")
        End If

        Return connection.ObjectExists(objectName, libaryName, "*USRSPC", "", False)
    End Function
End Class
