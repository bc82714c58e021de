' Formats SQL one clause at a time and also type-checks aggregate function calls. addNodes slices
' source text out of the parser's input buffer, using tmpBufferPos as a running cursor, and hands
' the pieces to addToElArr, which builds clauseArr(curClause).ElemArr. addGroup marks runs of
' elements that should stay together. addElArrToClause then lays the elements out into ClauseStr
' through addToClause, wrapping lines by measuring text in mvarRTB. setupRTBforParse has to run
' before any layout, because it sets the tab stops and, through calcClauseStart, the tabsize,
' clauseSize, TabStrtCnt and margin values that the width calculations depend on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class ClsFormatSQL
	Implements IFormatSql
	
	''' <summary>
	''' Descends to the function node and works out its result type. A count_all_fct node gives
	''' expreal. Otherwise the children are walked in order: set_fct_type sets the starting type,
	''' set_quantifier is ignored, and scalar_exp is validated and checked against the type so far.
	''' </summary>
	Private Function validateSet_fct_spec(ByVal curnode As Integer, ByRef reqType As expType) As expType
		Dim msg As String
		curnode = parser.GetChild(curnode, 0)
		If VB.StrComp(parser.GetLabel(curnode), "count_all_fct", CompareMethod.Text) = 0 Then
			' In a report calculation this form is rejected: an error is recorded and expinvalid
			' is returned straight away.
			If ReportCalculation Then addErrMsg(curnode, "The aggregate function COUNT is not valid in a report calculation.") : Return expType.expinvalid
			validateSet_fct_spec = expType.expreal
		Else
			If ReportCalculation Then
				Dim aggType As Integer : aggType = parser.GetChild(curnode, 0) 'there will always be a child for this the aggregate_element
				Dim sSetFunc As String : sSetFunc = parser.GetValue(aggType)
				
				' The name is lower-cased, so SUM, Sum and sum are all rejected in a report
				' calculation.
				Select Case LCase(sSetFunc)
					Case "sum", "min", "max" : addErrMsg(aggType, "The aggregate function " & sSetFunc & " is not valid in a report calculation.") : Return expType.expinvalid
				End Select
			End If
			' The scalar_exp check compares against whatever set_fct_type left in the result. A
			' set_fct_type child must therefore come first for the argument to be checked against
			' it.
			Dim child As Integer : child = parser.GetChild(curnode, 0)
			While child > 0
				Select Case parser.GetLabel(child)
					Case "set_fct_type"
						Select Case UCase(parser.GetValue(child))
							' These three functions start as expunknown, so the argument's type
							' decides the result; every other function starts as expreal.
							Case "MAX", "MIN", "COUNT" : validateSet_fct_spec = expType.expunknown
							Case Else : validateSet_fct_spec = expType.expreal
						End Select
					Case "set_quantifier"
					Case "scalar_exp"
						Dim dict_exp_type As expType
						' The argument is validated with no expected type; the comparison with the
						' function's type happens just below.
						dict_exp_type = validatescalar_exp(child, expType.expunknown, "", "", False)
						
						If dict_exp_type = expType.expinvalid Then
							validateSet_fct_spec = expType.expinvalid
							Exit While
						ElseIf Not typeCheck(validateSet_fct_spec, dict_exp_type, msg) Then 
							addErrMsg(child, "This value " & msg)
							validateSet_fct_spec = expType.expinvalid
							Exit While
						Else
							' On success the result takes the argument's type, so MAX(x) returns
							' the type of x.
							validateSet_fct_spec = dict_exp_type
						End If
				End Select
				child = parser.GetNextSibling(child)
			End While
			' COUNT gives a number whatever the argument's type.
			If validateSet_fct_spec <> expType.expinvalid And VB.StrComp(parser.GetValue(parser.GetChild(curnode, 0)), "COUNT", CompareMethod.Text) = 0 Then validateSet_fct_spec = expType.expreal
		End If
	End Function
	''' <summary>
	''' Copies source text from tmpBufferPos up to the end of strtNode, or up to the end of endNode
	''' when one is given, into the element array. Text in the gap before the node is added first,
	''' so nothing between nodes is lost. A strtNode of -1 instead takes everything from the cursor
	''' to the end of the input, or up to the start of endNode.
	''' </summary>
	Private Sub addNodes(ByRef strtNode As Integer, Optional ByRef endNode As Integer = 0)
		Dim nodes As String, start, e As Integer
		
		If strtNode > -1 Then
			start = parser.GetValuePos(strtNode)
			If endNode = 0 Then
				e = start + parser.GetValueSize(strtNode)
			Else
				e = parser.GetValuePos(endNode) + parser.GetValueSize(endNode)
			End If
		Else
			start = tmpBufferPos
			If endNode = 0 Then
				e = parser.GetInputLength
			Else
				e = parser.GetValuePos(endNode)
			End If
		End If
		
		Dim s, tmp As String
		' Gap text between the cursor and the node is handled separately. If it trims to ".", ",",
		' "/", "=", ")" or to nothing (whitespace only), it is glued onto the previous element
		' instead of starting a new one.
		If start > tmpBufferPos Then
			s = parser.GetInputBuffer(tmpBufferPos, start - tmpBufferPos)
			tmp = VB.Trim(s)
			Select Case tmp
				Case ".", ",", "/", "=", ")", vbNullString
					addToElArr(s, , True, False)
				Case Else
					addToElArr(s)
			End Select
			nodes = nodes & s
		End If
		
		nodes = nodes & parser.GetInputBuffer(start, e - start)
		addToElArr(parser.GetInputBuffer(start, e - start))
		
		' Advancing the cursor to the end of what was consumed lets the next call start its gap
		' there. Without this, text would be emitted twice.
		tmpBufferPos = e
		
	End Sub
	
	
    ''' <summary>
    ''' Adds s to the current clause's element array, either as a new element or by concatenating it
    ''' onto the last one. skipElem and noAppend are Static, so their values carry from one call to
    ''' the next. A pending noAppend makes the next string join the current element. ReInitialize
    ''' empties the array down to s, clears ClauseStr and the group count, and returns.
    ''' </summary>
    Private Sub addToElArr(ByRef s As String, Optional ByRef appendNextFlag As Boolean = False, Optional ByRef appendToLast As Boolean = False, Optional ByRef ReInitialize As Boolean = False)
		Const SQL_PLACEHLDR_S As String = "/*<*/"
		Const SQL_PLACEHLDR_E As String = "/*>*/"
		Static skipElem As Boolean
		Static noAppend As Boolean
		Dim curElem As Short
		
        If ReInitialize Then
            'flags to reinitialize the Array for addtoClause
            skipElem = False
            clauseArr(curClause).GroupCnt = 0
            ReDim clauseArr(curClause).ElemArr(0)
            ClauseStr = ""
            ReDim clauseArr(curClause).ElemArr(0) 'restructures array by removing all elements except the first
            clauseArr(curClause).ElemArr(0) = s
            Exit Sub
        End If
		' While skipElem is set, every string is dropped, and empty strings never create elements.
		If skipElem Then s = ""
		If lenb(s) = 0 Then Exit Sub
		
		curElem = modCommon.safeUbound(clauseArr(curClause).ElemArr) - 1
		
        Dim prvVal, s_sngl As String
		Dim defaultAppend, appendNextFlag_Renamed, appendToLast_Renamed1 As Boolean
		Dim sSplit As Object
        If InStr(s, "/*") > 0 Then 'safety check
            If s <> SQL_PLACEHLDR_S And s <> SQL_PLACEHLDR_E Then 'skip placeholders
                ' Splits around the start marker and feeds the text before it, the marker itself,
                ' and the text after it back through as three separate calls. That way each part
                ' goes through the marker rules on its own.
                If InStr(s, SQL_PLACEHLDR_S) > 0 Then
                    sSplit = Split(s, SQL_PLACEHLDR_S)
                    s_sngl = CStr(sSplit(0))
                    appendToLast_Renamed1 = False
                    appendNextFlag_Renamed = False
                    defaultAppend = False
                    addToElArr(s_sngl, appendToLast_Renamed1, appendNextFlag_Renamed, defaultAppend)
                    s_sngl = SQL_PLACEHLDR_S
                    defaultAppend = False
                    appendNextFlag_Renamed = False
                    appendToLast_Renamed1 = False
                    addToElArr(s_sngl, defaultAppend, appendNextFlag_Renamed, appendToLast_Renamed1)
                    s_sngl = CStr(sSplit(1))
                    appendToLast_Renamed1 = False
                    appendNextFlag_Renamed = False
                    defaultAppend = False
                    addToElArr(s_sngl, appendToLast_Renamed1, appendNextFlag_Renamed, defaultAppend)
                    Exit Sub
                ElseIf InStr(s, SQL_PLACEHLDR_E) > 0 Then
                    sSplit = Split(s, SQL_PLACEHLDR_E)
                    s_sngl = CStr(sSplit(0))
                    defaultAppend = False
                    appendNextFlag_Renamed = False
                    appendToLast_Renamed1 = False
                    addToElArr(s_sngl, defaultAppend, appendNextFlag_Renamed, appendToLast_Renamed1)
                    s_sngl = SQL_PLACEHLDR_E
                    appendToLast_Renamed1 = False
                    appendNextFlag_Renamed = False
                    defaultAppend = False
                    addToElArr(s_sngl, appendToLast_Renamed1, appendNextFlag_Renamed, defaultAppend)
                    s_sngl = CStr(sSplit(1))
                    defaultAppend = False
                    appendNextFlag_Renamed = False
                    appendToLast_Renamed1 = False
                    addToElArr(s_sngl, defaultAppend, appendNextFlag_Renamed, appendToLast_Renamed1)
                    Exit Sub
                End If
            End If
        End If
        ' When a new element begins with punctuation, the first character is sent back through to
        ' join the previous element, and the rest becomes the new element. For example, ", b" puts
        ' "," on the previous element and makes " b" its own element. This is skipped when the
        ' previous element contains Chr(1), which marks a subquery reference in addToClause.
        If Not appendToLast Then
            Select Case VB.Left(s, 1)
                Case ".", ",", "/", "=", ")", vbNullString
                    If (s <> SQL_PLACEHLDR_S And s <> SQL_PLACEHLDR_E) Then
                        If InStr(clauseArr(curClause).ElemArr(curElem), Chr(1)) = 0 Then
                            s_sngl = VB.Left(s, 1)
                            appendNextFlag_Renamed = True
                            appendToLast_Renamed1 = False
                            defaultAppend = False
                            addToElArr(s_sngl, appendToLast_Renamed1, appendNextFlag_Renamed, defaultAppend)
                            s = VB.Mid(s, 2)
                        End If
                    End If
            End Select
        End If
        'This block of code would detect if there is a current placeholder within the sql or not.
        'This block of code also would control the individual targets for the placeholder strings.
        If s = SQL_PLACEHLDR_S Then
            noAppend = True
            appendToLast = False
        ElseIf s = SQL_PLACEHLDR_E Then
            noAppend = False
            appendToLast = True
        Else
            ' A string that follows an element made up only of a marker always starts a new
            ' element, whatever appendToLast requested.
            prvVal = clauseArr(curClause).ElemArr(curElem)
            If prvVal = SQL_PLACEHLDR_E Or prvVal = SQL_PLACEHLDR_S Then
                appendToLast = False
            End If
        End If
        ' The new-element path grows the array by one. The other path concatenates onto the
        ' current element and clears noAppend, so the joining lasts for one string only.
        If Not noAppend And Not appendToLast Then
            curElem = curElem + 1
            ReDim Preserve clauseArr(curClause).ElemArr(curElem)
            clauseArr(curClause).ElemArr(curElem) = s
        Else
            noAppend = False
            clauseArr(curClause).ElemArr(curElem) = clauseArr(curClause).ElemArr(curElem) & s
        End If
        ' A caller-set appendNextFlag makes the following string join this element.
        If appendNextFlag Then
            noAppend = True
        End If
	End Sub
	
	''' <summary>
	''' Opens a new group that starts just past the current last element and returns the group's
	''' number. Only GroupStrt is filled here; GroupEnd must be set by the caller once the group's
	''' elements have been added.
	''' </summary>
	Private Function addGroup() As Short
		clauseArr(curClause).GroupCnt = clauseArr(curClause).GroupCnt + 1
		ReDim Preserve clauseArr(curClause).GroupStrt(clauseArr(curClause).GroupCnt)
		ReDim Preserve clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt)
		clauseArr(curClause).GroupStrt(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr) + 1
		addGroup = clauseArr(curClause).GroupCnt
		
	End Function
	
	''' <summary>
	''' Appends one element to ClauseStr while tracking lenR, the width left on the current line.
	''' Widths from lineLen are converted with PixelsToTwipsX before they are compared with or
	''' subtracted from lenR. An element starting with Chr(1) is a subquery reference: the subquery
	''' is formatted recursively and inserted on a new line.
	''' </summary>
	Private Sub addToClause(ByRef sElem As String, Optional ByRef initialize As Boolean = False)
		
		Dim Pos As Integer, pageb As Short
		Dim i, j, subquery, start As Short
		Dim tmp, s, s2 As String
		Dim Value As Object
		
		'*****************************************************************************
		' check for subquery
		'*****************************************************************************
        If Left(sElem & Space(2), 1) = Chr(1) Then
            tmp = Mid(sElem, 2)
            start = Len(tmp)
            ' Leading digits after Chr(1) build the subquery index and the rest is kept as a
            ' suffix. For example, Chr(1)&"12)" formats subquery 12 and then appends ")".
            For j = 1 To start
                s = Mid(tmp, j, 1)
                If modCommon.IsInteger(s) Then
                    subquery = CShort(CStr(subquery) & s)
                Else
                    s2 = Mid(tmp, j)
                    Exit For
                End If
            Next j
            ClauseStr = ClauseStr & vbCrLf & subQueryFmt(subquery).FormatSQL(subQueryFmt(subquery).sqlStmt, mvarRTB, subquery, Nothing, False) & s2
        Else
            If initialize Then
                ClauseStr = sElem
                ' The first element sets up the line. When its tab-free width goes past
                ' clauseSize, the excess comes off len0. For example, an excess of 30 leaves lenR
                ' = len0 - 30.
                If lineLen(Replace(sElem, vbTab, "")) < clauseSize Then
                    lenR = len0
                Else
                    lenR = len0 - (lineLen(Replace(sElem, vbTab, "")) - clauseSize)
                End If
            Else
                'at this point you have to get the len0
                Pos = lineLen(sElem)
                ' Text that already contains a line break is appended as it is, and lenR is left
                ' unchanged.
                If InStr(sElem, vbCrLf) > 0 Then
                    ClauseStr = ClauseStr & sElem
                Else
                    If PixelsToTwipsX(Pos) <= lenR Then
                        ClauseStr = ClauseStr & sElem
                        lenR = lenR - PixelsToTwipsX(Pos)
                    Else
                        ' When the element does not fit, a new line indented TabStrtCnt + ind tabs
                        ' is started and the element is tried again with the full len0.
                        If VB.Right(ClauseStr, 1) <> vbTab Then
                            ClauseStr = ClauseStr & vbCrLf & addTabs((CShort(TabStrtCnt + ind)))
                            lenR = len0
                            addToClause(sElem, False)
                        Else
                            ' When the line already ends in a tab, the element is too wide even
                            ' for a fresh line. It is split to len0 with autoWordWrap, and each
                            ' piece goes on its own line indented one level deeper, skipping
                            ' Chr(1) pieces.
                            Value = autoWordWrap(sElem, CInt(len0))
                            pageb = CShort(safeUbound(Value))
                            For i = 0 To pageb - 1
                                s = CStr(Value(i))
                                If s <> Chr(1) Then
                                    If i = pageb - 1 Then
                                        Pos = lineLen(s)
                                    End If
                                    If VB.Right(ClauseStr, 1) <> vbTab Then
                                        ClauseStr = ClauseStr & highSpace() & vbCrLf & addTabs((CShort(TabStrtCnt + ind + 1))) & s
                                    Else
                                        ClauseStr = ClauseStr & s
                                    End If
                                End If
                            Next i
                            ' Zero remaining width forces the next element onto a new line.
                            lenR = 0
                        End If
                    End If
                End If
            End If
        End If
	End Sub
	
    Private Function autoWordWrap(ByRef s As String, ByVal w As Integer) As String()

        Dim sBuff() As String
        Dim lineCnt, strt, cur, curline As Short
        Dim tmpWidth As Integer

        strt = 1
        tmpWidth = mvarRTB.Width
        mvarRTB.Width = CInt(w / TwipsPerPixelX())
        mvarRTB.Text = s
        For cur = 1 To Len(s)
            curline = CShort(mvarRTB.GetLineFromCharIndex((cur)))
            If lineCnt <> curline Then
                ReDim Preserve sBuff(lineCnt)
                sBuff(lineCnt) = Mid(s, strt, cur - strt + 1)
                lineCnt = curline
                strt = cur + 1
            End If
        Next cur
        ReDim Preserve sBuff(lineCnt)
        sBuff(lineCnt) = Mid(s, strt, (cur - strt))
        mvarRTB.Width = tmpWidth
        autoWordWrap = sBuff
    End Function

	''' <summary>
	''' Turns the element array into ClauseStr. The first element is split into the clause keyword
	''' and an aligned remainder. Then, for each group, the ungrouped elements that come before it
	''' are emitted, and the group is placed as one unit where it fits. Anything not yet placed is
	''' added in order, and the marker comments are rewritten at the end.
	''' </summary>
	Private Sub addElArrToClause()
		
		Dim lineStr As String
		Dim i, curelem As Short
		Dim cont, rc As Boolean
		Dim lens As Integer
        Dim strArr(), lastEle, GroupStr As String
		Dim strtpos, Pos As Short
		' Pos is used for combining last part of clauses together.
		
		lineStr = ""
		
		Try
			'**********************************************************
			'STEP 1 - combine last line elements if exist
			'**********************************************************
			curelem = modCommon.safeUbound(clauseArr(curClause).ElemArr)
			ReDim strArr(curelem)
			
			'*******************************************************************************
			'STEP 2 - combine last elements of each clause that are space into a token
			'*******************************************************************************
			If mvarRTB Is Nothing Then
				'big problem if mvarRTB Is Nothing
	            ClauseStr = ""
	            For i = 0 To curelem - 1
	                ClauseStr = ClauseStr & clauseArr(curClause).ElemArr(i)
	            Next i
				Exit Sub
			End If
			'this will add aditional tabs if the last element is longer than one line
			lineStr = clauseArr(curClause).ElemArr(0)
			' For example, with "SELECT a", the keyword "SELECT" stays as it is and "a" is padded
			' through addClauseTabs. That call also moves tmpBufferPos.
			Pos = InStr(1, lineStr, " ")
			If Pos > 0 Then
				lastEle = Trim(Left(lineStr, Pos))
				GroupStr = Trim(Replace(Mid(lineStr, Pos + 1), vbTab, ""))
				lineStr = lastEle & addClauseTabs(GroupStr)
				clauseArr(curClause).ElemArr(0) = lineStr
			End If
			
			For i = 0 To curelem - 1
				lineStr = clauseArr(curClause).ElemArr(i)
				strArr(i) = lineStr
			Next i
			
			' Passing the first element with initialize resets ClauseStr and lenR for this clause.
			addToClause(strArr(0), True)
			strArr(0) = ""
			'**********************************************************
			'STEP 3 group elements and take off groups in strArr
			'**********************************************************
			Dim cap As Integer
			Dim grpStrt As Short
			Dim grpEnd As Short
			If clauseArr(curClause).GroupCnt > 0 Then
				cap = clauseArr(curClause).GroupCnt
				For i = 0 To cap
					'*******************************************************************************
					'STEP 3.a - Look for non-group elements that exist before the group and add
					'*******************************************************************************
					lineStr = ""
					rc = False
					
					strtpos = CShort(clauseArr(curClause).GroupStrt(i) - 1)
					For curelem = 1 To strtpos
						If Len(strArr(curelem)) > 0 Then
							lineStr = clauseArr(curClause).ElemArr(curelem)
							addToClause(lineStr)
							rc = True
							strArr(curelem) = ""
						End If
					Next curelem
					lineStr = ""
					' When ungrouped elements were just emitted, lenR is zeroed so the following
					' group begins on a new line.
					If rc Then lenR = 0
					'******************************************************************************
					'STEP 3.a - Add the elements from the group to line
					'******************************************************************************
					grpStrt = CShort(clauseArr(curClause).GroupStrt(i))
					grpEnd = CShort(clauseArr(curClause).GroupEnd(i))
					For curelem = grpStrt To grpEnd
						If curelem > clauseArr(curClause).GroupEnd(i) Then Exit For
						' An element holding a subquery reference ends the group early, shrinking
						' GroupEnd, because subqueries are formatted on their own lines.
						If Left(strArr(curelem) & Space(2), 1) = Chr(1) Then
							clauseArr(curClause).GroupEnd(i) = CShort(curelem - 1)
						Else
							lineStr = lineStr & strArr(curelem)
						End If
					Next curelem
					If Len(lineStr) > 0 Then
						lens = CInt(PixelsToTwipsX(lineLen(lineStr)))
						
						' The whole group fits on the current line, so it is appended there and
						' its elements are marked as used.
						If lens < lenR Then
							addToClause(lineStr)
							For curelem = CShort(clauseArr(curClause).GroupStrt(i)) To CShort(clauseArr(curClause).GroupEnd(i))
								strArr(curelem) = ""
							Next curelem
						ElseIf lens < len0 Then 
							lenR = 0
							addToClause(lineStr)
							For curelem = CShort(clauseArr(curClause).GroupStrt(i)) To CShort(clauseArr(curClause).GroupEnd(i))
								strArr(curelem) = ""
							Next curelem
						End If
					End If
				Next i
			End If
			'**********************************************************
			'STEP 4 - Loop through array and add items that are not consumed.
			'**********************************************************
	        For i = 1 To UBound(strArr)
	            If Len(strArr(i)) > 0 Then
	                lineStr = strArr(i)
	                addToClause(lineStr)
	                strArr(i) = ""
	            End If
	        Next i
	        ' The markers are rewritten only after layout, so the output shows the "S" forms
	        ' rather than the raw marker comments.
	        ClauseStr = Replace(ClauseStr, "/*<*/", "/*<S-") & vbNullString
	        ClauseStr = Replace(ClauseStr, "/*>*/", "-S>*/") & vbNullString
		Catch ex As Exception
		End Try
		
	End Sub
	
	''' <summary>
	''' Width of the text in mvarRTB's font. Callers treat this value as pixels and convert it with
	''' PixelsToTwipsX.
	''' </summary>
	Public Function lineLen(ByRef Str_Renamed As String) As Single
		lineLen = TextWidth(Str_Renamed, mvarRTB)
	End Function
	
    ''' <summary>
    ''' Runs only once per instance, because the Static flag is set before the work is done. It sets
    ''' 25 tab stops at multiples of the width of "WW" and then derives the clause metrics. For
    ''' example, a width of 20 gives stops at 20, 40, up to 500.
    ''' </summary>
    Public Sub setupRTBforParse()
        Static added As Boolean = False
		Dim ii As Short
		Dim curtabSize As Single

        If added Then
            Exit Sub
        End If

		added = True
		mvarRTB.SelectionStart = 0
		mvarRTB.Text = ""
		
		Static ctabs(24) As Integer
		curtabSize = TextWidth("WW", mvarRTB)
		
		' The Static ctabs keeps its earlier values, so the stops are recomputed only when the
		' measured width changes or the box does not have all 25 stops.
		If tabsize <> curtabSize Or mvarRTB.SelectionTabs.Length <> 25 Then
			tabsize = curtabSize
			ii = 1
			While ii <= 25
				ctabs(ii - 1) = CInt(tabsize * ii)
				ii = ii + 1
			End While
		End If
		mvarRTB.SelectAll()
		mvarRTB.SelectionTabs = ctabs
		calcClauseStart()
	End Sub
	
	''' <summary>
	''' Rounds the width of " ORDER BY " up to whole tabs. For example, a width of 70 with tabsize
	''' 20 gives 3.5, rounded to 4, so clauseSize is 80 and TabStrtCnt is 4. clauseLeftMargin counts
	''' the spaces that cover the same text, plus one. Any error leaves the earlier values in place.
	''' </summary>
	Private Sub calcClauseStart()
		
		Dim test As Single
		
		Try
			test = lineLen(" ORDER BY ") / tabsize
			If Fix(test) < test Then test = Fix(test) + 1
			clauseSize = CInt(test * tabsize)
			TabStrtCnt = CShort(test)
			singleSpaceLen = CShort(TextWidth(" ", mvarRTB))
			clauseLeftMargin = CShort(Fix(TextWidth(" ORDER BY ", mvarRTB) / singleSpaceLen) + 1)
        Catch
        End Try
	End Sub
	
	''' <summary>
	''' Pads clause text so that what follows lines up after the clause column. tmpBufferPos is set
	''' just past the raw text, and the ByRef argument is left holding " text ". For example, with
	''' singleSpaceLen 4, clauseLeftMargin 11 and " AND " measuring 20, the result is " AND " plus 6
	''' spaces and a tab. With tabsize 0 the result is the trimmed text plus one space.
	''' </summary>
	Private Function addClauseTabs(ByRef sClause As String) As String
		tmpBufferPos = Len(sClause) + 1
		sClause = VB.Trim(sClause) & " "
		If tabsize > 0 Then 
			Dim count As Single
			Dim Space As Single
			
			count = (clauseSize - lineLen(sClause)) / tabsize - 0.1 'had this at .01. when last var char position was equal to 15 and tabs = 16 it would add an additinal tab
			If Fix(count) < count Then count = Fix(count) + 1
            addClauseTabs = " " & sClause & addTabs(CShort(count))
			sClause = " " & sClause
			Space = clauseLeftMargin - Fix(TextWidth(sClause, mvarRTB) / singleSpaceLen)
			If Space < 1 Then Space = 1
			addClauseTabs = sClause & VB.Space(CInt(Space)) & vbTab
		Else
			addClauseTabs = sClause
		End If
	End Function
	
	''' <summary>
	''' Empties the Errors array of clause entries 1 through 7; entry 0 is not touched.
	''' </summary>
	Friend Sub ClearSQLerrors() Implements IFormatSql.ClearSQLerrors
		Dim ii As Short
		For ii = 1 To 7
			ReDim clauseArr(ii).Errors(0)
		Next ii
	End Sub
	
	
	
	''' <summary>
	''' Releases the connection and parser references, and ignores any error raised while doing so.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
		On Error Resume Next
		mvarSequelConnection = Nothing
		parser = Nothing
	End Sub
	
	'**************************************************************************************
	' Description: Calculates the tab used fro array values
	' Parameters: str - the string to be calculated
	'
	' Returns: the value of the tab needed for the data aligent
	'**************************************************************************************
	Private Function calcTabs(ByRef Str_Renamed As String) As Short
		Dim actSize As Single 'actual string size - ignore the tab char
		Dim pctUsed As Short 'pct used
		
		actSize = lineLen(Str_Renamed)
		
		pctUsed = CShort(Fix(actSize / tabsize))
		
		If actSize > pctUsed * tabsize Then pctUsed = pctUsed + 1
		
		calcTabs = (TabStrtCnt - pctUsed) + 1 'add one for the last tab before the '=' sign
		
	End Function
	
	''' <summary>
	''' The case-insensitive match is against the comma-separated entries exactly as written;
	''' entries are not trimmed, so "b" does not match " b".
	''' </summary>
	Private Function inList(ByVal Str_Renamed As String, ByVal lst As String) As Boolean
		Dim i As Short
		Dim sVals As Object
		
		sVals = Split(lst, ",")
		
		For i = 0 To modCommon.safeUbound(sVals) - 1
			If StrComp(Str_Renamed, sVals(i), CompareMethod.Text) = 0 Then
				inList = True
				Exit Function
			End If
		Next 
	End Function
End Class
