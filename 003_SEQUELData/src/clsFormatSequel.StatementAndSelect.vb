' Turns one SQL clause into rows of tab-separated fields for a formatted listing, using a grammar
' parser that is shared across the class. fmtSQLstmt tidies the clause text so it will parse,
' points the parser at the grammar symbol for that clause and parses it. It then hands off to a
' clause-specific formatter, which walks the parse tree through parser.Find, GetChild and
' GetNextSibling. Each formatter writes rows into clauseArr(curClause), element groups through
' addGroup and addNodes, and messages through addErrMsg. fmtSelect shows the pattern for the
' SELECT clause, with one row per select column.
Imports System.Text.RegularExpressions

Partial Friend Class clsFormatSequel
    Implements IFormatSql

#Region "Constants & Variables"
    'This variable contains the Formatted Sequel string
    'Declare this variable at the form level because of excessive
    'Stack usage when this variable contains a large string
#End Region

    ''---------------------------------------------------------------------------------
    ' Function:     fmtSQLstmt(ref stmt As String, cl As String)
    '
    ' Description:  Formats the SQL to follow the SEQUEL standards
    ' Parameters:   stmt - The SQL Statement to be formatted
    '               cl - indicates which section of the FormatStatement() function is
    '                    calling formatSQL ("where", "having", etc.)
    '---------------------------------------------------------------------------------
    Private Function fmtSQLstmt(ByRef stmt As String, ByVal cl As String) As String
        ' Holds the statement text last compared against; the parser is re-run only when the
        ' incoming stmt differs from it, otherwise the existing parse tree is reused.
        Static lastStmt As String
        Dim newCl As Integer

        ' Any runtime error is logged, and the function returns "ERROR".
        On Error GoTo inFunctionError

        ' On success this function returns this empty string.
        ' The formatted rows go to clauseArr instead. It returns stmt when the parser can't start
        ' and "ERROR" for an unknown clause or a runtime error.
        fmtSQLstmt = ""
        ' The clause name must match the Select Case labels exactly, with the same lowercase
        ' spelling; trimming removes stray spaces around it.
        cl = Trim(cl)
        ' If the parser cannot start, the statement is handed back unchanged instead of "ERROR",
        ' so the caller still has usable text.
        If Not (InitializeParser()) Then
            Return (stmt)
        End If


        ' Clears the expected-message list before this clause adds any new entries.
        ReDim expMsg(0)
        'Replace certain components of the stmt paramter that do not parse correctly with
        'this function.
        Select Case cl
            Case "select"
                If Syntax <> "*SEQUEL" Then
                    stmt = Regex.Replace(stmt, "(\/\*[\s]*<S)(-|(?=[A-Za-z]))", "/*<*/")
                    stmt = Regex.Replace(stmt, "-S>[\s]*\*\/", "/*>*/")
                End If
            ' "FROM*" with no space is split into "FROM *"; Mid(stmt, 6) keeps everything after
            ' the five matched characters.
            Case "from"
                If StrComp(Left(stmt, 5), "FROM*", CompareMethod.Text) = 0 Then
                    stmt = "FROM *" & Mid(stmt, 6)
                End If
            ' "WHERE(" gets a space before the parenthesis, as "WHERE (x = 1)"; the HAVING case
            ' below does the same with seven characters.
            Case "where"
                If StrComp(Left(stmt, 6), "WHERE(", CompareMethod.Text) = 0 Then
                    stmt = "WHERE (" & Mid(stmt, 7)
                End If
            Case "having"
                If StrComp(Left(stmt, 7), "HAVING(", CompareMethod.Text) = 0 Then
                    stmt = "HAVING (" & Mid(stmt, 8)
                End If
        End Select

        ' Unless the text has changed, parsing is skipped and the formatters read the tree that is
        ' already in the parser.
        If StrComp(lastStmt, stmt) <> 0 Then
            parser.SetInputString(stmt)
            Select Case cl
                Case "select" : newCl = parser.GetSymbolID("select_clause")
                Case "from" : newCl = parser.GetSymbolID("from_clause")
                Case "join"
                    ' Under any other syntax, a join leaves newCl at its default of 0 and that
                    ' value is passed as the start symbol; no join formatter runs for it later.
                    If Syntax = "*SEQUEL" Then newCl = parser.GetSymbolID("SEQUEL_join_clause")
                Case "where" : newCl = parser.GetSymbolID("where_clause")
                Case "group by" : newCl = parser.GetSymbolID("group_by_clause")
                Case "having" : newCl = parser.GetSymbolID("having_clause")
                Case "order by" : newCl = parser.GetSymbolID("order_by_clause")
                Case "fetch first" : newCl = parser.GetSymbolID("fetch_first_clause")
                ' An unknown clause is still parsed from the general "start" symbol, but the
                ' dispatch below then returns "ERROR" for it.
                Case Else : newCl = parser.GetSymbolID("start")
            End Select
            ' The start symbol has to be set before Parse so that the grammar parses only the
            ' requested clause instead of a whole statement.
            parser.SetStartSymbol(newCl)
            parser.Parse()
        End If
        ' Copies the parser's full input buffer into the shared tmpBuffer, which is read later as
        ' the original text of this clause.
        tmpBuffer = parser.GetInputBuffer(0, parser.GetInputLength)

        ' Each clause has its own formatter, and they all write their output into clauseArr; FROM
        ' and JOIN change behaviour with Syntax, while WHERE and HAVING share one routine that is
        ' told which clause it handles.
        Select Case cl
            Case "select"
                fmtSelect()
            Case "from"
                If Syntax = "*SEQUEL" Then
                    fmtFrom()
                Else
                    fmtFromSQL()
                End If
            Case "join"
                If Syntax = "*SEQUEL" Then
                    fmtJoin()
                End If
            Case "where"
                fmtWhereHaving(cl)
            Case "group by"
                fmtGroup()
            Case "having"
                fmtWhereHaving(cl)
            Case "order by"
                fmtOrder()
            Case "fetch first"
                fmtFetch()
            ' Reached only for a clause name that none of the cases above match.
            Case Else
                Return ("ERROR")
        End Select
        Exit Function

