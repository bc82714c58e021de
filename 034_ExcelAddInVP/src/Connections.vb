Imports SEQUEL.Data
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module Connections
    Private _sequelConnections As SEQUELconnections
    ''' <summary>
    ''' Nothing until a connect function succeeds. A cancelled IBM i sign-on resets it to Nothing.
    ''' </summary>
    Public ActiveConnection As SEQUELconnection

#Region "Variables and constants"

    Private _cleanUpNeeded As Boolean = False

    '   These constants are for use with FlashWindowEx
    Private Const FLASHW_STOP As UInt32 = 0        '   Stop flashing. The system restores the window to its original state.
    Private Const FLASHW_CAPTION As UInt32 = 1	   '   Flash the window caption. 
    Private Const FLASHW_TRAY As UInt32 = 2	       '   Flash the taskbar button.
    Private Const FLASHW_ALL As UInt32 = 3		   '   Flash both the window caption and taskbar button.
    Private Const FLASHW_TIMERNOFG As UInt32 = 12  '   Flash continuously, until the FLASHW_STOP flag is set.

    '   These constants are for use with SetWindowPos
    Private Const SWP_NOZORDER As UInt32 = &H4
    Private Const SWP_NOACTIVATE As UInt32 = &H10
    Private Const SWP_NOMOVE As UInt32 = &H2
    Private Const SWP_NOSIZE As UInt32 = &H1
    Private Const SWP_SHOWWINDOW As UInt32 = &H40
    ''' <summary>
    ''' -1 is the Win32 HWND_TOPMOST value; passed to SetWindowPos, it keeps the window above all
    ''' non-topmost windows.
    ''' </summary>
    Private ReadOnly HWND_TOPMOST As New IntPtr(-1)

    ''' <summary>
    ''' The stop flags are written by the calling thread and read by the watcher threads' loops.
    ''' </summary>
    Dim viewpointWatcherThread As Thread = Nothing
    Dim viewpointWatcherStop As Boolean = False
    Dim signonWatcherThread As Thread = Nothing
    Dim signonWatcherStop As Boolean = False

#End Region

#Region "1. Initialize SequelConnections"

    '               ******************************************
    '               *                                        *
    '               *     Initialize SequelConnections       *
    '               *                                        *
    '               ******************************************

    '   - This module contains properties and subroutines used to interact with the user's systems
    '       including signing on to the system, selecting libraries, and browsing for and selecting views.

    Public Function InitializeSequelConnections()

        '   - This is a public function that can be called before using any of the other subs or functions in this module
        '       to ensure that the SequelConnections object has been initialized.

        If SequelConnections Is Nothing Then
            ' Reading SequelConnections creates the object on first use, so this call also
            ' initializes it. It returns False only when creation threw.
            Return False
        Else
            Return True
        End If

    End Function

    '   - This is the loader method for it that calls the create method if it is nothing.
    Private ReadOnly Property SequelConnections As SEQUELconnections
        Get
            ' This runs on every read of the property, not only the first. StartViewpointWatcher
            ' returns early while a watcher is alive and not stopping, so repeated reads leave a
            ' single polling thread.
            StartViewpointWatcher("Viewpoint - ", ExcelWindow.Handle)

            '   - If it doesn't exist, Create it now.
            If _sequelConnections Is Nothing Then
                Try
                    _sequelConnections = New SEQUELconnections
                    _sequelConnections.TaskVisible = True
                    _sequelConnections.DebugLogging = True
                    ' Set only after construction succeeds. If the constructor throws, the
                    ' property returns Nothing and the next read tries again.
                    _cleanUpNeeded = True
                Catch ex As Exception
                    Dim errorMsg As String = $"Failed to create Sequel Connections object.{vbCrLf}{ex.Message}"
                    ShowWarning(errorMsg)
                    DebugPrint(errorMsg, True, Nothing)
                End Try
            End If

            Return _sequelConnections

        End Get
    End Property

    '   - used when the application is closing to prevent multiple calls to the cleanup routine
    Public ReadOnly Property CleanUpNeeded As Boolean
        Get
            Return _cleanUpNeeded
        End Get
    End Property

