Option Explicit On

Imports System.Threading
Module modMain

    ''' <summary>
    ''' The thread object is created when the module initialises. Only the first instance starts it,
    ''' in Main.
    ''' </summary>
    Private newThread As Thread = New Thread(New ThreadStart(AddressOf startNamedPipeListener))

    Public Sub Main()
        Dim createdNew As Boolean
        ' createdNew is True only for the process that created the named mutex. That process owns
        ' the mutex until the message loop ends. A later process only forwards a non-empty command
        ' line through CallNamedPipe and then exits.
        Dim jobStatus As WinApi.Mutex = New WinApi.Mutex(True, "viewpoint2007", createdNew)
        Dim cmdLine As String
        If createdNew Then
            frmTray.LoadMe()

            'get command line args
            cmdLine = Command()

            ProcessCommandLineArgs(cmdLine)

            newThread.Start()
            ' This runs a message loop with no form. It returns after EndApp calls ExitThread on
            ' this thread, and only then is the mutex released.
            System.Windows.Forms.Application.Run()

            jobStatus.ReleaseMutex()
        Else
            If Len(Command()) > 0 Then
                CallNamedPipe(Command())
            End If
        End If
    End Sub
    Public Sub EndApp()
        If Not (frmTray Is Nothing) Then
            frmTray.Close()
        End If
        ' "EXIT" is sent through CallNamedPipe before the message loop is ended.
        CallNamedPipe("EXIT")
        System.Windows.Forms.Application.ExitThread()
    End Sub

    Public Sub ProcessCommandLineArgs(ByVal cmd As String)
        Dim cmdLine() As String
        If cmd.Length > 0 Then
            'get command line args
            If cmd.Contains(":") Then
                ' The expected form is "file:id", so "guide.chm:1050" calls ShowHelp("guide.chm",
                ' "1050"). A value with more colons, such as "C:\guide.chm:5", splits into three
                ' parts and shows nothing.
                cmdLine = cmd.Split(":")
                'make sure have a valid helpFile and helpContextId
                If cmdLine.Length = 2 Then
                    ShowHelp(cmdLine(0), cmdLine(1))
                End If
            End If
        End If

    End Sub

    Private Sub ShowHelp(ByVal helpFile As String, ByVal helpContextID As String)

        Dim i As Integer = 0

        Try

            ' The flag is reset for each request. EnumThreadWndProc sets it once the help window
            ' has been raised.
            SetForegroundDone = False
            ' The ID "32000" opens the help index instead of a topic.
            If helpContextID = "32000" Then
                ' helpFile is resolved relative to the application's directory.
                Help.ShowHelp(Nothing, My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, helpFile), HelpNavigator.Index)
            Else

                Help.ShowHelp(Nothing, My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, helpFile), HelpNavigator.TopicId, helpContextID)

            End If

            ' The loop polls at most 100 times, 100 ms apart (about 10 seconds). Each pass
            ' enumerates the windows of every thread in this process and stops as soon as the flag
            ' is set. Any exception, including one from Help.ShowHelp, is swallowed.
            i = 1
            Do
                If SetForegroundDone = True Then Exit Do
                Thread.Sleep(100)

                Dim m_ThreadCount As Integer
                For m_ThreadCount = 0 To Process.GetCurrentProcess.Threads.Count - 1
                    EnumThreadWindows(Process.GetCurrentProcess.Threads.Item(m_ThreadCount).Id, New EnumThreadWndProcDelegate(AddressOf EnumThreadWndProc), IntPtr.Zero)
                Next m_ThreadCount
                i = i + 1
            Loop Until i > 100

        Catch
            ' ignore any errors
        End Try
    End Sub
    Private Delegate Function EnumThreadWndProcDelegate(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
    ' Monitors threads attached to this project. Checks for window known as HH Parent. 
    ' When this window is found, it forces it to the foreground (see ForceForegroundWindow() )
    Public Function EnumThreadWndProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim cc As Short
        ' The buffer holds 201 characters, and 200 is passed as the maximum. GetClassName returns
        ' the count copied without the terminating null, and Left$ trims the buffer to that count.
        Dim ClassName As String = New String(ControlChars.NullChar, 201)
        'get the window classname
        cc = GetClassName(hWnd, ClassName, 200)
        ' is this a Htmlhelp window?
        If cc Then
            If Left$(ClassName, cc) = "HH Parent" Then
                ForceForegroundWindow(hWnd)
                SetForegroundDone = True
            End If
        End If
        ' Returning True keeps the enumeration going through the remaining windows, even after a
        ' match.
        Return True
    End Function

    ''' <summary>
    ''' The module-level flag is shared between ShowHelp's polling loop and the enumeration
    ''' callback.
    ''' </summary>
    Private SetForegroundDone As Boolean = False
    ' http://www.microsoft.com/technet/prodtechnol/winxppro/maintain/foreground.mspx
    Private Sub ForceForegroundWindow(ByVal hWnd As Integer)
        Dim CurrThreadId As Integer = 0
        Dim FrgThreadId As Integer = 0
        ' If the window is already in front, it is only reasserted.
        If hWnd = GetForegroundWindow() Then
            SetForegroundWindow(hWnd)
            BringWindowToTop(hWnd)
            Exit Sub
        End If

        ' Despite its name, CurrThreadId is the thread that owns the current foreground window.
        ' Attaching the input of that thread and the target's thread lets SetForegroundWindow move
        ' the foreground across threads.
        CurrThreadId = GetWindowThreadProcessId(GetForegroundWindow, 0)
        FrgThreadId = GetWindowThreadProcessId(hWnd, 0)

        If CurrThreadId <> FrgThreadId Then
            AttachThreadInput(CurrThreadId, FrgThreadId, True)
            SetForegroundWindow(hWnd)
            BringWindowToTop(hWnd)
            ' Passing 0 detaches the input queues again once the window is in front.
            AttachThreadInput(CurrThreadId, FrgThreadId, 0)
        Else
            SetForegroundWindow(hWnd)
            BringWindowToTop(hWnd)
        End If

    End Sub

    'API Declarations
    '----------------
    Private Declare Function EnumThreadWindows Lib "user32" (ByVal dwThreadId As Integer, ByVal lpfn As EnumThreadWndProcDelegate, ByVal lParam As IntPtr) As Boolean
    Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Public Declare Auto Function SetForegroundWindow Lib "USER32.DLL" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Auto Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByVal lpdwProcessId As Integer) As Integer
    Public Declare Auto Function AttachThreadInput Lib "user32" (ByVal hWnd As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Integer) As Integer
    Public Declare Auto Function GetForegroundWindow Lib "user32" () As Integer

End Module
