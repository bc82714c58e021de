Imports System.Reflection
Imports SEQUEL.Data
Imports Xunit

' The checks the variable prompt makes on a typed value before the view runs.
Public Class PromptValidationTests

    ' Types text into the prompt of one variable, as LoadPrompts lays it out, and returns the
    ' prompt's messages (empty when the value passes).
    Private Shared Function Validate(type As SEQUELvariable.ValidVariableTypes, length As String, rule As String, text As String) As String
        ' The view gets one variable, &V, with the given type, length and rule; the other Add
        ' arguments are left empty.
        Dim view As New SEQUELobject() With {.SEQUELvariables = New SEQUELvariables()}
        view.SEQUELvariables.Add("&V", type, length, "Value", "", rule, "", "", "")
        Dim formType As Type = GetType(SEQUELobject).Assembly.GetType("SEQUEL.Data.frmPromptVALVAVIA")
        Using form As IDisposable = CType(Activator.CreateInstance(formType), IDisposable)
            formType.GetField("tmpViewObj").SetValue(form, view)
            ' checkMulti holds a single False, one entry for prompt 0, and it is set before
            ' ValidateInput reads it.
            formType.GetField("checkMulti", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, New Boolean() {False})
            Dim box As Object = formType.GetProperty("_txtValue_0").GetValue(form)
            ' The value box of prompt 0 gets Tag "1" and the typed text.
            box.Tag = "1"
            box.Text = text
            ' ValidateInput takes the prompt index and a ByRef message. Reflection copies the
            ' message back into args(1), and a Nothing there reads as no message.
            Dim args As Object() = {0, ""}
            formType.GetMethod("ValidateInput").Invoke(form, args)
            Return If(CStr(args(1)), "")
        End Using
    End Function

    <Fact>
    Public Sub NumberWithSpecialValueRuleIsCheckedWithoutError()
        ' With length 5,1 and a SPCVAL(999) rule, both 12.5 and the special value 999 must pass
        ' with no message.
        Assert.Equal("", Validate(SEQUELvariable.ValidVariableTypes.Number, "5,1", "SPCVAL(999)", "12.5"))
        Assert.Equal("", Validate(SEQUELvariable.ValidVariableTypes.Number, "5,1", "SPCVAL(999)", "999"))
    End Sub

    <Fact>
    Public Sub NegativeNumberCountsItsDigitsWithoutTheSign()
        ' -9.5 has two digits, so it fits length 2,1 only if the minus sign is not counted. It
        ' also lies inside RANGE(-10 10).
        Assert.Equal("", Validate(SEQUELvariable.ValidVariableTypes.Number, "2,1", "RANGE(-10 10)", "-9.5"))
    End Sub

    <Fact>
    Public Sub UnquotedNameIsCheckedPastItsFirstCharacter()
        ' The hyphen comes after the first character, so it must still be reported. CUST01 must
        ' pass.
        Assert.Contains("Only A-Z, 0-9, @, $, #, and _ are allowed", Validate(SEQUELvariable.ValidVariableTypes.Name, "10", "CHECK(UC)", "AB-C"))
        Assert.Equal("", Validate(SEQUELvariable.ValidVariableTypes.Name, "10", "CHECK(UC)", "CUST01"))
    End Sub

End Class