#End Region

#Region "2. Connect to Server (Repository or System)"

    '               ****************************************
    '               *                                      *
    '               *     2. Connect to Server             *
    '               *                                      *
    '               ****************************************

    '   - This private function is called before saving or opening a file, to make sure we have a valid system 
    '     connection before the Sequel file Open and Save dialogs are shown.

    '   - If we are running in Repository mode, then call the ConnectToSwsRepository function to verify that a repository
    '     connection has been established, and to show the login if it has not.
    '   - If we are not running in Repository mode (which is the default mode), then call the ConnectToIbmI function to
    '     verify that a system connection has been established, and show the Sign On dialog if it has not.

    Public Function ConnectToServer(viewDef As XmlDataManagerClass.ViewDefinition) As Boolean

        ' Only the branch for the current mode runs. Each Connect function also returns False on
        ' its own when called in the other mode.
        If ExcelAddInVP.RepoModeFlag Then
            If Not ConnectToSwsRepository(viewDef.RepoName) Then
                MessageBox.Show("Connection to Repository " & viewDef.RepoName & " failed!")
                Return False
            End If
        Else
            If Not ConnectToIbmI(viewDef.System) Then
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region "3. Connect to Repository Functions"

    '              *****************************************
    '              *                                       *
    '              *        3.     Connect to Repository   *
    '              *                                       *
    '              *****************************************

    '   - This routine is different from  connnecting to an IBM i in that you must connect to the Repo Server first
    '     then you select the repository, then log into the repo server
    '     in order to get
    '     SequelConnections.SwsServer.AuthToken
    '     SequelConnections.SwsRepository and to get the
    '     productLibrary, and view folder name variables.

    Public Function ConnectToSwsServer() As Boolean
        '   - This sub is used to connect to the repository, and login into a repository, if necessary.

        '   - This determines if the add-in is even in Repository mode or not
        If ExcelAddInVP.RepoModeFlag = False Then
            Return False
        End If

        '   - This determines if we already have a connection to a system
        If Not SequelConnections.SwsServer Is Nothing Then
            ' A non-empty AuthToken counts as an existing login, and no dialog is shown.
            If SequelConnections.SwsServer.AuthToken <> "" Then
                Return True
            End If
        End If

        '   - If we are not already authenticated against a Sws Server, then present the login dialog to the user, to get their
        '     credentials and authorize this application against the server.
        If SequelConnections.SwsServer.ShowLogin(ExcelWindow) = True Then
            If SequelConnections.SwsServer.AuthToken <> "" Then
                DebugPrint("Login into SWS: " & SequelConnections.SwsServer.SwsUrl, True, Nothing)
                Return True
            Else
                Return False
            End If
        End If

        Return False

    End Function

    '   - This subroutine is used to connect to the repository, and login into a repository, if necessary.
    Public Function ConnectToSwsRepository(repositoryName As String) As Boolean
        '   This Connect To SwsRepository function is based in part on the ConnectToIbmI function.
        '   - If there is an Active Connection, and it is connected to Repo Then return True

        '   - This determines if the add-in is even in Repository mode or not
        If ExcelAddInVP.RepoModeFlag = False Then
            Return False
        End If

        '   - verifies we have an authorization to the proper repo server (via login)
        If Not ConnectToSwsServer() Then
            Return False
        End If

        '   - Then we set the SwsRepo object
        Dim hostRepo = GetRepositoryByName(repositoryName)
        If hostRepo Is Nothing Then Return False

        ' Both success paths point ActiveConnection at the repository's own connection. On cancel
        ' the previous ActiveConnection is kept.
        If hostRepo.ConnectedTo400 Then                '   - This connection is good now; Return True!
            ActiveConnection = hostRepo.SequelConnection
            Return True
        ElseIf hostRepo.Show400login Then              '   - Else, we need to try to login to the 400.
            ActiveConnection = hostRepo.SequelConnection
            Return True
        Else
            DebugPrint("Connection to Repository Canceled", True, Nothing)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Zero-based position of the first repository with this name in SwsServer.Repositories. It is
    ''' -1 when not in repository mode or when no name matches.
    ''' </summary>
    Public Function GetRepoIndex(repositoryName) As Integer

        If ExcelAddInVP.RepoModeFlag = False Then
            Return -1
        End If

        Dim curRepoIndex As Integer = 0
        For Each curRepo As Object In SequelConnections.SwsServer.Repositories
            If curRepo.name = repositoryName Then
                Return curRepoIndex
            End If
            curRepoIndex += 1
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Untyped ByRef parameter, so the members below are resolved late at run time. A False result
    ''' means the credentials dialog was cancelled.
    ''' </summary>
    Public Function ConnectToRepoDataSource(ByRef galrinorFileInfo) As Boolean

        '   - Perform check in case we are on a JDE System
        '   - cancel the connection operation if the user cancels the data source credentials login dialog.
        Return ActiveConnection.SwsRepository.PromptForDsCreds(galrinorFileInfo.datasourceinfo.dsAlias, galrinorFileInfo.datasourceinfo.isJde, ExcelWindow)

    End Function

    '   - This subroutine is used to connect to an IBM i (without a repository), and login if necessary
    Public Function ConnectToIbmI(ByVal systemName As String) As Boolean
        '   - This function is used to connect to the system and login into it, if necessary.

        If ExcelAddInVP.RepoModeFlag = True Then
            Return False
        End If

        DebugPrint("StartSignonWatcher() - Connecting to IBM i: " & systemName, True, Nothing)

        ' The watcher must start before Add because Add shows the sign-on dialog and blocks this
        ' thread until it closes. Meanwhile the watcher, on its own thread, moves the dialog to
        ' Excel's monitor. Its title must equal "IBM i signon" exactly.
        StartSignonWatcher("IBM i signon", ExcelWindow.Handle)

        ' Stopped as soon as Add returns or throws, whether the user signed on or cancelled, so the
        ' watcher does not keep polling after the dialog is gone.
        Try
            ActiveConnection = SequelConnections.Add(systemName)
        Finally
            StopSignonWatcher()
        End Try

        '   - ActiveConnection = nothing if the user clicks the cancel button; in that case return false.
        If ActiveConnection Is Nothing Then
            Return False
        End If
        Return True

    End Function

    Public Function LoadRepoFileInfoIntoViewDef(repoFile As String, viewDef As XmlDataManagerClass.ViewDefinition) As Boolean

        Dim tmpGalrinorFileInfo = ActiveConnection.SwsRepository.GetGalrinorInfo(repoFile)

        '   - success = False then the file could not be verified on the Server.
        If tmpGalrinorFileInfo.success = False Then
            ' On failure viewDef is returned untouched. On success every field below is
            ' overwritten.
            Return False
        End If

        viewDef.RepoName = tmpGalrinorFileInfo.RepositoryFileName
        viewDef.System = tmpGalrinorFileInfo.system
        viewDef.Library = tmpGalrinorFileInfo.lib
        viewDef.ViewName = tmpGalrinorFileInfo.obj
        viewDef.ViewDesc = tmpGalrinorFileInfo.text
        viewDef.ViewType = tmpGalrinorFileInfo.viewType

        viewDef.RepoName = tmpGalrinorFileInfo.RepositoryName
        viewDef.RepoFilePath = tmpGalrinorFileInfo.RepositoryFilePath
        viewDef.RepoFileName = tmpGalrinorFileInfo.RepositoryFileName

        '   - We need to know if this is on JDE or not first, so I am making 
        '   - this first call only if for Repository mode and not IBM i mode.
        viewDef.JDE_View = tmpGalrinorFileInfo.datasourceinfo.isJde

        '   - Perform check in case we are on a JDE System
        '   - cancel the connection operation if the user cancels 
        '     the data source credentials login dialog.

        If tmpGalrinorFileInfo.datasourceinfo.prompt Or tmpGalrinorFileInfo.datasourceinfo.isJde Then
            If ConnectToRepoDataSource(tmpGalrinorFileInfo) = False Then
                Return False
            End If
        End If

        Return True

    End Function

