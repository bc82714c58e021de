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
End Class
