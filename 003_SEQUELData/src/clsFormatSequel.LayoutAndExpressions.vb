' Lays out a SQL clause's element strings as text in the rich text box, aligning each clause body
' on tab stops. It also inspects and rewrites expressions through the parser. setupRTBforParse
' measures text once per instance to set the tab stops, then calcClauseStart derives tabsize,
' clauseSize, TabStrtCnt, singleSpaceLen and clauseLeftMargin. addClauseTabs and calcTabs depend
' on those fields. addElArrToClause writes the current clause's elements through addToClause,
' keeping groups on one line when their width fits. The expression functions parse, or reuse a
' parse of, an expression and walk its column_ref nodes, sharing results through expMsg.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports PGMRX120Lib
Imports SEQUEL.Common.Utilities

Partial Friend Class clsFormatSequel
	Implements IFormatSql

    ''' <summary>
    ''' Builds ClauseStr for clauseArr(curClause) from elements 0 through one below safeUbound's
    ''' result. The first element gets its keyword padded to the clause margin. Each group is placed
    ''' whole when its measured width fits, and every other element is placed singly. Any exception
    ''' is swallowed, leaving ClauseStr as far as it got.
    ''' </summary>
    Private Sub addElArrToClause()
        Dim j, i As Short
        Dim curStr As String = ""
        Dim didNewL As Boolean
        Dim tabsVal As Integer
        Dim tmpArr() As String
        Dim ubnd As Integer, tmpTabStr As String, tmpWorkStr As String, keywrd As Short

        Dim tmpErr As System.Exception

        Try

            ubnd = modCommon.safeUbound(clauseArr(curClause).ElemArr)
            ReDim tmpArr(ubnd)

            ' With no rich text box nothing can be measured, so the elements are just concatenated
            ' with no tab layout.
            If (mvarRTB Is Nothing) Then
                ClauseStr = ""
                For j = 0 To ubnd - 1
                    ClauseStr = ClauseStr & clauseArr(curClause).ElemArr(j)
                Next j
                Exit Sub
            Else

                curStr = clauseArr(curClause).ElemArr(0)

                ' The keyword is the text before the first space. For "WHERE x=1", keywrd is 6,
                ' tmpTabStr is "WHERE" and tmpWorkStr is "x=1" with tabs removed, and the padded
                ' result replaces element 0.
                keywrd = InStr(1, curStr, " ")

                If keywrd > 0 Then
                    tmpTabStr = Trim(Left(curStr, keywrd))
                    tmpWorkStr = Trim(Replace(Mid(curStr, keywrd + 1), vbTab, ""))
                    curStr = tmpTabStr & addClauseTabs(tmpWorkStr)
                    clauseArr(curClause).ElemArr(0) = curStr
                End If


                'set each element to temp array
                For j = 0 To ubnd - 1
                    curStr = clauseArr(curClause).ElemArr(j)
                    tmpArr(j) = curStr
                Next j

                ' Only element 0 goes to addToClause with True. Blanking it afterwards keeps any
                ' later pass that reaches index 0 from adding it again.
                addToClause(tmpArr(0), True)

                tmpArr(0) = ""  '***** temp fix

                'If the is a group defined then lump these elements together
                Dim i1, i2 As Short
                ' For each group, any still-pending ungrouped elements below GroupStrt(j) are
                ' first added singly and cleared. If any were added, lenR is zeroed before the
                ' group is tried.
                If clauseArr(curClause).GroupCnt > 0 Then
                    For j = 0 To clauseArr(curClause).GroupCnt
                        curStr = ""
                        didNewL = False
                        'see if there are any 'singles' that can fit on this line before any grouped elements get put in
                        For i1 = 1 To clauseArr(curClause).GroupStrt(j) - 1
                            If Len(tmpArr(i1)) > 0 Then
                                curStr = clauseArr(curClause).ElemArr(i1)
                                addToClause(curStr, False)
                                didNewL = True
                                tmpArr(i1) = ""
                            End If
                        Next i1

                        curStr = ""
                        If didNewL Then lenR = 0

                        For i2 = clauseArr(curClause).GroupStrt(j) To clauseArr(curClause).GroupEnd(j)
                            ' A VB.NET For evaluates its end bound once, so after GroupEnd(j) is
                            ' shortened below, this test is what stops the loop.
                            If i2 > clauseArr(curClause).GroupEnd(j) Then
                                Exit For
                            End If
                            ' An element beginning with Chr(1) ends the group just before itself
                            ' and is not appended. The two added spaces give Left a character to
                            ' compare even for an empty element.
                            If Left(tmpArr(i2) & "  ", 1) = Chr(1) Then
                                clauseArr(curClause).GroupEnd(j) = i2 - 1
                            Else
                                curStr = curStr & tmpArr(i2)
                            End If
                        Next i2
                        If Len(curStr) > 0 Then
                            ' The group's width is converted from pixels to twips and tested
                            ' against lenR, then against len0, in that order. For example, 1200
                            ' against lenR 1500 is added directly, while with lenR 800 and len0
                            ' 5000, lenR is zeroed first. Either way its elements are cleared; a
                            ' group failing both tests stays pending for the sweep below.
                            tabsVal = CInt(VB6.PixelsToTwipsX(lineLen(curStr)))
                            If tabsVal < lenR Then
                                addToClause(curStr, False)
                                For i1 = clauseArr(curClause).GroupStrt(j) To clauseArr(curClause).GroupEnd(j)
                                    tmpArr(i1) = ""
                                Next i1
                            ElseIf tabsVal < len0 Then
                                lenR = 0
                                addToClause(curStr, False)
                                For i2 = clauseArr(curClause).GroupStrt(j) To clauseArr(curClause).GroupEnd(j)
                                    tmpArr(i2) = ""
                                Next i2
                            Else    'grouped text too long, will need to add these individually
                            End If
                        End If
                    Next
                End If

                'for the rest of array add to clause
                For j = 1 To UBound(tmpArr)
                    If Len(tmpArr(j)) > 0 Then
                        curStr = tmpArr(j)
                        addToClause(curStr, False)

                        tmpArr(j) = ""
                    End If
                Next j

                'Handle hidden /*<*/ and /*>*/ for tables in SEQUEL syntax
                If curClause = 1 And Me.Syntax <> "*SEQUEL" Then
                    ClauseStr = Replace(ClauseStr, "/*<*/", "/*<S-") & ""
                    ClauseStr = Replace(ClauseStr, "/*>*/", "-S>*/") & ""
                End If
            End If
        Catch tmpErr
        End Try
    End Sub

    ''' <summary>
    ''' Width of the string in the rich text box's font. addElArrToClause treats this value as
    ''' pixels when converting to twips.
    ''' </summary>
    Public Overloads Function lineLen(ByRef Str_Renamed As String) As Single
        Return UpgradeSupport.TextWidth(Str_Renamed, mvarRTB)
    End Function

	''' <summary>
	''' The Static flag is per instance, so only the first call measures and sets tab stops; later
	''' calls return at once. tabsize is the width of "WW", and the 25 stops are its multiples, e.g.
	''' tabsize 14 gives 14, 28, … 350. The static tabs array keeps its values when neither tabsize
	''' nor the stop count has changed. Selecting all the just-emptied text applies the stops to the
	''' whole box before calcClauseStart uses tabsize.
	''' </summary>
	Public Sub setupRTBforParse()
		Static curSyntax As Boolean = False
		If curSyntax Then Exit Sub
		curSyntax = True

		mvarRTB.SelectionStart = 0
		mvarRTB.Text = ""

		Static tabs(24) As Integer
		Dim j As Short
		Dim tmpSize As Single
		Dim tmpText As String

		tmpText = "WW"
		tmpSize = UpgradeSupport.TextWidth(tmpText, Me.mvarRTB)
		If (tabsize <> tmpSize) Or (mvarRTB.SelectionTabs.Length <> 25) Then
			tabsize = tmpSize
			For j = 1 To 25
				tabs(j - 1) = CInt(tabsize * j)
			Next
		End If

		mvarRTB.SelectAll()
		mvarRTB.SelectionTabs = tabs
		calcClauseStart()
	End Sub

	''' <summary>
	''' The clause column is the width of " ORDER BY " rounded up to whole tabs. Width 75 with
	''' tabsize 14 gives 5.36, so 6 tabs, clauseSize 84 and TabStrtCnt 6. clauseLeftMargin counts
	''' spaces: with a space width of 4, Fix(75/4)+1 = 19. A failure such as a zero width is
	''' swallowed, leaving the later fields unchanged.
	''' </summary>
	Private Sub calcClauseStart()
		Dim clNumTabs As Single
		Dim tmpText As String

		Dim tmperr As Exception
		Try
			tmpText = " ORDER BY "
			clNumTabs = lineLen(tmpText) / tabsize
			If Fix(clNumTabs) < clNumTabs Then clNumTabs = Fix(clNumTabs) + 1
			clauseSize = CInt(clNumTabs * tabsize)
			TabStrtCnt = CShort(clNumTabs)
			tmpText = " "
			singleSpaceLen = CShort(UpgradeSupport.TextWidth(tmpText, mvarRTB))
			tmpText = " ORDER BY "
			clauseLeftMargin = CShort(Fix(UpgradeSupport.TextWidth(tmpText, mvarRTB) / singleSpaceLen) + 1)
		Catch tmperr
		End Try
	End Sub

    ''' <summary>
    ''' Sets tmpBufferPos to the argument's original length plus one and rewrites the caller's
    ''' string through ByRef. When tabsize is 0, the trimmed text plus one space is returned with no
    ''' padding.
    ''' </summary>
    Private Function addClauseTabs(ByRef sClause As String) As String
        Dim sTabs As Single
        Dim tmpText As String

        tmpBufferPos = Len(sClause) + 1
        sClause = Trim(sClause) & " "

        If tabsize > 0 Then
            sTabs = (clauseSize - Me.lineLen(sClause)) / tabsize - 0.1
            If (Fix(sTabs) < sTabs) Then sTabs = Fix(sTabs) + 1

            addClauseTabs = " " & sClause & addTabs(CShort(sTabs))
            sClause = " " & sClause
            ' The final result is " text " padded with spaces up to clauseLeftMargin, minimum one,
            ' then a tab. With margin 19, text width 20 and space width 4, 19 - 5 gives 14 spaces.
            sTabs = clauseLeftMargin - Fix(UpgradeSupport.TextWidth(sClause, mvarRTB) / singleSpaceLen)
            If sTabs < 1 Then sTabs = 1
            addClauseTabs = sClause & Space(CInt(sTabs)) & vbTab
        Else
            addClauseTabs = sClause
        End If
    End Function

	''' <summary>
	''' Resets the Errors array of clauses 1 to 7 to a single empty slot; clause 0 is not touched.
	''' </summary>
	Friend Sub ClearSQLerrors()
		Dim j As Short
		For j = 1 To 7
			ReDim clauseArr(j).Errors(0)
		Next j
	End Sub

    Private Sub IFormatSql_ClearSQLerrors() Implements IFormatSql.ClearSQLerrors
        Call ClearSQLerrors()
    End Sub

    ''' <summary>
    ''' Drops the connection and parser references, ignoring any error.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        mvarSequelConnection = Nothing
        parser = Nothing
    End Sub

    ''' <summary>
    ''' Returns how many tabs fill from the end of the string to column TabStrtCnt, counting partial
    ''' tabs as whole. With width 30, tabsize 14 and TabStrtCnt 6, the text covers 3 tabs, giving 6
    ''' - 3 + 1 = 4.
    ''' </summary>
    Private Function calcTabs(ByRef Str_Renamed As String) As Short
        Dim strLen As Single = lineLen(Str_Renamed)
        calcTabs = CShort(Fix(strLen / tabsize))
        If strLen > calcTabs * tabsize Then calcTabs = calcTabs + 1
        calcTabs = (TabStrtCnt - calcTabs) + 1
    End Function

    ''' <summary>
    ''' Parses the expression and returns expMsg. Slot 0 is empty, and each further entry is "F",
    ''' position, size, column text, child 0 value and child 1 value, separated by tabs. On a parse
    ''' error only the first error's node is passed to addErrMsg and that result is returned.
    ''' References inside a subselect, references past an XLATE's third child, and repeats of the
    ''' same column text (case-insensitive) are left out.
    ''' </summary>
    Public Function ParseExpressionColumnRefs(ByRef strExp As String, Optional ByRef booleancheck As Boolean = False) As String() Implements IFormatSql.ParseExpressionColumnRefs
        Dim j1 As Integer
        Dim node As Integer
        Dim pIter As Integer

        Dim fx As String
        Dim i As Short
        Dim skipField As Boolean
        Dim nxtParent As Integer
        Dim bFunction As Boolean

        Call InitializeParser()
        parser.SetInputString(strExp)
        If booleancheck = True Then
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If

        parser.Parse()
        ReDim expMsg(0)
        If parser.GetNumErrors > 0 Then
            Call addErrMsg(CInt(parser.GetErrorDetail(0, "NodeID")), "ERROR")
            ParseExpressionColumnRefs = CType(VB6.CopyArray(expMsg), String())
            Exit Function
        End If

        pIter = parser.StartSearch("*.column_ref", 0)

        node = 1
        Dim strHolder1 As String, strHolder2 As String
        Dim errCode As Short

        While node > 0
            strHolder1 = ""
            strHolder2 = ""
            skipField = False
            node = parser.FindNext(pIter)
            If node = 0 Then Exit While
            fx = parser.GetValue(node)
            Try
                ' A column_ref may lack either child; the exception is ignored and that holder
                ' stays empty.
                strHolder1 = parser.GetValue(parser.GetChild(node, 0))
                strHolder2 = parser.GetValue(parser.GetChild(node, 1))
            Catch ex As Exception
            End Try

            ' Starting with the column_Ref node iterate up the syntax tree.
            j1 = node
            bFunction = False
            ' Climbs while the node number stays positive. Only the nearest function_spec ancestor
            ' is examined, and for XLATE any reference whose node number exceeds that of the
            ' function's third child is skipped.
            While j1 > 0
                j1 = parser.GetParent(j1)
                If StrComp(parser.GetLabel(j1), "subselect", CompareMethod.Text) = 0 Then
                    skipField = True
                    Exit While
                ElseIf bFunction = False Then
                    If StrComp(parser.GetLabel(j1), "function_spec", CompareMethod.Text) = 0 Then
                        bFunction = True
                        If StrComp(parser.GetValue(parser.GetChild(j1, 0)), "XLATE", CompareMethod.Text) = 0 Then
                            nxtParent = parser.GetChild(j1, 2)
                            If nxtParent > 0 Then
                                If node > nxtParent Then
                                    skipField = True
                                    Exit While
                                End If
                            End If
                        End If
                    End If
                End If

            End While
            If Not skipField Then
                For i = 1 To UBound(expMsg)
                    If StrComp(fx, Split(expMsg(i), vbTab)(3), CompareMethod.Text) = 0 Then
                        skipField = True
                        Exit For
                    End If
                Next i
            End If
            If Not skipField Then
                ' errCode counts accepted references, so expMsg grows one slot per entry.
                errCode = errCode + 1
                ReDim Preserve expMsg(errCode)
                expMsg(errCode) = "F" & vbTab & parser.GetValuePos(node) & vbTab & parser.GetValueSize(node) & vbTab & fx & vbTab & strHolder1 & vbTab & strHolder2
            End If
        End While
        ParseExpressionColumnRefs = CType(VB6.CopyArray(expMsg), String())
    End Function

    ''' <summary>
    ''' Collects the position of every matching qualifier outside subselects, then rebuilds the
    ''' string, copying the text between matches and inserting newQ at each. On parse errors, or any
    ''' runtime error, the original expression is returned.
    ''' </summary>
    Public Function UpdateExpressionQualifiers(ByRef strExp As String, ByRef oldQ As String, ByRef newQ As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef FileFieldQualification As Object = True) As String Implements IFormatSql.UpdateExpressionQualifiers
        '
        ' This function will update the qualifiers specified by 'oldQ' to 'newQ' in the expression
        ' If the 'fileFieldQualification' parameter is True then only update those qualifiers not specified
        ' in the field_spec node.
        '
        On Error GoTo expError

        Dim node As Integer

        Call InitializeParser()
        parser.SetInputString(strExp)


        If booleancheck = True Then
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If

        parser.Parse()

        If parser.GetNumErrors > 0 Then
            UpdateExpressionQualifiers = strExp
            Exit Function
        End If

        Dim pIter As Integer
        pIter = parser.StartSearch("*.column_ref", 0)
        Dim colName As String
        Dim qualNode As Integer, tblNode As Integer, modNode As Integer
        node = 1
        Dim Index1 As Integer
        Dim i As Short
        Dim skipField As Boolean
        Dim errSub As Short
        Dim errPos() As Integer
        ReDim errPos(0)

        While node > 0
            skipField = False
            node = parser.FindNext(pIter)
            If node = 0 Then Exit While
            colName = parser.GetValue(node)

            ' Starting with the column_Ref node iterate up the syntax tree.
            qualNode = node
            'check for a subselect - we don't want to handle updating fields inside of a subselect here
            While qualNode > 0
                ' Unlike ParseExpressionColumnRefs, this walk does not stop at the first subselect
                ' but climbs to the top.
                qualNode = parser.GetParent(qualNode)
                If StrComp(parser.GetLabel(qualNode), "subselect", CompareMethod.Text) = 0 Then
                    skipField = True
                End If
            End While
            If Not skipField Then
                'find the correct node which represents the qualifier
                qualNode = parser.GetChild(node, 0)
                ' FileFieldQualification is an Object, converted to Boolean here; True tests child
                ' 0 of the column_ref, otherwise child 1.
                If FileFieldQualification Then
                    modNode = qualNode
                Else
                    tblNode = parser.GetChild(node, 1)
                    modNode = tblNode
                End If
                If StrComp(parser.GetValue(modNode), oldQ, CompareMethod.Text) = 0 Then
                    'add this location to the list of update points
                    errSub = errSub + 1
                    ReDim Preserve errPos(errSub)
                    errPos(errSub) = parser.GetValuePos(modNode)
                End If
            End If

        End While

        Dim tmpStr As String
        tmpStr = ""
        Index1 = 1
        For i = 1 To UBound(errPos)
            ' Positions are used as zero-based offsets. With "A.X", oldQ "A" at position 0 and
            ' newQ "B", nothing is copied, "B" is added, and copying resumes at character 2,
            ' giving "B.X". Each slice resumes Len(oldQ) past the last match.
            tmpStr = tmpStr & Mid(strExp, Index1, errPos(i) - Index1 + 1) & newQ
            Index1 = errPos(i) + Len(oldQ) + 1
        Next i
        tmpStr = tmpStr & Mid(strExp, Index1)
        UpdateExpressionQualifiers = tmpStr
        Exit Function

