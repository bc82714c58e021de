Imports System.Collections.Concurrent
Imports System.Reflection
Imports ViewPoint

' The tray's start, listing and end, as its users meet them. The tray's files go under a test folder
' (XDG_CONFIG_HOME is Mono's application-data folder); a copy of sleep named ViewPnt stands for 030.
' Mono's Windows Forms post a thread's quit and timer messages through the thread that used them first,
' so every form of this process is made on one thread, as in the program.
Public Class TrayTests
    Implements IDisposable

    ''' <summary>
    ''' Shared temp folder for every test in the class; it becomes XDG_CONFIG_HOME, so the tray's
    ''' job file resolves to ConfigHome/SEQUEL ViewPoint/VPjobs.xml, and the copied ViewPnt
    ''' executable is kept here too.
    ''' </summary>
    Private Shared ReadOnly ConfigHome As String = Path.Combine(Path.GetTempPath(), "ViewPoint.Tray.Tests")
    ''' <summary>
    ''' Queue feeding the single forms thread; OnFormsThread adds to it and the loop in the shared
    ''' constructor takes from it in order.
    ''' </summary>
    Private Shared ReadOnly formsWork As New BlockingCollection(Of Action)
    Private ReadOnly started As New List(Of Process)

    ''' <summary>
    ''' Runs once before the class is first used, so the variable is set before any tray code reads
    ''' it, and child processes started later inherit it.
    ''' </summary>
    Shared Sub New()
        Directory.CreateDirectory(ConfigHome)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", ConfigHome)
        ' GetConsumingEnumerable blocks until work arrives, and nothing calls CompleteAdding, so
        ' the loop waits for the whole run; IsBackground keeps it from holding the process open at
        ' exit.
        Dim formsThread As New Thread(Sub()
                                          For Each work As Action In formsWork.GetConsumingEnumerable()
                                              work()
                                          Next
                                      End Sub) With {.IsBackground = True}
        ' The apartment state can only be set before Start; Windows Forms expects an STA thread.
        formsThread.SetApartmentState(ApartmentState.STA)
        formsThread.Start()
    End Sub

    ''' <summary>
    ''' Queues the work and returns a task that completes when the work has run; an exception from
    ''' the work faults the task, so assertions made on the forms thread reach the caller through
    ''' Wait.
    ''' </summary>
    Private Shared Function OnFormsThread(work As Action) As Task
        Dim done As New TaskCompletionSource(Of Boolean)
        formsWork.Add(Sub()
                          Try
                              work()
                              done.SetResult(True)
                          Catch ex As Exception
                              done.SetException(ex)
                          End Try
                      End Sub)
        Return done.Task
    End Function

    ''' <summary>
    ''' Wait rethrows a fault from the work; a false result means the work did not finish within 30
    ''' seconds.
    ''' </summary>
    Private Shared Sub RunOnFormsThread(work As Action)
        Assert.True(OnFormsThread(work).Wait(30000), "the forms thread stayed busy")
    End Sub

    <Fact>
    Public Sub SecondStartHandsItsCommandLineToTheRunningFirst()
        Dim viewPnt As Process = StartViewPnt()
        ' Main runs as a task on the forms thread, because it keeps running as the tray until the
        ' end of the test.
        Dim first As Task = OnFormsThread(AddressOf modMain.Main)
        ' The pipe listener thread is read from modMain's private shared field by reflection;
        ' GetValue(Nothing) reads a shared field.
        Dim listener As Thread = CType(GetType(modMain).GetField("newThread", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Thread)
        Assert.True(SpinWait.SpinUntil(Function() listener.IsAlive, 30000), "the first start opened no pipe")
        Thread.Sleep(500)

        ' A separate mono process gets "EXIT" as its command line; it must end on its own because
        ' the first start is already running.
        Dim second As Process = StartTray("EXIT")
        Assert.True(second.WaitForExit(30000), "the second start went on as a tray of its own")
        ' The first start's pipe listener ends on the command line "EXIT".
        Assert.True(listener.Join(10000), "the first start got no command line")

        ' With no ViewPnt left, the first tray ends at its next check, which the 20-second wait
        ' allows for.
        viewPnt.Kill()
        Assert.True(first.Wait(20000), "the first start did not end")
    End Sub

    <Fact>
    Public Sub TrayListsTheJobsOfRunningProcessesFromVPjobsXml()
        Dim tray As frmTray = MakeTray()
        Assert.Equal(Path.Combine(ConfigHome, "SEQUEL ViewPoint", "VPjobs.xml"), modStatus.mvarFilename)
        ' Two entries carry this test process's id, so they count as running; the middle one names
        ' a process that has already ended.
        File.WriteAllText(modStatus.mvarFilename, "<connections>" &
            Connection(Process.GetCurrentProcess().Id, "SYS1", "123456", "QUSER") &
            Connection(EndedProcessId(), "OLDSYS", "000001", "QUSER") &
            Connection(Process.GetCurrentProcess().Id, "SYS2", "654321", "JOE") & "</connections>")

        RunOnFormsThread(Sub() tray.cmsTray.Show(0, 0))

        ' The first two menu items come before the listing; each job reads "system (user/job)",
        ' for example SYS1 (QUSER/123456), in file order.
        Assert.Equal({"SYS1 (QUSER/123456)", "SYS2 (JOE/654321)"}, tray.cmsTray.Items.Cast(Of ToolStripItem).Skip(2).Select(Function(i) i.Text))
        ' The entry of the ended process is dropped from the file as well.
        Assert.DoesNotContain("OLDSYS", File.ReadAllText(modStatus.mvarFilename))
        ' The form is disposed on the thread that created it.
        RunOnFormsThread(AddressOf tray.Dispose)
    End Sub

    <Fact>
    Public Sub TrayShowsNoActiveConnectionsWhenNoListedProcessRuns()
        Dim tray As frmTray = MakeTray()
        File.WriteAllText(modStatus.mvarFilename, "<connections>" & Connection(EndedProcessId(), "OLDSYS", "000001", "QUSER") & "</connections>")

        RunOnFormsThread(Sub() tray.cmsTray.Show(0, 0))

        Assert.Equal("<no active connections>", tray.cmsTray.Items(2).Text)
        ' Two leading items plus the single placeholder.
        Assert.Equal(3, tray.cmsTray.Items.Count)
        RunOnFormsThread(AddressOf tray.Dispose)
    End Sub

    <Fact>
    Public Sub TrayEndsOnceNoViewPntProcessRuns()
        Dim viewPnt As Process = StartViewPnt()
        Dim tray As Process = StartTray("")
        ' The tray looks every 4 seconds.
        Assert.False(tray.WaitForExit(9000), "the tray ended while ViewPnt ran")
        viewPnt.Kill()
        Assert.True(tray.WaitForExit(15000), "the tray went on after ViewPnt ended")
        Assert.Equal(0, tray.ExitCode)
    End Sub

    <Fact>
    Public Sub SystemLeftForAnotherThatFailsToOpen_IsOpenedAgain()
        ' Systems as the tray finds them in the registry: TRAYSYSA has a product library, TRAYSYSB none.
        Dim systems As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\SEQUEL ViewPoint")
        systems.CreateSubKey("TRAYSYSA").SetValue("ProductLibrary", "SEQUELU")
        ' False means no error if TRAYSYSB is already absent.
        systems.DeleteSubKeyTree("TRAYSYSB", False)
        Dim opened As New List(Of Boolean)
        RunOnFormsThread(Sub()
                             ' The user cancels the message that TRAYSYSB has no product library.
                             Dim cancel As New System.Windows.Forms.Timer With {.Interval = 100}
                             AddHandler cancel.Tick, Sub()
                                                         For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                                             f.DialogResult = DialogResult.Cancel
                                                         Next
                                                     End Sub
                             cancel.Start()
                             ' TRAYSYSA, then the failing TRAYSYSB, then TRAYSYSA again shows that
                             ' a failed switch does not block reopening the earlier system.
                             For Each system As String In {"TRAYSYSA", "TRAYSYSB", "TRAYSYSA"}
                                 opened.Add(modStatus.OpenSystem(system))
                             Next
                             cancel.Dispose()
                         End Sub)
        systems.DeleteSubKeyTree("TRAYSYSA", False)

        Assert.Equal({True, False, True}, opened)
        Assert.Equal("Provider=IBMDA400;Data Source=TRAYSYSA;", modStatus.cn.ConnectionString)
    End Sub

    Private Shared Function MakeTray() As frmTray
        Dim tray As frmTray = Nothing
        RunOnFormsThread(Sub() tray = New frmTray())
        Return tray
    End Function

    ''' <summary>
    ''' The values go into attributes unescaped, so they must contain no quotes, &lt; or &amp;; Now
    ''' fills the time attribute.
    ''' </summary>
    Private Shared Function Connection(processId As Integer, system As String, job As String, user As String) As String
        Return String.Format("<process ID=""{0}""><system name=""{1}"" job=""{2}"" user=""{3}"" time=""{4}""/></process>",
                             processId, system, job, user, Now)
    End Function

    ''' <summary>
    ''' Starts and waits for `true`, so the returned id belongs to no running process unless the
    ''' system has already reused it.
    ''' </summary>
    Private Function EndedProcessId() As Integer
        Dim ended As Process = Process.Start("true")
        ended.WaitForExit()
        Return ended.Id
    End Function

    ''' <summary>
    ''' The copy is made once and reused; the process name ViewPnt is what the tray looks for, and
    ''' 120 seconds is longer than any test that uses it.
    ''' </summary>
    Private Function StartViewPnt() As Process
        Dim copy As String = Path.Combine(ConfigHome, "ViewPnt")
        If Not File.Exists(copy) Then Process.Start("cp", "/bin/sleep " & copy).WaitForExit()
        Return Track(Process.Start(copy, "120"))
    End Function

    Private Function StartTray(commandLine As String) As Process
        ' The assembly path is quoted so that spaces in it survive; with UseShellExecute False the
        ' child inherits this process's environment.
        Dim start As New ProcessStartInfo("mono", """" & GetType(modMain).Assembly.Location & """ " & commandLine) With {.UseShellExecute = False}
        Return Track(Process.Start(start))
    End Function

    Private Function Track(p As Process) As Process
        started.Add(p)
        Return p
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In started
            If Not p.HasExited Then p.Kill()
        Next
        ' A finished first start's mutex handle goes with its collection, as on Windows.
        GC.Collect()
        ' Waits for the finalizers the collection queued, so the next test starts after they have
        ' run.
        GC.WaitForPendingFinalizers()
    End Sub

End Class