#End Region

#Region "4. Connect to Sequel Objects"

    '               *****************************************************
    '               *                                                   *
    '               *        4. Connect to SEQUEL Objects               *
    '               *                                                   *
    '               *****************************************************

#Region "4.A. Does SEQUEL object exist?"

    ''' <summary>
    ''' Unlike the browse and library functions, this one does not check ActiveConnection for
    ''' Nothing, so a connection must already exist.
    ''' </summary>
    Public Function DoesSequelObjectExist(library As String, Optional name As String = "") As Boolean

        '   - This checks if the specified library and SEQUEL object exists.
        Return ActiveConnection.CheckSequelObjectExists(library, name)

    End Function

#End Region

#Region "4.B. Get Available Systems"

    Public Function GetAvailableSystems() As String()

        Return SequelConnections.ConfiguredSystems

    End Function

    '   - This function is used to get the default system of the currently logged on and configured user
    '   - This is the default system.
    Public Function GetDefaultSystem() As String
        Return SequelConnections.DefaultSystem.ToString
    End Function

#End Region

#Region "4.C. Browse for SEQUEL Object and Click to retrieve an Object, Library combo"

    Public Function BrowseForSequelObject(ByRef library As String, ByRef viewName As String, formHandle As IntPtr) As Boolean

        '   - This sub is used to show the SEQUEL Object browse for library and view dialog, default to SQL views

        If ActiveConnection Is Nothing Then
            Return Nothing
        End If

        With ActiveConnection.SEQUELdialog
            .CancelError = True
            .flags = CType(68, SEQUELdialog.dlgFlags)
            .objectMustExist = False
            .CallingFormHwnd = ExcelWindow.Handle
            .DialogTitle = "Select SEQUEL Object"
            .objType = "*USRSPC"
            .objSubtype = "SQL*V*"
            .objLibrary = library
            .objName = viewName
            .objDatabase = "*SEQUEL"
            .NameLabel = "Object name:"

            Try
                ' Any exception here returns False before library and viewName are written, so the
                ' caller's ByRef values keep what was passed in.
                .ShowOpen(ExcelWindow.Handle)
                library = .objLibrary
                viewName = .objName
                Return True
            Catch ex As Exception
                'Unable to Show Dialog
                Return False
            End Try
        End With

    End Function

