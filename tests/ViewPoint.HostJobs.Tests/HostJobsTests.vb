Imports System.Reflection
Imports Microsoft.Win32

' 030's host and repository jobs over the stand-ins: the /RSP switch's messages on the listener's keyed data
' queue (the host refuses the product's authorization, VPTINIT, so its connect ends there), the
' repository login that the explorer's repository mode starts with, and, on a connection as after its sign-on,
' the explorer's map template item and its SEQUEL Defaults dialog, the email dialog and the library list.
Public Class HostJobsTests
    Implements IDisposable

    Private Shared ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ViewPoint.HostJobs.Tests")

    ' Host settings of their own (the product library also holds VPTTERM, which ends a session) with a fresh
    ' data-queue folder, and a registry of their own (Mono keeps the machine's keys under MONO_REGISTRY_PATH).
    Shared Sub New()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Dim settings As String = Path.Combine(folder, "ClientAccess.ini")
        File.WriteAllLines(settings, {"[ClientAccess]", "Systems=LOCALHOST", "DefaultSystem=LOCALHOST", "ClientCCSID=1252",
                                      "DataQueueFolder=dataqueues", "[LOCALHOST]", "CCSID=37", "ProductLibrary=SEQUEL",
                                      "ProductObjects=VPTINIT *PGM, VPTROUTER *PGM, VPTTERM *PGM", "Password.VPUSER=VPPASS"})
        Environment.SetEnvironmentVariable("CLIENTACCESS_SETTINGS", settings)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(folder, "registry"))
    End Sub

    <Fact>
    Public Sub RspSwitch_WritesItsAck_ThenItsErrAfterTheAuthorizationRefusal()
        ' The listener VPLISTEN as the listener installer (022) writes it, and its keyed data queue on the host.
        Dim listener As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\WOW6432Node\Sequel ViewPoint\VPTRMTCMD\VPLISTEN")
        listener.SetValue("Host", "LOCALHOST")
        listener.SetValue("UserID", "VPUSER")
        listener.SetValue("Password", New RaldeTec.frmMain().Encrypt("VPPASS", "LOCALHOST_Sequel"))
        Dim system As New cwbx.AS400SystemClass()
        system.Define("LOCALHOST")
        system.UserID = "VPUSER"
        system.Password = "VPPASS"
        Dim queue As New cwbx.KeyedDataQueueClass() With {.system = system, .LibraryName = "SEQUEL", .QueueName = "VPRSPDQ"}
        queue.Create(New cwbx.DataQueueAttributesClass() With {.MaxRecordLength = 1024, .KeyLength = 10})

        ViewPoint.ParseParameters.ParseParms("/RSP LOCALHOST,SEQUEL,VPRSPDQ,VP00000001,VPLISTEN /S:LOCALHOST /V:SEQUEL/MYVIEW /L:VPUSER,VPPASS")

        Dim converter As New cwbx.StringConverterClass()
        Dim key As Object = converter.ToBytes("VP00000001")
        Assert.StartsWith("ACKVPT0003", converter.FromBytes(queue.Read(key, cwbx.cwbdqSearchOrderEnum.cwbdqEqual, 0)))
        Assert.Equal("ERRVPT0005 Unable to initialize session.", converter.FromBytes(queue.Read(key, cwbx.cwbdqSearchOrderEnum.cwbdqEqual, 0)))
    End Sub

    <Fact>
    Public Sub RepositoryLogin_InItsWindow_RefusesAWrongPassword_ThenLoadsTheRepositoriesTheExplorerLists()
        ' The repository server stand-in with its own settings (user VPUSER, repository Sales) on a free port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", $"RepositoryServer.exe --folder ""{Path.Combine(folder, "repositories")}"" --port {port}") With
                                              {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            Assert.StartsWith("Listening on", server.StandardOutput.ReadLine())
            Dim sws As SEQUEL.Data.cSwsServer = New SEQUEL.Data.SEQUELconnections().SwsServer
            Assert.True(sws.ConnectToSwsServer($"http://127.0.0.1:{port}/"))
            ' The login window as the user fills it: first a wrong password (its refusal is closed), then the right
            ' one. OK is clicked after the tick, as Mono ticks no timer inside a tick.
            Dim passwords As New Queue(Of String)({"WRONG", "VPPASS"})
            Dim refusals As Integer
            Using answer As New Timer With {.Interval = 100}
                AddHandler answer.Tick, Sub()
                                            For Each window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
                                                If window.Text = "Error returned from SWS server." Then
                                                    refusals += 1
                                                    window.Close()
                                                ElseIf window.Text = "Sign on to the SEQUEL Web Server" AndAlso window.Enabled AndAlso passwords.Count > 0 Then
                                                    Dim boxes() As TextBox = window.Controls.OfType(Of TextBox)().ToArray()
                                                    boxes(0).Text = "VPUSER"
                                                    boxes(1).Text = passwords.Dequeue()
                                                    window.BeginInvoke(New Action(AddressOf CType(window.AcceptButton, Button).PerformClick))
                                                End If
                                            Next
                                        End Sub
                answer.Start()
                Assert.True(sws.ShowLogin())
            End Using
            Assert.Equal(1, refusals)
            Assert.Equal("Sign-on refused: user VPUSER or its password is not valid.", sws.ErrorMsg)
            Assert.Equal({"Sales"}, sws.Repositories.Select(Function(r) r.name))
        Finally
            server.Kill()
        End Try
    End Sub

    ' Scheduling a job on the host (IBM scheduling): weekdays chosen in place of a stored begin of month replace it.
    <Fact>
    Public Sub ScheduleOk_SavesWeekdaysOverAStoredBeginOfMonth()
        Dim view As SEQUEL.Data.SEQUELobject = HostAnswers.Wrap(New SEQUEL.Data.SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_sqlStmt", Function(a) ""}})
        view.SchedDay(SEQUEL.Data.SEQUELobject.ScheduleDay.SchFirst) = True
        Using form As Form = CType(Activator.CreateInstance(GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmSchedule"), True), Form),
              closer As New Timer With {.Interval = 100}
            ' Mono validates every box as a form closes, also the Robot tab's job name (empty here): its prompt is closed.
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "ViewPoint Scheduling").ToList().ForEach(Sub(box) box.Close())
            closer.Start()
            Dim schedule As Object = form
            schedule.tmpViewObject = view
            form.Show()
            schedule._optFrequency_1.Checked = True
            schedule._chkDay_1.Checked = True
            schedule.btnOK.PerformClick()
        End Using
        Assert.False(view.SchedDay(SEQUEL.Data.SEQUELobject.ScheduleDay.SchFirst))
        Assert.True(view.SchedDay(SEQUEL.Data.SEQUELobject.ScheduleDay.SchMon))
    End Sub

    Private Const Inside As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ' LOCALHOST's connection as after its sign-on, behind the licence check: the data layer's connections hand it
    ' out, and its objects list gives the view SEQUEL/MYVIEW with the columns the host describes.
    Private Shared Function SignedOn() As SEQUEL.Data.SEQUELconnection
        Dim columns As New SEQUEL.Data.SEQUELcolumns()
        columns.Add("CITY")
        Dim connection As SEQUEL.Data.SEQUELconnection = Nothing
        Dim view As SEQUEL.Data.SEQUELobject = HostAnswers.Wrap(New SEQUEL.Data.SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_ObjectType", Function(a) SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View}, {"get_ObjectLibrary", Function(a) "SEQUEL"},
            {"get_ObjectName", Function(a) "MYVIEW"}, {"get_SEQUELcolumns", Function(a) columns}, {"get_SEQUELconnection", Function(a) connection}})
        Dim objects As SEQUEL.Data.SEQUELobjects = HostAnswers.Wrap(New SEQUEL.Data.SEQUELobjects(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Add", Function(a) view}})
        connection = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SystemName", Function(a) "LOCALHOST"}, {"get_SEQUELVersion", Function(a) "11.09.999999"}, {"get_SEQUELobjects", Function(a) objects}})
        SEQUEL.Data.VPConnector.Connections = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnections(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Add", Function(a) connection}})
        Return connection
    End Function

    ' The explorer as its Load leaves it (LOCALHOST listed, design allowed), active on LOCALHOST.
    Private Shared Function SignedOnExplorer() As Form
        Dim form As Form = CType(Activator.CreateInstance(GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmExplorer"), True), Form)
        CType(form.GetType().GetField("existingSystems", Inside).GetValue(form), List(Of String)).Add("LOCALHOST")
        form.GetType().GetField("fbDesignAllowed", Inside).SetValue(form, True)
        form.GetType().GetProperty("ActiveConnection", Inside).SetValue(form, SignedOn())
        Return form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SEQUEL.Data.VPConnector.Connections = Nothing
    End Sub

    ' LOCALHOST's connection as the email dialog's job-log send sees it: each host command it runs is kept.
    Private Shared Function CommandsKept(commands As List(Of String)) As SEQUEL.Data.SEQUELconnection
        Dim connection As SEQUEL.Data.SEQUELconnection = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SystemName", Function(a) "LOCALHOST"}, {"set_SystemName", Function(a) Nothing}, {"get_UserID", Function(a) "VPUSER"},
            {"get_JobNumber", Function(a) "123456"}, {"get_EmailLibrary", Function(a) "ESEND"}, {"GetSpecialValues", Function(a) ""},
            {"RunAS400Command", Function(a)
                                    commands.Add(CStr(a(0)))
                                    Return CShort(0)
                                End Function}})
        SEQUEL.Data.VPConnector.Connections = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnections(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Add", Function(a) connection}})
        Return connection
    End Function

    <Fact>
    Public Sub EmailJoblog_SendsTheMessageAsTyped_AndLeavesItsBoxAsTyped()
        ' The job log mailed with a message that holds braces and a quote.
        Dim commands As New List(Of String)
        Dim type As Type = GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmASSend")
        Using send As Form = CType(Activator.CreateInstance(type, True), Form)
            type.GetField("formMode").SetValue(send, [Enum].Parse(type.GetField("formMode").FieldType, "JobLog"))
            type.GetField("ActiveConnection").SetValue(send, CommandsKept(commands))
            Dim message As Control = send.Controls.Find("txtMsg", True).Single()
            message.Text = "Totals {by region} aren't final"

            type.GetMethod("emailJoblog").Invoke(send, Nothing)

            Assert.Equal("Totals {by region} aren't final", message.Text)
        End Using
        Assert.Contains(commands, Function(c) c.StartsWith("ESEND/ESNDFILE ") AndAlso c.Contains("MSG('Totals {by region} aren''t final ')"))
    End Sub

    <Fact>
    Public Sub EmailDialog_ShowsTheStoredFormatAfterABlankOne_AndTheStoredNameWithOneExtension()
        ' A view last sent as SALES.PDF in Adobe PDF, whose format list holds a blank entry before that format.
        Dim view As SEQUEL.Data.SEQUELobject = HostAnswers.Wrap(New SEQUEL.Data.SEQUELobject(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_ObjectReturnType", Function(a) SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View}, {"get_ObjectType", Function(a) SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View},
            {"get_ObjectName", Function(a) "SALES"}, {"get_ASoutFileName", Function(a) "SALES.PDF"}, {"get_ASoutFileTypeStr", Function(a) "*PDF"},
            {"get_GetPCFormatDesc", Function(a) New String() {"Rich text (*.rtf)", "", "Adobe PDF (*.pdf)"}},
            {"get_GetPCFormatNames", Function(a) New String() {"*RTF", "", "*PDF"}}, {"get_EmailAddress", Function(a) "anna@mail.example"},
            {"get_EmailCC", Function(a) ""}, {"get_EmailBCC", Function(a) ""}, {"get_EmailSubject", Function(a) "Sales"}, {"get_EmailMessage", Function(a) ""}})
        Dim type As Type = GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmASSend")
        Using send As Form = CType(Activator.CreateInstance(type, True), Form)
            type.GetField("tmpViewObj").SetValue(send, view)
            GetType(Form).GetMethod("OnLoad", Inside).Invoke(send, {EventArgs.Empty})

            Assert.Equal("Adobe PDF (*.pdf)", send.Controls.Find("cboFileType", True).Single().Text)
            Assert.Equal("SALES.PDF", send.Controls.Find("txtFileName", True).Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub LibraryList_ShownAgain_AddsTheSelectedLibrary()
        ' The same dialog closed and shown again, as the explorer's Edit Library List shows it.
        Dim connection As SEQUEL.Data.SEQUELconnection = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SystemName", Function(a) "LOCALHOST"}, {"get_DftAllowCmd", Function(a) True}, {"GetLibraries", Function(a) Nothing}})
        Dim type As Type = GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmLibl")
        Dim added As String() = Nothing
        Using libl As Form = CType(Activator.CreateInstance(type, True), Form), answer As New Timer With {.Interval = 100}
            Dim shown As Integer
            AddHandler answer.Tick, Sub()
                                        If Not libl.Visible Then Return
                                        shown += 1
                                        If shown = 2 Then
                                            ' MYLIB picked in the list of all libraries, then the user list's Add button.
                                            Dim all As ListBox = CType(libl.Controls.Find("_lstLibl_3", True).Single(), ListBox)
                                            all.Items.Add("MYLIB")
                                            all.SelectedIndex = 0
                                            GetType(Control).GetMethod("OnLeave", Inside).Invoke(all, {EventArgs.Empty})
                                            CType(libl.Controls.Find("_btnAdd_2", True).Single(), Button).PerformClick()
                                            added = CType(libl.Controls.Find("_lstLibl_2", True).Single(), ListBox).Items.Cast(Of String)().ToArray()
                                        End If
                                        CType(libl.Controls.Find("btnCancel", True).Single(), Button).PerformClick()
                                    End Sub
            answer.Start()
            For i As Integer = 1 To 2
                type.GetProperty("ActiveConnection").SetValue(libl, connection)
                type.GetMethod("ShowLibl").Invoke(libl, Nothing)
            Next
        End Using
        Assert.Equal({"MYLIB"}, added)
    End Sub

    <Fact>
    Public Sub MapTemplateItem_ShownForAView_StartsTheMapWizardOnIt()
        ' The map DLLs looked for in the working folder, SEQUEL/MYVIEW typed, and a view's menus.
        Using explorer As Form = SignedOnExplorer()
            Dim type As Type = explorer.GetType()
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
            type.GetMethod("CheckMapTemplate", Inside).Invoke(explorer, Nothing)
            CType(type.GetProperty("cboLibrary", Inside).GetValue(explorer), ComboBox).Text = "SEQUEL"
            CType(type.GetProperty("txtView", Inside).GetValue(explorer), TextBox).Text = "MYVIEW"
            type.GetMethod("updateFileDesignMenus", Inside).Invoke(explorer, {"SQLVIEW"})
            Dim item As ToolStripMenuItem = CType(type.GetProperty("miUseMapTemplate").GetValue(explorer), ToolStripMenuItem)
            Assert.True(item.Available AndAlso item.Enabled)

            item.PerformClick()

            ' 025's wizard opens on the view's address page, its field list holding the view's columns.
            Using wizard As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Google Map Wizard")
                Dim fields As ListView = CType(wizard.Controls.Find("AvailableFieldsListView", True).Single(Function(c) c.Visible), ListView)
                Assert.Equal({"CITY"}, fields.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SequelDefaults_CaptionNamesTheSystem_AndTheClosedDialogLetsGoOfItsConnection()
        Dim caption As String = Nothing
        Dim dialog As Form = Nothing
        Using explorer As Form = SignedOnExplorer(), answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text.StartsWith("SEQUEL Defaults"))
                                        If dialog Is Nothing Then Return
                                        answer.Stop()
                                        ' The activation a window manager gives the shown dialog (plain Xvfb has none).
                                        GetType(Form).GetMethod("OnActivated", Inside).Invoke(dialog, {EventArgs.Empty})
                                        caption = dialog.Text
                                        dialog.Close()
                                    End Sub
            answer.Start()
            explorer.GetType().GetMethod("ShowDefaults").Invoke(explorer, Nothing)
        End Using
        Assert.Equal("SEQUEL Defaults for LOCALHOST", caption)
        Assert.Null(dialog.GetType().GetProperty("dftConnection").GetValue(dialog))
    End Sub

    ' Without the right to change defaults (DftChgDft) the user still pastes into the default view library, here
    ' SEQUEL selected in the tree with no library named: the paste opens its window (closed here, as no window
    ' manager activates it to start).
    <Fact>
    Public Sub Paste_IntoTheDefaultViewLibraryWithoutDftChgDft_OpensThePasteWindow()
        Dim pasteWindow As String = Nothing
        Using explorer As Form = SignedOnExplorer(), answer As New Timer With {.Interval = 100}
            Dim type As Type = explorer.GetType()
            Dim connection As Object = type.GetProperty("ActiveConnection", Inside).GetValue(explorer)
            type.GetProperty("ActiveConnection", Inside).SetValue(explorer, HostAnswers.Wrap(CType(connection, SEQUEL.Data.SEQUELconnection), New Dictionary(Of String, Func(Of Object(), Object)) From {
                {"get_DftChgDft", Function(a) False}, {"get_DftViewCrtLib", Function(a) "SEQUEL"}}))
            Dim tree As TreeView = CType(type.GetProperty("tvwAS400").GetValue(explorer), TreeView)
            tree.SelectedNode = tree.Nodes.Add("@LOCALHOST", "LOCALHOST").Nodes.Add("SEQUEL")
            type.GetField("LibraryNode", Inside).SetValue(explorer, tree.SelectedNode)
            ViewPoint.modViewPoint.CutCopySystem = "LOCALHOST"
            ViewPoint.modViewPoint.CutFlag = False
            ViewPoint.modViewPoint.CutCopyFromList = {New ViewPoint.modViewPoint.explorerObject With {.objLib = "QGPL"}, New ViewPoint.modViewPoint.explorerObject With {.objName = "MYVIEW"}}
            AddHandler answer.Tick, Sub()
                                        Dim window As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text = "Copying...")
                                        If window Is Nothing Then Return
                                        answer.Stop()
                                        pasteWindow = window.Text
                                        window.Close()
                                    End Sub
            answer.Start()
            type.GetMethod("PasteSelectedObjects").Invoke(explorer, {""})
        End Using
        Assert.Equal("Copying...", pasteWindow)
    End Sub

    ' A cut into QTEMP is a copy followed by a delete of the source: when the host refuses the copy, the source stays.
    <Fact>
    Public Sub CutIntoQtemp_WhoseCopyTheHostRefuses_DeletesNoSource()
        Dim commands As New List(Of String)
        Dim connection As SEQUEL.Data.SEQUELconnection = HostAnswers.Wrap(New SEQUEL.Data.SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SystemName", Function(a) "LOCALHOST"}, {"set_SystemName", Function(a) Nothing}, {"get_SEQUELVersion", Function(a) "11.09.999999"},
            {"RunAS400Command", Function(a)
                                    commands.Add(CStr(a(0)))
                                    Return 1S
                                End Function}})
        ViewPoint.modViewPoint.CutFlag = True
        ViewPoint.modViewPoint.CutCopyToLibrary = "QTEMP"
        ViewPoint.modViewPoint.CutCopyFromList = {New ViewPoint.modViewPoint.explorerObject With {.objLib = "SEQUEL"}, New ViewPoint.modViewPoint.explorerObject With {.objName = "MYVIEW"}}
        Using paste As Form = CType(Activator.CreateInstance(GetType(ViewPoint.ParseParameters).Assembly.GetType("ViewPoint.frmExplorerCutCopyPaste"), True), Form)
            paste.GetType().GetField("CurObjNumber", Inside).SetValue(paste, 1S)
            paste.GetType().GetProperty("PasteConnection").SetValue(paste, connection)
            paste.GetType().GetMethod("DoPaste").Invoke(paste, Nothing)
        End Using
        Assert.Equal({"CRTDUPSQL"}, commands.Select(Function(c) c.Split(" "c)(0)))
    End Sub

End Class
