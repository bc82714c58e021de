Imports System.Reflection
Imports System.Text.RegularExpressions
Imports SEQUEL.Data

' A template view as the connected host and its SQL parser describe it: its clauses split into the
' parser's tab-separated records, its columns, the FIELD.FILE columns each expression refers to and
' the fields of each file. Every other call goes to the real 003 objects.
Friend Class HostView
    Public ReadOnly Clauses As New Dictionary(Of SQLClauseType, String)
    Public ReadOnly Records As New Dictionary(Of SQLClauseType, String())
    Public DataBase As String = "*SEQUEL"
    Public ReadOnly FileFields As New Dictionary(Of String, String())
    Public ReadOnly Columns As New SEQUELcolumns()

    ' A parsed select record: field, file, then alias and derived expression in places 10 and 11.
    Public Shared Function SelectRecord(field As String, file As String, Optional fieldAlias As String = "", Optional derived As String = "") As String
        Return String.Join(vbTab, {field, file, "", "", "", "", "", "", "", "", fieldAlias, derived, ""})
    End Function

    Public Sub AddColumn(name As String, file As String, type As SEQUELcolumn.ColumnDataTypes)
        Dim column As SEQUELcolumn = Columns.Add(name)
        column.ColumnFile = file
        column.ColumnType = type
        column.ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_OUTPUT
    End Sub

    Public Function View() As SEQUELobject
        Dim real As New SEQUELconnection()
        Dim connection As SEQUELconnection = HostAnswers.Wrap(real, New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SEQUELVersion", Function(a) "11.09.999999"},
            {"GetFileFields", Function(a) SendFileFields(real, CStr(a(1)), CInt(a(4)))}})
        Dim v As New SEQUELobject() With {.SEQUELvariables = New SEQUELvariables()}
        Return HostAnswers.Wrap(v, New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_ObjectType", Function(a) SEQUELobject.ObjectTypeEnum.View},
            {"get_DataBase", Function(a) DataBase},
            {"isGrouping", Function(a) Clauses.ContainsKey(SQLClauseType.clgroup)},
            {"get_SEQUELconnection", Function(a) connection},
            {"get_SEQUELcolumns", Function(a) Columns},
            {"SQLclause", Function(a) If(Clauses.ContainsKey(CType(a(0), SQLClauseType)), Clauses(CType(a(0), SQLClauseType)), "")},
            {"SQLclauseArray", Function(a) If(Records.ContainsKey(CType(a(0), SQLClauseType)), {""}.Concat(Records(CType(a(0), SQLClauseType))).ToArray(), {""})},
            {"parseExpressionColumnRefs", Function(a) {""}.Concat(ColumnReferences(CStr(a(0))).Select(Function(r) vbTab & vbTab & vbTab & r)).ToArray()},
            {"doesExpContainAggFunction", Function(a) CStr(a(0)).StartsWith("SUM(") OrElse CStr(a(0)).StartsWith("COUNT(")}})
    End Function

    Private Shared Function ColumnReferences(expression As String) As IEnumerable(Of String)
        Return Regex.Matches(Regex.Replace(expression, "'[^']*'", "''"), "\b[A-Z][A-Z0-9_]*\.[A-Z][A-Z0-9_]*\b").Cast(Of Match)().Select(Function(m) m.Value)
    End Function

    ' The host answers a field list with one GotFileField event per field and an empty end marker.
    Private Function SendFileFields(connection As SEQUELconnection, file As String, target As Integer) As Object
        Dim handlers As [Delegate] = CType(GetType(SEQUELconnection).GetField("GotFileFieldEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(connection), [Delegate])
        Dim fields As String() = If(FileFields.ContainsKey(file), FileFields(file), {})
        For Each field As String In fields.Concat({""})
            handlers?.DynamicInvoke(field, "", "", "", "", "", "", target)
        Next
        Return Nothing
    End Function
End Class
