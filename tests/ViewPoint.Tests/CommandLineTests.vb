Imports BusinessObjects.CrystalReports.DotNetExternalCommand

' The command line and its .galrinor shortcut files, as ParseParms and LoadParms read them. No host
' takes a connection here (the host stand-in's licence check), so the rules end before a host call:
' an action's object is not displayed, and the values ParseParms set are read from its module.
Public Class CommandLineTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "ViewPoint"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Shared Function Field(name As String) As FieldInfo
        Return GetType(ParseParameters).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static)
    End Function

    Private Shared Function Value(name As String) As Object
        Return Field(name).GetValue(Nothing)
    End Function

    ''' <summary>Parses a command line in a fresh program and gives what it set, joined by "|".</summary>
    Private Shared Function Parse(line As String) As String
        For Each name As String In {"SystemName", "LibraryName", "viewName", "UserID", "Password", "MAX_RECORDS", "strTitle"}
            Field(name).SetValue(Nothing, "")
        Next
        ' The host's sign-on prompt for the action's system is closed as a user cancels it.
        MessagesClosed(Function()
                           ParseParameters.ParseParms(line)
                           Return True
                       End Function)
        Return String.Join("|", {"Action", "SystemName", "LibraryName", "viewName", "MAX_RECORDS", "strTitle", "UserID", "Password", "ASoutReplaceRecords"}.Select(Function(name) Value(name).ToString()))
    End Function

    ''' <summary>Runs work, closing at once each message box it shows.</summary>
    Private Shared Function MessagesClosed(Of T)(work As Func(Of T)) As T
        Using closer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(box) box.Close())
            closer.Start()
            Return work()
        End Using
    End Function

    <Theory>
    <InlineData("/S:SYS1 /L:JOE,SECRET /R:25 /T:Sales /O:no", "|SYS1|||0025|Sales|JOE|SECRET|False")>
    <InlineData("/V:SYS1/SALESLIB/SALESVIEW /R:7 /O:YES", "DisplaySEQUELobject|SYS1|SALESLIB|SALESVIEW|0007||||True")>
    <InlineData("/V:SALESLIB/SALESVIEW /R", "DisplaySEQUELobject|LOCALHOST|SALESLIB|SALESVIEW|-1||||True")>
    <InlineData("SALESVIEW", "DisplaySEQUELobject|LOCALHOST|*LIBL|SALESVIEW|||||True")>
    Public Sub SwitchLineSetsTheActionAndValues(line As String, expected As String)
        ' /V alone makes the display action, on the host list's default system when none is named;
        ' a bare name is a /V; only /O NO stops replacing records.
        Assert.Equal(expected, Parse(line))
    End Sub

    <Fact>
    Public Sub SetvarPassesVariableValues()
        Parse("/S:SYS1 /SETVAR((&CUST 100)(REGION 'EAST'))")
        Assert.Equal({"&CUST", "&REGION"}, modCommon.arrPassedVars.Skip(1))
        Assert.Equal({"100", "EAST"}, modCommon.arrpassedVals.Skip(1))
    End Sub

    <Fact>
    Public Sub SetvarQuotedValueKeepsItsParenthesis()
        Parse("/S:SYS1 /SETVAR((&NOTE 'X)')(REGION 'EAST'))")
        Assert.Equal({"&NOTE", "&REGION"}, modCommon.arrPassedVars.Skip(1))
        Assert.Equal({"X)", "EAST"}, modCommon.arrpassedVals.Skip(1))
    End Sub

    <Fact>
    Public Sub GalrinorFileNameRunsTheFileAsItsSwitchLine()
        Dim galrinor As String = Path.Combine(folder, "Sales.galrinor")
        File.WriteAllLines(galrinor, {"[Data]", "View=SYS1/SALESLIB/SALESVIEW", "Title=Sales", "NbrRcds=25", "[Variables]", "CUST=100", "[Function]", "Option=VIEW"})

        Assert.Equal(" /V:SYS1/SALESLIB/SALESVIEW /T:Sales /R:25 /SETVAR((&CUST 100))  /Q:N  ", ParseParameters.GetGALRINORSwitches(galrinor))
        ' A bare file name (as the shell passes it, with Windows separators) becomes /G:.
        Assert.Equal("DisplaySEQUELobject|SYS1|SALESLIB|SALESVIEW|0025|Sales|||True", Parse(galrinor.Replace("/", "\")))
    End Sub

    <Theory>
    <InlineData("Y", " /V:SYS1/SALESLIB/SALESVIEW /H /Q:N  ")>
    <InlineData("N", " /V:SYS1/SALESLIB/SALESVIEW  /Q:N  ")>
    Public Sub GalrinorFileOfAHiddenViewAddsTheHiddenSwitch(hidden As String, expected As String)
        ' The viewer saves Hidden=Y for a data view it did not show, Hidden=N for one it showed.
        Dim galrinor As String = Path.Combine(folder, "Sales.galrinor")
        File.WriteAllLines(galrinor, {"[Data]", "View=SYS1/SALESLIB/SALESVIEW", "Hidden=" & hidden, "[Function]", "Option=VIEW"})
        Assert.Equal(expected, ParseParameters.GetGALRINORSwitches(galrinor))
    End Sub

    <Fact>
    Public Sub GalrinorFileAfterGSwitchKeepsItsQuietMode()
        ' What follows the file's name on the line comes after the file's switches, so it must not
        ' carry a piece of ".galrinor" into the value of /Q:N.
        Dim galrinor As String = Path.Combine(folder, "Sales.galrinor")
        File.WriteAllLines(galrinor, {"[Data]", "View=SYS1/SALESLIB/SALESVIEW", "[Function]", "Option=VIEW", "QuietMode=N"})
        modCommon.appTaskVisible = True
        modCommon.msgLevel = 3
        Try
            Parse("/G:" & galrinor.Replace("/", "\"))
            Assert.Equal(0S, modCommon.msgLevel)
        Finally
            ' Later tests expect the quiet defaults, with no message box shown.
            modCommon.appTaskVisible = False
            modCommon.msgLevel = 0
        End Try
    End Sub

    <Fact>
    Public Sub ShortcutFormWritesAGalrinorFileThatLoadParmsReadsBack()
        ' The dashboard's way through the shortcut form: it writes a temporary .galrinor file through
        ' the INI Declares and hands back the switches LoadParms reads from it. The form is never
        ' shown, as the explorer's dashboard shortcut calls it.
        Dim shortcut As Object = Activator.CreateInstance(GetType(ParseParameters).Assembly.GetType("ViewPoint.frmShortCut"), True)
        shortcut.DashboardMode = True
        shortcut._optSwitch_0.Checked = True
        shortcut.txtWinTitle.Text = "Sales by region"
        shortcut.chkSwitch_Q.Checked = True

        shortcut.CreateShortCutGALRINOR("SYS1", "SALESLIB", "SALESVIEW")

        Assert.Equal(" /V:SYS1/SALESLIB/SALESVIEW /T:Sales by region  /Q:Y  ", shortcut.DashboardAction)
        shortcut.Dispose()
    End Sub

    <Fact>
    Public Sub ReportDesignerPlugInWritesAGalrinorFileThatLoadParmsReadsAsCrystalAddIn()
        Dim report As String = Path.Combine(folder, "Sales.rpt")
        File.WriteAllText(report, "<Report><Comments>&lt;*Do Not Remove (SYS1/SALESLIB/SALESRPT|)*&gt;</Comments></Report>")
        Dim plugIn As ICommandDll = New lanveLor.MyCommandDll()
        Dim save As ICommand = plugIn.getAllCommands().Single(Function(c) c.getDisplayName() = "Save Client Report")
        ' The plug-in opens the file with the shell, which has no program for it here.
        Assert.Equal(0, MessagesClosed(Function() plugIn.doCommand(save.getCommandID(), {report})))

        ' CRYSTALADDIN leaves nothing to run: the report's own comment names the view it is saved for
        ' (saving it then needs the host, and ends in the program's message).
        Assert.Equal("", MessagesClosed(Function() ParseParameters.GetGALRINORSwitches(Path.Combine(folder, "ViewPoint", "Sales.galrinor"))))
        Assert.Equal({"SYS1", "SALESLIB", "SALESRPT"}, {Value("SystemName"), Value("LibraryName"), Value("viewName")})
    End Sub
End Class