#End Region

#Region "4.D. Get File List by Library"

    Public Function GetLibraries() As List(Of String)

        If ActiveConnection Is Nothing Then
            Return Nothing
        End If

        Return ActiveConnection.GetLibrariesNow("*ALL")

    End Function

#End Region

#End Region

#Region "5. Connect to Repository for Browse"

    '               *****************************************************
    '               *                                                   *
    '               *        5. Connect to Repository Dialog/List       *
    '               *                                                   *
    '               *****************************************************

#Region "5.A. Browse for Repository Dialog and Click to retrieve a Dataset|Member combo"

    Public Function BrowseForRepositoryFile(ByRef fileName As String, ByVal formHandle As IntPtr) As Boolean

        '   - This sub is used to show the Open and Save file dialogs for the 
        '     dataset that will be used to open/save spreadsheet files in the Repository.

        '   - Ensure that the connection to the repository has been completed before opening this dialog.
        '     This ensures that the product library and repositories are set.
        If ActiveConnection Is Nothing Then
            Return Nothing
        End If

        '   - This shows a repository browser window and returns the Repo file path selected
        With ActiveConnection.SEQUELdialogIFS
            .ResetDialog()
            .CancelError = True
            .flags = CType(9, SEQUELdialogIFS.IFSdlgFlags) ' Hide "Create folder" button
            .CallingFormHwnd = formHandle.ToInt32 'use Handle to 32 bit here, to avoid problems mixing pointer span

            .DialogTitle = "Repository Browser"
            .RepositoryOnly = True 'Show only Repositories

            ' The start path is built from the product library in lower case. For example, a
            ' library SEQUEL gives "//sequel/swi/repository".
            .FilePath = IIf(True, "//" & ActiveConnection.SEQUELproductLibrary.ToLower & "/swi/repository", "")
            .filter = "Views (*.vptview)|*.vptview"

            Try
                .ShowSelect(ExcelWindow.Handle, True)
                ' Only the file name is lowercased; the folder path keeps its case. For example,
                ' "//sequel/swi/repository/Sales" and "Q1.vptview" give
                ' "//sequel/swi/repository/Sales/q1.vptview".
                fileName = .FilePath & "/" & .FileName.ToLower & ""
                Return True
            Catch ex As Exception
                'Unable to Show Dialog
                Return False
            End Try
        End With

    End Function

