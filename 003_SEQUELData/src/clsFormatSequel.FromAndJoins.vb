Imports PGMRX120Lib
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SEQUEL.Common.Utilities

Partial Friend Class clsFormatSequel

    Implements IFormatSql

    '---------------------------------------------------------------------------------------
    ' (clsFormatSequel - Class)    (File - clsFormatSequel.vb)
    '
    ' This is where all of the formatting takes place for formatting
    ' of SEQUEL source text.  The formatting that occurs here is specific
    ' to a certain clause of the SEQUEL statement as referred to in the
    ' SEQUEL language syntax reference manual.
    '
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------
    ' Sets up and formats the SEQUEL FROM clause.
    ' The format for the string from is:
    '   lib/file 1
    '   lib/file 2
    '   etc.
    ' 
    '---------------------------------------------------------------------------------------
    Private Function fmtFrom() As Object
        
        ' With Resume Next, a failing parser call does not stop formatting, and the statements
        ' after it run with whatever the variables held.
        On Error Resume Next
        
        Dim thisNode As Integer, table_ref As Short
        Dim firstTime As Boolean
        Dim refCount As Short, iColVar As Integer
        Dim gm As String = "FROM"
        Dim fromHeader As String = addTabs(ind) & Me.addClauseTabs(gm)
        Dim tmpStr_lib1 As String
        Dim tmpStr_file1 As String = ""
        Dim tmpStr_alias1 As String = ""
        Dim tmpStr_file2 As String = ""
        Dim tmpStr_alias2 As String = ""
        Dim nodeNum2 As Integer
        Dim iGroup As Short
        Dim tmpStr As String
        Dim remarks As String
        Dim Remark1 As String = vbNullString, Remark2 As String = vbNullString, Remark3 As String = vbNullString, Remark4 As String = vbNullString
        
        Me.addToElArr(fromHeader, False, False, True)
        
        ' The error offset advances by the header's padding beyond the keyword, less one. A
        ' 9-character header adds 9 - 4 - 1 = 4.
        Me.curErrorOffset = Me.curErrorOffset + (Len(fromHeader) - Len("FROM") - 1)
        
        'Start search in parse tree for all table_ref's.  Search for all
        'subsequent table_ref's until entire from clause is parsed.
        table_ref = parser.StartSearch(".table_ref", 2)
        thisNode = parser.FindNext(table_ref)
        firstTime = True
        
        While thisNode > 0
            
            nodeNum2 = parser.Find(".table_ref_simple", thisNode)
            nodeNum2 = parser.GetChild(nodeNum2, 0)
            
            'Call helper function to mark start of group in parse tree
            iGroup = addGroup()
            
      'JFD350 - enable multiple line comments in the FROM clause of SQL statements.
      'table_ref entries are arranged in a hierarchical structure, or nesting. In
      'previous versions, the only comment that could be retained for the FROM
      'clause entries was the last comment which appeared before the entire FROM
      'clause (all comments for the 0th level table_ref entry were classified into
      'the group containing globalTextArr.clauseArr(from).elemArr( ).ndx value of
      '0. Thie error is now corrected. The first comment for a table_ref entry
      'is still retained in that table_ref entry, no matter how deeply the
      'table_ref is nested.
            tmpStr_lib1 = ""
            ' These are cleared for each table_ref so a name from the previous entry does not
            ' appear in this one.
            tmpStr_file1 = ""
            tmpStr_alias1 = ""
            tmpStr_file2 = ""
            tmpStr_alias2 = ""
            remarks = ""
            Remark1 = ""
            Remark2 = ""
            Remark3 = ""
            Remark4 = ""
            
            'Loop through child nodes and retrieve sub-nodes.
            While nodeNum2 > 0
                tmpStr = parser.GetLabel(nodeNum2)
                ' For obj_dot_library, child 0 is the library, stored with a trailing ".", and
                ' child 1 is the file.
                If StrComp(tmpStr, "obj_dot_library") = 0 Then
                    iColVar = parser.GetChild(nodeNum2, 0)
                    tmpStr_lib1 = parser.GetValue(iColVar) & "."
                    remarks = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                    Call addNodes(iColVar, 0)
                    iColVar = parser.GetChild(nodeNum2, 1)
                    tmpStr_file1 = parser.GetValue(iColVar)
                    Remark1 = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                    Call addNodes(iColVar, 0)
                ElseIf StrComp(tmpStr, "qualified_obj") = 0 Then
                    iColVar = parser.GetChild(nodeNum2, 0)
                    tmpStr_lib1 = parser.GetValue(iColVar)
                    remarks = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                    Call addNodes(iColVar, 0)
                    ' With two children, the first value moves to the file field with its comments
                    ' and the second becomes the library. With one child, the value stays in the
                    ' library field and the file field is empty.
                    If parser.GetNumChildren(nodeNum2) > 1 Then
                        tmpStr_file1 = tmpStr_lib1
                        Remark1 = remarks
                        iColVar = parser.GetChild(nodeNum2, 1)
                        tmpStr_lib1 = parser.GetValue(iColVar)
                        remarks = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                        Call addNodes(iColVar, 0)
                    End If
                Else
                    ' Labels other than the two name forms are added whole before their children
                    ' are read.
                    Call addNodes(nodeNum2, 0)
                    Select Case parser.GetLabel(nodeNum2)
                         Case "dds_member"
                              iColVar = parser.GetChild(nodeNum2, 0)
                              tmpStr_file2 = parser.GetValue(iColVar)
                              Remark2 = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                              If parser.GetNumChildren(nodeNum2) > 1 Then
                                   iColVar = parser.GetChild(nodeNum2, 1)
                                   tmpStr_alias2 = parser.GetValue(iColVar)
                                   Remark3 = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                              End If
                         Case "correlation_name"
                              iColVar = parser.GetChild(nodeNum2, 0)
                              tmpStr_alias1 = parser.GetValue(iColVar)
                              Remark4 = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, 0)
                    End Select
                End If
                
                nodeNum2 = parser.GetNextSibling(nodeNum2)
            End While
            
            ' update end of group in clause array
            Me.clauseArr(Me.curClause).GroupEnd(iGroup) = UBound(Me.clauseArr(Me.curClause).ElemArr)
            
            'Turn off the firstTime variable.
            firstTime = False
            
            'Find next table_ref.
            thisNode = parser.FindNext(table_ref)
            
            'Initialize the next file number and resize the array.
            refCount = refCount + 1
            ' refCount starts at 0 and is incremented first, so entries begin at index 1.
            ' clauseArray and remarksArray are kept the same length.
            ReDim Preserve Me.clauseArr(Me.curClause).clauseArray(refCount)
            ReDim Preserve Me.clauseArr(Me.curClause).remarksArray(refCount)
            
            'Concatenate the file, the library and the optional
            'member and aliases to the current field in the array.
            If Left(Me.DataBase, 1) = "*" Then
                ' When DataBase starts with "*", each name goes through fmt400 first. The field
                ' order is file, library, member, member alias, correlation name, and remarksArray
                ' uses the same positions.
                Me.clauseArr(Me.curClause).clauseArray(refCount) = fmt400(tmpStr_file1) & vbTab & fmt400(tmpStr_lib1) & vbTab & fmt400(tmpStr_file2) & vbTab & fmt400(tmpStr_alias2) & vbTab & fmt400(tmpStr_alias1)
            Else
                Me.clauseArr(Me.curClause).clauseArray(refCount) = tmpStr_file1 & vbTab & tmpStr_lib1 & vbTab & tmpStr_file2 & vbTab & tmpStr_alias2 & vbTab & tmpStr_alias1
            End If
            Me.clauseArr(Me.curClause).remarksArray(refCount) = Remark1 & vbTab & remarks & vbTab & Remark2 & vbTab & Remark3 & vbTab & Remark4
        End While
        Call addNodes(-1, 0)
        ' save the errors for this clause in case we come back
        ' and fix it
        Call saveClauseErrors()
    End Function
    
    Private Function fmtFromSQL() As Object
        
        On Error Resume Next
        
        Dim thisNode As Integer, table_ref As Short
        Dim firstTime As Boolean
        Dim gm As String = "FROM"
        Dim fromHeader As String = addTabs(ind) & Me.addClauseTabs(gm)
        'This field numbers the files as they are parsed.
        Me.fileCount = 0
        
        Me.addToElArr(fromHeader, False, False, True)
        
        Me.curErrorOffset = Me.curErrorOffset + (Len(fromHeader) - Len("FROM") - 1)
        
        'Start search in parse tree for all table_ref's.  Search for all
        'subsequent table_ref's until entire from clause is parsed.
        table_ref = parser.StartSearch(".table_ref", 2)
        thisNode = parser.FindNext(table_ref)
        firstTime = True
        Dim tmpClause() As String
        Dim tmpRemarks() As String
        ' clauseArr(3) gathers the join entries written by parseTable_Ref. It is reset to a single
        ' empty slot 0 so joins from an earlier pass are not carried over.
        ReDim Me.clauseArr(3).clauseArray(0)
        ReDim Me.clauseArr(3).remarksArray(0)
        Dim i As Short
        Dim nextClauseArrayDim As Short = 1
        Dim joinsCopied As Short = 0
        While thisNode > 0
            
            Dim file_info() As String = Me.parseTable_Ref(thisNode, nextClauseArrayDim)
            ' File entries start at nextClauseArrayDim. With nextClauseArrayDim 1 and file_info
            ' holding 3 entries (UBound 2), tmpClause grows to UBound 3 and slots 1 to 3 are
            ' filled. Slot 0 is never written.
            ReDim Preserve tmpClause(nextClauseArrayDim + UBound(file_info))
            ReDim Preserve tmpRemarks(nextClauseArrayDim + UBound(file_info))
            For i = 0 To UBound(file_info)
                tmpClause(nextClauseArrayDim + i) = file_info(i)
                ' Each remark field is empty text before and after joined by vbCr, the same shape
                ' as getComments(..., True) & vbCr & getComments(..., False). There are five such
                ' fields separated by tabs.
                tmpRemarks(nextClauseArrayDim + i) = vbCr & vbTab & vbCr & vbTab & vbCr & vbTab & vbCr & vbTab & vbCr
            Next
            ' Join entries in clauseArr(3) not yet copied are appended after the file entries
            ' just copied.
            Dim maxI As Short = UBound(Me.clauseArr(3).clauseArray)
            For i = joinsCopied + 1 To maxI
                ReDim Preserve tmpClause(UBound(tmpClause) + 1)
                tmpClause(UBound(tmpClause)) = Me.clauseArr(3).clauseArray(i)
                ReDim Preserve tmpRemarks(UBound(tmpClause))
                tmpRemarks(UBound(tmpClause)) = Me.clauseArr(3).remarksArray(i)
            Next
            joinsCopied = maxI
            ' The next table_ref's entries go after the join entries just appended.
            nextClauseArrayDim = UBound(tmpClause) + 1
            
            ' Unlike fmtFrom, later table_refs are reached as siblings of the first match, not
            ' through FindNext.
            thisNode = parser.GetNextSibling(thisNode)
            
        End While
        
        Me.clauseArr(Me.curClause).clauseArray = Support.CopyArray(tmpClause)
        Me.clauseArr(Me.curClause).remarksArray = Support.CopyArray(tmpRemarks)
        Call addNodes(-1, 0)
        ' save the errors for this clause in case we come back
        ' and fix it
        Call saveClauseErrors()
    End Function
    
    ' A powerful parse function that can hit just about
    ' any combination of SQL tables.
    ' Returns a string array with all of the table names.
    Private Function parseTable_Ref(ByRef refNode As Integer, ByRef fCnt As Short) As String()
        
        Dim i As Integer, i2 As Integer, tmpStr As String
        Dim file_info() As String
        Dim index As Short, index_count As Short, arr_file() As String
        Dim tmpSplit() As String
        Dim file_num As Short, [lib] As String, file As String
        Dim file_alias As String = vbNullString
        Dim joinFld1 As String = vbNullString, joinfld2 As String = vbNullString
        Dim joinFile As Short
        Dim infoNdx As Short
        i = parser.GetChild(refNode, 0)
        While i > 0
            Dim joinType As String = ""
            Dim joinCondition As String = ""
            Dim joinOperator As String = ""
            
            tmpStr = parser.GetValue(i)
            
            Select Case parser.GetLabel(i)
                    
                Case "nested_table_exp"
                    'Call parser functions for nested table expression.
                    ReDim file_info(0)
                    file_info(0) = parseNested_Table_Exp(i)
                    
                Case "table_function"
                    'Call parser functions for table function.
                    ReDim file_info(0)
                    file_info(0) = parseTable_Function(i)
                    
                Case "simple_table_ref"
                    
                    'simple_table_ref trace is: table_ref, table_ref_simple, simple_table_ref
                    ' Declare variables for lib and file.
                    
                    [lib] = ""
                    file = ""
                    
                    'get the lib node
                    i2 = parser.GetChild(i, 0)
                    'get the lib or file child
                    i2 = parser.GetChild(i2, 0)
                    ' if there is a sibling then set the lib and file
                    If parser.GetNextSibling(i2) > 0 Then
                        [lib] = parser.GetValue(i2)
                        file = parser.GetValue(parser.GetNextSibling(i2))
                        ' else it is an unqualified file name
                    Else
                        file = parser.GetValue(i2)
                    End If
                    'Get the node for the file_alias (optional).
                    i2 = parser.GetChild(i, 1)
                    If i2 > 0 Then
                        i2 = parser.GetChild(i2, 0)
                        If i2 > 0 Then file_alias = parser.GetValue(i2)
                    End If
                    'Redimension array if necessary.
                    ReDim file_info(0)
                    
                    ' fileCount is shared with parseNested_Table_Exp and parseTable_Function and
                    ' is reset to 0 by fmtFromSQL, so file numbers run from 1 in parse order
                    ' across the whole FROM clause.
                    fileCount += 1
                    'Concatenate the table (lib), file (file),
                    'optional alias (file alias), and the number
                    'of the file to the current field in the array.
                    If Left(Me.DataBase, 1) = "*" Then
                        ' Six fields: library, file, two empty fields, alias, file number.
                        ' qualified_join reads field 1 and field 5.
                        file_info(0) = fmt400([lib]) & vbTab & fmt400(file) & vbTab & "" & vbTab & "" & vbTab & file_alias & vbTab & fileCount
                    Else
                        file_info(0) = [lib] & vbTab & file & vbTab & "" & vbTab & "" & vbTab & file_alias & vbTab & fileCount
                    End If
                    ' This file is the default left file for a following qualified_join whose left
                    ' column matches no file name.
                    joinFile = fileCount
                    
                    
                Case "cross_join"
                    
                    'Recursively call this function to do a cross join.
                    'First get the child lib or file.
                    i2 = parser.GetChild(i, 0)
                    'Concatenate the table, file, and file_alias to the
                    'array.
                    tmpSplit = parseTable_Ref(i2, 0)
                    For index_count = 0 To UBound(tmpSplit)
                        infoNdx = infoNdx + 1
                        ' infoNdx is incremented before use, so entries from joined sides start at
                        ' index 1 and slot 0 holds the entry of the leading simple, nested or
                        ' function node.
                        ReDim Preserve file_info(infoNdx)
                        file_info(infoNdx) = tmpSplit(index_count)
                    Next
                    
                Case "qualified_join"
                    
                    'Get the first child node.
                    i2 = parser.GetChild(i, 0)
                    
                    ' With three children the first is the join type and the table ref is second;
                    ' with two, the table ref comes first. Either way the join condition is the
                    ' sibling right after the table ref.
                    If parser.GetNumChildren(i) = 3 Then
                        'To determine whether the first child node is a table_ref
                        'or a join_type node, check for the presence of two child
                        'nodes of this qualified_join node.
                        joinType = parser.GetValue(parser.GetChild(i, 0))
                        i2 = parser.GetChild(i, 1)
                    End If
                    
                    tmpSplit = parseTable_Ref(i2, 0)
                    For index_count = 0 To UBound(tmpSplit)
                        infoNdx = infoNdx + 1
                        ReDim Preserve file_info(infoNdx)
                        file_info(infoNdx) = tmpSplit(index_count)
                    Next
                    
                    'Get the number of the joined file.
                    If UBound(tmpSplit) = 0 Then
                        arr_file = Split(tmpSplit(0), vbTab)
                        ' Field 5 of every entry built here is the file number, so nested and
                        ' function entries must keep six tab-separated fields. file_num is
                        ' refreshed only when the joined side yields exactly one entry; otherwise
                        ' it keeps the value from an earlier join, or 0.
                        file_num = CShort(arr_file(5))
                    End If
                    i2 = parser.GetNextSibling(i2)
                    joinCondition = parser.GetValue(i2)
                    joinFld1 = vbNullString
                    joinfld2 = vbNullString
                    Call parseJoinCondition(i2, joinFld1, joinOperator, joinfld2)
                    
                    ' Earlier entries are scanned from the back, so when several files match the
                    ' qualifier of joinFld1 the lowest index wins. For joinFld1 "T1.COL", "T1" is
                    ' compared case-insensitively with field 1, the file name. The entry appended
                    ' last is not scanned, and with no match joinFile keeps its previous value.
                    For index_count = infoNdx - 1 To 0 Step -1
                        arr_file = Split(file_info(index_count), vbTab)
                        Dim arr_column() As String = Split(joinFld1, ".")
                        If StrComp(arr_column(0), arr_file(1), vbTextCompare) = 0 Then
                            joinFile = CShort(arr_file(5))
                        End If
                    Next
                    
                    ' Slot 0 of clauseArr(3) stays empty because fmtFromSQL resets it to one slot,
                    ' so join entries start at index 1.
                    index = UBound(Me.clauseArr(3).clauseArray) + 1
                    ReDim Preserve Me.clauseArr(3).clauseArray(index)
                    ReDim Preserve Me.clauseArr(3).remarksArray(index)
                    Me.clauseArr(3).clEmpty = False
                    ' Join entry fields are left column, left file number, operator, right column,
                    ' right file number, join type, full condition text, then the "<JOIN>" marker.
                    ' clEmpty is cleared so the join clause counts as present.
                    Me.clauseArr(3).clauseArray(index) = joinFld1 & vbTab & joinFile & vbTab & joinOperator & vbTab & joinfld2 & vbTab & file_num & vbTab & joinType & vbTab & joinCondition & vbTab & "<JOIN>"
                    Me.clauseArr(3).remarksArray(index) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    ' The right-hand file becomes the default left file for the next join read at
                    ' this level.
                    joinFile = file_num
            End Select
            
            i = parser.GetNextSibling(i)
            
        End While
        parseTable_Ref = Support.CopyArray(file_info)
    End Function
    
    ' Parse a simple join condition into its two fields and its
    ' comparison operator.
    Private Function parseJoinCondition(ByVal refNode As Integer, ByRef joinFld1 As String, ByRef joinOperator As String, ByRef joinfld2 As String) As Boolean
        
        Dim i As Integer
        
        On Error GoTo SkipJoinPredicate
        
        ' Only a single comparison such as A.X = B.Y is split. A node on the path with more than
        ' one child, as with AND, OR or several predicates, or a parser error, jumps to the end
        ' and leaves the three ByRef outputs as the caller passed them.
        If parser.GetNumChildren(refNode) > 1 Then GoTo SkipJoinPredicate
        
        ' refNode is ByVal, so walking it down the tree does not move the caller's node.
        refNode = parser.GetChild(refNode, 0)
        If StrComp(parser.GetLabel(refNode), "boolean_term") <> 0 Then GoTo SkipJoinPredicate
        If parser.GetNumChildren(refNode) > 1 Then GoTo SkipJoinPredicate
        
        refNode = parser.GetChild(refNode, 0)
        If StrComp(parser.GetLabel(refNode), "boolean_factor") <> 0 Then GoTo SkipJoinPredicate
        If parser.GetNumChildren(refNode) > 1 Then GoTo SkipJoinPredicate
        
        refNode = parser.GetChild(refNode, 0)
        If StrComp(parser.GetLabel(refNode), "predicate") <> 0 Then GoTo SkipJoinPredicate
        If parser.GetNumChildren(refNode) > 1 Then GoTo SkipJoinPredicate
        
        refNode = parser.GetChild(refNode, 0)
        If StrComp(parser.GetLabel(refNode), "comp_predicate") <> 0 Then GoTo SkipJoinPredicate
        ' A comparison predicate must have exactly three children: left operand, operator and
        ' right operand.
        If parser.GetNumChildren(refNode) <> 3 Then GoTo SkipJoinPredicate
        
        i = parser.GetChild(refNode, 0)
        joinFld1 = parser.GetValue(i)
        
        i = parser.GetChild(refNode, 1)
        joinOperator = parser.GetValue(i)
        
        i = parser.GetChild(refNode, 2)
        joinfld2 = parser.GetValue(i)
        
