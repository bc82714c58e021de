Imports Microsoft.Win32

' What the program keeps for its user under HKCU\SOFTWARE\SEQUEL ViewPoint.
Public Class SettingsTests
    ''' <summary>
    ''' A library saved for a system must come back from the same registry branch; the finally
    ''' removes the key so no test system is left in the user's settings.
    ''' </summary>
    <Fact>
    Public Sub LastLibrarySavedForASystemIsReadBack()
        Try
            ViewPoint.modDesignCommon.SaveLastLibrary("LASTLIBTEST", "SALESLIB")
            Assert.Equal("SALESLIB", ViewPoint.modDesignCommon.GetLastLibrary("LASTLIBTEST"))
        Finally
            ' The False means no exception if the key is missing, such as when the save failed
            ' before creating it.
            Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SEQUEL ViewPoint\LASTLIBTEST", False)
        End Try
    End Sub

    ' Tools > ViewPoint Options: keep-alive unchecked after its box was cleared, then OK, turns it off.
    <Fact>
    Public Sub OptionsOkTurnsKeepAliveOffWhenUncheckedWithItsBoxCleared()
        Dim general As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\SEQUEL ViewPoint\General")
        ' Value kinds are kept with the values, so a DWord or string option is restored with its
        ' own type.
        Dim saved = general.GetValueNames().ToDictionary(Function(name) name, Function(name) Tuple.Create(general.GetValue(name), general.GetValueKind(name)))
        Try
            ' A nonzero start means a 0 after OK can only come from the form's save.
            general.SetValue("KeepAlive", 300)
            Using form As Form = CType(Activator.CreateInstance(GetType(ParseParameters).Assembly.GetType("ViewPoint.frmOptions"), True), Form)
                Dim options As Object = form
                options.SystemName = "OPTIONSTEST"
                ' Load is run directly, as showing the form would run it, so the form reads its
                ' settings before the edits.
                GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
                options.txtKeepAlive.Text = ""
                CType(form.Controls.Find("chkKeepAlive", True).Single(), CheckBox).Checked = False
                form.GetType().GetMethod("cmdOK_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
            End Using
            Assert.Equal(0, CInt(general.GetValue("KeepAlive")))
        Finally
            ' The user's other options as they were before OK saved the form's values.
            For Each name As String In general.GetValueNames().Where(Function(n) Not saved.ContainsKey(n))
                ' This removes values that only OK's save created.
                general.DeleteValue(name)
            Next
            For Each value In saved
                general.SetValue(value.Key, value.Value.Item1, value.Value.Item2)
            Next
            general.Close()
        End Try
    End Sub
End Class
