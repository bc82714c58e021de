Imports SEQUEL.Data

Namespace SEQUEL.TemplateWizard
''' <summary>
''' Builds the wizard's working data: the template lists, validation of the chosen template, the
''' view_field list taken from its columns, and the SQL rebuilt from the user's choices.
''' </summary>
Module modData

    ''' <summary>
    ''' WithEvents so that GotAS400object receives this connection's events. Both load routines
    ''' reassign it, and events then come from the last connection passed in.
    ''' </summary>
    Private WithEvents Con As SEQUELconnection
    Private GettingTemplates As Boolean = False

    ''' <summary>
    ''' Does not return until GotAS400object receives the empty object name that ends the list.
    ''' Until then it keeps pumping the message loop.
    ''' </summary>
    Friend Sub Load_HostTemplateList(ByRef SequelConnection As SEQUELconnection)
        'Purpose: load Templates into an array for displaying on the Selection form.
        'Inputs:  SequelConnection.
        'Returns: Nothing
        '
        Con = SequelConnection

        templateList = New List(Of struct_template)

        ' Only when AssistanceLevel is not 9 does the list begin with the "NONE" entry that skips
        ' the wizard.
        If (Con.AssistanceLevel <> enum_AssistanceLevel.Level9_NoWizard) Then
            'Add a selection to view available fields.
            Dim tmpStruct As struct_template
            tmpStruct = New struct_template
            tmpStruct.UserspaceLibrary = "NONE"
            tmpStruct.UserspaceName = "Don't use wizard"
            tmpStruct.description = "Blank View"
            templateList.Add(tmpStruct)
        End If

        ' Results do not come back from this call. Each object arrives through GotAS400object.
        Con.GetAS400objects(Con.DftTemplateLib, "", "*USRSPC", "SQLVIEW*", 0)

        ' The loop only exits when GotAS400object clears this flag. DoEvents keeps the UI thread
        ' processing messages while it waits.
        GettingTemplates = True
        Do While GettingTemplates
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' An empty ObjectName marks the end of the list and releases the wait loop in
    ''' Load_HostTemplateList. Only objects whose subtype starts with SQLVIEW are added.
    ''' </summary>
    Public Sub GotAS400object(ByRef library As String, _
                             ByRef ObjectName As String, _
                             ByRef ObjectType As String, _
                             ByRef ObjectSubtype As String, _
                             ByRef ObjectText As String, _
                             ByRef EventTarget As Integer) Handles Con.GotAS400object
        If (ObjectName <> "") Then
            If ObjectSubtype.StartsWith("SQLVIEW") Then
                Dim tmptext As String
                tmptext = ObjectText
                If tmptext = "" Then
                    tmptext = ObjectName
                Else
                    tmptext = tmptext & " (" & ObjectName & ")"
                End If
                Dim tmpStruct As struct_template
                tmpStruct = New struct_template
                tmpStruct.UserspaceLibrary = library
                tmpStruct.UserspaceName = ObjectName
                tmpStruct.description = ObjectText
                templateList.Add(tmpStruct)
            End If
        Else
            GettingTemplates = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the vptview children of the current repository folder. If that fails, the folder is
    ''' reset to "" and the load is tried once more, and the result of that second attempt is not
    ''' checked.
    ''' </summary>
    Friend Sub Load_RepoTemplateList(ByRef SequelConnection As SEQUELconnection)
        'Purpose: given an AS400, get a list of SQLVIEWs matching the search
        'criteria and load it into an array for displaying on the Selection
        'Form.
        '
        Con = SequelConnection


        If Con.SwsRepository.LoadChildren(Con.SwsRepository.CurrentFolder, _
                                          "vptview") Then
            'repo list loaded successfully
        Else
            'repo is probably dirty.  Try the reload.
            Con.SwsRepository.CurrentFolder = ""
            Con.SwsRepository.LoadChildren(Con.SwsRepository.CurrentFolder, _
                                           "vptview")
        End If



    End Sub

    ''' <summary>
    ''' Checks run in the order shown, and the first failure returns False. BaseSequelObject is
    ''' assigned before the checks, so a rejected view still replaces the previous base.
    ''' </summary>
    Public Function validateSelectedTemplate(ByRef newSequelObject As SEQUELobject) As Boolean
        'Purpose: Given the template view, verify that it is workable with
        '        the wizard and save it as the baseSequelObject.
        'Inputs:  newSequelObject
        'Returns: True if the SQL in the sequelobject conforms to the
        '         statement generated by the wizard.  False if it doesn't
        '         and the wizard can't manage it.
        If newSequelObject Is Nothing Then
            MessageBox.Show("The Wizard is unable to use this View as a template. Unable to create the Sequel Object.")
            Return False
        End If

        wizCls.BaseSequelObject = newSequelObject

        ' A *SEQUEL-syntax view closes this wizard and asks for "OldTemplateWizard" instead. No
        ' message is shown in that case.
        If newSequelObject.Syntax = "*SEQUEL" Then
            'Doesn't apply.  Bail out!
            wizCls.WizardFormRef.Close()
            wizCls.raiseViewPointRequest("OldTemplateWizard")
            Return False
        End If

        If newSequelObject.isSQLfullyParsable = False Then
            MessageBox.Show("The Wizard is unable to use this View as a template. Unable to parse the SQL.")
            Return False
        End If

        If newSequelObject.SEQUELcolumns.count(False) = 0 Then
            MessageBox.Show("The Wizard is unable to use this View as a template. Unable to parse the column list.")
            Return False
        End If

        If newSequelObject.SQLclause(SQLClauseType.clgroup).Length > 0 Then
            MessageBox.Show("The Wizard is unable to use this View as a template. Grouping Views are not supported.")
            Return False
        End If

        ' buildSql only reassembles the select, from, where, group by, others and order by
        ' clauses, so a union clause would be lost.
        If newSequelObject.SQLclause(SQLClauseType.clunion).Length > 0 Then
            MessageBox.Show("The Wizard is unable to use this View as a template. Union Views are not supported.")
            Return False
        End If

        'If you made it this far, you can use this object in the wizard.

        wizCls.NewSequelObject = wizCls.SequelConnection.SEQUELobjects.Add(Nothing, Nothing, SEQUELobject.ObjectTypeEnum.View)

        'copy the details from one to the other SO.
        CopyFacade.CopySEQUELObject(wizCls.NewSequelObject, wizCls.BaseSequelObject)

        'save this base template view into the Recent Views menu.
        wizCls.NewSequelObject.RunUsingSQL = True

        ' Raised only after NewSequelObject holds a copy of the base with RunUsingSQL set.
        wizCls.raiseViewPointRequest("SaveBaseViewToRecent")
        Return True
    End Function


    Public Function validateSelectedTemplate(ByVal userspaceLibrary As String, ByVal userspaceName As String, Optional repoFolder As String = "", Optional repoFile As String = "") As Boolean

        'assume Host view
        Dim newSequelObject As SEQUELobject
        ' Always created as a host object. The repository path and name are then overwritten, even
        ' with the empty defaults.
        newSequelObject = Con.SEQUELobjects.Add(userspaceLibrary, userspaceName, SEQUELobject.ObjectTypeEnum.View)

        'If a repo file has been passed, assume it's in Repo.
        newSequelObject.RepositoryFilePath = repoFolder
        newSequelObject.RepositoryFileName = repoFile

        ' then validate
        Return validateSelectedTemplate(newSequelObject)
    End Function

    ''' <summary>
    ''' Always returns True. It adds one view_field per base column, in column order.
    ''' </summary>
    Friend Function loadBaseFields() As Boolean
        'Purpose: to load the fields from the base view.
        'Template: this version is generic and can be used in any template.
        'Inputs:  none.  It uses the baseSEQUELobject from the wizCls.
        'Returns: True if view can be used for processing (required
        '        clauses are present and it can be fully parsed.)

        baseViewFieldsList = New List(Of view_field)
        For Each sqCol As SEQUELcolumn In wizCls.BaseSequelObject.SEQUELcolumns
            'For each column, load the variables...
            Dim newField As view_field
            newField = New view_field

            '  Attempt to load a reasonable name for display:
            '      Heading1 - should always prevail
            '      textfld  - if heading1 is just a column name, use this as better name
            '      BIText   - BI Name supercedes ugly defaulted column names
            '      default  - use column name.
            Dim name As String
            name = ""

            ' The three heading lines are joined by single spaces. For example, "Order", "Date"
            ' and "" give "Order Date".
            name = Trim(Trim(sqCol.ColumnHeading1) & " " & Trim(sqCol.ColumnHeading2) & " " & Trim(sqCol.ColumnHeading3))
            If name = sqCol.ColumnName Then name = ""
            ' Each fallback is tried when the name so far is empty or already used by an earlier
            ' field. The last fallback, the proper-cased column name, is taken even if it is a
            ' duplicate.
            If name = "" Or isNameDuplicate(name) Then name = sqCol.ColumnText
            If name = "" Or isNameDuplicate(name) Then name = Replace(StrConv(sqCol.ColumnAlias, VbStrConv.ProperCase), "_", " ")
            If name = "" Or isNameDuplicate(name) Then name = StrConv(sqCol.ColumnAltName, VbStrConv.ProperCase)
            If name = "" Or isNameDuplicate(name) Then name = StrConv(sqCol.ColumnName, VbStrConv.ProperCase)

            newField.FieldDisplayName = name
            newField.FieldName = sqCol.ColumnName
            ' updateAggColHeading and addVariableDef use this index to fetch the base SEQUELcolumn
            ' again.
            newField.SqColIndex = sqCol.ColumnIndex
            newField.DataType = sqCol.ColumnType
            ' buildSelect searches the select clause for the first field's SelectSql, so this text
            ' has to appear exactly in that clause.
            newField.SelectSql = sqCol.Sql
            baseViewFieldsList.Add(newField)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Compares case-sensitively (ignoreCase is False), so "Total" and "TOTAL" count as different
    ''' names.
    ''' </summary>
    Private Function isNameDuplicate(ByRef newName As String) As Boolean
        For Each col In baseViewFieldsList
            If String.Compare(col.FieldDisplayName, newName, False) = 0 Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Each part gets a trailing space, so an empty part has length 1. The "&gt; 1" tests rely on
    ''' that to skip empty clauses. Clause order is select, from, where, group by, others, order by.
    ''' </summary>
    Friend Sub buildSql()
        'Purpose: Determine the SQL statement based on all the user's selections.
        Dim newSql As String
        newSql = ""
        Dim tmpSelect As String = ""
        Dim tmpFrom As String = ""
        Dim tmpWhere As String = ""
        Dim tmpGroupBy As String = ""
        Dim tmpOrderBy As String = ""
        Dim tmpOthers As String = ""

        ' The FROM clause and the "others" clause are copied unchanged from the base view.
        tmpFrom = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clfrom) & " "
        tmpSelect = buildSelect() & " "
        tmpWhere = buildWhere() & " "
        tmpGroupBy = buildGroupBy() & " "
        tmpOthers = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clhaving) & " "
        tmpOrderBy = buildOrderBy() & " "

        newSql = tmpSelect & tmpFrom
        If tmpWhere.Length > 1 Then newSql = newSql & tmpWhere
        If tmpGroupBy.Length > 1 Then newSql = newSql & tmpGroupBy
        If tmpOthers.Length > 1 Then newSql = newSql & tmpOthers
        If tmpOrderBy.Length > 1 Then newSql = newSql & tmpOrderBy

        ' The comparison ignores case and trailing spaces. A statement that differs only in those
        ' ways leaves sqlStmt and RunUsingSQL unchanged.
        If String.Compare(wizCls.NewSequelObject.sqlStmt.TrimEnd, newSql.TrimEnd, True) <> 0 Then
            wizCls.NewSequelObject.RunUsingSQL = True
            wizCls.NewSequelObject.sqlStmt = newSql

            'Other updates should already be done throughout the form and it's control classes.
        End If

    End Sub

    Private Function buildSelect() As String
        'Purpose: Return the Select statement based on the selected Fields.
        'Inputs:  None.
        'Outputs: None.
        'Template: This version is portable and can be used in any template.
        '
        Dim tmpSelect As String = ""

        Dim tmpSelStmt As String
        ' Everything before the first field's SQL (for example "SELECT " or "SELECT DISTINCT ") is
        ' kept as the prefix. If that SQL is not found, IndexOf returns -1 and Substring throws.
        tmpSelStmt = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clselect)

        Dim tmpSelStmtParsed As String
        'Remove the original select fields and replace it with the columns
        tmpSelStmtParsed = tmpSelStmt.Substring(0, tmpSelStmt.IndexOf(baseViewFieldsList.Item(0).SelectSql))

        'the original sql should be parsed to find the embedded SQL for the
        'fields.  If there's a reason that the select is out of order or
        'some columns were deselected, we have to honor that.  This way we don't
        'reorder and reformat what we have.

        For i As Integer = 0 To baseViewFieldsList.Count - 1
            ' Selected columns are emitted by SelectOrder 0, 1, 2, and so on, and the scan stops
            ' at the first order with no selected column. With orders 0, 1 and 3, only 0 and 1 are
            ' emitted.
            Dim selected As Boolean
            selected = False
            For Each col In baseViewFieldsList
                'For each column, load the variables...
                If col.Selected = True And col.SelectOrder = i Then
                    Dim fieldSql As String
                    fieldSql = col.SelectSql
                    selected = True
                    If tmpSelect.Length > 0 Then
                        tmpSelect = tmpSelect & ", "
                    End If

                    ' The bare column expression is wrapped in the aggregate. With SelectSql "QTY
                    ' AS Q1" and AggFunction "SUM", the result is "SUM(QTY) AS Q1".
                    If col.AggFunction.Length > 0 Then
                        Dim aggSql As String, aggField As String
                        aggField = getColumnNameFromSql(col)
                        aggSql = col.AggFunction & "(" & aggField & ")"
                        fieldSql = Replace(col.SelectSql, aggField, aggSql)
                        fieldSql = updateAggColHeading(col, fieldSql)
                    End If

                    'add the field name to the clause
                    tmpSelect = tmpSelect & fieldSql

                End If
            Next col
            If selected = False Then
                Exit For
            End If
        Next

        buildSelect = tmpSelStmtParsed & tmpSelect
    End Function

    ''' <summary>
    ''' A field SQL that already contains "COLHDG(" is returned unchanged. Otherwise the heading is
    ''' built from the base column's three heading lines.
    ''' </summary>
    Private Function updateAggColHeading(ByRef fld As view_field, ByVal tmpFieldSql As String) As String
        'Purpose: to find and replace (or insert a missing) COLHDG

        Dim colHdgText As String
        If tmpFieldSql.Contains("COLHDG(") Then
            Return tmpFieldSql
        End If

        'Get the column to formulate the COLHDG but from the raw sql.
        Dim newColumn As SEQUELcolumn
        newColumn = wizCls.BaseSequelObject.SEQUELcolumns.Item(fld.SqColIndex, False)
        colHdgText = ""
        Dim tmpColHdg() As String
        ReDim tmpColHdg(2)
        tmpColHdg(0) = newColumn.ColumnHeading1
        tmpColHdg(1) = newColumn.ColumnHeading2
        tmpColHdg(2) = newColumn.ColumnHeading3
        For i As Integer = 0 To 2
            If tmpColHdg(i) IsNot Nothing Then
                tmpColHdg(i) = Trim(tmpColHdg(i))
                ' Each heading line is trimmed and cut to 60 characters. Empty lines are dropped,
                ' and the rest are quoted with a trailing space. "Order", "Qty" and "" give '
                ' COLHDG("Order" "Qty" ) '.
                If tmpColHdg(i).Length > 60 Then tmpColHdg(i) = tmpColHdg(i).Substring(0, 60)
                If tmpColHdg(i).Length = 0 Then
                    tmpColHdg(i) = Nothing
                Else
                    tmpColHdg(i) = """" & tmpColHdg(i) & """ "
                End If
            End If

        Next
        colHdgText &= String.Format(" COLHDG({0}{1}{2}) ", tmpColHdg(0), tmpColHdg(1), tmpColHdg(2))
        If tmpFieldSql.Contains("/*<S-") Then
            'there's an existing COLHDG comment.  insert the formatted COLHDG
            'into the existing hunk of SQL.
            Dim insertLoc As Integer
            insertLoc = tmpFieldSql.IndexOf("/*<S-") + "/*<S-".Length
            Return tmpFieldSql.Substring(0, insertLoc) & colHdgText & tmpFieldSql.Substring(insertLoc)
        Else
            'Add the hunk to end of the field.
            tmpFieldSql &= " /*<S- " & colHdgText & "-S>*/"
            Return tmpFieldSql
        End If
    End Function

    ''' <summary>
    ''' SortOrder starts at 1, unlike SelectOrder. The scan stops at the first missing order, and
    ''' fields left at -1 are never sorted.
    ''' </summary>
    Private Function buildOrderBy() As String
        'Purpose: Parses the column names for use in the ORDBER BY statement,
        '         must be called after the columns string has been built.
        'Inputs:  colList  (a list of columns selected by the user)
        'Outputs: columns  (a string containing column names/functions)
        'Template: This version is portable and can be used in any template.
        '
        ' Note that this routine only handles straight columns and function columns.

        Dim tmpColumns As String
        tmpColumns = ""
        Dim sectionText As String
        sectionText = ""

        Dim origOrderBy As String
        'Retrieve any existing other phrases from the original SELECT.  We are going to add new ones before this.
        origOrderBy = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clorder)

        'Process all the columns in the order specified by the user.  
        For i As Integer = 1 To (baseViewFieldsList.Count)
            Dim sorted As Boolean
            sorted = False
            For Each col In baseViewFieldsList
                If (col.SortOrder = i) Then
                    sorted = True
                    Dim tmpColName As String
                    tmpColName = ""
                    Dim fldnameOnly As String
                    fldnameOnly = ""

                    If tmpColumns.Length > 0 Then
                        'add a comma if this isn't the first reference
                        tmpColumns = tmpColumns & ", "
                    End If

                    'Compute aggregations, if any
                    If col.AggFunction.Length > 0 Then
                        ' Aggregated columns are sorted by the aggregate expression, and plain
                        ' columns by FieldName.
                        fldnameOnly = getColumnNameFromSql(col)
                        tmpColName = col.AggFunction & "(" & fldnameOnly & ")"
                    Else
                        tmpColName = col.FieldName
                    End If


                    'add the field name to the clause
                    tmpColumns = tmpColumns & tmpColName

                    ' Any SortType other than these two adds no direction, so the database default
                    ' applies.
                    Select Case col.SortType
                        Case "Ascending"
                            tmpColumns = tmpColumns & " ASC"
                        Case "Descending"
                            tmpColumns = tmpColumns & " DESC"
                    End Select

                End If
            Next col
            If sorted = False Then
                Exit For
            End If
        Next

        If tmpColumns.Length > 0 Then
            sectionText = "ORDER BY " & tmpColumns
        End If

        Return sectionText
    End Function

    ''' <summary>
    ''' Filters are added in field-list order, not in any user order. Each filter after the first is
    ''' joined by its own AndOr, and the first filter's AndOr is never used.
    ''' </summary>
    Private Function buildWhere() As String
        'Purpose: Return the where statement based on the selection criteria underlying SequelObjects.

        'Process the selection criteria.  These are hosted out of the pointer
        'columns in the selectioncriteria SEQUELobject.  Because the pointer columns
        'map one to one with the user's selection, they can't be used if the artificial
        'grouping of AND/OR is used, which is required to limit the amount of parenthesis.
        'Rule:
        ' 1. Get any existing where from the original sql statement.
        ' 2. Get the list of where selections and concatenate them into
        '      a singular set.
        ' 3. If both existing where and wizard built set are present, 
        '      combine them in parenthesis.
        ' 4. Build a where value for each user selected row.
        '
        Dim origWhere As String
        origWhere = ""
        Dim incMainWhere As String
        incMainWhere = ""
        Dim subWhere As String
        subWhere = ""
        Dim finalWhere As String
        finalWhere = ""

        'Get the original where from the sql
        origWhere = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clwhere)

        'Get the rest of the where, defined by the user..
        For Each col In baseViewFieldsList
            If (col.Filter.Selected) Then
                If subWhere.Length > 0 Then
                    subWhere = subWhere & col.Filter.AndOr & " "
                End If

                ' <Column Name>
                subWhere = subWhere & getColumnNameFromSql(col) & " "


                ' =
                subWhere = subWhere & col.Filter.Condition & " "

                ' <Value>

                'This code determines if the user entered a literal, column or variable value.
                Dim valueString As String
                valueString = ""
                ' Classification works on the text alone, so a value that matches a column or
                ' display name is always treated as a column, never as a literal.
                Select Case getFilterValueType(col.Filter.TestValue)
                    Case view_field.enum_valueType.Literal
                        valueString = col.Filter.TestValue & " "
                    Case view_field.enum_valueType.Column
                        ' Matched by display name only. If several fields match, the last one
                        ' wins.
                        For Each colF In baseViewFieldsList
                            If colF.FieldDisplayName = col.Filter.TestValue Then
                                valueString = getColumnNameFromSql(colF) & " "
                            End If
                        Next

                    ' A variable value also creates or updates a prompt variable through
                    ' addVariableDef. Only date columns get the quoted form; every other type,
                    ' character included, gets the variable bare.
                    Case view_field.enum_valueType.Variable
                        'Return the variable name as part of the where.
                        'Make sure it's correct for character data types.
                        Select Case col.DataType
                            Case view_field.enum_dataType.COLUMN_DATE
                                valueString = "'&" & col.Filter.TestValue & "' "
                            Case Else
                                valueString = col.Filter.TestValue & " "
                        End Select

                        'Add the variable definition to the sequel object variable
                        '   addVariableDef will update this value.
                        addVariableDef(col)

                End Select

                subWhere = subWhere & valueString & " "

            End If
        Next col

        'if there's something in the original where and one constructed based on the selectionList, AND together.
        If origWhere.Length > 0 Then
            If subWhere.Length > 0 Then
                ' Both conditions are parenthesised so that an OR in either one cannot bind across
                ' the AND. "WHERE A = 1" plus a user filter "B = 2" gives "WHERE (A = 1) AND ( B =
                ' 2 )", apart from spacing.
                finalWhere = Replace(origWhere, "WHERE ", "WHERE (", , , CompareMethod.Text) & ")"
                finalWhere = finalWhere & " AND ( " & subWhere & " )"
            Else
                finalWhere = origWhere
            End If
        Else
            If subWhere.Length > 0 Then
                finalWhere = "WHERE " & subWhere
            End If
        End If

        Return finalWhere
    End Function


    Private Function getColumnNameFromSql(ByRef fld As view_field) As String
        ' This is in response to updating the select statement on the column
        ' function.  The SelectSQL is used to add things like aliases, aggregates
        ' and the columns heading.
        '
        ' In the where, groupby and orderby statements the user shouldn't see or
        ' be able to update the SQL.  So for display those statements, we have to
        ' strip out the underlying SQL to get the column name.

        Dim sqlstring As String
        sqlstring = fld.SelectSql

        If sqlstring.Contains(" AS ") Then
            sqlstring = sqlstring.Substring(0, sqlstring.IndexOf(" AS ", 0))

        ElseIf sqlstring.Contains(" /*<S- ") Then
            sqlstring = sqlstring.Substring(0, sqlstring.IndexOf(" /*<S- ", 0))

        End If

        Return sqlstring

    End Function

    ''' <summary>
    ''' Column names and display names are joined into one case-insensitive alternation. With CUSNO
    ''' / "Customer", the pattern is "^(CUSNO|Customer)$". A column match is checked first and wins.
    ''' </summary>
    Private Function getFilterValueType(ByVal val As String) As view_field.enum_valueType
        'Purpose: to determine if the given value is a literal, a variable, a column name--
        '         or a column display name.
        'Inputs:  (string) val to be classified.
        'Returns: (enum_valueType) = literal, variable, column
        'Template: generally portable.  May need to add additional valid general variable
        '          name formats.
        '
        Dim tmpStr As String

        'load the pipe delimited string of valid column name/display names
        tmpStr = ""
        For Each col In baseViewFieldsList
            If tmpStr.Length > 0 Then tmpStr = tmpStr & "|"
            tmpStr = tmpStr & System.Text.RegularExpressions.Regex.Escape(col.FieldName) & "|" & System.Text.RegularExpressions.Regex.Escape(col.FieldDisplayName)
        Next

        'return column if appropriate
        If System.Text.RegularExpressions.Regex.Match(val, "^(" & tmpStr & ")$", Text.RegularExpressions.RegexOptions.IgnoreCase).Success Then
            Return view_field.enum_valueType.Column
        End If

        'return variable if appropriate
        'This is currently crude.  It follows the variable rule for IBM i.
        If System.Text.RegularExpressions.Regex.Match(val, "^&[A-Z\$\@#][A-Z0-9\$\@#\._]{0,9}$", Text.RegularExpressions.RegexOptions.IgnoreCase).Success Then
            Return view_field.enum_valueType.Variable
        End If

        'return literal
        Return view_field.enum_valueType.Literal

    End Function

    ''' <summary>
    ''' Always returns True. The name and prompt come from filter slot 0, which the DataType setter
    ''' fills.
    ''' </summary>
    Private Function addVariableDef(ByRef fld As view_field) As Boolean
        'Purpose: to add or update a variable definition to the sequel Object
        'Inputs:  the variable field with whose information will be used to construct the variable
        '         The variable's information is stored in the dataclasses and the
        '         baseWhere object.
        'Returns: Boolean success
        'Template: Applicable to any template.

        Dim newColumn As SEQUELcolumn

        'Load the column with its dataset field object reference was placed in the 
        'selectionCriteria object.
        newColumn = wizCls.BaseSequelObject.SEQUELcolumns.Item(fld.SqColIndex, False)

        Dim varType As SEQUELvariable.ValidVariableTypes = SEQUELvariable.ValidVariableTypes.Number
        Dim varName As String = fld.Filter.VariableName(0)
        Dim varLength As String = newColumn.ColumnLength
        Dim varPrompt As String = fld.Filter.VariablePrompt(0)
        Dim varDefault As String = ""
        Dim varIntg As String = ""
        Dim varOmitLead As String = ""
        Dim varOmitTrail As String = ""
        Dim varExt As String = ""

        Select Case fld.DataType
            Case view_field.enum_dataType.COLUMN_BINARY,
                view_field.enum_dataType.COLUMN_FLOAT,
                view_field.enum_dataType.COLUMN_ZONED,
                view_field.enum_dataType.COLUMN_PACKED
                varType = SEQUELvariable.ValidVariableTypes.Number
            Case view_field.enum_dataType.COLUMN_DATE
                varType = SEQUELvariable.ValidVariableTypes.DateVar
            Case view_field.enum_dataType.COLUMN_TIME
                varType = SEQUELvariable.ValidVariableTypes.Time
            Case Else
                ' String plus number adds numerically, so a column length "10" becomes "12". Every
                ' non-numeric type except date and time falls here, including timestamp and
                ' graphic types.
                varLength = varLength + 2
                varType = SEQUELvariable.ValidVariableTypes.Qstring
        End Select

        ' An existing variable is overwritten in full, so its default, integrity rule, omit
        ' settings and help are reset to empty. An exception during the lookup falls through to
        ' adding the variable.
        Try
            Dim tmpVar As SEQUELvariable
            tmpVar = wizCls.NewSequelObject.SEQUELvariables.item(varName)
            If tmpVar IsNot Nothing Then
                'update the variable stuff 
                tmpVar.VariableType = varType
                tmpVar.Length = varLength
                tmpVar.PromptText = varPrompt
                tmpVar.DefaultValue = varDefault
                tmpVar.IntegrityRule = varIntg
                tmpVar.OmitLeading = varOmitLead
                tmpVar.OmitTrailing = varOmitTrail
                tmpVar.ExtendedHelp = varExt
            Else
                'add a new variable, taking the column's info as the baseline.
                wizCls.NewSequelObject.SEQUELvariables.Add(varName, varType, varLength, varPrompt, varDefault, varIntg, varOmitLead, varOmitTrail, varExt, False, "")
            End If
        Catch ex As Exception
            'add a new variable, taking the column's info as the baseline.
            wizCls.NewSequelObject.SEQUELvariables.Add(varName, varType, varLength, varPrompt, varDefault, varIntg, varOmitLead, varOmitTrail, varExt, False, "")
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Returns "" when no field has an aggregate and the base has no group by. Otherwise it lists
    ''' the selected non-aggregated columns in SelectOrder, with the same stop-at-first-gap rule as
    ''' buildSelect.
    ''' </summary>
    Private Function buildGroupBy() As String
        'Purpose: Return the group by statement based on the underlying selection list.
        'Inputs:  colList  (a list of columns selected by the user)
        'Outputs: buildgroupby  (a string containing column names - w/o the word 'group by'
        'Template: This template requires custom code.

        'Get the original group by from the sql
        Dim origGroupBy As String
        origGroupBy = wizCls.BaseSequelObject.SQLclause(SQLClauseType.clgroup)

        Dim subGroupBy As String
        subGroupBy = ""
        Dim finalGroupBy As String
        finalGroupBy = ""

        'determine if an aggregation is required
        Dim aggRequired As Boolean
        aggRequired = False
        For Each col In baseViewFieldsList
            If col.AggFunction.Length > 0 Then
                aggRequired = True
                Exit For
            End If
        Next

        'if there's an existing group by and no aggregation with the latest 
        'column selection or if there's no aggregation required and no original
        'Group By, skip the GroupBy generation.
        If aggRequired = False And origGroupBy.Length = 0 Then
            ' With CUST at order 0 and SUM(AMT) at order 1, the result is "GROUP BY CUST".
            Return ""
        End If
        'Return the columns not chosen to be removed through aggregation
        For i As Integer = 0 To (baseViewFieldsList.Count - 1)
            Dim selected As Boolean
            selected = False
            For Each col In baseViewFieldsList
                If (col.Selected = True And col.SelectOrder = i) Then
                    Dim tmpColName As String
                    tmpColName = ""
                    Dim fldNameOnly As String
                    fldNameOnly = ""
                    selected = True

                    'skip any functional fields
                    If col.AggFunction.Length = 0 Then

                        If subGroupBy.Length > 0 Then
                            subGroupBy = subGroupBy & ", "
                        End If

                        'Return the column name that was part of the select
                        subGroupBy = subGroupBy & getColumnNameFromSql(col)
                    End If
                End If
            Next
            If selected = False Then
                Exit For
            End If
        Next

        'Combine the original group by and the new code together

        If origGroupBy.Length > 0 Then
            ' Any original group by keeps its columns first, and the new columns follow after a
            ' comma.
            If subGroupBy.Length > 0 Then
                'join the two together with the column at the end of the group by
                finalGroupBy = origGroupBy & ", " & subGroupBy
            Else
                finalGroupBy = origGroupBy
            End If
        Else
            If subGroupBy.Length > 0 Then
                'start the group from the ground up.
                finalGroupBy = "GROUP BY " & subGroupBy
            End If
        End If

        Return finalGroupBy

    End Function

End Module
End Namespace