SkipJoinPredicate:
        
    End Function
    
    Private Function parseNested_Table_Exp(ByRef refNode As Integer) As String
        
        Dim i As Integer
        Dim tmpStr As String = vbNullString,file_alias As String = vbNullString
                i = parser.GetChild(refNode, 0)
                'Loop through child nodes and retrieve sub-nodes.
                While i > 0
                    Dim nodeValue As String = parser.GetValue(i)
                    Select Case parser.GetLabel(i)
                        
                    Case "fullselect"
                        'nested_table_exp
                        tmpStr = "(" & nodeValue
                           
                    Case "order_by_clause"
                        tmpStr = tmpStr & " " & nodeValue
                           
                    Case "fetch_first_clause"
                        'fetch_first_clause
                        tmpStr = tmpStr & " " & nodeValue
                           
                    Case "correlation_clause"
                        
                        'correlation_clause
                        Dim node As Integer = 0
                        node = parser.GetChild(i, 0)
                        If node > 0 Then file_alias = parser.GetValue(node)
                        
                    End Select
                    
                    i = parser.GetNextSibling(i)
                    
                End While
                
                tmpStr = tmpStr & ")"
        
    fileCount += 1
    ' This keeps the six-field layout of a simple table entry, with the bracketed select in field
    ' 2 and the file number in field 5. A fullselect "SELECT A FROM T" with fetch_first "FETCH
    ' FIRST 5 ROWS ONLY" gives "(SELECT A FROM T FETCH FIRST 5 ROWS ONLY)".
    parseNested_Table_Exp = vbTab & vbTab & tmpStr & vbTab & vbTab & file_alias & vbTab & fileCount
        
    End Function
    
    Private Function parseTable_Function(ByRef refNode As Integer) As String
        
        Dim i As Integer
        Dim tmpStr As String = vbNullString, file_alias As String = vbNullString
                i = parser.GetChild(refNode, 0)
                'Loop through child nodes and retrieve sub-nodes.
                While i > 0
                    Dim nodeValue As String = parser.GetValue(i)
                    Select Case parser.GetLabel(i)
                        
                    Case "function_spec"
                        'function_spec
                        tmpStr = "TABLE (" & nodeValue
                           
                    Case "correlation_clause"
                        
                        'correlation_clause
                        Dim node As Integer = 0
                        node = parser.GetChild(i, 0)
                        If node > 0 Then file_alias = parser.GetValue(node)
                        
                    End Select
                    
                    i = parser.GetNextSibling(i)
                    
                End While
                
                tmpStr = tmpStr & ")"
        
    fileCount += 1
    ' Same six-field layout, with "TABLE (spec)" in field 3 instead of field 2.
    parseTable_Function = vbTab & vbTab & vbTab & tmpStr & vbTab & file_alias & vbTab & fileCount
        
    End Function
    
    '---------------------------------------------------------------------------------------
    ' Sets up and formats the SEQUEL JOIN clause.
    '---------------------------------------------------------------------------------------
    Private Function fmtJoin() As Object
        
        On Error Resume Next
        Dim i As Integer, tmpStr As String
        Dim gm As String = "JOIN"
        Dim fileName() As String = New String(1) {}
        Dim [lib]() As String = New String(1) {}
        Dim fileRemarks() As String = New String(1) {}
        Dim libRemarks() As String = New String(1) {}
        Dim jIndex As Short
        Dim joinCntr As Short
        Dim iColVar As Integer
        Dim nodeLabel As String
        Dim childFound As Boolean
        
        'Find the join_type header by finding the first level 2 join_type.
        i = parser.Find(".SEQUEL_join_type", 2)
        
        If i > 0 Then
            'If a join type header has been entered, set the join type into the
            'gm strings to be used in the formatting.
            Select Case UCase(Left(parser.GetValue(i), 4))
                
                ' Only the first four letters are compared, in upper case, so "inner" and "INNER"
                ' both give INNER JOIN. Any other value keeps the plain JOIN header.
                Case "INNE"
                    gm = "INNER JOIN"
                Case "PART"
                    gm = "PARTIAL OUTER JOIN"
                Case "ONLY"
                    gm = "ONLY DEFAULT JOIN"
            End Select
            
        End If
        
        Dim joinHeader As String = addTabs(ind) & Me.addClauseTabs(gm)
        
        'Sub used to add entries to the gloablDetailstr arr.
        Me.addToElArr(joinHeader, False, False, True)
        
        ' Len(gm) is used because the header text varies with the join type. For "INNER JOIN" in a
        ' 15-character header the offset grows by 15 - 10 - 1 = 4.
        Me.curErrorOffset = Me.curErrorOffset + (Len(joinHeader) - Len(gm) - 1)
        
        Dim joinPredicate As Integer, predicate As Short, iGroup As Short
        'Find all join predicates after the first.
        predicate = parser.StartSearch(".*SEQUEL_join_predicate", 2)
        i = parser.FindNext(predicate)
        Dim firstTime As Boolean = True
        Dim joinNextChild As Integer
        Dim joinNextChildPos As Short, tmpNextChildPos As Short
        Dim nextChildSize As Short = 0, sizeDiff As Short = 0
        While i > 0
            
            iGroup = Me.addGroup()
            
            'Set the value to the value of node i.
            tmpStr = parser.GetValue(i)
            
            'Get the child of the join_predicate.
            joinPredicate = parser.GetChild(i, 0)
            
            'Initialize the 'next child size' to 0.  If the found comparison
            'operator is not the 2nd operator of a between predicate, the next child
            'size will be 0 (the condition following the comparison operator).  If
            'the found comparison operator is the first operator of a between
            'predicate, the next child size will be the length of the value
            'preceding the 2nd and, thus, next comparison operator
            '(between and between and between...).
            
            joinNextChild = parser.GetNextSibling(i)
            
            If joinNextChild > 0 Then
                joinNextChildPos = parser.GetValuePos(i) + parser.GetValueSize(i)
                tmpNextChildPos = parser.GetValuePos(joinNextChild)
                nextChildSize = tmpNextChildPos - joinNextChildPos
                ' sizeDiff is the statement position of the first "AND" in the gap between this
                ' predicate's value and the next sibling. It is read from SQLstmtCleared relative
                ' to the clause start. A predicate at 10 with size 5 and a next sibling at 25
                ' gives a 10-character gap, and an "AND" at its 4th character gives 19. With no
                ' "AND", InStr returns 0 and sizeDiff is the gap start, 15.
                sizeDiff = InStr(1, Mid(Me.SQLstmtCleared, Me.clauseArr(Me.curClause).clStart + joinNextChildPos, nextChildSize), "AND", vbTextCompare) + joinNextChildPos
            Else
                sizeDiff = 0
            End If
            
            'Set the jtype indicator flag --> the jtype is the join type:
            '(lib.file.field or field).
            
            Dim jtype As Boolean = False
            joinCntr = 0
            'Initialize the file number pointer.
            Dim qFile_num As Short
            
            'The join predicate consists of file 1 & file 2 column folders, JOIN
            'comparison operators, and literals...this section sets up the file and
            'folder.  Within this while statement, there may be either the join 1
            'file/folder or the join 2 file/folder structures.
            fileName(0) = ""
            [lib](0) = ""
            fileName(1) = ""
            [lib](1) = ""
            fileRemarks(0) = ""
            libRemarks(0) = ""
            fileRemarks(1) = ""
            libRemarks(1) = ""
            Dim col_op As String = ""
            
            'Loop through all child nodes of the join_predicate...
            While joinPredicate > 0
                
                'Set the node label.
                nodeLabel = parser.GetLabel(joinPredicate)
                
                ' Each column_ref is visited twice. The first pass (jtype False) takes child 0
                ' into fileName and opens a group. The second (jtype True) takes child 1 into lib,
                ' closes that group and only then advances. Any other node is taken as the
                ' comparison operator.
                If StrComp("column_ref", nodeLabel, vbTextCompare) = 0 Then
                    
                    'Column_ref...this is the column on which the two files
                    'are joined.
                    If Not jtype Then
                        
                        qFile_num = Me.addGroup()
                        'Get child of column_ref node.
                        iColVar = parser.GetChild(joinPredicate, 0)
                        'Set the tmpstr, or instr, equal to the value.
                        tmpStr = parser.GetValue(iColVar)
                        fileName(joinCntr) = tmpStr
                        fileRemarks(joinCntr) = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, sizeDiff)
                        If parser.GetNumChildren(joinPredicate) > 1 Then tmpStr = tmpStr & "."
                        
                        Call addNodes(iColVar, 0)
                        
                    Else
                        
                        'Get child of column_ref node.
                        iColVar = parser.GetChild(joinPredicate, 1)
                        If iColVar > 0 Then
                            'Set the instr and value.
                            tmpStr = parser.GetValue(iColVar)
                            [lib](joinCntr) = tmpStr
                            libRemarks(joinCntr) = Me.getComments(iColVar, True, 0, 0) & vbCr & Me.getComments(iColVar, False, 0, sizeDiff)
                            
                            tmpStr = tmpStr & " "
                            
                            'Call the add nodes to the parse tree.
                            Call addNodes(iColVar, 0)
                        End If
                        'Add the end of the group.
                        Me.clauseArr(Me.curClause).GroupEnd(qFile_num) = UBound(Me.clauseArr(Me.curClause).ElemArr)
                    End If
                    
                Else
                    'value...this is the boolean condition in which to
                    'join the two files.
                    tmpStr = parser.GetValue(joinPredicate)
                    col_op = tmpStr
                    Call addNodes(joinPredicate, 0)
                    Me.clauseArr(Me.curClause).GroupEnd(qFile_num) = UBound(Me.clauseArr(Me.curClause).ElemArr)
                    ' After the operator, the second column_ref fills index 1 of fileName and lib.
                    joinCntr = 1
                End If
                
                If StrComp("column_ref", nodeLabel, vbTextCompare) = 0 Then
                    'Set the jtype.
                    If Not jtype Then
                        jtype = True
                    Else
                        jtype = False
                        'Find the next sibling of the join_predicate node.
                        joinPredicate = parser.GetNextSibling(joinPredicate)
                    End If
                Else
                    jtype = False
                    joinPredicate = parser.GetNextSibling(joinPredicate)
                End If
                childFound = True
                
            End While
            
            'Find the next join on the query.
            firstTime = False
            i = parser.FindNext(predicate)
            Me.clauseArr(Me.curClause).GroupEnd(iGroup) = UBound(Me.clauseArr(Me.curClause).ElemArr)
            
            'Redim Preserve the clause arrays to enter the next line of
            'information.
            jIndex = jIndex + 1
            ' jIndex starts at 0, so the first predicate lands at index 1 and slot 0 stays empty.
            ReDim Preserve Me.clauseArr(Me.curClause).clauseArray(jIndex)
            ReDim Preserve Me.clauseArr(Me.curClause).remarksArray(jIndex)
            ' Five tab-separated fields: fileName and lib of the left column, operator, then
            ' fileName and lib of the right column. The remarks line carries only the four column
            ' fields.
            Me.clauseArr(Me.curClause).clauseArray(jIndex) = fileName(0) & vbTab & [lib](0) & vbTab & col_op & vbTab & fileName(1) & vbTab & [lib](1)
            Me.clauseArr(Me.curClause).remarksArray(jIndex) = fileRemarks(0) & vbTab & libRemarks(0) & vbTab & fileRemarks(1) & vbTab & libRemarks(1)
            
        End While
        
        'Call addnodes to adjsut all of the node info for the new JOIN
        'header node.
        Call addNodes(-1, 0)
        
        ' save the errors for this clause in case we come back
        ' and fix it
        Call saveClauseErrors()
        
    End Function
    
End Class
