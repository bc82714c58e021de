' Creates and holds a late-bound COM object for the server connection layer, and offers
' module-level helpers that connect either through a server login and repository (when
' RepoModeFlag is True) or directly to a named system, then drive browse dialogs and lookups
' through ActiveConnection. SequelConnections creates the COM object on first use, and both
' connect paths store their result in ActiveConnection, which the browse, lookup and
' existence-check helpers then read, so a connect call has to succeed first. While a blocking call
' may open its own window, a background STA thread polls the top-level windows every 500 ms, makes
' the matching one topmost, repositions it relative to Excel's window and then stops itself.
' CleanUpOnShutdown logs out, stops the watcher and terminates the COM object, in that order.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Text
Imports Microsoft.Office.Interop
Module Connections
    ''' <summary>
    ''' Backing field for SequelConnections; CleanUpOnShutdown reads it directly, so shutdown never
    ''' triggers lazy creation.
    ''' </summary>
    Private _sequelConnections As Object
    ''' <summary>
    ''' Within this module it is set by ConnectToIbmI (whatever Add returns, Nothing included) or by
    ''' ConnectToSwsRepository (the repository's SequelConnection); a cancelled repository connect
    ''' leaves the earlier value in place.
    ''' </summary>
    Public ActiveConnection As Object

    ''' <summary>
    ''' Win32 COM activation import; the GUIDs are passed ByRef because the native function takes
    ''' pointers to them, and the created object comes back through the last ByRef parameter,
    ''' marshaled as IUnknown.
    ''' </summary>
    Private Declare Function CoCreateInstance Lib "ole32.Dll" Alias "CoCreateInstance" (ByRef ddclsid As System.Guid, <MarshalAs(UnmanagedType.IUnknown)> ByVal inner As Object, ByVal context As UInt32, ByRef uuid As System.Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef rReturnedComObject As Object) As UInt32
    ''' <summary>
    ''' Turns True only after the COM object has been created and both property sets in
    ''' SequelConnections have succeeded; it is exposed through CleanUpNeeded.
    ''' </summary>
    Private _cleanUpNeeded As Boolean = False
    Private Declare Function ShowWindow Lib "user32.dll" (hWnd As IntPtr, nCmdShow As Int32) As Boolean
    Private Const SW_RESTORE As Integer = 9 ' Restores a minimized window

    ''' <summary>
    ''' Bit flags, each a distinct power of two, so several can be combined with Or into a dialog's
    ''' flags property; BrowseForSequelObject passes only dlgCenterDialog (4).
    ''' </summary>
    Public Enum dlgFlags
        dlgShowMember = 1
        dlgShowFormat = 2
        dlgCenterDialog = 4
        dlgShowPhysicalFilesOnly = 8
        dlgShowPhysicalOption = 16
        dlgNoLibraryChange = 32
        dlgWarnIfExists = 64
        dlgMultiSelect = 128
        dlgCheckMember = 256
        dlgCheckFormat = 512
        dlgShowDescription = 1024
        dlgShowPubAuthority = 2048
        dlgShowSourceFilesOnly = 4096
        dlgShowDataFilesOnly = 8192
        dlgPersistData = 16384
        dlgShowFavorites = 32768
        dlgShowSystem = 65536
        dlgReadOnly = 131072
        dlgIncludeScriptViews = 262144
    End Enum

    ''' <summary>
    ''' Values are explicit and not contiguous; a member added without a value would take the
    ''' previous value plus one, so each new member needs its own number.
    ''' </summary>
    Public Enum RequestReturnCodes
        Normal = 0
        MissingVariableValue = 1
        NoRecordsAvailable = 2
        MaxRecordsReached = 3
        EndOfFile = 4
        CreateViewFailed = 5
        EndOfPage = 6
        ScriptStep = 10
        ReportLoad = 20
        ClientRequest = 30
        HostRequest = 40
        ExitInvocation = 9000
        EndOfList = 9990
        AlreadyOpen = 9998
        UnIdentified = 9999
    End Enum

    Public Enum ObjectActionEnum
        RunObject = 0
        CloseODP = 1
        PCSave = 2
        ASEmail = 3
        ASPrint = 4
        ASOutfile = 5
        ASOutDoc = 6
        ASScript = 7
        ASOutTable = 8
        PCSaveExcelAddIn = 9
    End Enum

    ''' <summary>
    ''' Only Number has an explicit value and the rest count up from it, so Name is 2, Expr 3,
    ''' Qstring 4, DateVar 5 and Time 6.
    ''' </summary>
    Public Enum ValidVariableTypes
        Number = 1
        Name
        Expr
        Qstring
        DateVar
        [Time]
    End Enum

    ''' <summary>
    ''' Members without a value take the previous value plus one: FLOAT 2, ZONED 3, PACKED 4, CHAR
    ''' 5, and after DATE 12 come TIME 13 and TIMESTAMP 14; the negative members are set explicitly
    ''' and GRAPHIC restarts at 6, so they do not shift that counting.
    ''' </summary>
    Public Enum ColumnDataTypes
        COLUMN_BINARY = 1
        COLUMN_FLOAT
        COLUMN_ZONED
        COLUMN_PACKED
        COLUMN_CHAR
        COLUMN_VCHAR = -32763
        COLUMN_GRAPHIC = 6
        COLUMN_OPEN = 7
        COLUMN_VGRAPHIC = -32761
        COLUMN_DATE = 12
        COLUMN_TIME
        COLUMN_TIMESTAMP
    End Enum

    ''' <summary>
    ''' A class, not a structure, so a copied GalrinorFileStruct still shares the same
    ''' PermissionStruct instance with the original.
    ''' </summary>
    Public Class PermissionStruct
        Public use As Boolean
        Public alter As Boolean
        Public [delete] As Boolean
        Public execute As Boolean
        Public exclude As Boolean
    End Class

    ''' <summary>
    ''' Also a reference type; copies of a GalrinorFileStruct share this instance and its
    ''' jdeEnvRoleList.
    ''' </summary>
    Public Class DataSourceStruct
        Public prompt As Boolean
        Public dsId As Integer
        Public dsAlias As String
        Public isJde As Boolean
        Public dsKey As String
        Public jdeEnvironment As String
        Public jdeRole As String
        Public jdeEnvRoleList As List(Of JdeEnvironmentStruct)
        Public jdeUrl As String
        Public jdeSkipPrompt As Boolean
    End Class

    ''' <summary>
    ''' Dim fields in a Structure are Public; roles is a list reference, so copying this value
    ''' copies the reference, not the list.
    ''' </summary>
    Public Structure JdeEnvironmentStruct
        Dim name As String
        Dim description As String
        Dim roles As List(Of JdeRoleStruct)
    End Structure

    Public Structure JdeRoleStruct
        Dim name As String
        Dim description As String
    End Structure

    ''' <summary>
    ''' Its field names match the members that LoadRepoFileInfoIntoViewDef reads from the late-bound
    ''' result of GetGalrinorInfo.
    ''' </summary>
    Public Structure GalrinorFileStruct
        Dim success As Boolean
        Dim system As String 'could be a system name (myas400) or a url.
        Dim server As String
        Dim [lib] As String
        Dim obj As String
        Dim type As String
        Dim viewType As String
        Dim text As String
        Dim createDate As Date
        Dim datasourceinfo As DataSourceStruct
        Dim permission As PermissionStruct
        Dim RepositoryName As String
        Dim RepositoryFilePath As String
        Dim RepositoryFileName As String
    End Structure

    ''' <summary>
    ''' Field order matches the Win32 RECT that GetWindowRect fills with screen coordinates; width
    ''' and height are derived as Right - Left and Bottom - Top.
    ''' </summary>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    'Constants used to bring the Viewpoint window to the front
    'without activating it.
    Private ReadOnly HWND_TOPMOST As New IntPtr(-1)
    ''' <summary>
    ''' SetWindowPos flags: NOMOVE and NOSIZE make the call ignore the position or size arguments,
    ''' and SHOWWINDOW also shows the window.
    ''' </summary>
    Private Const SWP_NOZORDER As UInt32 = &H4
    Private Const SWP_NOACTIVATE As UInt32 = &H10
    Private Const SWP_NOMOVE As UInt32 = &H2
    Private Const SWP_NOSIZE As UInt32 = &H1
    Private Const SWP_SHOWWINDOW As UInt32 = &H40

    'Constants used for window flashing in the taskbar
    Private Declare Function FlashWindowEx Lib "user32.dll" (ByRef pfwi As FLASHWINFO) As Boolean

    ''' <summary>
    ''' Sequential layout keeps the field order the native FLASHWINFO expects; cbSize has to hold
    ''' the structure's marshaled size before FlashWindowEx is called.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure FLASHWINFO
        Public cbSize As UInt32
        Public hwnd As IntPtr
        Public dwFlags As UInt32
        Public uCount As UInt32
        Public dwTimeout As UInt32
    End Structure

    ''' <summary>
    ''' FLASHW_ALL is CAPTION Or TRAY (1 Or 2 = 3), and TIMERNOFG keeps flashing until the window
    ''' comes to the foreground.
    ''' </summary>
    Private Const FLASHW_STOP As UInt32 = 0
    Private Const FLASHW_CAPTION As UInt32 = 1
    Private Const FLASHW_TRAY As UInt32 = 2
    Private Const FLASHW_ALL As UInt32 = 3
    Private Const FLASHW_TIMERNOFG As UInt32 = 12

    ' Initialize the Sequel Object
    Public Function InitializeSequelConnections() As Object
        ' Reading the property forces the lazy creation; the result is a Boolean boxed as Object,
        ' True when the COM object exists.
        If SequelConnections Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Private Function createSequelData() As Object
        Try
            ' The watcher starts before activation because the activation call below blocks;
            ' meanwhile the watcher polls for a visible window whose title starts with this prefix
            ' and positions it relative to the Excel window.
            StartViewpointWatcher("Viewpoint - ", Common.ExcelWindow.Handle)
            Dim rReturnedComObject As Object = Nothing
            ' The first GUID is the class to activate and the second the interface requested from
            ' it.
            Dim CLSID As Guid = New Guid("96989A5A-58C8-4AB0-A983-114F8A5A6D92")
            Dim as400Clsid As Guid = New Guid("89245a71-469c-4181-aa01-b38da3d874aa")
            ' Context 4 is CLSCTX_LOCAL_SERVER, so the object lives in a separate server process;
            ' success is judged by whether an object came back, not by res.
            Dim res As UInt32 = CoCreateInstance(CLSID, Nothing, 4UI, as400Clsid, rReturnedComObject)
            ' With no object the watcher is stopped here so its thread stops polling; on an
            ' exception the Catch stops it and rethrows, so the caller still sees the original
            ' error.
            If (rReturnedComObject Is Nothing) Then
                StopViewpointWatcher()
                Return Nothing
            End If
            ' A late-bound property set, resolved at run time against whatever COM object came
            ' back.
            rReturnedComObject.TaskVisible = True
            Return rReturnedComObject
        Catch x As Exception
            StopViewpointWatcher()
            Throw
        End Try
        Return Nothing
    End Function

    Private ReadOnly Property SequelConnections() As Object
        Get
            ' Created lazily on first access. If creation fails, creation or the property calls on
            ' Nothing throw. The catch then shows a warning, leaves the field Nothing and _cleanUpNeeded
            ' False, and the next access tries again.
            If (_sequelConnections Is Nothing) Then
                ' Both property sets must succeed before _cleanUpNeeded is set; if one of them
                ' throws after creation, the field keeps the object while _cleanUpNeeded stays
                ' False, and later accesses return that object without retrying.
                Try
                    _sequelConnections = createSequelData()
                    _sequelConnections.TaskVisible = True
                    _sequelConnections.DebugLogging = True
                    _cleanUpNeeded = True
                Catch ex As Exception
                    Dim message As String = $"Failed to create Sequel Connections object.{vbCrLf}{ex.Message}"
                    Common.ShowWarning(message)
                    TraceLog.DebugPrint(message, True, Nothing)
                End Try

            End If
            Return _sequelConnections
        End Get
    End Property


    ''' <summary>
    ''' True once SequelConnections has created and configured the COM object.
    ''' </summary>
    Public ReadOnly Property CleanUpNeeded As Boolean
        Get
            Return _cleanUpNeeded
        End Get
    End Property

    ''' <summary>
    ''' Picks the path by RepoModeFlag: in repository mode only viewDef.RepoName is used and a
    ''' failure shows a message box; otherwise only viewDef.System is used and a failure just
    ''' returns False.
    ''' </summary>
    Public Function ConnectToServer(ByVal viewDef As XmlDataManagerClass.ViewDefinition) As Boolean
        If Common.RepoModeFlag = True Then
            If ConnectToSwsRepository(viewDef.RepoName) = False Then
                MessageBox.Show($"Connection to Repository {viewDef.RepoName} failed!")

                Return False
            End If
        ElseIf ConnectToIbmI(viewDef.System) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True without a prompt when the server session already holds a non-empty AuthToken;
    ''' otherwise it shows the login dialog owned by the Excel window and needs both a True result
    ''' and a token afterwards, so a dialog that closes without a token still returns False.
    ''' </summary>
    Public Function ConnectToSwsServer() As Boolean
        If RepoModeFlag = False Then Return False
        If SequelConnections.SwsServer IsNot Nothing AndAlso SequelConnections.SwsServer.AuthToken <> "" Then
            Return True
        End If
        If SequelConnections.SwsServer.ShowLogin(ExcelWindow) = True Then
            If SequelConnections.SwsServer.AuthToken <> "" Then
                TraceLog.DebugPrint("Login into SWS: " + SequelConnections.SwsServer.SwsUrl, True, Nothing)
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Steps run in order: log in to the server, find the repository by name, then either reuse its
    ''' existing connection or show its login; only the two success branches change
    ''' ActiveConnection, so a cancel leaves the earlier connection in place.
    ''' </summary>
    Public Function ConnectToSwsRepository(ByVal repositoryName As String) As Boolean

        If RepoModeFlag = False Then Return False
        If ConnectToSwsServer() = False Then Return False
        Dim repo As Object = GetRepositoryByName(repositoryName)
        If repo Is Nothing Then Return False

        ' When ConnectedTo400 is True no login is shown.
        If repo.ConnectedTo400 = True Then
            ActiveConnection = repo.SequelConnection

            Return True
        End If
        If repo.Show400login = True Then
            ActiveConnection = repo.SequelConnection

            Return True
        End If
        TraceLog.DebugPrint("Connection to Repository Canceled", True, Nothing)
        Return False
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first repository whose name equals the argument, or
    ''' -1 when not in repository mode or when no name matches; for repositories A, B, C and the
    ''' name B it returns 1.
    ''' </summary>
    Public Function GetRepoIndex(ByVal repositoryName) As Integer
        If RepoModeFlag = False Then Return -1
        Dim reposIndex As Integer = 0

        For Each r In SequelConnections.SwsServer.Repositories
            If r.name = repositoryName Then
                Return reposIndex
            End If
            reposIndex = reposIndex + 1
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Prompts for data source credentials using the alias and isJde flag of the given file info,
    ''' with Excel as owner, and returns the prompt's result; ActiveConnection must already have
    ''' been set by ConnectToSwsRepository.
    ''' </summary>
    Public Function ConnectToRepoDataSource(ByRef galrinorFileInfo As Object) As Boolean

        Return ActiveConnection.SwsRepository.PromptForDsCreds(galrinorFileInfo.datasourceinfo.dsAlias, galrinorFileInfo.datasourceinfo.isJde, Common.ExcelWindow)

    End Function
    ''' <summary>
    ''' Only for non-repository mode; it returns False at once in repository mode, so the two
    ''' connect paths never mix.
    ''' </summary>
    Public Function ConnectToIbmI(ByVal systemName As String) As Boolean
        If Common.RepoModeFlag = True Then
            Return False
        End If
        TraceLog.DebugPrint("StartSignonWatcher() - Connecting to IBM i: " + systemName, True, Nothing)
        ' The signon watcher has to be running before Add, since Add can show a signon window
        ' while it runs; the Finally stops the watcher even when Add throws, and in that case the
        ' exception propagates and Excel is not brought to the front.
        StartSignonWatcher("IBM i signon", Common.ExcelWindow.Handle)
        Try
            ActiveConnection = SequelConnections.Add(systemName)
        Finally
            StopSignonWatcher()
        End Try
        ' Excel is brought back to the front whether or not the connection succeeded.
        BringExcelToFront()
        If ActiveConnection Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Fills viewDef from the repository's description of repoFile, then asks for data source
    ''' credentials when the file needs a prompt or has isJde set; it returns False when the lookup
    ''' reports no success or the prompt fails, and in the second case viewDef has already been
    ''' updated.
    ''' </summary>
    Public Function LoadRepoFileInfoIntoViewDef(ByVal repoFile As String, ByVal viewDef As XmlDataManagerClass.ViewDefinition) As Boolean

        Dim retVal = ActiveConnection.SwsRepository.GetGalrinorInfo(repoFile)

        If retVal.success = False Then Return False
        ' RepoName is assigned twice; the later assignment wins, so it ends up holding
        ' RepositoryName.
        viewDef.RepoName = retVal.RepositoryFileName
        viewDef.System = retVal.system
        viewDef.Library = retVal.[lib]
        viewDef.ViewName = retVal.obj
        viewDef.ViewDesc = retVal.text
        viewDef.ViewType = retVal.viewType
        viewDef.RepoName = retVal.RepositoryName
        viewDef.RepoFilePath = retVal.RepositoryFilePath
        viewDef.RepoFileName = retVal.RepositoryFileName
        viewDef.JDE_View = retVal.datasourceinfo.isJde
        ' Or evaluates both operands; either flag alone triggers the credential prompt.
        If retVal.datasourceinfo.prompt Or retVal.datasourceinfo.isJde Then
            If ConnectToRepoDataSource(retVal) = False Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' name defaults to an empty string and is passed through unchanged; ActiveConnection must have
    ''' been set by a connect call first, since the call is made on it directly.
    ''' </summary>
    Public Function DoesSequelObjectExist(ByVal library As String, Optional ByVal name As String = "") As Boolean
        Return ActiveConnection.CheckSequelObjectExists(library, name)
    End Function

    ''' <summary>
    ''' ConfiguredSystems is returned as it comes back from the late-bound call, converted to
    ''' String() on return.
    ''' </summary>
    Public Function GetAvailableSystems() As String()
        Return SequelConnections.ConfiguredSystems
    End Function

    ' Get the system name to connect to
    Public Function GetDefaultSystem() As String
        ' Touching SequelConnections here may create the COM object.
        Return SequelConnections.DefaultSystem.ToString
    End Function

    ' Show the open dialog
    Public Function BrowseForSequelObject(ByRef library As String, ByRef viewName As String,
                                          formHandle As IntPtr) As Boolean
        ' CancelError True makes the dialog signal a cancel with an exception, which the Catch
        ' turns into False; library and viewName seed the dialog and are overwritten only after a
        ' successful selection.
        If ActiveConnection Is Nothing Then Return False
        Dim sequelDialog = ActiveConnection.SEQUELdialog
        sequelDialog.CancelError = True
        sequelDialog.flags = (Connections.dlgFlags.dlgCenterDialog)
        sequelDialog.objectMustExist = False
        ' Show the browser
        sequelDialog.CallingFormHwnd = CInt(Common.ExcelWindow.Handle)
        sequelDialog.DialogTitle = "Select SEQUEL Object"
        sequelDialog.objType = "*USRSPC"
        sequelDialog.objSubtype = "SQL*V*"
        sequelDialog.objLibrary = library
        sequelDialog.objName = viewName
        sequelDialog.objDatabase = "*SEQUEL"
        sequelDialog.NameLabel = "Object name:"

        Try
            ' The dialog is parented to Excel's main window handle.
            sequelDialog.ShowOpen(CInt(Common.ExcelWindow.Handle))
            library = sequelDialog.objLibrary
            viewName = sequelDialog.objName
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty list when there is no connection, so callers have to
    ''' check for Nothing; otherwise it passes "*ALL" to GetLibrariesNow.
    ''' </summary>
    Public Function GetLibraries() As List(Of String)
        If ActiveConnection Is Nothing Then Return Nothing
        Return ActiveConnection.GetLibrariesNow("*ALL")
    End Function

    ''' <summary>
    ''' Shows a repository-only picker filtered to .vptview files, starting in the repository folder
    ''' under the server's product library; on success fileName gets the dialog's folder and
    ''' lowercased file name joined by "/", and a cancel, raised as an exception because CancelError
    ''' is True, returns False with fileName unchanged.
    ''' </summary>
    Public Function BrowseForRepositoryFile(ByRef fileName As String, ByVal formHandle As System.IntPtr) As Boolean
        If ActiveConnection Is Nothing Then Return False

        Dim sEQUELdialogIFS = ActiveConnection.SEQUELdialogIFS

        sEQUELdialogIFS.ResetDialog()
        sEQUELdialogIFS.CancelError = True
        ' 4 is the same value as dlgFlags.dlgCenterDialog.
        sEQUELdialogIFS.flags = 4  ' dlgOptions
        sEQUELdialogIFS.CallingFormHwnd = formHandle.ToInt32
        sEQUELdialogIFS.DialogTitle = "Repository Browser"
        sEQUELdialogIFS.RepositoryOnly = True  'Show the repository only
        ' IIf always takes its first branch here; with a product library named LIBX the start path
        ' is "//libx/swi/repository".
        sEQUELdialogIFS.FilePath = IIf(True,
                                       "//" & ActiveConnection.SEQUELproductLibrary.ToLower & "/swi/repository",
                                       "")
        sEQUELdialogIFS.filter = "Views (*.vptview)|*.vptview"

        ' Show the browser
        Try
            sEQUELdialogIFS.ShowSelect(CInt(Common.ExcelWindow.Handle))
            ' FilePath is read again after the dialog, so it reflects whatever the dialog left
            ' there; for folder "//libx/swi/repository/sales" and file Q1.vptview, fileName
            ' becomes "//libx/swi/repository/sales/q1.vptview".
            fileName = sEQUELdialogIFS.FilePath & "/" & sEQUELdialogIFS.FileName.ToLower
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '  Return a list of repositories on the server
    Public Function GetRepositories() As List(Of String)
        ' Names come back in the server's order, the same order GetRepoIndex counts in.
        Dim repos = New List(Of String)
        For Each r In SequelConnections.SwsServer.Repositories
            repos.Add(r.name)
        Next

        Return repos
    End Function

    ''' <summary>
    ''' Returns the first repository whose name equals the argument, or Nothing, which
    ''' ConnectToSwsRepository treats as failure.
    ''' </summary>
    Public Function GetRepositoryByName(ByVal repositoryName) As Object
        For Each r In SequelConnections.SwsServer.Repositories
            If r.name = repositoryName Then
                Return r
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Works on the field rather than the property so shutdown never creates a new COM object,
    ''' which means the object must already exist, as CleanUpNeeded reports; the logout runs first,
    ''' while the object is still alive.
    ''' </summary>
    Public Sub CleanUpOnShutdown()

        If RepoModeFlag = True Then
            _sequelConnections.SwsServer.Logout()
        End If
        StopViewpointWatcher()
        _sequelConnections.Terminate()
        _sequelConnections = Nothing
        ' Clearing the field and forcing a collection lets the runtime reclaim the COM wrapper and
        ' its reference sooner.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' CharSet.Auto resolves to the Unicode GetWindowTextW, and the text is written into the
    ''' StringBuilder.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reads at most 255 characters into the 256-character buffer, so longer titles are truncated;
    ''' it returns an empty string for a window with no title or when the call fails.
    ''' </summary>
    Public Function GetWindowTitle(ByVal hWnd As IntPtr) As String
        Dim buffer As New System.Text.StringBuilder(256)
        If GetWindowText(hWnd, buffer, buffer.Capacity) > 0 Then
            Return buffer.ToString()
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' EnumWindows calls back synchronously, so a lambda created for each pass only has to live for
    ''' the duration of the call.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)>
    Private Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Callback signature for EnumWindows: return True to continue the enumeration, False to stop
    ''' it.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)>
    Private Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Each watcher has its own thread and stop flag; Start clears the flag, Stop sets it, and the
    ''' watcher thread checks it once per loop pass.
    ''' </summary>
    Private viewpointWatcherThread As Thread = Nothing
    Private viewpointWatcherStop As Boolean = False
    Private signonWatcherThread As Thread = Nothing
    Private signonWatcherStop As Boolean = False
    Private promptDialogWatcherThread As Thread = Nothing
    Private promptDialogWatcherStop As Boolean = False
    ' ------------------------------------------------------------
    ' Watch for Viewpoint Window
    ' ------------------------------------------------------------

    Private Sub WatchForViewpointWindow(ByVal targetTitle As String, ByVal hWndParent As IntPtr)
        ' Polls until stopped: each pass enumerates top-level windows looking for a visible one
        ' whose title starts with targetTitle, and the lambda writes the match into foundHwnd
        ' before ending the enumeration.
        While viewpointWatcherStop = False

            Dim foundHwnd As IntPtr = IntPtr.Zero

            ' Use EnumWindows to search for the window
            EnumWindows(Function(hWnd, lParam)
                            If IsWindowVisible(hWnd) AndAlso GetWindowTitle(hWnd).StartsWith(targetTitle) Then
                                foundHwnd = hWnd
                                Return False ' Stop the enumeration
                            End If
                            Return True ' Continue the enumeration
                        End Function, IntPtr.Zero)

            ' Check if the window was found
            If foundHwnd <> IntPtr.Zero Then
                ' Window found, modify properties or perform actions
                SetWindowPos(foundHwnd, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)
                ' After the window is made topmost, it is moved only if it sits on a different
                ' screen from the parent; StopViewpointWatcher is then called from this same
                ' thread, and the flag it sets ends the loop after the sleep below.
                CenterWindowOnParent(foundHwnd, hWndParent)
                StopViewpointWatcher()
            End If

            ' Wait before the next check
            System.Threading.Thread.Sleep(500) ' Sleep for 500 milliseconds
        End While
    End Sub

    ''' <summary>
    ''' Watches for the Prompt dialog
    ''' </summary>
    Private Sub WatchForPromptDialogWindow(ByVal targetTitle As String, ByVal hWndParent As IntPtr)
        ' Same loop as the viewpoint watcher, except that the title must end with targetTitle.
        While promptDialogWatcherStop = False
            Dim foundHwnd As IntPtr = IntPtr.Zero

            ' Use EnumWindows to search for the window
            EnumWindows(Function(hWnd, lParam)
                            If IsWindowVisible(hWnd) AndAlso GetWindowTitle(hWnd).EndsWith(targetTitle) Then
                                foundHwnd = hWnd
                                Return False ' Stop the enumeration
                            End If
                            Return True ' Continue the enumeration
                        End Function, IntPtr.Zero)

            ' Check if the window was found
            If foundHwnd <> IntPtr.Zero Then
                ' Window found, modify properties or perform actions
                SetWindowPos(foundHwnd, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)
                CenterWindowOnParent(foundHwnd, hWndParent)
                StopPromptDialogWatcher()
            End If

            ' Wait before the next check
            System.Threading.Thread.Sleep(500) ' Sleep for 500 milliseconds
        End While
    End Sub

    ' ------------------------------------------------------------
    ' Watch for Sequel Signon Window
    ' ------------------------------------------------------------
    Private Sub WatchForSignonWindow(ByVal targetTitle As String, ByVal hWndParent As IntPtr)
        ' Unlike the other watchers, the title must match exactly, there is no separate topmost
        ' call before positioning, and the 500 ms sleep runs only when nothing was found, so the
        ' loop exits right after the window is handled.
        While signonWatcherStop = False

            Dim foundHwnd As IntPtr = IntPtr.Zero

            ' Use EnumWindows to search for the window
            EnumWindows(Function(hWnd, lParam)
                            If IsWindowVisible(hWnd) AndAlso
                               GetWindowTitle(hWnd) = targetTitle Then
                                foundHwnd = hWnd
                                Return False ' Stop the enumeration
                            End If
                            Return True ' Continue the enumeration
                        End Function, IntPtr.Zero)

            ' Check if the window was found
            If foundHwnd <> IntPtr.Zero Then
                ' Window found, modify properties or perform actions
                TraceLog.DebugPrint("Login window found", True, Nothing)
                ' Uses the logging variant of the positioning code, which also applies
                ' HWND_TOPMOST when it moves the window.
                CenterLoginWindowOnParent(foundHwnd, hWndParent)
                StopSignonWatcher()
            Else
                ' Wait before the next check
                Thread.Sleep(500) ' Sleep for 500 milliseconds
            End If
        End While
    End Sub

    ' ------------------------------------------------------------
    ' Start Viewpoint Watcher
    ' ------------------------------------------------------------
    Public Sub StartViewpointWatcher(ByVal targetTitle As String, ByVal hWndParent As IntPtr)
        ' The stop flag is cleared before the new thread starts; a flag left True by an earlier
        ' stop would otherwise end the loop at once.
        viewpointWatcherStop = False

        ' Create a new thread
        viewpointWatcherThread = New Thread(Sub() WatchForViewpointWindow(targetTitle, hWndParent))
        ' Background, so a thread still polling never keeps the process running at exit.
        viewpointWatcherThread.IsBackground = True ' Make it a background thread
        viewpointWatcherThread.SetApartmentState(ApartmentState.STA) ' Set thread affinity
        viewpointWatcherThread.Start() ' Start the thread
    End Sub
    ' ------------------------------------------------------------
    ' Stop Viewpoint Watcher
    ' ------------------------------------------------------------
    Public Sub StopViewpointWatcher()
        ' Waits at most one second; a thread still inside a pass can finish that pass after this
        ' returns.
        viewpointWatcherStop = True

        ' Wait for the thread to stop
        If viewpointWatcherThread IsNot Nothing AndAlso viewpointWatcherThread.IsAlive Then
            viewpointWatcherThread.Join(1000) ' Wait up to 1 second for the thread to finish
        End If
    End Sub

    Public Sub StartPromptDialogWatcher(ByVal targetTitle As String, ByVal hWndParent As IntPtr)
        ' Same start sequence as StartViewpointWatcher: clear the flag, then start a new
        ' background STA thread, replacing the earlier thread reference.
        promptDialogWatcherStop = False

        ' Create a new thread
        promptDialogWatcherThread = New Thread(Sub() WatchForPromptDialogWindow(targetTitle, hWndParent))
        promptDialogWatcherThread.IsBackground = True ' Make it a background thread
        promptDialogWatcherThread.SetApartmentState(ApartmentState.STA) ' Set thread affinity
        promptDialogWatcherThread.Start() ' Start the thread
    End Sub

    Public Sub StopPromptDialogWatcher()
        promptDialogWatcherStop = True

        ' Wait for the thread to stop
        If promptDialogWatcherThread IsNot Nothing AndAlso promptDialogWatcherThread.IsAlive Then
            promptDialogWatcherThread.Join(1000) ' Wait up to 1 second for the thread to finish
        End If
    End Sub

    ''' <summary>
    ''' Clears the stop flag and starts a new watcher thread; ConnectToIbmI pairs it with
    ''' StopSignonWatcher in a Finally.
    ''' </summary>
    Public Sub StartSignonWatcher(ByVal targetTitle As String, ByVal hWndParent As IntPtr)

        TraceLog.DebugPrint("StopSignonWatcher", True, Nothing)
        signonWatcherStop = False

        ' Create a new thread
        signonWatcherThread = New Thread(Sub() WatchForSignonWindow(targetTitle, hWndParent))
        signonWatcherThread.IsBackground = True ' Make it a background thread
        signonWatcherThread.SetApartmentState(ApartmentState.STA) ' Set thread affinity
        signonWatcherThread.Start() ' Start the thread
    End Sub

    Public Sub StopSignonWatcher()
        ' Called both from ConnectToIbmI and from the watcher thread itself once the window is
        ' found, so it can run twice for one connect.
        TraceLog.DebugPrint("StopSignonWatcher", True, Nothing)
        signonWatcherStop = True

        ' Wait for the thread to stop
        If signonWatcherThread IsNot Nothing AndAlso signonWatcherThread.IsAlive Then
            signonWatcherThread.Join(1000) ' Wait up to 1 second for the thread to finish
        End If
    End Sub

    '----------------------------------------------
    ' Below are support functions for the window watcher.
    ' The functions here deal with positioning windows on the screen

    Private Sub CenterWindowOnParent(ByVal childHwnd As IntPtr, ByVal parentHwnd As IntPtr)
        ' Static, so it keeps its value across calls for the life of the process; a call with the
        ' same handle as the last one returns at once, and a different handle in between resets
        ' that.
        Static lastHwnd As IntPtr = IntPtr.Zero
        'Bail out early if we've already done this window.
        If lastHwnd = childHwnd Then
            Return
        End If
        lastHwnd = childHwnd

        ' Retrieve parent and child dimensions
        Dim parentRect As RECT
        Dim childRect As RECT
        ' OrElse skips the child lookup when the parent lookup fails; both rectangles are in
        ' screen coordinates.
        If Not GetWindowRect(parentHwnd, parentRect) OrElse Not GetWindowRect(childHwnd, childRect) Then
            ' Unable to get window dimensions, do not move
            Return
        End If

        ' Get the screens the windows are on
        Dim parentScreen As System.Windows.Forms.Screen = GetScreenFromRect(parentRect)
        ' Screen.FromRectangle picks the screen holding the largest part of the rectangle, so a
        ' window straddling two monitors counts as being on the one with more of it.
        Dim childScreen As System.Windows.Forms.Screen = GetScreenFromRect(childRect)
        ' NOSIZE makes SetWindowPos ignore the 0, 0 size arguments; both moves below also apply
        ' HWND_TOPMOST.
        Dim flags As UInt32 = SWP_NOSIZE Or SWP_SHOWWINDOW

        ' Screens are compared by DeviceName; on the same screen the window keeps its position and
        ' only becomes topmost.
        If parentScreen.DeviceName = childScreen.DeviceName Then
            ' Both windows are on the same screen, move the child to the same place
            SetWindowPos(childHwnd, HWND_TOPMOST, childRect.Left, childRect.Top, 0, 0, flags)
            Return
        End If

        ' Calculate the parent dimensions
        Dim parentWidth As Integer = parentRect.Right - parentRect.Left
        Dim parentHeight As Integer = parentRect.Bottom - parentRect.Top

        ' Calculate the child dimensions
        Dim childWidth As Integer = childRect.Right - childRect.Left
        Dim childHeight As Integer = childRect.Bottom - childRect.Top

        ' Calculate new position for the child window
        Dim xPos As Integer = parentRect.Left + (parentWidth - childWidth) \ 2
        ' Integer division truncates; with the parent at (0,0)-(1920,1080) and a 400 by 300 child,
        ' xPos = (1920 - 400) \ 2 = 760 and yPos = (1080 - 300) \ 2 = 390, and a child larger than
        ' the parent lands left of or above the parent's corner.
        Dim yPos As Integer = parentRect.Top + (parentHeight - childHeight) \ 2
        SetWindowPos(childHwnd, HWND_TOPMOST, xPos, yPos, 0, 0, flags)
    End Sub

    ''' <summary>
    ''' Same logic as CenterWindowOnParent with trace output at each step; its Static lastHwnd is
    ''' separate from the other method's.
    ''' </summary>
    Private Sub CenterLoginWindowOnParent(ByVal childHwnd As IntPtr, ByVal parentHwnd As IntPtr)
        TraceLog.DebugPrint("CenterLoginWindowOnParent called for childHwnd: " + childHwnd.ToString + " parentHwnd: " + parentHwnd.ToString, True, Nothing)

        Static lastHwnd As IntPtr = IntPtr.Zero
        'Bail out early if we've already done this window.
        If lastHwnd = childHwnd Then
            Return
        End If
        lastHwnd = childHwnd

        ' Retrieve parent and child dimensions
        Dim parentRect As RECT
        Dim childRect As RECT
        If Not GetWindowRect(parentHwnd, parentRect) OrElse Not GetWindowRect(childHwnd, childRect) Then
            ' Unable to get window dimensions, do not move
            Return
        End If

        ' Get the screens the windows are on
        Dim parentScreen As System.Windows.Forms.Screen = GetScreenFromRect(parentRect)
        Dim childScreen As System.Windows.Forms.Screen = GetScreenFromRect(childRect)
        Dim flags As UInt32 = SWP_NOSIZE Or SWP_SHOWWINDOW

        If parentScreen.DeviceName = childScreen.DeviceName Then
            ' Both windows are on the same screen, move the child to the same place
            TraceLog.DebugPrint("CenterLoginWindowOnParent - login window on same screen", True, Nothing)
            TraceLog.DebugPrint("Call SetWindowPos", True, Nothing)
            SetWindowPos(childHwnd, HWND_TOPMOST, childRect.Left, childRect.Top, 0, 0, flags)
            TraceLog.DebugPrint("CenterLoginWindowOnParent - done", True, Nothing)
            Return
        End If

        ' Calculate the parent dimensions
        Dim parentWidth As Integer = parentRect.Right - parentRect.Left
        Dim parentHeight As Integer = parentRect.Bottom - parentRect.Top

        ' Calculate the child dimensions
        Dim childWidth As Integer = childRect.Right - childRect.Left
        Dim childHeight As Integer = childRect.Bottom - childRect.Top

        ' Calculate new position for the child window
        Dim xPos As Integer = parentRect.Left + (parentWidth - childWidth) \ 2
        Dim yPos As Integer = parentRect.Top + (parentHeight - childHeight) \ 2

        TraceLog.DebugPrint("CenterLoginWindowOnParent - login window on different screen", True, Nothing)
        TraceLog.DebugPrint("Call SetWindowPos", True, Nothing)
        SetWindowPos(childHwnd, HWND_TOPMOST, xPos, yPos, 0, 0, flags)
        TraceLog.DebugPrint("CenterLoginWindowOnParent - done", True, Nothing)
    End Sub

    <Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)>
    Private Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)>
    Private Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)>
    Private Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer,
                                  ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInt32) As Boolean
    End Function

    ''' <summary>
    ''' Converts the edge-based RECT into a Rectangle of left, top, width and height before asking
    ''' which screen contains it.
    ''' </summary>
    Private Function GetScreenFromRect(ByVal rect As RECT) As System.Windows.Forms.Screen
        Return System.Windows.Forms.Screen.FromRectangle(New System.Drawing.Rectangle(rect.Left, rect.Top,
                                                                                      rect.Right - rect.Left, rect.Bottom - rect.Top)
                                                         )
    End Function

    ''' <summary>
    ''' Restores Excel's window if it is minimized and asks Windows to make it the foreground
    ''' window; Windows may refuse that request, its result is ignored, and any exception is
    ''' swallowed so a failed attempt does not interrupt the caller.
    ''' </summary>
    Public Sub BringExcelToFront()
        ' Brings Microsoft Excel to the foreground if not already in focus
        Try
            Dim windowHandle As System.IntPtr = ExcelWindow.Handle
            Connections.ShowWindow(windowHandle, SW_RESTORE)
            ' Attempt to set the window as the foreground window
            Connections.SetForegroundWindow(windowHandle)
        Catch ex As Exception
        End Try
    End Sub

End Module