' A runtime error anywhere above jumps here; it is logged through VPConnector.DebugPrint and
' "ERROR" is returned in place of the empty success value.
inFunctionError:

        Dim msg As String = "An error was encountered in fmtSQLstmt function of clsFormatSequel"
        VPConnector.DebugPrint(msg, True)
        fmtSQLstmt = "ERROR"

    End Function

    ''--------------------------------------------------------------------------------------------
    ' Procedure:    fmtSelect
    ' Called From:  fmtSQLstmt
    '
    ' Description:  This sub formats the SQL to follow the SEQUEL
    '               standards for the Select Clause.
    ' Parameters:   none
    '---------------------------------------------------------------------------------------------
    Private Function fmtSelect()
        ' An error in any statement skips on to the next one, so a malformed column can still
        ' produce a row, possibly with fields left empty.
        On Error Resume Next

        Dim indent As String = addTabs(ind)
        Dim lblStr As String
        Dim tmpIdx As Integer
        Dim setQuantifier As Integer
        Dim tmpNodeIdx As Short
        Dim listIdx As Integer
        Dim tmpChildIdx As Integer
        Dim tmpStr As String
        Dim startNode As Short

        'Declare variables which hold Select statement values
        Dim lblIdx As Short
        Dim curDetail As Short
        Dim remark As String
        Dim selectRemark As String
        Dim attrRemark As String
        Dim lenRemark As String
        Dim nameRemark As String
        Dim colhdgRemark As String
        Dim editRemark As String
        Dim defaultRemark As String
        Dim ccsidRemark As String
        Dim aliasRemark As String
        Dim castRemark As String

        'Add Select Labels
        lblStr = indent & addClauseTabs("SELECT")
        ' Writes the SELECT keyword line as the first element of the clause.
        addToElArr(lblStr, False, False, True)
        ' Moves the error offset past the padding around the keyword; a label 10 characters long,
        ' for example, adds 10 - 6 - 1 = 3.
        curErrorOffset += Len(lblStr) - Len("SELECT") - 1

        'Look for node with a value of '*'
        tmpIdx = parser.Find(".*select_list", 0)

        'Set this variable whether it is a '*' or not so that the next If statement will be skipped
        '   if it is not.
        setQuantifier = parser.Find(".*set_quantifier", 0)

        'Are there any after words with no details
        If setQuantifier > 0 And setQuantifier < tmpIdx Then
            ' A set quantifier counts only if it appears before the select list; it then gets a
            ' group of its own, and group 1 is stretched later to cover every column.
            addGroup()
            ' Only DISTINCT produces a detail row, with the word in the first field and twelve
            ' tabs after it, so the row has the same 13 fields as a column row.
            If StrComp(parser.GetValue(setQuantifier), "DISTINCT", CompareMethod.Text) = 0 Then
                curDetail += 1
                ReDim Preserve clauseArr(curClause).clauseArray(curDetail)
                ReDim Preserve clauseArr(curClause).remarksArray(curDetail)
                clauseArr(curClause).clauseArray(curDetail) = "DISTINCT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                clauseArr(curClause).remarksArray(curDetail) = getComments(setQuantifier, True, 0, 0) & vbCr & getComments(setQuantifier, False, setQuantifier + 1, 0) & New String(ControlChars.Tab, 8)
            End If
            addNodes(setQuantifier, 0)
            ' The quantifier adds one node to the tree, so the node-count test and the sublist
            ' search below both shift by startNode.
            startNode = 1
        End If

        ' A bare "SELECT *" gives exactly 4 nodes, or 5 when a quantifier is present; only that
        ' exact shape gets the star row.
        If parser.GetNumNodes = 4 + startNode And parser.GetValue(tmpIdx) = "*" Then
            curDetail += 1
            ReDim Preserve clauseArr(curClause).clauseArray(curDetail)
            ReDim Preserve clauseArr(curClause).remarksArray(curDetail)
            ' Eleven tabs put "*" in field 11, the select-expression slot of the 13-field row,
            ' leaving the field after it empty.
            clauseArr(curClause).clauseArray(curDetail) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "*" & vbTab
            clauseArr(curClause).remarksArray(curDetail) = getComments(tmpIdx, True, 0, 0) & vbCr & getComments(tmpIdx, False, 0, 0) & New String(ControlChars.Tab, 8)
        End If

        'Add All other Nodes to the Stack (cursor, label, etc.)
        tmpNodeIdx = parser.StartSearch(".select_sublist", 3 + startNode)
        listIdx = parser.FindNext(tmpNodeIdx)
        Dim firstTime As Boolean = True
        While listIdx > 0
            'Select statement values
            Dim qualifier As String = ""
            Dim selectColumn As String = ""
            Dim lenAttr As String = ""
            Dim nameAttr As String = ""
            Dim colhdg1 As String = ""
            Dim colhdg2 As String = ""
            Dim colhdg3 As String = ""
            Dim editAttr As String = ""
            Dim defaultAttr As String = ""
            Dim ccsidAttr As String = ""
            Dim aliasAttr As String = ""
            Dim selectExpr As String = ""
            Dim attrValue As String = ""
            Dim selectAttr As String = ""
            Dim nextIsHost As Boolean = False
            remark = "" : selectRemark = "" : attrRemark = "" : lenRemark = "" : nameRemark = "" : colhdgRemark = "" : editRemark = "" : defaultRemark = "" : ccsidRemark = "" : aliasRemark = "" : castRemark = ""
            ' addGroup returns the index of the group for this column, which is closed through
            ' GroupEnd(lblIdx) once all its attributes have been added.
            lblIdx = addGroup()

            ' A normal column holds a scalar expression; when none is found, the sublist is
            ' checked for a qualified star.
            tmpIdx = parser.Find(".derived_column.scalar_exp", listIdx)
            If tmpIdx = 0 Then
                tmpIdx = parser.Find(".asterisk_tag", listIdx)
                If tmpIdx > 0 Then
                    remark = getComments(tmpIdx, True, 0, 0) & vbCr & getComments(tmpIdx, False, 0, 0)
                    ' The qualifier is taken from the tag's first child or, failing that, from the
                    ' node just before it, so a form such as "T.*" gives the qualifier T and the
                    ' column "*".
                    tmpChildIdx = parser.GetChild(tmpIdx, 0)
                    If tmpChildIdx = 0 Then
                        tmpChildIdx = parser.GetPrevSibling(tmpIdx)
                    End If
                    tmpStr = parser.GetValue(tmpChildIdx)
                    selectColumn = "*"
                    qualifier = tmpStr
                    selectRemark = getComments(tmpChildIdx, True, 0, 0) & vbCr & getComments(tmpChildIdx, False, 0, 0)
                    addNodes(tmpIdx, tmpIdx)
                    tmpIdx = 0
                End If
            Else
                ' Keeps the whole expression text with a trailing space, for use when the column
                ' turns out to be more than a plain column reference.
                tmpStr = parser.GetValue(tmpIdx) & " "
                remark = getComments(tmpIdx, True, 0, 0) & vbCr & getComments(tmpIdx, False, 0, 0)
            End If

            ' If the node has 1 child then check for a column_ref
            If parser.GetNumChildren(tmpIdx) = 1 Then
                ' Get the 1st Child
                tmpChildIdx = parser.GetChild(tmpIdx, 0)

                ' Follow the path until we find the column_ref
                Do While True
                    ' Each level of the wrapper chain that has a single child is entered three
                    ' nodes deep before its label is checked; a level with several children means
                    ' an expression, which is kept whole.
                    If parser.GetNumChildren(tmpChildIdx) = 1 Then
                        ' Follow the path
                        tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                        tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                        tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                        ' A plain column reference gets a sub-group of its own, and its name fills
                        ' the column field.
                        If parser.GetLabel(tmpChildIdx) = "column_ref" Then
                            addGroup()
                            tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                            ' With a qualified name, the column is the first child and the
                            ' qualifier is the sibling after it.
                            If parser.GetLabel(tmpChildIdx) = "qualified_name" Then
                                tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                            End If
                            selectColumn = parser.GetValue(tmpChildIdx)
                            addNodes(tmpIdx, tmpChildIdx)

                            tmpChildIdx = parser.GetNextSibling(tmpChildIdx)
                            If tmpChildIdx > 0 Then
                                qualifier = parser.GetValue(tmpChildIdx)
                                addNodes(tmpChildIdx, 0)
                                selectRemark = getComments(tmpChildIdx, True, 0, 0) & vbCr & getComments(tmpChildIdx, False, 0, 0)
                            End If
                            ' Closes the newest group, the column reference, at the last element
                            ' added so far.
                            clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr)
                            Exit Do
                        ElseIf parser.GetLabel(tmpChildIdx) = "cast_spec" Then
                            ' A second cast met while still descending is treated as an expression
                            ' rather than opened again.
                            If selectAttr <> "" Then
                                nextIsHost = True
                                Exit Do
                            End If
                            castRemark = getComments(tmpChildIdx, True, 0, 0) & vbCr & getComments(tmpChildIdx, False, 0, 0)
                            tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                            ' The attribute is the value of the sibling that follows the cast's
                            ' first child; descending then carries on inside the cast.
                            selectAttr = parser.GetValue(parser.GetNextSibling(tmpChildIdx))
                            tmpChildIdx = parser.GetChild(tmpChildIdx, 0)

                            ' An attribute that contains "&" is cleared, so that cast is not
                            ' stored as a separate attribute.
                            If InStr(selectAttr, "&") > 0 Then
                                selectAttr = ""
                            Else
                                ' Save the node's value
                                tmpStr = parser.GetValue(tmpChildIdx)
                            End If
                            ' The loop does not exit here, so a column reference inside the cast
                            ' can still fill the column field; the expression text is kept as
                            ' well.
                            nextIsHost = True
                        ElseIf parser.GetLabel(tmpChildIdx) = "scalar_exp" And parser.GetNextSibling(tmpChildIdx) = 0 And parser.GetNumChildren(tmpChildIdx) = 1 Then
                            tmpChildIdx = parser.GetChild(tmpChildIdx, 0)
                        Else
                            nextIsHost = True
                            Exit Do
                        End If
                    Else
                        'If there are more than 1 of the above nodes then the value
                        'is not a column name and we will print them together
                        nextIsHost = True
                        Exit Do
                    End If
                Loop
            Else
                'Can use the entire value
                nextIsHost = True
            End If

            ' When the column did not fit the plain-reference shape, the expression text saved in
            ' tmpStr becomes the select expression.
            If nextIsHost And tmpIdx > 0 Then
                'This column does not fit the expected format
                selectExpr = tmpStr
                addNodes(tmpIdx, 0)
            End If

            'Move to the next node
            tmpIdx = parser.GetNextSibling(tmpIdx)
            ' Each sibling that follows the expression is a column attribute, and each one is
            ' added to the element list and sorted into its field.
            Do While (tmpIdx > 0)
                attrRemark = getComments(tmpIdx, True, 0, 0) & vbCr & getComments(tmpIdx, False, 0, 0)

                tmpStr = parser.GetValue(tmpIdx)

                addNodes(tmpIdx, 0)
                tmpChildIdx = parser.GetChild(tmpIdx, 0)
                ' Most attributes keep their value as the first child of their first child; the
                ' cases below read that value or a nearby node.
                attrValue = parser.GetValue(parser.GetChild(tmpChildIdx, 0))
                ' Check and get the attribute component
                If (StrComp(parser.GetLabel(tmpIdx), "column_name") = 0) Then
                    nameAttr = parser.GetValue(tmpChildIdx)
                    nameRemark = attrRemark
                Else
                    Select Case parser.GetLabel(tmpChildIdx)
                        Case "ident"
                            nameAttr = parser.GetValue(tmpChildIdx)
                            nameRemark = attrRemark
                        Case "num_len_attr"
                            ' A numeric length joins its two parts with a comma, so length 7 and
                            ' scale 2 become "7,2".
                            lenAttr = attrValue & "," & parser.GetValue(parser.GetChild(tmpChildIdx, 1))
                            lenRemark = attrRemark
                        Case "char_len_attr"
                            lenAttr = attrValue
                            lenRemark = attrRemark
                        Case "name_attr"
                            nameAttr = attrValue
                            nameRemark = attrRemark
                        Case "colhdg_attr"
                            colhdg1 = attrValue
                            ' Up to three column headings are read from children 0, 1 and 2, and
                            ' each later one is read only if the one before it exists.
                            If parser.GetChild(tmpChildIdx, 1) > 0 Then
                                colhdg2 = parser.GetValue(parser.GetChild(tmpChildIdx, 1))
                                If parser.GetChild(tmpChildIdx, 2) > 0 Then
                                    colhdg3 = parser.GetValue(parser.GetChild(tmpChildIdx, 2))
                                End If
                            End If
                            colhdgRemark = attrRemark
                        Case "edtcde_attr", "edtwrd_attr"
                            editAttr = attrValue
                            editRemark = attrRemark
                        Case "default_attr"
                            defaultAttr = attrValue
                            defaultRemark = attrRemark
                        Case "ccsid_attr"
                            ccsidAttr = attrValue
                            ccsidRemark = attrRemark
                        Case "alias_attr"
                            aliasAttr = attrValue
                            aliasRemark = attrRemark
                    End Select
                End If
                Dim attrLabel As String = parser.GetLabel(tmpChildIdx)
                ' A column_name attribute is checked as a NAME, so the length rule applies to it
                ' as well.
                If StrComp(parser.GetLabel(tmpIdx), "column_name") = 0 Then attrLabel = "name_attr"
                ' The length checks run only while the current attribute is a name, so an error is
                ' not repeated for the attributes that follow it.
                If Len(nameAttr) > 10 And (attrLabel = "ident" Or attrLabel = "name_attr") Then
                    If Left(nameAttr, 1) <> "&" Then
                        If Syntax = "*SEQUEL" Then
                            addErrMsg(parser.GetChild(tmpChildIdx, 0), "A NAME attribute can only be 10 characters long.")
                        End If
                    Else
                        ' A name that begins with "&" may be 11 characters in all, the "&" plus
                        ' 10; "&CUSTOMERNO" passes, while one more character raises the error.
                        ' This check does not depend on Syntax.
                        If Len(nameAttr) > 11 Then
                            addErrMsg(parser.GetChild(tmpChildIdx, 0), "A Variable can only be 10 characters long.")
                        End If
                    End If
                End If

                ' ALIAS values longer than 30 characters are flagged at the attribute's first
                ' child.
                If Len(aliasAttr) > 30 And attrLabel = "alias_attr" Then
                    addErrMsg(parser.GetChild(tmpChildIdx, 0), "An ALIAS attribute can only be 30 characters long.")
                End If
                tmpIdx = parser.GetNextSibling(tmpIdx)
            Loop
            ' Closes this column's group at the last element added, which covers its expression
            ' and all of its attributes.
            clauseArr(curClause).GroupEnd(lblIdx) = UBound(clauseArr(curClause).ElemArr)

            ' Set the Group End index so that the group will be treated properly on addTabs
            If setQuantifier > 0 Then
                ' With a quantifier, group 1 is pushed out each time through the loop, so it ends
                ' after the last column.
                clauseArr(curClause).GroupEnd(1) = UBound(clauseArr(curClause).ElemArr)
            End If
            firstTime = False

            'Look for the next select sublist node
            listIdx = parser.FindNext(tmpNodeIdx)
            'Add clauseArr structure info
            curDetail = curDetail + 1
            ReDim Preserve clauseArr(curClause).clauseArray(curDetail)
            ReDim Preserve clauseArr(curClause).remarksArray(curDetail)
            ' Each column row has 13 tab-separated fields, in a fixed order from the column name
            ' through to the cast attribute, and fields with no value are left empty.
            clauseArr(curClause).clauseArray(curDetail) = selectColumn & vbTab & qualifier & vbTab & lenAttr & vbTab & nameAttr & vbTab & colhdg1 & vbTab & colhdg2 & vbTab & colhdg3 & vbTab & editAttr & vbTab & defaultAttr & vbTab & ccsidAttr & vbTab & aliasAttr & vbTab & selectExpr & vbTab & selectAttr
            ' The remarks row has 10 fields in its own order, one per kind of remark, so its
            ' positions do not line up with the fields of the column row.
            clauseArr(curClause).remarksArray(curDetail) = remark & vbTab & selectRemark & vbTab & lenRemark & vbTab & nameRemark & vbTab & colhdgRemark & vbTab & editRemark & vbTab & defaultRemark & vbTab & ccsidRemark & vbTab & aliasRemark & vbTab & castRemark
        End While
        'Add -1 node to the node stack
        addNodes(-1, 0)
        ' Stores the messages gathered through addErrMsg while this clause was formatted.
        saveClauseErrors()
    End Function


End Class
