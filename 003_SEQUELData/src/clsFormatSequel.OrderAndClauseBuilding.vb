' Builds the formatted ORDER BY and FETCH FIRST clauses from the parse tree held in parser. It
' also supplies the helpers that turn input text into the current clause's element array and then
' into wrapped output. addNodes copies text from the running position tmpBufferPos into
' clauseArr(curClause).ElemArr through addToElArr, which merges punctuation and comment markers
' into neighbouring cells, while addGroup brackets ranges of those cells. parseSubQuery formats
' each subquery with its own clsFormatSequel instance and leaves a Chr(1) marker plus index in the
' text, which addToClause expands later. addToClause appends elements to ClauseStr while tracking
' the remaining line width in lenR, and wraps with autoWordWrap when an element is too wide.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms
Imports PGMRX120Lib
Imports SEQUEL.Common.Utilities
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class clsFormatSequel
	Implements IFormatSql

    ''' <summary>
    ''' Writes the ORDER BY keyword as a fresh element array, then walks each sort_spec node in
    ''' turn. For each one it copies the source text into one group and records a tab-separated
    ''' summary in clauseArray and its comments in remarksArray.
    ''' </summary>
    Private Function fmtOrder()

        ' Any runtime error below is ignored and execution continues with the next statement.
        On Error Resume Next

        Dim i As Short
        Dim clauseText As String
        Dim elmId As Integer
        Dim commaId As Integer
        Dim sortId As Short
        Dim fldId As Integer
        Dim bContinue As Boolean
        Dim valstr As String
        Dim grp As Short
        Dim bValid As Boolean

        Dim orderElem As String
        Dim orderValue As String
        Dim tmpArr As Object
        Dim tmpStr As String
        Dim tmpStr1 As String
        Dim tmpStr2 As String

        Dim ColStr As String 'column string (for ORDER BY)
        Dim orderValueN As String
        Dim orderElemTN As String

        ' A union query's keyword is not prefixed with the indentation tabs for level ind.
        If UnionQuery Then
            clauseText = addClauseTabs("ORDER BY")
        Else
            clauseText = modParser.addTabs(ind) & addClauseTabs("ORDER BY")
        End If

        addToElArr(clauseText, , , True)
        ' Advances the error offset by the padding added around the keyword: the clause text
        ' length minus the keyword and one more character.
        curErrorOffset = curErrorOffset + (Len(clauseText) - Len("ORDER BY") - 1)

        sortId = parser.StartSearch(".sort_spec", 3)
        fldId = parser.FindNext(sortId)

        bContinue = True

        Do While fldId > 0
            orderValue = ""
            orderElemTN = ""
            orderValueN = ""
            orderElem = ""
            ColStr = ""
            tmpStr = ""
            tmpStr1 = ""
            tmpStr2 = ""

            grp = addGroup()
            commaId = parser.GetChild(fldId, 0)
            elmId = parser.GetChild(commaId, 0)
            orderValue = parser.GetValue(elmId)

            ' For a qualified column such as t.name, the qualifier goes to orderElem and the
            ' column to orderValue. When the part after the dot is an integer the order is
            ' reversed, so name.2 gives orderValue name and orderElem 2.
            If parser.GetLabel(elmId) = "column_ref" Then
                tmpArr = Split(orderValue, ".")
                If UBound(tmpArr) = 1 Then
                    If IsInteger(tmpArr(1)) Then
                        orderElem = CStr(tmpArr(1))
                        orderValue = CStr(tmpArr(0))
                    Else
                        orderElem = CStr(tmpArr(0))
                        orderValue = CStr(tmpArr(1))
                    End If
                Else
                    orderElem = ""
                    orderValue = CStr(tmpArr(0))
                End If
            ElseIf parser.GetLabel(elmId) = "scalar_exp" Then
                validatescalar_exp(elmId, expType.expunknown, , , bValid)
                If bValid Then
                    tmpArr = Split(orderValue, ".")
                    If UBound(tmpArr) = 1 Then
                        orderElem = CStr(tmpArr(0))
                        orderValue = CStr(tmpArr(1))
                    Else
                        orderElem = ""
                        orderValue = CStr(tmpArr(0))
                    End If
                Else
                    ' An expression that does not validate is kept whole in ColStr, unless it is
                    ' an integer, which stays in orderValue.
                    If Not IsInteger(orderValue) Then
                        ColStr = orderValue
                        orderValue = ""
                    End If
                End If
            End If

            tmpStr = getComments(elmId) & vbCr & getComments(elmId, False, parser.GetNextSibling(commaId))
            tmpStr = getComments(elmId) & vbCr & getComments(elmId, False, parser.GetNextSibling(commaId))

            ' The sibling after the sort expression, if any, has its text copied, and its comments
            ' replace tmpStr.
            elmId = parser.GetNextSibling(elmId)

            If elmId > 0 Then
                addNodes(elmId)
                tmpStr = getComments(elmId) & vbCr & getComments(elmId, False, parser.GetNextSibling(commaId))
            End If

            ' The next two siblings of the sort node's first child, when present, become
            ' orderElemTN and orderValueN and their text is copied.
            commaId = parser.GetNextSibling(commaId)

            If commaId > 0 Then
                valstr = parser.GetValue(commaId)

                tmpStr1 = getComments(commaId) & vbCr & getComments(commaId, False, parser.GetNextSibling(commaId))

                orderElemTN = valstr

                addNodes(commaId)

                commaId = parser.GetNextSibling(commaId)

                If commaId > 0 Then
                    valstr = parser.GetValue(commaId)

                    tmpStr2 = getComments(commaId) & vbCr & getComments(commaId, False)

                    orderValueN = valstr
                    addNodes(commaId)

                End If
            End If
            ' Closes the group at the last cell written for this sort item.
            clauseArr(curClause).GroupEnd(grp) = UBound(clauseArr(curClause).ElemArr)

            bContinue = False
            fldId = parser.FindNext(sortId)
            ' i starts at 0 and is raised before use, so this function never writes slot 0. Each
            ' entry holds five tab-separated fields: orderValue, orderElemTN, orderValueN,
            ' orderElem, ColStr.
            i = i + 1
            ReDim Preserve clauseArr(curClause).clauseArray(i)
            ReDim Preserve clauseArr(curClause).remarksArray(i)
            clauseArr(curClause).clauseArray(i) = orderValue & vbTab & orderElemTN & vbTab & orderValueN & vbTab & orderElem & vbTab & ColStr
            clauseArr(curClause).remarksArray(i) = tmpStr & vbTab & tmpStr1 & vbTab & tmpStr2
        Loop
        ' Copies whatever input remains after the last sort item, up to the end of the buffer.
        addNodes(-1)

        saveClauseErrors()

    End Function

    ''' <summary>
    ''' Writes the FETCH FIRST keyword, reserves slot 1 of clauseArray and remarksArray with no
    ''' content, and copies the remaining input text as elements.
    ''' </summary>
    Private Function fmtFetch()

        Dim i As Short
        Dim clauseText As String

        If UnionQuery Then
            clauseText = addClauseTabs("FETCH FIRST")
        Else
            clauseText = modParser.addTabs(ind) & addClauseTabs("FETCH FIRST")
        End If

        addToElArr(clauseText, , , True)
        curErrorOffset = curErrorOffset + (Len(clauseText) - Len("FETCH FIRST") - 1)

        i = i + 1
        ReDim Preserve clauseArr(curClause).clauseArray(i)
        ReDim Preserve clauseArr(curClause).remarksArray(i)

        addNodes(-1)

        saveClauseErrors()

    End Function


    ''' <summary>
    ''' Formats s with a new clsFormatSequel that shares this database, syntax, connection and
    ''' RichTextBox, at level subQueryCnt + 1. It returns Chr(1) followed by that formatter's index,
    ''' so the first subquery returns Chr(1) &amp; "0". When addToClause meets the marker it calls
    ''' FormatSQL again on that formatter.
    ''' </summary>
    Private Function parseSubQuery(ByRef s As String) As String

        Dim fmtStr As String

        ReDim Preserve subQueryFmt(subQueryCnt)

        subQueryFmt(subQueryCnt) = New clsFormatSequel(DataBase, Syntax, mvarSequelConnection)

        fmtStr = subQueryFmt(subQueryCnt).FormatSQL(s, mvarRTB, CShort(subQueryCnt + 1))

        parseSubQuery = Chr(1) & CStr(subQueryCnt)

        subQueryCnt = subQueryCnt + 1

    End Function

    ''' <summary>
    ''' Copies input text from tmpBufferPos to the end of strtNode, or of endNode when given, then
    ''' moves tmpBufferPos there. With strtNode -1 the copy starts at tmpBufferPos and runs to the
    ''' end of the input, or to the start of endNode.
    ''' </summary>
    Private Sub addNodes(ByRef strtNode As Integer, Optional ByRef endNode As Integer = 0)

        Dim tmpValueStr As String
        Dim elmBegPos As Integer
        Dim elemEndPos As Integer
        Dim wksPaceStr As String
        Dim wkspace As String

        If strtNode > -1 Then
            elmBegPos = parser.GetValuePos(strtNode)
            If endNode = 0 Then
                elemEndPos = elmBegPos + parser.GetValueSize(strtNode)
            Else
                elemEndPos = parser.GetValuePos(endNode) + parser.GetValueSize(endNode)
            End If
        Else
            elmBegPos = tmpBufferPos
            If endNode = 0 Then
                elemEndPos = parser.GetInputLength
            Else
                elemEndPos = parser.GetValuePos(endNode)
            End If
        End If

        ' Text between the previous element and this node, such as ", " before a column, is added
        ' first. If it trims to a punctuation mark or to nothing, it is glued onto the previous
        ' cell.
        If elmBegPos > tmpBufferPos Then
            wkspace = parser.GetInputBuffer(tmpBufferPos, elmBegPos - tmpBufferPos)
            wksPaceStr = Trim(wkspace)
            Select Case wksPaceStr
                Case ".", ",", "/", "=", ")", ""
                    addToElArr(wkspace, , True, False)
                Case Else
                    addToElArr(wkspace)
            End Select
            tmpValueStr = tmpValueStr & wkspace
        End If

        tmpValueStr = tmpValueStr & parser.GetInputBuffer(elmBegPos, elemEndPos - elmBegPos)

        Dim elem As String = parser.GetInputBuffer(elmBegPos, elemEndPos - elmBegPos)

        addToElArr(elem)

        tmpBufferPos = elemEndPos

    End Sub

    ''' <summary>
    ''' Adds a Chr(1) cell and then a Chr(2) cell; the contents of s are not written.
    ''' </summary>
    Private Sub addSubArray(ByRef s() As String)

        Dim cnt As Integer
        Dim wkspace As String

        wkspace = Chr(1)
        addToElArr(wkspace)

        For cnt = 0 To safeUbound(s) - 1
        Next cnt

        wkspace = Chr(2)
        addToElArr(wkspace)
    End Sub


    ''' <summary>
    ''' The Static flags keep their values between calls, across clauses; ReInitialize clears
    ''' newBlock but not appendNext.
    ''' </summary>
    Private Sub addToElArr(ByRef s As String, Optional ByRef appendNextFlag As Boolean = False, Optional ByRef appendToLast As Boolean = False, Optional ByRef ReInitialize As Boolean = False)
        Static newBlock As Boolean
        Static appendNext As Boolean
        Dim e As Short
        ' Starts a new clause: group count zero, ClauseStr emptied, and ElemArr reduced to one
        ' cell holding s.
        If ReInitialize Then
            newBlock = False
            clauseArr(curClause).GroupCnt = 0
            ReDim clauseArr(curClause).ElemArr(0)
            ClauseStr = ""
            ReDim clauseArr(curClause).ElemArr(0)
            clauseArr(curClause).ElemArr(0) = s
        Else
            If newBlock Then s = ""

            If lenb(s) = 0 Then Exit Sub

            ' e is used as the index of the current last cell.
            e = safeUbound(clauseArr(curClause).ElemArr) - 1

            'Insert the beginning of block comment in a separate cell
            If InStr(s, "/*") > 0 Then
                If s <> "/*<*/" And s <> "/*>*/" Then
                    If InStr(s, "/*<*/") > 0 Then
                        Dim arr As Object = Split(s, "/*<*/")
                        Dim t As String = CStr(arr(0))
                        addToElArr(t)
                        t = "/*<*/"
                        addToElArr(t)
                        t = CStr(arr(1))
                        addToElArr(t)
                        Exit Sub
                    ElseIf InStr(s, "/*>*/") > 0 Then
                        Dim arr As Object = Split(s, "/*>*/")
                        Dim t As String = CStr(arr(0))
                        addToElArr(t)
                        t = "/*>*/"
                        addToElArr(t)
                        t = CStr(arr(1))
                        addToElArr(t)
                        Exit Sub
                    End If
                End If
            End If

            ' A leading . , / = or ) is moved onto the previous cell unless that cell holds a
            ' Chr(1) marker. With last cell a and s ",b", the result is cells "a," and "b".
            If Not appendToLast Then
                Select Case Left(s, 1)
                    Case ".", ",", "/", "=", ")", ""
                        If s <> "/*<*/" And s <> "/*>*/" Then
                            If InStr(clauseArr(curClause).ElemArr(e), Chr(1)) = 0 Then
                                addToElArr(Left(s, 1), , True)
                                s = Mid(s, 2)
                            End If
                        End If
                End Select
            End If

            If s = "/*<*/" Then
                appendNext = True
                appendToLast = False
            ElseIf s = "/*>*/" Then
                appendNext = False
                appendToLast = True
            Else
                Dim lastElem As String = clauseArr(curClause).ElemArr(e)
                If lastElem = "/*>*/" Or lastElem = "/*<*/" Then
                    appendToLast = False
                End If
            End If

            If (Not appendNext) And (Not appendToLast) Then
                e = e + 1
                ReDim Preserve clauseArr(curClause).ElemArr(e)
                clauseArr(curClause).ElemArr(e) = s
            Else
                appendNext = False
                clauseArr(curClause).ElemArr(e) = clauseArr(curClause).ElemArr(e) & s
            End If

            ' Makes the next call's string join this cell.
            If appendNextFlag Then
                appendNext = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a numbered group starting at the next cell to be added and returns its number.
    ''' Numbering restarts at 1 after ReInitialize; if ElemArr holds only the keyword, the first
    ''' group starts at cell 1.
    ''' </summary>
    Private Function addGroup() As Short

        clauseArr(curClause).GroupCnt = clauseArr(curClause).GroupCnt + 1

        ReDim Preserve clauseArr(curClause).GroupStrt(clauseArr(curClause).GroupCnt)

        ReDim Preserve clauseArr(curClause).GroupEnd(clauseArr(curClause).GroupCnt)
        clauseArr(curClause).GroupStrt(clauseArr(curClause).GroupCnt) = UBound(clauseArr(curClause).ElemArr) + 1

        addGroup = clauseArr(curClause).GroupCnt

    End Function


    ''' <summary>
    ''' Appends one element to ClauseStr, keeping lenR as the width left on the current line.
    ''' Element widths are converted from pixels to twips before being compared with lenR.
    ''' </summary>
    Private Sub addToClause(ByRef sElem As String, Optional ByRef initialize As Boolean = False)

        Dim ar As Object
        Dim ub As Short
        Dim tmpStr As String
        Dim cnt As Short
        Dim [char] As String
        Dim remainStr As String
        Dim subQID As Short
        Dim lenE As Integer
        Dim lWords As Short
        Dim word As String

        ' An element starting with Chr(1) is a subquery marker: its leading digits give the
        ' formatter index, and any following text comes after the formatted subquery. Chr(1) &
        ' "12)" gives index 12 and remainder ")".
        If Left(sElem & "  ", 1) = Chr(1) Then
            tmpStr = Mid(sElem, 2)
            lWords = CShort(Len(tmpStr))
            For cnt = 1 To lWords
                [char] = Mid(tmpStr, cnt, 1)
                If IsInteger([char]) Then
                    subQID = CShort(subQID & [char])
                Else
                    remainStr = Mid(tmpStr, cnt)
                    Exit For
                End If
            Next cnt

            ClauseStr = ClauseStr & vbCrLf & subQueryFmt(subQID).FormatSQL(subQueryFmt(subQID).sqlStmt, mvarRTB, subQID) & remainStr
        Else
            If initialize Then
                ClauseStr = sElem
                ' Sets the width left on the first line: len0 when the element is narrower than
                ' clauseSize, otherwise len0 less the overflow. A width of 130 against a
                ' clauseSize of 100 gives len0 - 30.
                If lineLen(Replace(sElem, vbTab, "")) < clauseSize Then
                    lenR = len0
                Else
                    lenR = len0 - (lineLen(Replace(sElem, vbTab, "")) - clauseSize)
                End If
            Else
                lenE = lineLen(sElem)

                ' Text containing a line break is appended as is and leaves lenR unchanged.
                If InStr(sElem, vbCrLf) > 0 Then
                    '     nowordwrap
                    ClauseStr = ClauseStr & sElem
                ElseIf VB6.PixelsToTwipsX(lenE) <= lenR Then
                    '     nowordwrap
                    ClauseStr = ClauseStr & sElem
                    lenR = lenR - VB6.PixelsToTwipsX(lenE)
                Else
                    ' When the element does not fit and the line has content, a new line is
                    ' started at indent TabStrtCnt + ind, and the element is measured again
                    ' against the full width.
                    If Right(ClauseStr, 1) <> vbTab Then
                        ClauseStr = ClauseStr & vbCrLf & addTabs(TabStrtCnt + ind)
                        lenR = len0

                        'Recursion here - Quick and easy fix
                        addToClause(sElem)

                    Else
                        ' An element too wide for the free space is split into lines of width
                        ' len0, and each piece after a non-tab line end starts one tab deeper.
                        ' Setting lenR to 0 makes any following element of nonzero width start a
                        ' new line.
                        ar = autoWordWrap(sElem, CInt(len0))
                        ub = safeUbound(ar)
                        For cnt = 0 To ub - 1
                            word = ar(cnt)
                            If word <> Chr(1) Then
                                If cnt = ub - 1 Then
                                    lenE = lineLen(word)
                                End If

                                If Right(ClauseStr, 1) <> vbTab Then
                                    ClauseStr = ClauseStr & highSpace() & vbCrLf & addTabs(TabStrtCnt + ind + 1) & word
                                Else
                                    ClauseStr = ClauseStr & word
                                End If
                            End If
                        Next cnt
                        lenR = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits s into the lines mvarRTB would show at width w, converting twips to pixels for the
    ''' control, so ar(n) holds line n. The control's width is restored afterwards, but its Text is
    ''' left holding s.
    ''' </summary>
    Private Function autoWordWrap(ByRef s As String, ByVal w As Integer) As String()

        Dim start As Short = 1
        Dim lStart As Short
        Dim lNext As Short
        Dim lineNo As Short
        Dim ar() As String
        Dim tmpLen As Short
        Dim width As Integer

        width = mvarRTB.Width

        mvarRTB.Width = w / VB6.TwipsPerPixelX()
        mvarRTB.Text = s

        tmpLen = Len(s)
        ' GetLineFromCharIndex is zero-based, so lNext here names the character after 1-based
        ' position lNext. When that character lies on a new line, positions start through lNext
        ' form the finished line. For "abc def" wrapped after "abc ", ar(0) is "abc " and ar(1) is
        ' "def".
        For lNext = 1 To tmpLen
            lineNo = mvarRTB.GetLineFromCharIndex(lNext)
            If lStart <> lineNo Then
                ReDim Preserve ar(lStart)
                ar(lStart) = Mid(s, start, lNext - start + 1)
                lStart = lineNo
                start = lNext + 1
            End If
        Next lNext

        ' After the loop lNext is Len(s) + 1, so this takes the remaining text as the last line.
        ReDim Preserve ar(lStart)
        ar(lStart) = Mid(s, start, lNext - start)

        mvarRTB.Width = width

        autoWordWrap = ar

    End Function

End Class
