' The rules RunViewProxy rests on when it turns a view's rows into the DataTable it hands on: the column
' type each host column gets, and the wait for a run that is not its own.
Public Class RunViewProxyTests

    ' A column as the host describes it for a view (DSNVIEW): type, length, decimals and edit code.
    Private Shared Function HostColumn(type As SEQUELcolumn.ColumnDataTypes, length As Short, decimals As Short, editCode As String) As SEQUELcolumn
        Dim column As New SEQUELcolumn() With {.ColumnName = "FLD", .ColumnType = type, .ColumnDataLength = length,
            .ColumnDataPrecision = decimals, .ColumnEditCode = editCode, .ColumnEditWord = "", .ColumnEditCurSym = "",
            .ColumnHeading1 = "", .ColumnHeading2 = "", .ColumnHeading3 = ""}
        Return column
    End Function

    <Theory>
    <InlineData(SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, 9, 2, "J", GetType(Double))>
    <InlineData(SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, 31, 0, "", GetType(Decimal))>
    <InlineData(SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, 4, 0, "", GetType(Short))>
    <InlineData(SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, 8, 0, "", GetType(Double))>
    <InlineData(SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, 8, 0, "Y", GetType(String))>
    Public Sub ResultColumn_TakesTheTypeOfTheHostColumn(type As SEQUELcolumn.ColumnDataTypes, length As Short, decimals As Short, editCode As String, expected As Type)
        Dim view As New SEQUELobject() With {.ObjectType = SEQUELobject.ObjectTypeEnum.View}
        Assert.Equal(expected, New FormattedColumn(view, HostColumn(type, length, decimals, editCode)).DataType)
    End Sub

    <Fact>
    Public Sub ResultColumn_OfAnotherDatabase_WithBlankEditCode_IsANumber()
        ' A view of a *LOCAL database, as its connected host reports it.
        Dim view As SEQUELobject = HostAnswers.Wrap(New SEQUELobject() With {.ObjectType = SEQUELobject.ObjectTypeEnum.View},
            New Dictionary(Of String, Func(Of Object(), Object)) From {{"get_DataBase", Function(a) "*LOCAL"}})
        Assert.Equal(GetType(Double), New FormattedColumn(view, HostColumn(SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED, 9, 2, " ")).DataType)
    End Sub

    ' A view of no system whose run the host answers at once with this return code and data.
    Private Shared Function AnsweredView(code As RequestReturnCodes, data As String, answered As Threading.ManualResetEvent) As SEQUELobject
        Dim view As New SEQUELobject() With {.ObjectType = SEQUELobject.ObjectTypeEnum.View}
        Return HostAnswers.Wrap(view, New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Run", Function(a)
                        view.RaiseRequestCompleteEvent(New Object() {code, data, 0})
                        answered.Set()
                        Return True
                    End Function},
            {"get_sqlStmt", Function(a) "SELECT * FROM SALES"}})
    End Function

    <Fact>
    Public Sub ViewRunThatSucceedsWithNoData_Ends()
        Using answered As New Threading.ManualResetEvent(False), proxy As New RunViewProxy()
            Dim run = CType(proxy.BeginInvoke(AnsweredView(RequestReturnCodes.Normal, "", answered), Nothing, Nothing), RunViewProxyResults)
            Assert.True(run.AsyncWaitHandle.WaitOne(5000))
            Assert.Equal("", run.ErrorMessage)
            Assert.Equal(RunViewProxyResultStatus.Success, run.CompleteStatus)
        End Using
    End Sub

    <Fact>
    Public Sub ViewRunWhoseRowsCannotBeRead_EndsFailed()
        Using answered As New Threading.ManualResetEvent(False), proxy As New RunViewProxy()
            ' Its open data path 1 cannot be read: the view has no system.
            Dim run = CType(proxy.BeginInvoke(AnsweredView(RequestReturnCodes.Normal, "1", answered), Nothing, Nothing), RunViewProxyResults)
            ' Set once the run's completion has been handled in full.
            Assert.True(answered.WaitOne(5000))
            Assert.Equal(RunViewProxyResultStatus.Failed, run.CompleteStatus)
            Assert.StartsWith("An error occurred: ", run.ErrorMessage)
        End Using
    End Sub

    <Fact>
    Public Sub EndInvoke_OfAnotherRun_IsRefused()
        Dim other As IAsyncResult = Task.FromResult(0)
        Dim refused = Assert.Throws(Of ArgumentException)(Sub() RunViewProxy.EndInvoke(other))
        Assert.Equal("Invalid type specified.", refused.Message)
    End Sub

End Class

' How a view built from a template keeps its FROM list: the template's tables that a condition refers to
' join the query's list once.
Public Class ViewFromListTests

    ' A view formatter as the template's parser answers it: each call named gets its answer.
    Private Class FormatterAnswers
        Inherits Runtime.Remoting.Proxies.RealProxy

        Private ReadOnly answers As Dictionary(Of String, Func(Of Object(), Object))

        Public Sub New(answers As Dictionary(Of String, Func(Of Object(), Object)))
            MyBase.New(GetType(IViewFormatAdaptor))
            Me.answers = answers
        End Sub

        Public Overrides Function Invoke(msg As Runtime.Remoting.Messaging.IMessage) As Runtime.Remoting.Messaging.IMessage
            Dim c = CType(msg, Runtime.Remoting.Messaging.IMethodCallMessage)
            Return New Runtime.Remoting.Messaging.ReturnMessage(answers(c.MethodName)(c.Args), Nothing, 0, c.LogicalCallContext, c)
        End Function
    End Class

    Private Shared Function Table(file As String) As IFromClauseInformation
        Return New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = file, .Correlation = ""}
    End Function

    <Fact>
    Public Sub ConditionOnAnUnqualifiedColumn_AddsTheTemplateTableThatHasIt()
        ' The template QGPL/ORDERS, QGPL/CUST; the condition's CITY is a field of CUST.
        Dim templateFrom As New List(Of IFromClauseInformation) From {Table("ORDERS"), Table("CUST")}
        Dim formatter = CType(New FormatterAnswers(New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"GetColumnReferences", Function(a) New List(Of ISelectClauseInformation) From {New SelectClauseInformationSEQUEL() With {.FieldName = "CITY", .FileName = ""}}},
            {"GetFromClause", Function(a) templateFrom},
            {"GetUnresolvedFieldFile", Function(a) If(CStr(a(0)) = "CITY", "CUST", "")}}).GetTransparentProxy(), IViewFormatAdaptor)
        Dim query As New QueryInformation()
        query.FromClause.Add(templateFrom(0))

        Call New ExpressionHelper().CheckReferences(New WhereClauseInformation() With {.WhereText = "CITY = 'LEEDS'"}, query, formatter)

        Assert.Equal({"ORDERS", "CUST"}, query.FromClause.Select(Function(f) f.File))
    End Sub

    <Fact>
    Public Sub TableWithNoCorrelation_IsFoundInAFromList()
        Dim listed As IFromClauseInformation = Table("ORDERS")
        ' As made without a correlation, which ToString writes as none.
        Dim asked As New FromClauseInformationSEQUEL() With {.Library = "QGPL", .File = "ORDERS"}
        Assert.Equal(0, New List(Of IFromClauseInformation) From {listed}.IndexOf(asked))
    End Sub

End Class