#End Region

#Region "5.B. Get Repositories and Get Repositories by Name"

    ''' <summary>
    ''' The list follows the order of SwsServer.Repositories, so a position found by GetRepoIndex
    ''' indexes this list too.
    ''' </summary>
    Public Function GetRepositories() As List(Of String)

        '   - Get the list of repositories from the server and add to rep list to display on the dialog
        Dim Rep_list As New List(Of String)

        'Only get repos for the default server
        For Each swsRepo As cSwsRepository In SequelConnections.SwsServer.Repositories
            Rep_list.Add(swsRepo.name)
        Next

        Return Rep_list

    End Function

    ''' <summary>
    ''' Returns the first repository whose name matches, or Nothing when none does. The result is
    ''' late-bound Object.
    ''' </summary>
    Public Function GetRepositoryByName(repositoryName) As Object

        For Each swsRepo As Object In SequelConnections.SwsServer.Repositories
            If swsRepo.name = repositoryName Then
                Return swsRepo
            End If
        Next

        Return Nothing

    End Function

#End Region

#End Region

#Region "INTERNAL UTILITIES"

    ''' <summary>
    ''' Logout runs before Terminate, and the viewpoint watcher is stopped before the object is
    ''' released.
    ''' </summary>
    Public Sub CleanUpOnShutdown()

        If ExcelAddInVP.RepoModeFlag = True Then
            _sequelConnections.SwsServer.Logout()
        End If

        StopViewpointWatcher()

        _sequelConnections.Terminate()
        _sequelConnections = Nothing

        GC.Collect()

    End Sub

#End Region