expError:
        'Error occured during parcing - return original expression
        tmpStr = strExp

        Call VPConnector.DebugPrint("Error occurred in updateExpressionQualifiers - original expression returned", True)
        UpdateExpressionQualifiers = tmpStr
    End Function

    ''' <summary>
    ''' Loads knownFieldRefs from fieldRefs entries 1 upward, each "name, type, length" split on
    ''' tabs, with slot 0 left unused. It does not parse, so it works on the tree and expMsg left by
    ''' the last parse, and appends an "R" entry with the result type. An error jumps to expError,
    ''' and the function returns Nothing.
    ''' </summary>
    Public Function ValidateExpression(ByRef strExp As String, ByRef fieldRefs() As String,
        Optional ByRef booleancheck As Boolean = False, Optional ByRef ReportCalc As Boolean = False) As String() Implements IFormatSql.ValidateExpression

        On Error GoTo expError
        ReportCalculation = ReportCalc

        'first, read the fld definitions and store in array 'knownFieldRefs'
        ReDim knownFieldRefs(UBound(fieldRefs))
        Dim fldParts As Object
        Dim j As Short
        For j = 1 To UBound(fieldRefs)
            fldParts = Split(fieldRefs(j), vbTab)
            knownFieldRefs(j).refName = fldParts(0)
            knownFieldRefs(j).refType = fldParts(1)
            knownFieldRefs(j).refLength = fldParts(2)
        Next j

        Dim tmpBuffPos As Integer
        Dim sy As String
        Dim node As expType
        exprIsFieldRef = False
        If booleancheck Then
            tmpBuffPos = parser.Find(".search_condition", 0)
            Call validateSearch_Condition(tmpBuffPos)
        Else
            ' Node 3 of the last parse decides the case. derived_column validates the scalar
            ' expression starting at node 4, while asterisk_tag counts as a field reference.
            sy = parser.GetLabel(3)
            If sy = "derived_column" Then
                tmpBuffPos = 4
                node = validatescalar_exp(tmpBuffPos, expType.expunknown, "", "", exprIsFieldRef)
            ElseIf sy = "asterisk_tag" Then
                exprIsFieldRef = True
            End If
        End If
        Dim dType As String
        ' Numeric when the expType value is 4–10 or 13–18. When nothing was validated, node keeps
        ' its default 0 and the type is Character.
        Select Case node
            Case 4 To 10, 13 To 18
                dType = "Numeric"
            Case Else
                dType = "Character"
        End Select

        Dim i As Short
        i = UBound(expMsg) + 1
        ReDim Preserve expMsg(i)
        expMsg(i) = "R" & vbTab & dType
        ValidateExpression = CType(VB6.CopyArray(expMsg), String())
        Exit Function
expError:

    End Function

    ''' <summary>
    ''' Reports exprIsFieldRef as left by the most recent ValidateExpression call on this instance.
    ''' </summary>
    Public Function IsExpressionFieldRef(ByRef strExp As String) As Boolean Implements IFormatSql.IsExpressionFieldRef
        '
        'Return global boolean value that was set by the Validate function.
        '
        IsExpressionFieldRef = exprIsFieldRef
    End Function
End Class
