''' <summary>
''' The plug-in as the report designer drives it: "Save Client Report" on a report. The plug-in shows
''' its failures in message boxes (the shell has no program for .galrinor files here), so these
''' tests need a display (xvfb-run) and close every message box at once.
''' </summary>
Public Class MyCommandDllTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly report As String = Path.Combine(folder, "Sales.rpt")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "ViewPoint"))
        File.WriteAllText(report, "report")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ' Runs the designer's doCommand for the plug-in's "Save Client Report" command.
    Private Shared Function SaveClientReport(ByVal arguments() As Object) As Integer
        Dim plugIn As ICommandDll = New MyCommandDll()
        Dim save As ICommand = plugIn.getAllCommands().Single(Function(c) c.getDisplayName() = "Save Client Report")
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            box.Close()
                                        Next
                                    End Sub
            closer.Start()
            Return plugIn.doCommand(save.getCommandID(), arguments)
        End Using
    End Function

    <Fact>
    Public Sub SaveClientReportCopiesReportAndWritesCrystalAddInGalrinorFile()
        Assert.Equal(0, SaveClientReport({report}))

        Assert.Equal("report", File.ReadAllText(Path.Combine(folder, "ViewPoint", "Sales.rpt")))
        Assert.Equal({"[Function]", "Option=CRYSTALADDIN"}, File.ReadAllLines(Path.Combine(folder, "ViewPoint", "Sales.galrinor")))
    End Sub

    <Fact>
    Public Sub CommandWithoutReportArgumentFailsToTheDesigner()
        Dim failure = Assert.Throws(Of DotNetExternalCommandException)(Function() SaveClientReport(New Object() {}))
        Assert.IsType(Of IndexOutOfRangeException)(failure.InnerException)
    End Sub
End Class
