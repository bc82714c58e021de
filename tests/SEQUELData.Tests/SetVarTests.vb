Imports System.Reflection
Imports System.Text
Imports SEQUEL.Data
Imports Xunit

' The SETVAR entries a run sends the host for its variables: name, a three-digit length and the
' value, which server syntax gives the host as an SQL literal.
Public Class SetVarTests

    ''' <summary>
    ''' The view's private fields and the collection's hidden SEQUELObject property are set through
    ''' these flags.
    ''' </summary>
    Private Const Inside As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function SentFor(type As SEQUELvariable.ValidVariableTypes, value As String) As String
        Dim sent As New StringBuilder()
        ' ConvertToEBCDICBytes is answered by copying ASCII bytes into the given array at the
        ' given offset, so the sent entry reads as plain text.
        Dim connection As SEQUELconnection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SyntaxEnabled", Function(a) True}, {"DQFlush", Function(a) Nothing},
            {"ConvertToEBCDICBytes", Function(a)
                                         Encoding.ASCII.GetBytes(CStr(a(0))).CopyTo(CType(a(1), Byte()), CInt(a(2)))
                                         Return Nothing
                                     End Function},
            {"DQSndRcv", Function(a)
                             ' Every DQSndRcv payload is appended, so the result is all the text
                             ' the run sent.
                             sent.Append(a(2))
                             Return Nothing
                         End Function}})
        Dim view As New SEQUELobject()
        GetType(SEQUELobject).GetField("SQConnection", Inside).SetValue(view, connection)
        ' *SERVER syntax is the case in which values go to the host as SQL literals.
        GetType(SEQUELobject).GetField("mvarSyntax", Inside).SetValue(view, "*SERVER")
        Dim variables As New SEQUELvariables()
        view.SEQUELvariables = variables
        ' The collection is linked back to the view before the variable is added.
        GetType(SEQUELvariables).GetProperty("SEQUELObject", Inside).SetValue(variables, view)
        ' Every call uses length 30; only the type and the value vary.
        variables.Add("&NAME", type, "30", "", "", "", "", "", "").VariableValue = value
        GetType(SEQUELobject).GetMethod("AssembleSetVar", Inside).Invoke(view, {"MYVIEW"})
        Return sent.ToString()
    End Function

    <Fact>
    Public Sub ServerSyntax_DoublesEveryApostropheOfAStringOrListValue()
        ' After the name and its padding comes 013. That is the length of "O''Brien''s": 11
        ' characters plus the two double quotes.
        Assert.Equal("&NAME      013""O''Brien''s""", SentFor(SEQUELvariable.ValidVariableTypes.Qstring, "O'Brien's"))
        ' For a list, only the apostrophe inside O'Neil is doubled and the list's own quotes stay,
        ' giving 17 characters.
        Assert.Equal("&NAME      017'O''Neil','Smith'", SentFor(SEQUELvariable.ValidVariableTypes.Expr, "'O'Neil','Smith'"))
    End Sub

End Class
