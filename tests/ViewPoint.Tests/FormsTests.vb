' Every form of the program built once: InitializeComponent reads each resource the designer names.
Public Class FormsTests
    <Fact>
    Public Sub EveryFormOfTheProgramIsBuilt()
        Dim forms = GetType(ParseParameters).Assembly.GetTypes().Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract).OrderBy(Function(t) t.Name).ToList()
        Assert.Contains(forms, Function(t) t.Name = "frmExplorer")
        For Each formType As Type In forms
            Try
                CType(Activator.CreateInstance(formType, True), Form).Dispose()
            Catch ex As Exception
                Throw New Xunit.Sdk.XunitException(formType.Name & " is not built: " & ex.GetBaseException().ToString())
            End Try
        Next
    End Sub

    ' Tools > ViewPoint Options: Load copies the grid's Heading style into its Frozen style and then uses both.
    <Fact>
    Public Sub OptionsFormLoadsWithHeadingAndFrozenGridStyles()
        Using options As Form = CType(Activator.CreateInstance(GetType(ParseParameters).Assembly.GetType("ViewPoint.frmOptions"), True), Form)
            ' Load as showing the form runs it, with an error in it reaching the test rather than the program's error prompt.
            GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(options, {EventArgs.Empty})
            Dim styles As Object = CObj(options.Controls.Find("grdView", True).Single()).Styles
            Assert.True(styles.Contains("Heading") AndAlso styles.Contains("Frozen"))
        End Using
    End Sub

    Private Shared Function NewForm(name As String) As Form
        Return CType(Activator.CreateInstance(GetType(ParseParameters).Assembly.GetType(name), True), Form)
    End Function

    Private Shared Sub Raise(target As Object, handler As String, args As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ' File > Page Setup: a margin box that the user clears and leaves counts as no margin.
    <Fact>
    Public Sub PageSetupTakesAClearedMarginBox()
        Using form As Form = NewForm("ViewPoint.frmPage")
            Dim page As Object = form
            Raise(form, "OnLoad", EventArgs.Empty)
            page.txtBMarg.Text = ""
            Raise(page.txtBMarg, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("", page.txtBMarg.Text)
        End Using
    End Sub

    ' Output to a remote table: the database list's query fails (no host connection), the list says so
    ' instead of looping for ever.
    <Fact>
    Public Sub RemoteTableDatabaseListEndsWhenItsQueryFails()
        Using form As Form = NewForm("ViewPoint.frmOutTable"), closer As New Windows.Forms.Timer With {.Interval = 100}
            Dim table As Object = form
            table.tmpViewObj = New SEQUEL.Data.SEQUELobject()
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "Remote table").ToList().ForEach(Sub(box) box.Close())
            closer.Start()
            ' A list that never ends would hold the test for ever: it is stopped after 20 s.
            Dim test As Thread = Thread.CurrentThread
            Using watchdog As New Threading.Timer(Sub() test.Abort(), Nothing, 20000, Timeout.Infinite)
                Try
                    Raise(table.cboDatabase, "OnDropDown", EventArgs.Empty)
                    watchdog.Change(Timeout.Infinite, Timeout.Infinite)
                Catch ex As Exception When test.ThreadState.HasFlag(Threading.ThreadState.AbortRequested)
                    Thread.ResetAbort()
                    Throw New Xunit.Sdk.XunitException("the database list does not end")
                End Try
            End Using
            Assert.Equal({"<No Databases>"}, CType(table.cboDatabase.Items, ComboBox.ObjectCollection).Cast(Of String)())
        End Using
    End Sub
End Class