#Region "Window Watchers to set location of child windows"
    ' Delegate for the EnumWindows callback
    Private Delegate Function EnumWindowsProc(hWnd As IntPtr, lParam As IntPtr) As Boolean

    ' Import the necessary Win32 APIs
    <DllImport("ole32.Dll", EntryPoint:="CoCreateInstance")>
    Private Function CoCreateInstance(ByRef ddclsid As Guid, <MarshalAs(UnmanagedType.IUnknown)> inner As Object, context As UInteger, ByRef uuid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef rReturnedComObject As Object) As UInteger
    End Function
    Private Declare Auto Function GetWindowText Lib "user32.dll" (hWnd As IntPtr, lpString As StringBuilder, nMaxCount As Integer) As Integer
    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean
    Private Declare Function EnumWindows Lib "user32.dll" (lpEnumFunc As EnumWindowsProc, lParam As IntPtr) As Boolean
    Private Declare Function IsWindowVisible Lib "user32.dll" (hWnd As IntPtr) As Boolean
    <DllImport("user32.dll", EntryPoint:="FlashWindowEx")>
    Private Function FlashWindowEx(ByRef pfwi As FLASHWINFO) As Boolean
    End Function

    ' Define the FLASHWINFO structure
    Private Structure FLASHWINFO
        Public cbSize As UInteger
        Public hwnd As IntPtr
        Public dwFlags As UInteger
        Public uCount As UInteger
        Public dwTimeout As UInteger
    End Structure

    ' Define the RECT structure
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Public Function GetWindowTitle(hWnd As IntPtr) As String
        ' GetWindowText counts the terminating null in nMaxCount, so titles longer than 255
        ' characters come back cut short. A window with no text, or a failed call, gives
        ' String.Empty.
        Dim title As New StringBuilder(256)
        If GetWindowText(hWnd, title, title.Capacity) > 0 Then
            Return title.ToString()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Polls every 200 ms for a visible window whose title starts with targetTitle. Only the first
    ''' match in enumeration order is taken on each pass.
    ''' </summary>
    Private Sub WatchForViewpointWindow(targetTitle As String, hWndParent As IntPtr)
        Dim foundHwnd As IntPtr
        While Not viewpointWatcherStop
            foundHwnd = IntPtr.Zero
            EnumWindows(Function(hWnd, lParam)
                            If IsWindowVisible(hWnd) AndAlso GetWindowTitle(hWnd).StartsWith(targetTitle) Then
                                foundHwnd = hWnd
                                Return False ' stop enumeration
                            End If
                            Return True
                        End Function, IntPtr.Zero)
            If foundHwnd <> IntPtr.Zero Then
                CenterWindowOnParent(foundHwnd, hWndParent)
            End If
            Thread.Sleep(200)
        End While
    End Sub

    ''' <summary>
    ''' Unlike the viewpoint watcher, this one sleeps 200 ms only while no matching window is
    ''' visible. Once the dialog is up it loops straight back, and repeat hits stop at the handle
    ''' comparison in CenterLoginWindowOnParent.
    ''' </summary>
    Private Sub WatchForSignonWindow(targetTitle As String, hWndParent As IntPtr)
        Dim foundHwnd As IntPtr
        While Not signonWatcherStop
            foundHwnd = IntPtr.Zero
            EnumWindows(Function(hWnd, lParam)
                            If IsWindowVisible(hWnd) AndAlso GetWindowTitle(hWnd) = targetTitle Then
                                foundHwnd = hWnd
                                Return False ' stop enumeration  
                            End If
                            Return True
                        End Function, IntPtr.Zero)
            If foundHwnd <> IntPtr.Zero Then
                CenterLoginWindowOnParent(foundHwnd, hWndParent)
            Else
                Thread.Sleep(200)
            End If
        End While
    End Sub

    Public Sub StartViewpointWatcher(targetTitle As String, hWndParent As IntPtr)
        ' keep a single watcher running instead of starting another one on every call
        If viewpointWatcherThread IsNot Nothing AndAlso viewpointWatcherThread.IsAlive AndAlso Not viewpointWatcherStop Then
            Return
        End If
        viewpointWatcherStop = False
        viewpointWatcherThread = New Thread(Sub() WatchForViewpointWindow(targetTitle, hWndParent))
        viewpointWatcherThread.IsBackground = True
        viewpointWatcherThread.SetApartmentState(ApartmentState.STA)
        viewpointWatcherThread.Start()
    End Sub

    Public Sub StopViewpointWatcher()
        viewpointWatcherStop = True
        If viewpointWatcherThread IsNot Nothing AndAlso viewpointWatcherThread.IsAlive Then
            ' The loop checks the flag once per pass, so it normally ends within about 200 ms.
            ' Join returns after the timeout either way, and the thread is a background thread, so
            ' it cannot keep Excel's process alive.
            viewpointWatcherThread.Join(1000) ' wait up to 1 sec
        End If
    End Sub

    Public Sub StartSignonWatcher(targetTitle As String, hWndParent As IntPtr)
        signonWatcherStop = False
        ' Each call replaces the stored thread reference, so every start needs its own
        ' StopSignonWatcher to end that thread.
        signonWatcherThread = New Thread(Sub() WatchForSignonWindow(targetTitle, hWndParent))
        signonWatcherThread.IsBackground = True
        signonWatcherThread.SetApartmentState(ApartmentState.STA)
        signonWatcherThread.Start()
    End Sub

    Public Sub StopSignonWatcher()
        signonWatcherStop = True
        If signonWatcherThread IsNot Nothing AndAlso signonWatcherThread.IsAlive Then
            signonWatcherThread.Join(1000) ' wait up to 1 sec
        End If
    End Sub

    Private Sub CenterWindowOnParent(childHwnd As IntPtr, parentHwnd As IntPtr)
        ' This Sub moves the child window to the monitor 
        ' in which the calling window can be found
        ' Note: I'd like to just bring the new window "on top" but this
        '       usually brings it on top of ALL windows
        Static previousHwnd As IntPtr = IntPtr.Zero
        If previousHwnd = childHwnd Then
            Return ' avoid repositioning the same window multiple times
        End If
        previousHwnd = childHwnd

        Dim parentRect As RECT
        Dim childRect As RECT

        ' previousHwnd is already recorded, so if either GetWindowRect fails the window is not
        ' retried until another handle has been seen.
        If GetWindowRect(parentHwnd, parentRect) AndAlso GetWindowRect(childHwnd, childRect) Then
            Dim parentScreen As Screen = GetScreenFromRect(parentRect)
            Dim childScreen As Screen = GetScreenFromRect(childRect)

            ' With SWP_NOSIZE, the 0, 0 width and height below are ignored and the child keeps its
            ' size.
            Dim flags As UInteger = SWP_NOSIZE Or SWP_SHOWWINDOW
            ' When the child is already on the parent's monitor it keeps its position and is only
            ' made topmost. Otherwise it is centered over the parent.
            If parentScreen.DeviceName = childScreen.DeviceName Then
                SetWindowPos(childHwnd, HWND_TOPMOST, childRect.Left, childRect.Top, 0, 0, flags)
            Else
                Dim parentWidth As Integer = parentRect.Right - parentRect.Left
                Dim parentHeight As Integer = parentRect.Bottom - parentRect.Top
                Dim childWidth As Integer = childRect.Right - childRect.Left
                Dim childHeight As Integer = childRect.Bottom - childRect.Top

                ' Integer division. Example: a parent with Left 1920 and width 1600 and a child
                ' 400 wide gives 1920 + 1200 \ 2 = 2520. A child wider than the parent gets a
                ' negative offset and overhangs both sides.
                Dim centeredLeft As Integer = parentRect.Left + (parentWidth - childWidth) \ 2
                Dim centeredTop As Integer = parentRect.Top + (parentHeight - childHeight) \ 2
                SetWindowPos(childHwnd, HWND_TOPMOST, centeredLeft, centeredTop, 0, 0, flags)
            End If
        End If
    End Sub

    Private Sub CenterLoginWindowOnParent(childHwnd As IntPtr, parentHwnd As IntPtr)
        ' This Sub moves the child window to the monitor 
        ' in which the calling window can be found
        ' Note: I'd like to just bring the new window "on top" but this
        '       usually brings it on top of ALL windows
        Static previousHwnd As IntPtr = IntPtr.Zero
        If previousHwnd = childHwnd Then
            Return ' avoid repositioning the same window multiple times
        End If
        previousHwnd = childHwnd

        Dim parentRect As RECT
        Dim childRect As RECT

        If GetWindowRect(parentHwnd, parentRect) AndAlso GetWindowRect(childHwnd, childRect) Then
            Dim parentScreen As Screen = GetScreenFromRect(parentRect)
            Dim childScreen As Screen = GetScreenFromRect(childRect)

            Dim flags As UInteger = SWP_NOSIZE Or SWP_SHOWWINDOW
            If parentScreen.DeviceName = childScreen.DeviceName Then
                SetWindowPos(childHwnd, HWND_TOPMOST, childRect.Left, childRect.Top, 0, 0, flags)
            Else
                Dim parentWidth As Integer = parentRect.Right - parentRect.Left
                Dim parentHeight As Integer = parentRect.Bottom - parentRect.Top
                Dim childWidth As Integer = childRect.Right - childRect.Left
                Dim childHeight As Integer = childRect.Bottom - childRect.Top

                Dim centeredLeft As Integer = parentRect.Left + (parentWidth - childWidth) \ 2
                Dim centeredTop As Integer = parentRect.Top + (parentHeight - childHeight) \ 2
                SetWindowPos(childHwnd, HWND_TOPMOST, centeredLeft, centeredTop, 0, 0, flags)
            End If
        End If
    End Sub

    Private Function GetScreenFromRect(rect As RECT) As Screen
        ' RECT holds right and bottom edges, but Rectangle wants width and height, hence the
        ' subtractions. FromRectangle picks the monitor holding the largest part of the rectangle.
        Return Screen.FromRectangle(New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom - rect.Top))
    End Function
#End Region

End Module
