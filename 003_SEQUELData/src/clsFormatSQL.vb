' Formats single SQL clauses: it parses each clause with a grammar parser and turns the parse tree
' into tab-separated rows in clauseArr for the current clause. fmtSQLstmt is the entry point. It
' fixes up a few clause prefixes, picks the grammar start symbol for the clause name, parses,
' copies the parser's input buffer into tmpBuffer and calls the routine for that clause. fmtSelect
' and fmtFromSQL each add the clause keyword through addToElArr and raise curErrorOffset by the
' padding that adds. They then fill clauseArray and remarksArray row by row, close element
' grouping with addNodes(-1, 0) and finish with saveClauseErrors. The clause routines read the
' parse tree that fmtSQLstmt leaves in the parser, so they depend on it running first.
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data.CommonUtilities
Imports System.Text.RegularExpressions
Partial Friend Class ClsFormatSQL : Implements IFormatSql
    ''' <summary>
    ''' Holds the parser's whole input buffer after every call to fmtSQLstmt, including calls where
    ''' the parse is skipped.
    ''' </summary>
    Dim tmpBuffer As String
    Dim parser As ParserTree
    Dim ind As Short
    Dim curClause As Short
    ''' <summary>
    ''' Raised by each clause routine by the number of padding characters added around its keyword.
    ''' </summary>
    Dim curErrorOffset As Short
    ''' <summary>
    ''' Reset to a single empty slot at the start of each fmtSQLstmt call.
    ''' </summary>
    Dim expMsg() As String
    ''' <summary>
    ''' Reset to zero each time a FROM clause is formatted.
    ''' </summary>
    Dim fileCount As Short
    Dim ai As String


    ''' <summary>
    ''' cl is matched case-sensitively after trimming, so only lower-case names such as "group by"
    ''' are recognised. stmt is ByRef, so the prefix rewrites below reach the caller. The result
    ''' stays "" for a recognised clause, is stmt itself when the parser can't start, and is "ERROR"
    ''' otherwise.
    ''' </summary>
    Private Function fmtSQLstmt(ByRef stmt As String, ByVal cl As String) As String
        Try
            fmtSQLstmt = ""
            cl = Trim(cl)

            ' When the parser can't be set up, the statement is handed back as it stands, not as
            ' "ERROR".
            If Not InitializeParser() Then
                fmtSQLstmt = stmt
                Exit Function
            End If

            ReDim expMsg(0)

            Select Case cl
                Case "select"
                    stmt = Regex.Replace(stmt, "(\/\*[\s]*<S)(-|(?=[A-Za-z]))", "/*<*/")
                    stmt = Regex.Replace(stmt, "-S>[\s]*\*\/", "/*>*/")
                Case "from"
                    ' The text compare catches any letter case, and the rewrite puts the keyword
                    ' in upper case: "from*abc" becomes "FROM *abc".
                    If StrComp(Left(stmt, 5), "FROM*", CompareMethod.Text) = 0 Then
                        stmt = "FROM *" & Mid(stmt, 6)
                    End If
                Case "where"
                    ' Example: "where(a=1)" becomes "WHERE (a=1)", and the HAVING case below works
                    ' the same way.
                    If StrComp(Left(stmt, 6), "WHERE(", CompareMethod.Text) = 0 Then
                        stmt = "WHERE (" & Mid(stmt, 7)
                    End If
                Case "having"
                    If StrComp(Left(stmt, 7), "HAVING(", CompareMethod.Text) = 0 Then
                        stmt = "HAVING (" & Mid(stmt, 8)
                    End If
            End Select

            'Don't reparse if the statement hasn't changed
            If StrComp(ai, stmt) <> 0 Then
                ' The previous parse tree is kept whenever stmt equals ai.
                parser.SetInputString(stmt)

                Dim iStartSymbol As Integer

                ' An unknown clause name is still parsed from "start", but the dispatch below then
                ' returns "ERROR".
                Select Case cl
                    Case "select"
                        iStartSymbol = parser.GetSymbolID("select_clause")
                    Case "from"
                        iStartSymbol = parser.GetSymbolID("from_clause")
                    Case "where"
                        iStartSymbol = parser.GetSymbolID("where_clause")
                    Case "group by"
                        iStartSymbol = parser.GetSymbolID("group_by_clause")
                    Case "having"
                        iStartSymbol = parser.GetSymbolID("having_clause")
                    Case "order by"
                        iStartSymbol = parser.GetSymbolID("order_by_clause")
                    Case "fetch first"
                        iStartSymbol = parser.GetSymbolID("fetch_first_clause")
                    Case Else
                        iStartSymbol = parser.GetSymbolID("start")
                End Select

                parser.SetStartSymbol(iStartSymbol)
                parser.Parse()
            End If

            ' Taken after the possible reparse, so the clause routines see the buffer that matches
            ' the current tree.
            tmpBuffer = parser.GetInputBuffer(0, parser.GetInputLength)

            ' WHERE and HAVING share one routine, which is passed the clause name to tell them
            ' apart.
            Select Case cl
                Case "select"
                    fmtSelect()
                Case "from"
                    fmtFromSQL()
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
                Case Else
                    fmtSQLstmt = "ERROR"
            End Select
        Catch ex As Exception
            ' On an exception the message is logged, and the function returns "ERROR".
            VPConnector.DebugPrint("An error was encountered in fmtSQLstmt " & _
                       "function of clsFormatSQL", True)
            fmtSQLstmt = "ERROR"
        End Try
    End Function

  ''' <summary>
  ''' Adds one row per select-list item to clauseArray. Each row has 13 tab-separated fields:
  ''' column, qualifier, length, name, the three heading parts, edit, default, CCSID, alias, raw
  ''' expression and cast value. remarksArray gets a matching row of nine tab-terminated comment
  ''' fields. Rows are numbered from 1, because ind2 is incremented before each use.
  ''' </summary>
  Private Function fmtSelect()
    Dim ind2 As Short
    Dim stringTabs As String
    Dim tmpStr, col, secColStr As String
    Dim first_col As String
    Dim all_ref_col As String
    Dim recast_string As String
    Dim ind_array As Short
    Dim str As String
    Dim elimStr As String
    Dim prmlen, scale, ccsidtype, localization, substitute, prmdes As String
    Dim editStr, defaultStr As String
    Dim tmpnode, tmpnode2 As Integer
    Dim notFirst As Boolean
    Dim badRefNode As Boolean
    Dim nextCol As Integer
    Dim start_sublist As Short
    Dim setquantiferpos As Integer
    Dim asteriskIndexAdd As Short
    Dim remark, first_col_remark, sec_col_remark, secColRmk As String
    Dim colRmk, editRmk, defaultRmk, ccsidRmk As String
    Dim aliasStr, alias_remark As String

    stringTabs = addTabs(ind)
    str = stringTabs
    str = str & addClauseTabs("SELECT")
    addToElArr(str, False, False, True)

    'since the SELECT was added add the position adjustment
    curErrorOffset = curErrorOffset + (Len(str) - Len("SELECT") - 1)

    ' Example: if str is 11 characters long, the offset grows by 11 - 6 - 1 = 4.
    tmpnode = parser.Find(".*select_list", 0)
    setquantiferpos = parser.Find(".*set_quantifier", 0)
    asteriskIndexAdd = 0
    'account for the offset of the SELECT length with a distinct and add it in there
    If setquantiferpos > 0 And setquantiferpos < tmpnode Then
      addGroup()
      ' Only DISTINCT gets a row of its own: the keyword followed by 12 tabs, which keeps the
      ' 13-field layout of the column rows.
      If StrComp(parser.GetValue(setquantiferpos), "DISTINCT", CompareMethod.Text) = 0 Then
        ind2 = ind2 + 1

        ReDim Preserve clauseArr(curClause).clauseArray(ind2)

        ReDim Preserve clauseArr(curClause).remarksArray(ind2)
        clauseArr(curClause).clauseArray(ind2) = _
            "DISTINCT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & _
            vbTab & vbTab & vbTab & vbTab

        clauseArr(curClause).remarksArray(ind2) = _
          getComments(setquantiferpos, True, 0, 0) & vbCr & _
          getComments(setquantiferpos, False, setquantiferpos + 1, 0) & _
          StrDup(8, vbTab)
      End If
      addNodes(setquantiferpos, 0)
      asteriskIndexAdd = 1
    End If

    ' A bare "SELECT *" gives a tree of exactly four nodes, or five with a quantifier. Its row has
    ' 11 tabs before "*", which puts the asterisk in the raw-expression field.
    If parser.GetNumNodes = 4 + asteriskIndexAdd And parser.GetValue(tmpnode) = "*" Then
      ind2 = ind2 + 1

      ReDim Preserve clauseArr(curClause).clauseArray(ind2)

      ReDim Preserve clauseArr(curClause).remarksArray(ind2)
      clauseArr(curClause).clauseArray(ind2) = _
          vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & _
          vbTab & vbTab & vbTab & "*" & vbTab

      clauseArr(curClause).remarksArray(ind2) = _
          getComments(tmpnode, True, 0, 0) & vbCr & _
          getComments(tmpnode, False, 0, 0) & StrDup(8, vbTab)
    End If

    ' The search starts at node 3 plus the quantifier shift. FindNext returns each following
    ' select_sublist and returns 0 once there are none, which ends the loop.
    start_sublist = parser.StartSearch(".select_sublist", 3 + asteriskIndexAdd)

    nextCol = parser.FindNext(start_sublist)
    notFirst = True

    Do While nextCol > 0
      ' Every field is cleared per item, so a value from one column never carries over into the
      ' next row.
      first_col = ""
      col = ""
      prmlen = ""
      secColStr = ""
      scale = ""
      localization = ""
      substitute = ""
      editStr = ""
      defaultStr = ""
      ccsidtype = ""
      aliasStr = ""
      all_ref_col = ""
      elimStr = ""
      recast_string = ""
      first_col_remark = ""
      sec_col_remark = ""
      prmdes = ""
      secColRmk = ""
      colRmk = ""
      editRmk = ""
      defaultRmk = ""
      ccsidRmk = ""
      alias_remark = ""
      badRefNode = False
      'get group index for adding to group array
      ind_array = addGroup()
      tmpnode = parser.Find(".derived_column", nextCol)
      tmpnode = parser.Find(".scalar_exp", tmpnode)
      'Get the column name(s)
      If tmpnode = 0 Then
        tmpnode = parser.Find(".asterisk_tag", nextCol)
        If tmpnode > 0 Then
          first_col_remark = getComments(tmpnode, True, 0, 0) & vbCr & _
              getComments(tmpnode, False, 0, 0)
          tmpnode2 = parser.GetChild(tmpnode, 0)
          If tmpnode2 = 0 Then
            tmpnode2 = parser.GetPrevSibling(tmpnode)
          End If
          tmpStr = parser.GetValue(tmpnode2)
          col = "*"
          first_col = tmpStr
          sec_col_remark = getComments(tmpnode2, True, 0, 0) & vbCr & _
              getComments(tmpnode2, False, 0, 0)
          addNodes(tmpnode, tmpnode)
          tmpnode = 0
        End If
      Else
        tmpStr = parser.GetValue(tmpnode) & " "
        first_col_remark = getComments(tmpnode, True, 0, 0) & vbCr & _
            getComments(tmpnode, False, 0, 0)
      End If

      ' Walks down single-child chains to find a plain column reference. For a qualified name with
      ' a following sibling, the first part goes to first_col and the second to col. Any other
      ' shape sets badRefNode, and the whole expression is then kept raw.
      If parser.GetNumChildren(tmpnode) = 1 Then
        tmpnode2 = parser.GetChild(tmpnode, 0)
        Do
          If parser.GetNumChildren(tmpnode2) = 1 Then
            tmpnode2 = parser.GetChild(tmpnode2, 0)
            'get past the factor
            tmpnode2 = parser.GetChild(tmpnode2, 0)
            tmpnode2 = parser.GetChild(tmpnode2, 0)
            'Check to see if its a ref_column
            If StrComp(parser.GetLabel(tmpnode2), "column_ref") = 0 Then
              'add group for columns
              addGroup()
              tmpnode2 = parser.GetChild(tmpnode2, 0)
              If StrComp(parser.GetLabel(tmpnode2), "qualified_name") = 0 Then
                tmpnode2 = parser.GetChild(tmpnode2, 0)
              End If
              col = parser.GetValue(tmpnode2)
              addNodes(tmpnode, tmpnode2)
              tmpnode2 = parser.GetNextSibling(tmpnode2)
              If tmpnode2 > 0 Then
                first_col = col
                col = parser.GetValue(tmpnode2)
                addNodes(tmpnode2, 0)
                sec_col_remark = getComments(tmpnode2, True, 0, 0) & vbCr & _
                  getComments(tmpnode2, False, 0, 0)
              End If
              clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt) = _
                                                            UBound(clauseArr(curClause).ElemArr)
              Exit Do
            ElseIf StrComp(parser.GetLabel(tmpnode2), "cast_spec") = 0 Then
              If recast_string <> "" Then
                badRefNode = True
                Exit Do
              Else
                tmpnode2 = parser.GetChild(tmpnode2, 0)
                recast_string = parser.GetValue(parser.GetNextSibling(tmpnode2))
                tmpnode2 = parser.GetChild(tmpnode2, 0)
                If InStr(recast_string, "&") > 0 Then
                  recast_string = ""
                Else
                  tmpStr = parser.GetValue(tmpnode2)
                End If
                badRefNode = True
              End If
            ElseIf StrComp(parser.GetLabel(tmpnode2), "scalar_exp") = 0 _
                  And parser.GetNextSibling(tmpnode2) = 0 _
                      And parser.GetNumChildren(tmpnode2) = 1 Then
              tmpnode2 = parser.GetChild(tmpnode2, 0)
            Else
              ' Any node other than a column reference, cast or single nested expression ends the
              ' walk and keeps the item raw.
              badRefNode = True
              Exit Do
            End If
          Else
            badRefNode = True
            Exit Do
          End If
        Loop
      Else
        badRefNode = True
      End If

      ' all_ref_col gets either the expression's value with a trailing space or the cast operand's
      ' value.
      If badRefNode And tmpnode > 0 Then
        all_ref_col = tmpStr
        addNodes(tmpnode, 0)
      End If
      tmpnode = parser.GetNextSibling(tmpnode)
      ' Each sibling after the expression is a column name or an attribute. Each fills one field
      ' and its remark, and a repeated attribute overwrites the earlier one. A numeric length such
      ' as 7 and 2 is stored as "7,2".
      Do While tmpnode > 0
        remark = getComments(tmpnode, True, 0, 0) & vbCr & _
                 getComments(tmpnode, False, 0, 0)
        tmpStr = parser.GetValue(tmpnode)
        'add the colref or scalex node
        addNodes(tmpnode, 0)
        tmpnode2 = parser.GetChild(tmpnode, 0)
        If StrComp(parser.GetLabel(tmpnode), "column_name") = 0 Then
          secColStr = parser.GetValue(tmpnode2)
          secColRmk = remark
        Else
          elimStr = parser.GetValue(parser.GetChild(tmpnode2, 0))
          Select Case parser.GetLabel(tmpnode2)
            Case "ident"
              secColStr = parser.GetValue(tmpnode2)
              secColRmk = remark
            Case "num_len_attr"
              prmlen = elimStr & "," & parser.GetValue(parser.GetChild(tmpnode2, 1))
              prmdes = remark
            Case "char_len_attr"
              prmlen = elimStr
              prmdes = remark
            Case "name_attr"
              secColStr = elimStr
              secColRmk = remark
            Case "colhdg_attr"
              scale = elimStr
              If parser.GetChild(tmpnode2, 1) > 0 Then
                localization = parser.GetValue(parser.GetChild(tmpnode2, 1))
                If parser.GetChild(tmpnode2, 2) > 0 Then
                  substitute = parser.GetValue(parser.GetChild(tmpnode2, 2))
                End If
              End If
              colRmk = remark
            Case "edtcde_attr", "edtwrd_attr"
              editStr = elimStr
              editRmk = remark
            Case "default_attr"
              defaultStr = elimStr
              defaultRmk = remark
            Case "ccsid_attr"
              ccsidtype = elimStr
              ccsidRmk = remark
            Case "alias_attr"
              aliasStr = elimStr
              alias_remark = remark
          End Select
        End If
        ' Only names starting with "&" are checked, and only those over 11 characters are flagged.
        ' So "&" plus 10 characters passes, while a 12-character variable gets the message.
        If Len(secColStr) > 10 And (StrComp(parser.GetLabel(tmpnode), "column_name") = 0 Or StrComp(parser.GetLabel(tmpnode2), "ident") = 0 Or StrComp(parser.GetLabel(tmpnode2), "name_attr") = 0) Then
          If Left(secColStr, 1) = "&" Then
            If Len(secColStr) > 11 Then
              addErrMsg(parser.GetChild(tmpnode2, 0), _
                      "A Variable can only be 10 characters long.")
            End If
          End If
        End If
        ' Alias values longer than 30 characters are reported through addErrMsg.
        If Len(aliasStr) > 30 And StrComp(parser.GetLabel(tmpnode2), "alias_attr") = 0 Then
          addErrMsg(parser.GetChild(tmpnode2, 0), _
                  "An ALIAS attribute can only be 30 characters long.")
        End If
        tmpnode = parser.GetNextSibling(tmpnode)
      Loop


      ' When a quantifier was found, group 1 is also extended to this item's last element, so by
      ' the end it covers every item.
      clauseArr(curClause).GroupEnd(ind_array) = UBound(clauseArr(curClause).ElemArr)
      If setquantiferpos > 0 Then
        clauseArr(curClause).GroupEnd(1) = UBound(clauseArr(curClause).ElemArr)
      End If
      notFirst = False

      nextCol = parser.FindNext(start_sublist)

      ' The row is added only after all sibling attributes are read, because its fields are
      ' gathered in the loop above.
      ind2 = ind2 + 1

      ReDim Preserve clauseArr(curClause).clauseArray(ind2)

      ReDim Preserve clauseArr(curClause).remarksArray(ind2)
      clauseArr(curClause).clauseArray(ind2) = col & vbTab & _
                                               first_col & vbTab & _
                                               prmlen & vbTab & _
                                               secColStr & vbTab & _
                                               scale & vbTab & _
                                               localization & vbTab & _
                                               substitute & vbTab & _
                                               editStr & vbTab & _
                                               defaultStr & vbTab & _
                                               ccsidtype & vbTab & _
                                               aliasStr & vbTab & _
                                               all_ref_col & vbTab & _
                                               recast_string

      clauseArr(curClause).remarksArray(ind2) = _
                            first_col_remark & vbTab & _
                            sec_col_remark & vbTab & _
                            prmdes & vbTab & _
                            secColRmk & vbTab & _
                            colRmk & vbTab & _
                            editRmk & vbTab & _
                            defaultRmk & vbTab & _
                            ccsidRmk & vbTab & _
                            alias_remark & vbTab
    Loop
    ' Called once after all items, and before saveClauseErrors.
    addNodes(-1, 0)

    saveClauseErrors()
  End Function

  ''' <summary>
  ''' On Error Resume Next lets a failing statement be skipped and the next one run. Each table
  ''' reference adds the rows returned by parseTable_Ref, then any rows parseTable_Ref added to
  ''' clauseArr(3) since the previous table.
  ''' </summary>
  Private Function fmtFromSQL()
    On Error Resume Next
    Dim table_ref_arr() As String
    Dim ind2 As Short
    Dim cnt2 As Short
    Dim str As String
    Dim start_table As Short
    Dim tmpnode As Integer
    Dim end_function As Boolean
    Dim table_name As String
    Dim stringTabs As String
    Dim all_table_ref(), all_table_ref_remark() As String
    Dim joinsCopied As Short

    fileCount = 0
    stringTabs = addTabs(ind)
    str = stringTabs
    str = str & addClauseTabs("FROM")
    addToElArr(str, False, False, True)

    'since the FROM was added add the position adjustment
    curErrorOffset = curErrorOffset + (Len(str) - Len("FROM") - 1)

    ' Only the first table_ref is found by search; the loop then follows GetNextSibling, so it
    ' reads only siblings of that first node.
    start_table = _
        parser.StartSearch(".table_ref", 2)
    tmpnode = parser.FindNext(start_table)
    end_function = True
    ' clauseArr(3) is emptied before the loop. Its rows not yet copied are appended after each
    ' table's rows.
    ReDim clauseArr(3).clauseArray(0)
    ReDim clauseArr(3).remarksArray(0)
    ' Starting at 1 leaves row 0 empty, the same as the SELECT rows.
    ind2 = 1
    Do While tmpnode > 0
      table_name = ""
      'Send ind as a ref when calling parseTable_Ref so it can be incremented
      table_ref_arr = parseTable_Ref(tmpnode, ind2, table_name)
      ' Example: with ind2 at 1 and three returned rows (upper bound 2), the arrays grow to upper
      ' bound 3 and hold the rows at 1 to 3.
      ReDim Preserve all_table_ref(ind2 + UBound(table_ref_arr, 1))
      ReDim Preserve all_table_ref_remark(ind2 + UBound(table_ref_arr, 1))
      For cnt2 = 0 To UBound(table_ref_arr, 1)
        all_table_ref(ind2 + cnt2) = table_ref_arr(cnt2)
        ' Each table row gets a fixed remark: five carriage returns separated by four tabs.
        all_table_ref_remark(ind2 + cnt2) = vbCr & vbTab & vbCr & vbTab _
                                            & vbCr & vbTab & vbCr & vbTab _
                                            & vbCr
      Next
      ' joinsCopied holds the clauseArr(3) upper bound already copied. If the first table leaves
      ' it at 2, rows 1 and 2 are copied, and the next table starts from row 3.
      For cnt2 = joinsCopied + 1 To UBound(clauseArr(3).clauseArray)
        ReDim Preserve all_table_ref(UBound(all_table_ref, 1) + 1)
        all_table_ref(UBound(all_table_ref)) = _
            clauseArr(3).clauseArray(cnt2)
        ReDim Preserve all_table_ref_remark(UBound(all_table_ref))
        all_table_ref_remark(UBound(all_table_ref)) = clauseArr(3).remarksArray(cnt2)
      Next
      joinsCopied = UBound(clauseArr(3).clauseArray)
      'increment the size for the next table_ref
      ind2 = UBound(all_table_ref) + 1
      'Find the next table_ref in the SQL statement
      tmpnode = parser.GetNextSibling(tmpnode)
    Loop
    ' The built arrays are copied into the current clause, replacing any rows it held before.
    clauseArr(curClause).clauseArray = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(all_table_ref)
    clauseArr(curClause).remarksArray = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(all_table_ref_remark)
    addNodes(-1, 0)

    saveClauseErrors()

  End Function


End Class
