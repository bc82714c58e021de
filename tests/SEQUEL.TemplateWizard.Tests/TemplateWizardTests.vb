Imports System.Windows.Forms
Imports SEQUEL.Data
Imports SEQUEL.TemplateWizard
Imports Xunit

' Runs under xvfb: the wizard is started as 030's explorer starts it (frmExplorer.TemplatesAndPaste), on a template
' view whose columns and SQL clauses are what the host describes for it.
Public Class TemplateWizardTests
    Implements IDisposable

    ''' <summary>
    ''' This is what the template answers as its sqlStmt; the clauses in Template spell out the same
    ''' statement part by part.
    ''' </summary>
    Private Const TemplateSql As String = "SELECT CUSNO, NAME, AMT FROM QGPL/CUST WHERE AMT > 0"
    ''' <summary>
    ''' Each test gets a fresh wizard; Dispose releases the form that Show creates.
    ''' </summary>
    Private ReadOnly wizard As New clsTemplateWizard
    ''' <summary>
    ''' This holds the function name of each ViewPointRequest the wizard raises, in order.
    ''' </summary>
    Private ReadOnly requests As New List(Of String)

    Public Sub New()
        ' The handler takes its argument ByRef to match the event's signature.
        AddHandler wizard.ViewPointRequest, Sub(ByRef func As String) requests.Add(func)
        wizard.SequelConnection = Connection()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WizardFormRef stays Nothing in tests that only validate and never show the wizard.
        If wizard.WizardFormRef IsNot Nothing Then wizard.WizardFormRef.Dispose()
    End Sub

    ' The customer view QGPL/CUST as the host describes it; extraClauses adds clauses to its SQL.
    Private Shared Function Template(Optional extraClauses As Dictionary(Of SQLClauseType, String) = Nothing) As SEQUELobject
        ' These are the default clauses. extraClauses replaces or adds by key, so clgroup "GROUP
        ' BY NAME" turns the view into a grouping one.
        Dim clauses As New Dictionary(Of SQLClauseType, String) From {
            {SQLClauseType.clselect, "SELECT CUSNO, NAME, AMT"}, {SQLClauseType.clfrom, "FROM QGPL/CUST"}, {SQLClauseType.clwhere, "WHERE AMT > 0"}}
        If extraClauses IsNot Nothing Then
            For Each c In extraClauses
                clauses(c.Key) = c.Value
            Next
        End If
        Dim columns As New SEQUELcolumns()
        For Each c In {New With {.Name = "CUSNO", .Heading = "Customer", .Type = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED},
                       New With {.Name = "NAME", .Heading = "Name", .Type = SEQUELcolumn.ColumnDataTypes.COLUMN_CHAR},
                       New With {.Name = "AMT", .Heading = "Amount", .Type = SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED}}
            ' The headings are what the wizard's grids show as Field, so Row finds the filter and
            ' sort rows by "Customer", "Name" and "Amount".
            Dim column As SEQUELcolumn = columns.Add(c.Name)
            column.Sql = c.Name
            column.ColumnHeading1 = c.Heading
            column.ColumnType = c.Type
            column.ColumnLength = "10"
        Next
        ' Answers are keyed by member name, with properties in their get_/set_ form, and each
        ' function gets the call's arguments. SQLclause therefore looks up a(0) and gives "" for
        ' any clause the view lacks.
        Return HostAnswers.Wrap(View(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_Syntax", Function(a) "*SERVER"},
            {"isSQLfullyParsable", Function(a) True},
            {"get_SEQUELcolumns", Function(a) columns},
            {"get_sqlStmt", Function(a) TemplateSql},
            {"SQLclause", Function(a) If(clauses.ContainsKey(CType(a(0), SQLClauseType)), clauses(CType(a(0), SQLClauseType)), "")}})
    End Function

    ' A view as SEQUELobjects.Add makes a new one, with no host to load its definition from: the
    ' first load fails and is not tried again, so the view keeps what is set on it.
    Private Shared Function View() As SEQUELobject
        Dim v As New SEQUELobject() With {.SEQUELvariables = New SEQUELvariables()}
        Try
            ' Assigning the property to itself touches it only to set off that first load; the
            ' failure is expected and dropped.
            v.ExecJoinType = v.ExecJoinType
        Catch ex As Exception
        End Try
        Return v
    End Function

    ' A connection whose new views keep the statement they are given (no host parses it); their
    ' DataBase setter, which asks the connected host's DBMS version, leaves them as they are.
    Private Shared Function Connection() As SEQUELconnection
        ' Every Add gives a new view with syntax checking off, wrapped again so that its DataBase
        ' setter does nothing.
        Dim objects As SEQUELobjects = HostAnswers.Wrap(New SEQUELobjects(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"Add", Function(a)
                       Dim v As SEQUELobject = View()
                       v.DisableSyntaxChecking = True
                       Return HostAnswers.Wrap(v, New Dictionary(Of String, Func(Of Object(), Object)) From {
                           {"set_DataBase", Function(x) Nothing}})
                   End Function}})
        ' Only the SEQUELobjects getter is answered, always with the same wrapped collection, so
        ' each view added through this connection comes from the Add answer above.
        Return HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_SEQUELobjects", Function(a) objects}})
    End Function

    ' As frmExplorer.TemplatesAndPaste does it: validate the template, then show the wizard.
    Private Sub Start()
        Dim view As SEQUELobject = Template()
        wizard.BaseSequelObject = view
        ' Show is reached only after validation succeeds, and BaseSequelObject is set before
        ' validation, in that order.
        Assert.True(wizard.validateSelectedTemplate(view))
        wizard.Show()
    End Sub

    Private Function Find(Of T As Control)(parent As Control, name As String) As T
        ' The search takes in nested controls; index 0 throws when no control has that name, so a
        ' renamed control fails the test here.
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Click(button As String)
        Find(Of Button)(wizard.WizardFormRef, button).PerformClick()
    End Sub

    Private Function Page() As Control
        ' The current page is cast to Control so that Find can search it.
        Return CType(wizard.currentWizardPage, Control)
    End Function

    Private Shared Function Row(grid As DataGridView, field As String) As DataGridViewRow
        ' Single throws unless exactly one row carries that heading in its Field cell.
        Return grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Field").Value) = field)
    End Function

    ' Sets a cell as the user's edit does. .NET's grid then raises CurrentCellDirtyStateChanged;
    ' Mono's never raises it, so it is raised here.
    Private Shared Sub Edit(grid As DataGridView, cell As DataGridViewCell, value As Object)
        ' Making the cell current may open an editor; if it does, the editor's text takes the
        ' value, and otherwise the cell's formatted value is set.
        grid.CurrentCell = cell
        If grid.EditingControl IsNot Nothing Then
            grid.EditingControl.Text = CStr(value)
        Else
            CType(cell, IDataGridViewEditingCell).EditingCellFormattedValue = value
        End If
        ' The protected handler is reached through reflection, because it is not public.
        GetType(DataGridView).GetMethod("OnCurrentCellDirtyStateChanged", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ValidateSelectedTemplate_CopiesTheTemplateIntoTheNewView()
        Dim view As SEQUELobject = Template()

        Assert.True(wizard.validateSelectedTemplate(view))

        Assert.Same(view, wizard.BaseSequelObject)
        ' The wizard re-forms the statement: "WHERE AMT > 0" comes back as "WHERE AMT>0".
        Assert.Equal("SELECT CUSNO, NAME, AMT FROM QGPL/CUST WHERE AMT>0", wizard.NewSequelObject.sqlStmt)
        Assert.True(wizard.NewSequelObject.RunUsingSQL)
        ' A valid template raises exactly one request, SaveBaseViewToRecent.
        Assert.Equal({"SaveBaseViewToRecent"}, requests)
    End Sub

    <Fact>
    Public Sub ValidateSelectedTemplate_RefusesAGroupingViewWithAMessage()
        Dim view As SEQUELobject = Template(New Dictionary(Of SQLClauseType, String) From {{SQLClauseType.clgroup, "GROUP BY NAME"}})
        Dim messages As Integer = 0
        ' The refusal opens a modal message; each tick counts and closes every modal form open, so
        ' a count of 1 means one message was shown.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                        messages += 1
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()

        Dim valid As Boolean = wizard.validateSelectedTemplate(view)
        ' Disposing stops the timer once validation has returned.
        closer.Dispose()

        Assert.False(valid)
        Assert.Equal(1, messages)
        ' On refusal no new view is made and no request is raised.
        Assert.Null(wizard.NewSequelObject)
        Assert.Empty(requests)
    End Sub

    <Fact>
    Public Sub NextAndBack_StepThroughColumnsFiltersSortAndFinish()
        Start()
        Assert.IsType(Of ctl04_SelectColumns)(Page())
        ' Back is disabled on the first page and, further on, Next on the last; the pages run
        ' columns, filters, sort, finish.
        Assert.False(Find(Of Button)(wizard.WizardFormRef, "cmdBack").Enabled)
        Find(Of Button)(Page(), "cmdAllRight").PerformClick()

        Click("cmdNext")
        Assert.IsType(Of ctl05_Filters)(Page())
        Click("cmdNext")
        Assert.IsType(Of ctl06_SortResults)(Page())
        Click("cmdNext")
        Assert.IsType(Of ctl07_Finish)(Page())
        Assert.False(Find(Of Button)(wizard.WizardFormRef, "cmdNext").Enabled)
        Click("cmdBack")
        Assert.IsType(Of ctl06_SortResults)(Page())
        Click("cmdBack")
        Assert.IsType(Of ctl05_Filters)(Page())
        Click("cmdBack")
        Assert.IsType(Of ctl04_SelectColumns)(Page())
        ' Stepping back keeps the selection: all three columns moved by cmdAllRight are still in
        ' the selected grid.
        Assert.Equal(3, Find(Of DataGridView)(Page(), "grdFieldsSelected").Rows.Count)
    End Sub

    <Fact>
    Public Sub UpAndDown_LeaveASelectedBlockAtTheEdgeInItsOrder()
        Start()
        Find(Of Button)(Page(), "cmdAllRight").PerformClick()
        Dim selected = Find(Of DataGridView)(Page(), "grdFieldsSelected")
        Dim order = Function() selected.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("SelFieldName").Value)).ToArray()
        Dim fields As String() = order()
        ' The first case selects rows 0 and 1, already at the top, and presses Up; the second
        ' selects rows 1 and 2, at the bottom, and presses Down. Each time the order CUSNO, NAME,
        ' AMT must stay as it was.
        For Each block In {New With {.Rows = {0, 1}, .Button = "cmdUp"}, New With {.Rows = {1, 2}, .Button = "cmdDown"}}
            selected.ClearSelection()
            For Each i As Integer In block.Rows
                selected.Rows(i).Selected = True
            Next
            Find(Of Button)(Page(), block.Button).PerformClick()
            Assert.Equal(fields, order())
        Next
    End Sub

    <Fact>
    Public Sub Finish_BuildsTheViewSqlFromColumnsFiltersAndSort()
        Start()
        Dim available = Find(Of DataGridView)(Page(), "grdFieldsAvailable")
        available.ClearSelection()
        available.Rows(0).Selected = True
        available.Rows(2).Selected = True
        ' Rows 0 and 2 are CUSNO and AMT, so the SELECT lists only those two.
        Find(Of Button)(Page(), "cmdSelectedRight").PerformClick()
        Click("cmdNext")

        Dim filters = Find(Of DataGridView)(Page(), "grdFilter")
        ' Both filters are ticked and given a condition and a value; in the SQL they are joined
        ' with AND, and the template's own WHERE is kept in front of them in parentheses.
        For Each f In {New With {.Field = "Customer", .Condition = ">", .Value = "100"}, New With {.Field = "Name", .Condition = "=", .Value = "'SMITH'"}}
            Dim r As DataGridViewRow = Row(filters, f.Field)
            r.Cells("Selected").Value = True
            r.Cells("Condition").Value = f.Condition
            r.Cells("TestValue").Value = f.Value
        Next
        Click("cmdNext")

        Dim sort = Find(Of DataGridView)(Page(), "grdOrderBy")
        ' Amount is ticked for sorting and set to Descending, which gives ORDER BY AMT DESC.
        Edit(sort, Row(sort, "Amount").Cells("Selected"), True)
        Edit(sort, Row(sort, "Amount").Cells("SortType"), "Descending")
        Click("cmdNext")

        Assert.IsType(Of ctl07_Finish)(Page())
        ' Traced: SELECT from the two chosen columns, FROM from the template, "(AMT>0)" from the
        ' template's WHERE, "AND(CUSNO>100 AND NAME='SMITH')" from the filters, then the sort.
        Assert.Equal("SELECT CUSNO, AMT FROM QGPL/CUST WHERE (AMT>0) AND(CUSNO>100 AND NAME='SMITH') ORDER BY AMT DESC",
                     wizard.NewSequelObject.sqlStmt)
    End Sub

    <Theory>
    <InlineData("&NM")>
    <InlineData("&AB1")>
    Public Sub FilterValueDropdown_ShowsAVariableNameAsAVariable(name As String)
        ' Both names begin with &, the form the drop-down takes as a variable.
        Start()
        Find(Of Button)(Page(), "cmdAllRight").PerformClick()
        Click("cmdNext")
        Dim filters = Find(Of DataGridView)(Page(), "grdFilter")
        filters.CurrentCell = Row(filters, "Name").Cells("TestValue")
        ' The value is put in the Name row's TestValue cell, which is current, before the editor
        ' is opened.
        filters.CurrentCell.Value = name
        ' .NET's grid edits the cell with the column's ctlFilterTestValue; Mono's uses its own text box, so it is made here.
        Dim editor As New ctlFilterTestValue() With {.EditingControlDataGridView = filters}

        ' As a click on the value's drop-down arrow opens it.
        GetType(ctlFilterTestValue).GetMethod("ShowDropDownControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(editor, Nothing)

        ' The popup's value type reads Variable, and the name field keeps the value exactly as
        ' typed, & included.
        Assert.Equal("Variable", Find(Of ComboBox)(editor.TestValuePopup, "cboValueType").Text)
        Assert.Equal(name, Find(Of TextBox)(editor.TestValuePopup, "txtVarName").Text)
        ' The drop-down is closed so that its popup does not outlive the test.
        editor.toolDrop.Close()
    End Sub
End Class
