Imports System.Runtime.InteropServices

' The program's start as its users meet it: ViewPnt.exe run by mono on an X display of its own (Xvfb),
' its windows found through libX11 and closed as a window manager closes them (WM_DELETE_WINDOW).
Public Class StartTests
    Implements IDisposable

    Private Const ExplorerTitle As String = "ViewPoint"
    Private Const SplashTitle As String = "Form1"
    Private Const IsViewable As Integer = 2
    Private Const ClientMessage As Long = 33

    Private Delegate Function XErrorHandler(ByVal display As IntPtr, ByVal errorEvent As IntPtr) As Integer
    Private Declare Function XSetErrorHandler Lib "libX11.so.6" (ByVal handler As XErrorHandler) As IntPtr
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As String) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    Private Declare Function XGetWindowAttributes Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, <Out> ByVal attributes As Integer()) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByRef name As IntPtr) As Integer
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Integer) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Integer, ByVal mask As IntPtr, ByVal ev As Long()) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal data As IntPtr) As Integer

    ' A window may go between its listing and the next question about it (BadWindow): Xlib's own
    ' handler would end this process.
    Private Shared ReadOnly ignoreErrors As XErrorHandler = Function(display, errorEvent) 0

    Private ReadOnly dataHome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly server As Process
    Private ReadOnly display As IntPtr
    Private ReadOnly startInfo As ProcessStartInfo
    Private program As Process

    Public Sub New()
        server = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -nolisten tcp -screen 0 1280x1024x24") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' With -displayfd the server writes its display number once it takes connections.
        Dim name As String = ":" & server.StandardOutput.ReadLine().Trim()
        XSetErrorHandler(ignoreErrors)
        display = XOpenDisplay(name)
        Assert.NotEqual(IntPtr.Zero, display)
        ' The README's start in the test's folder, where the build put the program and its stand-ins.
        startInfo = New ProcessStartInfo("mono") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        startInfo.EnvironmentVariables("DISPLAY") = name
        startInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        startInfo.EnvironmentVariables("XDG_DATA_HOME") = dataHome
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If program IsNot Nothing AndAlso Not program.HasExited Then program.Kill()
        XCloseDisplay(display)
        server.Kill()
        If Directory.Exists(dataHome) Then Directory.Delete(dataHome, True)
    End Sub

    ''' <summary>The viewable top-level windows of the display, by title.</summary>
    Private Function Windows() As List(Of KeyValuePair(Of IntPtr, String))
        Dim result As New List(Of KeyValuePair(Of IntPtr, String))
        Dim root, parent, children As IntPtr
        Dim count As Integer
        If XQueryTree(display, XDefaultRootWindow(display), root, parent, children, count) = 0 Then Return result
        For i As Integer = 0 To count - 1
            Dim window As IntPtr = Marshal.ReadIntPtr(children, i * IntPtr.Size)
            ' XWindowAttributes on 64 bits: map_state is the int at byte 92.
            Dim attributes(63) As Integer
            Dim name As IntPtr
            If XGetWindowAttributes(display, window, attributes) <> 0 AndAlso attributes(23) = IsViewable AndAlso XFetchName(display, window, name) <> 0 Then
                result.Add(New KeyValuePair(Of IntPtr, String)(window, Marshal.PtrToStringAnsi(name)))
                XFree(name)
            End If
        Next
        If children <> IntPtr.Zero Then XFree(children)
        Return result
    End Function

    Private Sub Close(window As IntPtr)
        ' An XClientMessageEvent in 8-byte slots: type, serial, send_event, display, window,
        ' message_type, format, data.l(0) = WM_DELETE_WINDOW.
        Dim ev(23) As Long
        ev(0) = ClientMessage
        ev(2) = 1
        ev(3) = display.ToInt64()
        ev(4) = window.ToInt64()
        ev(5) = XInternAtom(display, "WM_PROTOCOLS", 0).ToInt64()
        ev(6) = 32
        ev(7) = XInternAtom(display, "WM_DELETE_WINDOW", 0).ToInt64()
        XSendEvent(display, window, 0, IntPtr.Zero, ev)
        XFlush(display)
    End Sub

    ''' <summary>
    ''' Starts the program with the switches and waits for its explorer. Messages on the way (the
    ''' failed sign-on to the host stand-in's system) are closed as a user would. Returns the
    ''' titles seen before the explorer.
    ''' </summary>
    Private Function StartUntilExplorer(switches As String) As List(Of String)
        startInfo.Arguments = ("ViewPnt.exe " & switches).Trim()
        program = Process.Start(startInfo)
        Dim seen As New List(Of String)
        Dim explorer As Boolean = WaitFor(Function()
                                              For Each w In Windows()
                                                  If w.Value = ExplorerTitle Then Return True
                                                  If Not seen.Contains(w.Value) Then seen.Add(w.Value)
                                                  If w.Value <> SplashTitle Then Close(w.Key)
                                              Next
                                              Return False
                                          End Function)
        Assert.True(explorer, "no explorer shown; seen: " & String.Join(", ", seen))
        Return seen
    End Function

    Private Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(90)
        Do Until condition()
            If Now > deadline Or program.HasExited Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    Private Sub CloseExplorerAndWaitForTheEnd()
        Close(Windows().Single(Function(w) w.Value = ExplorerTitle).Key)
        Assert.True(program.WaitForExit(30000), "the program went on after its explorer closed")
    End Sub

    <Fact>
    Public Sub StartShowsSplashThenExplorerAndClosingTheExplorerEndsTheProgram()
        Dim seen As List(Of String) = StartUntilExplorer("")
        Assert.Equal(SplashTitle, seen.First())
        CloseExplorerAndWaitForTheEnd()
    End Sub

    <Theory>
    <InlineData("/Y", False)>
    <InlineData("/Z:Q", True)>
    Public Sub MainSwitchesYAndZQStillOpenTheExplorer(switches As String, logs As Boolean)
        StartUntilExplorer(switches)
        CloseExplorerAndWaitForTheEnd()
        ' /Z:Q turns logging on without asking and reaches the rest of Main as /Z.
        Dim logFolder As String = Path.Combine(dataHome, "Viewpoint", "Logs")
        Dim logged As String = If(Directory.Exists(logFolder), String.Concat(Directory.GetFiles(logFolder, "VPlog_*.txt").Select(AddressOf File.ReadAllText)), "")
        Assert.Equal(logs, logged.Contains("Main: ViewPoint Command: [/Z]"))
    End Sub

    <Fact>
    Public Sub QuestionMarkShowsTheSwitchHelpAndEnds()
        startInfo.Arguments = "ViewPnt.exe /?"
        program = Process.Start(startInfo)
        Dim help As KeyValuePair(Of IntPtr, String) = Nothing
        Assert.True(WaitFor(Function()
                                help = Windows().FirstOrDefault(Function(w) w.Value = "ViewPoint Command Line Switches")
                                Return help.Value IsNot Nothing
                            End Function), "no switch help shown")
        Close(help.Key)
        Assert.True(program.WaitForExit(30000), "the program went on after the switch help")
    End Sub
End Class
