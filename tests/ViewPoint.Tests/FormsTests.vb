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
End Class
