' Checks SQL expression types, hands source comments to parse-tree nodes, and records per-clause
' errors for the formatter, all through class state: the shared `parser`, `clauseArr` indexed by
' `curClause`, `CommentArray`, `knownFieldRefs`, `expMsg` and `typeCheckingOn`.
' `buildCommentArray` must run first, filling `CommentArray` with the absolute start and length of
' every brace or slash-star comment. `getComments` then turns each node's clause-relative position
' into an absolute one by adding the clause start, and picks comments by position. It blanks every
' entry it returns, so each comment is emitted once and the call order decides which node gets it.
' `getFldType`, `convertLiterals` and `typeCheck` classify column references and test them against
' a required type, while `isExpFieldRef` and `isVar` recognise a plain column reference in the
' tree. `saveClauseErrors` merges parser syntax errors with the collected type messages into the
' current clause's Errors array.
Imports SEQUEL.Common.Utilities
Imports System.Data.SqlClient
Imports System.Diagnostics.CodeAnalysis
Imports System.Web

Imports SEQUEL.Data.Sql
Imports System.Text.RegularExpressions
Imports SEQUEL.Common.Types
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class clsFormatSequel
    Implements IFormatSql

    ''' <summary>
    ''' Fills the current clause's Errors array with parser syntax errors first, then the type
    ''' messages held in expMsg, and must run while the parser still holds that clause's parse.
    ''' </summary>
    Private Sub saveClauseErrors()
        ' Save errors in clause array structure
        Dim tmpErr As String

        Dim intSyntaxErrors As Short
        Dim j As Short
        Dim intExpErrors As Short
        intSyntaxErrors = CShort(parser.GetNumErrors())
        ' Index 0 of expMsg is not counted, so for example 2 syntax errors with UBound(expMsg) = 3
        ' give 5 errors, stored in slots 1 to 5.
        intExpErrors = intSyntaxErrors + CShort(UBound(expMsg))
        ' The array is resized even when there are no errors, so a clause with none ends up with
        ' only the unused slot 0 and any errors from an earlier pass are dropped.
        ReDim clauseArr(curClause).Errors(intExpErrors)

        If intExpErrors = 0 Then Exit Sub

        Dim curPos As Short
        curPos = 0
        ' Handle syntax errors
        For j = 0 To CInt(intSyntaxErrors - 1)
            ' Build syntax errors using export utility standards
            tmpErr = parser.GetErrorDetail(j, "StartPos") + curErrorOffset & vbTab
            tmpErr = tmpErr & parser.GetErrorDetail(j, "NumChars") & vbTab
            tmpErr = tmpErr & parser.GetErrorDetail(j, "ErrorMsg") & vbTab

            tmpErr = tmpErr & parser.GetErrorDetail(j, "Expecting")
            ' curPos is raised before each store, so the first error lands in slot 1 and slot 0
            ' stays empty.
            curPos = curPos + 1
            ' Update error details
            clauseArr(curClause).Errors(curPos) = tmpErr
        Next

        ' Handle expressions of wrong type
        ' Errors from typecheck() sub are appended in the resultset order.
        Dim i As Short
        ' Type messages follow the syntax errors in the order they were collected, starting at
        ' expMsg(1).
        For i = 1 To CInt(UBound(expMsg))
            curPos = curPos + 1
            ' Mid from position 3 drops the first two characters of each stored message, and only
            ' the remainder is kept.
            clauseArr(curClause).Errors(curPos) = Mid(expMsg(i), 3)
            intSyntaxErrors = intSyntaxErrors + 1
        Next i
    End Sub

    ''' <summary>
    ''' Searches knownFieldRefs by name and maps the stored reference kind to an expression type,
    ''' for example a refType of "fznd" gives expnumeric and "fbin" gives expsmallint.
    ''' </summary>
    Private Function getFldType(ByRef fld As String) As expType
        ' Lookup field reference type in table built earlier
        ' If not found return "expinvalid"
        On Error GoTo getFldTypeErr

        Dim i As Short
        Dim retType As expType
        retType = expType.expinvalid
        ' check local variable names
        For i = 1 To CInt(UBound(knownFieldRefs))
            ' The comparison ignores case, and the first matching entry decides the result.
            ' Entries start at index 1.
            If (StrComp(fld, knownFieldRefs(i).refName, vbTextCompare) = 0) Then
                Select Case knownFieldRefs(i).refType
                    Case "name"
                        retType = expType.expcharacter

                    Case "number"
                        retType = expType.expsmallint

                    Case "date"
                        retType = expType.expdate

                    Case "qstring"
                        retType = expType.expcharacter

                    Case "expr"
                        retType = expType.expunknown

                    Case "fchar"
                        retType = expType.expcharacter

                    Case "fpkd"
                        retType = expType.expdecimal

                    Case "fznd"
                        retType = expType.expnumeric

                    Case "fdate"
                        retType = expType.expdate

                    Case "fbin"
                        retType = expType.expsmallint

                    Case "fsingle"
                        retType = expType.expreal

                    Case "fdouble"
                        retType = expType.expdouble

                    Case "ftime"
                        retType = expType.exptime

                    Case "ftimestamp"
                        retType = expType.exptimestamp

                    Case "fvchar"
                        retType = expType.expcharactervar

                    Case "fnone"
                        retType = expType.expunknown

                    ' An unrecognised refType leaves retType at expinvalid, which is the same
                    ' result as a name that is not in the table.
                    Case Else

                End Select

                Exit For

            Else
            End If
        Next i

        Return retType

' A runtime error during the search returns expunknown rather than expinvalid, so typeCheck will
' accept the expression instead of rejecting it.
getFldTypeErr:
        Return expType.expunknown

    End Function


    ' Def- function takes the required data type and the data
    ' type of a candidate expression as input.  It evaluates the input
    ' parameters to determine if the expression is "of or of equal type".
    ' For example, any CHAR(n) type can be compared with other CHAR(n) type,
    ' even if the length parameter (n) is different.
    ' Arguments: reqType -- Required expression type
    ' chkType -- Actual expression type
    Private Function typeCheck(ByRef reqType As expType, ByRef chkType As expType, Optional ByRef errMsg As String = "") As Boolean
        ' The function result starts as False and is only ever set to True, so any pair not
        ' matched below fails. A required type with no Case here also fails and leaves errMsg as
        ' it was. errMsg is written only on a failed match.
        If Not (typeCheckingOn) Then
            typeCheck = True
            Exit Function
        End If

        ' unknown type: any type is accepted
        If chkType = expType.expunknown Then
            ' An operand of unknown type passes every required type, because no branch below ever
            ' sets the result back to False.
            typeCheck = True
        End If

        ' Numeric required types widen along smallint, integer, bigint, numeric, decimal, real and
        ' double, and each accepts the narrower kinds and their literals. For example, reqType
        ' expdecimal with chkType explitInteger passes, while reqType expinteger with chkType
        ' expdecimal fails with "should be an Integer."
        Select Case reqType
            Case expType.expunknown
                typeCheck = True

            Case expType.expany
                typeCheck = True

                ' check if has to be a special value
            Case expType.expspecialvalue
                Select Case chkType
                    Case expType.expspecialvalue
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Special Value."
                End Select

                ' check if has to be smallint
            Case expType.expsmallint
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Small Integer."
                End Select

                ' check if as required
            Case expType.expinteger
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case Else
                        errMsg = "should be an Integer."
                End Select

            ' A Big Integer requirement accepts both integer widths and all three integer literal
            ' kinds, but no numeric or decimal value.
            Case expType.expbigint
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True

                    Case Else
                        errMsg = "should be a Big Integer."
                End Select

                ' check if as required
            Case expType.expnumeric
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True
                    Case expType.expnumeric
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case Else
                        errMsg = "should be Numeric."
                End Select

                ' check for N.M fields - decimal or integer ok
            Case expType.expdecimal
                ' Unlike expnumeric, a decimal requirement also accepts decimal values and decimal
                ' literals.
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expdecimal
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.expnumeric
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Decimal Number."
                End Select

                ' check for real - any scale
            Case expType.expreal
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.expnumeric
                        typeCheck = True
                    Case expType.expdecimal
                        typeCheck = True
                    Case expType.expreal
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case expType.expliteral
                        typeCheck = True
                    Case Else
                        errMsg = "should be a numeric"
                End Select

                ' check for double - any scale
            Case expType.expdouble
                ' A double requirement is the widest numeric case and also accepts the three
                ' duration types as numbers.
                Select Case chkType
                    Case expType.expsmallint
                        typeCheck = True
                    Case expType.expinteger
                        typeCheck = True
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.expnumeric
                        typeCheck = True
                    Case expType.expdecimal
                        typeCheck = True
                    Case expType.expreal
                        typeCheck = True
                    Case expType.expdouble
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case expType.expLitdouble
                        typeCheck = True
                    Case expType.expliteral
                        typeCheck = True
                    Case expType.expdateduration
                        typeCheck = True
                    Case expType.exptimeduration
                        typeCheck = True
                    Case expType.exptimestampduration
                        typeCheck = True
                    Case Else
                        errMsg = "should be a numeric"
                End Select

                ' any character type can compare with charvar and vice versa
            Case expType.expcharacter, expType.expcharactervar
                Select Case chkType
                    Case expType.expcharacter
                        typeCheck = True
                    Case expType.expcharactervar
                        typeCheck = True
                    Case expType.expLitCharacter
                        typeCheck = True
                    Case Else
                        errMsg = "should be Character."
                End Select

            ' A literal required type accepts only literal operands (plus expbigint for the wider
            ' literal kinds). For example, reqType explitInteger with chkType expinteger fails
            ' with "should be a Literal Integer."
            Case expType.explitSmallInt
                Select Case chkType
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Small Integer."
                End Select

            Case expType.explitInteger
                Select Case chkType
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Integer."
                End Select

            Case expType.expLitNumeric
                Select Case chkType
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Numeric."
                End Select

            Case expType.expLitDecimal
                Select Case chkType
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Decimal Number."
                End Select

            Case expType.explitBigInt
                Select Case chkType
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.explitBigInt
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Big Integer."
                End Select

            Case expType.expLitdouble
                Select Case chkType
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case expType.expLitdouble
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Double-Precision Floating-Point Number."
                End Select

            Case expType.expliteral
                Select Case chkType
                    Case expType.expbigint
                        typeCheck = True
                    Case expType.explitInteger
                        typeCheck = True
                    Case expType.expLitdouble
                        typeCheck = True
                    Case expType.explitSmallInt
                        typeCheck = True
                    Case expType.expLitNumeric
                        typeCheck = True
                    Case expType.expLitDecimal
                        typeCheck = True
                    Case expType.expliteral
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Single-Precision Floating-Point Number."
                End Select

            Case expType.expLitCharacter
                Select Case chkType
                    Case expType.expLitCharacter
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Literal Character."
                End Select

            ' Dates, times and timestamps also accept character columns and character literals, so
            ' a quoted string passes where a date is required.
            Case expType.expdate
                Select Case chkType
                    Case expType.expdate
                        typeCheck = True
                    Case expType.expLitCharacter
                        typeCheck = True
                    Case expType.expcharacter
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Date."
                End Select

            Case expType.exptime
                Select Case chkType
                    Case expType.exptime
                        typeCheck = True
                    Case expType.expLitCharacter
                        typeCheck = True
                    Case expType.expcharacter
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Time."
                End Select

            Case expType.exptimestamp
                Select Case chkType
                    Case expType.exptimestamp
                        typeCheck = True
                    Case expType.expLitCharacter
                        typeCheck = True
                    Case expType.expcharacter
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Timestamp."
                End Select

            ' Each duration type, and datalink and rowid, matches only itself.
            Case expType.expdateduration
                Select Case chkType
                    Case expType.expdateduration
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Date Duration."
                End Select

            Case expType.exptimeduration
                Select Case chkType
                    Case expType.exptimeduration
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Time Duration."
                End Select

            Case expType.exptimestampduration
                Select Case chkType
                    Case expType.exptimestampduration
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Timestamp Duration."
                End Select

            Case expType.expdatalink
                Select Case chkType
                    Case expType.expdatalink
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Datalink."
                End Select

            Case expType.exprowid
                Select Case chkType
                    Case expType.exprowid
                        typeCheck = True
                    Case Else
                        errMsg = "should be a Rowid."
                End Select

        End Select

    End Function

    ''' <summary>
    ''' Maps each literal kind to its non-literal counterpart, for example explitInteger to
    ''' expinteger and expliteral to expreal. Any other type, including the non-literal ones, is
    ''' returned unchanged.
    ''' </summary>
    Private Function convertLiterals(
                       ByVal tmpType As expType) As expType

        Select Case tmpType
            Case expType.expLitCharacter
                Return expType.expcharacter

            Case expType.expLitDecimal
                Return expType.expdecimal

            Case expType.expLitdouble
                Return expType.expdouble

            Case expType.explitInteger
                Return expType.expinteger

            Case expType.expLitNumeric
                Return expType.expnumeric

            Case expType.expliteral
                Return expType.expreal

            Case expType.explitSmallInt
                Return expType.expsmallint

            Case expType.explitBigInt
                Return expType.expbigint

            Case Else
                Return tmpType

        End Select

    End Function

    Private Sub buildCommentArray(ByRef sql As String)
        ' First replace carriage returns and line feeds with a space
        sql = Replace(sql, vbCr, " ") & ""
        ' Each CR or LF becomes exactly one space, so the string length is unchanged and the
        ' positions recorded below still index the same characters in the unmodified statement
        ' text. Because sql is ByRef, the caller's string is changed as well.
        sql = Replace(sql, vbLf, " ") & ""
        Dim vCurChar As String
        Dim vNextChar As String
        ' The loop variable is advanced inside the body to jump past each comment, so the scan
        ' resumes just after a comment's closing characters.
        Dim i As Single
        Dim vEndComment As String
        Dim parens As Short
        Dim vLen As Single
        vLen = Len(sql)

        ' CommentArray is rebuilt from scratch on each call, and slot 0 is never used, so entries
        ' run from 1 to CommentCount.
        ReDim CommentArray(0)
        Dim CommentCount As Short
        Dim Pos1, Pos2 As Short
        For i = 1 To vLen
            vCurChar = Mid(sql, i, 1)
            ' Appending a space means that looking ahead from the last character yields a space
            ' instead of an out-of-range read.
            vNextChar = Mid(sql & " ", i + 1, 1)
            ' Handle "{}" type comments
            If (vCurChar = "{") Then
                Pos1 = i
                vEndComment = vCurChar
                parens = 1
                ' Nested braces are counted, so "{a{b}c}" is one comment. An unclosed brace runs
                ' to the end of the text.
                Do Until parens = 0 Or i >= vLen
                    i = i + 1
                    If (Mid(sql, i, 1)) = "{" Then
                        parens = parens + 1
                    End If
                    If (Mid(sql, i, 1)) = "}" Then
                        parens = parens - 1
                    End If
                Loop
                CommentCount = CommentCount + 1
                ' For "a {x} b" the scan starts at 3 and stops on the "}" at 5, so Pos2 is 6 and
                ' the length is 3, covering "{x}" including both braces.
                Pos2 = i + 1
                ReDim Preserve CommentArray(CommentCount)
                CommentArray(CommentCount).commentStart = Pos1
                CommentArray(CommentCount).commentLen = Pos2 - Pos1
                ' handle comments of the "/* comment */" type
            ElseIf vCurChar = "/" And vNextChar = "*" Then
                Pos1 = i
                i = i + 1
                parens = 1
                Do Until parens = 0 Or i >= vLen
                    i = i + 1
                    If (Mid(sql, i, 1) = "/" And Mid(sql & " ", i + 1, 1) = "*") Then
                        parens = parens + 1
                    End If
                    If (Mid(sql, i, 1)) = "*" And Mid(sql & " ", i + 1, 1) = "/" Then
                        parens = parens - 1
                    End If
                Loop
                i = i + 1
                CommentCount = CommentCount + 1
                Pos2 = i + 1
                ReDim Preserve CommentArray(CommentCount)
                CommentArray(CommentCount).commentStart = Pos1
                CommentArray(CommentCount).commentLen = Pos2 - Pos1
            Else
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Collects the text of comments related to one parse node, with node positions taken relative
    ''' to the current clause start. Each comment it returns is blanked in CommentArray, so a later
    ''' call for another node cannot return it again.
    ''' </summary>
    Private Function getComments(ByRef tmpNode As Integer, Optional ByRef getBefore As Boolean = False, Optional ByRef toNode As Integer = 0, Optional ByRef delimLoc As Short = 0) As String
        ' Return comments occurring before current node
        ' Note- if getBefore is set to false (default), all
        ' comments AFTER current node are returned.
        Dim i As Short
        Dim j As Short
        Dim vNextToken As Short
        Dim vCommentLoc As Short
        Dim vCommentEnd As Short
        Dim vMinCommentLoc As Short
        Dim vNode As Short
        Dim vReturnStr As String
        Dim vPos As Short
        Dim vChars As String = ",./()="
        ' The list holds the delimiter characters; we seek the NEAREST
        ' of them as the END of our current node.
        ' Allows for variations in getting comments "to the end"
        ' of a desired field

        ' Adjust first node position to allow for SQL statement being
        ' clause

        vPos = clauseArr(curClause).clStart

        ' Are there any comments at all?
        Dim FoundComments As Boolean
        ' Only comments starting after the clause start count, and if there are none the function
        ' returns Nothing without reading any node.
        For i = 1 To CShort(UBound(CommentArray))
            If CommentArray(i).commentStart > vPos Then
                FoundComments = True
                Exit For
            End If
        Next

        If Not FoundComments Then
            Exit Function
        End If

        ' vNextToken is the node's absolute start and vCommentEnd is the position just after its
        ' text.
        vNextToken = parser.GetValuePos(tmpNode) + vPos
        vCommentEnd = vNextToken + parser.GetValueSize(tmpNode)
        ' Determine the end of the scan for comments
        If delimLoc = 0 Then
            ' Without a delimLoc, comments are searched up to the end of the current clause. A
            ' delimLoc is clause-relative and is made absolute here.
            vCommentLoc = vPos + clauseArr(curClause).clLen
        Else ' location passed by calling sub
            vCommentLoc = delimLoc + vPos
        End If

        If getBefore Then
            ' Returns comments that APPEAR BEFORE current node position

            ' now find all comment nodes within the range
            For i = 1 To CShort(UBound(CommentArray))
                vMinCommentLoc = CommentArray(i).commentStart
                If vMinCommentLoc > vPos Then
                    ' In this branch any remaining comment between the clause start and the node
                    ' start is returned, whatever the scan end.
                    If vMinCommentLoc > 0 And vMinCommentLoc < vNextToken And vMinCommentLoc > vPos Then
                        vReturnStr = vReturnStr & Mid(mvarSQLstmt, CommentArray(i).commentStart, CommentArray(i).commentLen)
                        ' Zeroing start and length fails every later position test, so the comment
                        ' is skipped from now on.
                        CommentArray(i).commentStart = 0
                        CommentArray(i).commentLen = 0
                    Else
                    End If
                Else
                End If
            Next i

        Else
            ' Return comments that appear after current node position

            ' Variables controlling prime comment location for "side effect"
            ' situations. Normally we want the comment associated with the
            ' NEXT node to be considered "related" to the last node before it.
            ' However, if the parens "consume" comments needed for the NEXT
            ' node, we can have a "left-over" where a label in the next
            ' parens group wants prior comments "handed to it".  We resolve
            ' this situation here, by having a "primary" comment location.
            Dim vPrimeCmtLoc As Short

            If toNode = 0 Then
                ' Try to find our earliest delimiter to limit the range of comments.
                ' These comments will be added to the current node's comment string.

                vPrimeCmtLoc = vCommentLoc

                ' For example, if the node ends at 20, SQLstmtCleared has "," at 25 and ")" at 31,
                ' and the clause ends at 50, the limit becomes 25. A delimiter found only after
                ' the current limit changes nothing.
                For j = 1 To CShort(Len(vChars))
                    ' Find the nearest delimiter
                    vNode = InStr(vCommentEnd, SQLstmtCleared, Mid(vChars, j, 1))
                    ' OK if this is second nearest token, set it instead
                    If vNode > 0 And vNode < vPrimeCmtLoc Then
                        vPrimeCmtLoc = vNode
                    Else
                    End If
                Next j

            Else
                ' We have a specific destination node for end of comment
                ' Typically this occurs in the "list" section of a select
                vPrimeCmtLoc = parser.GetValuePos(toNode) + vPos
            End If

            ' A zero limit, which can come from a toNode at position 0 in a clause starting at 0,
            ' falls back to the scan end.
            If vPrimeCmtLoc = 0 Then
                vPrimeCmtLoc = vCommentLoc
            End If

            ' now find all comment nodes within the range
            Dim vCommentPos, vNextNodePos As Short

            ' Find next node position (in case it was a leftover)
            For i = tmpNode + 1 To CShort(parser.GetNumNodes())
                ' Stops at the first later node that starts beyond the current node's end. Node
                ' numbers are used up to and including GetNumNodes.
                vNextNodePos = parser.GetValuePos(i) + vPos
                If vNextNodePos > vCommentEnd Then
                    Exit For
                End If
            Next i
            ' If no later node starts past the current one, including when tmpNode is the last
            ' node, the clause scan end is the upper bound.
            If vNextNodePos <= vCommentEnd Then
                vNextNodePos = vCommentLoc
            End If
            For i = 1 To CShort(UBound(CommentArray))
                vCommentPos = CommentArray(i).commentStart
                If vCommentPos > vPos And vCommentPos < vCommentLoc Then
                    ' A comment is taken only if it starts after the node's start, before the next
                    ' node, before the scan end and before the delimiter limit. With the node at
                    ' 15, the next node at 30 and the limit at 28, a comment at 21 is taken, while
                    ' one at 29 stays for a later node.
                    If vCommentPos > 0 And vCommentPos > vNextToken And vCommentPos < vNextNodePos Then
                        If vCommentPos < vPrimeCmtLoc Then
                            vReturnStr = vReturnStr & Mid(mvarSQLstmt, CommentArray(i).commentStart, CommentArray(i).commentLen)
                            CommentArray(i).commentStart = 0
                            CommentArray(i).commentLen = 0
                        Else
                        End If
                    Else
                    End If
                Else
                End If
            Next i
        End If

        ' Comments are joined in CommentArray order with no separator, using the original
        ' statement text.
        getComments = vReturnStr
    End Function

    ' 1/14/03	Potential problem - fileRefList only has file names,
    ' or file names and aliases.  Should never include
    ' schema names (only exist in DB2 for i environment)
    ' DOES NOT YET HANDLE CASE OF alias = database.owner.table
    ' We refer to something called multi-part ids, which can be up
    ' to three tokens joined by periods.
    Private Function isExpFieldRef(ByRef curnode As Integer, ByRef FileName As String, ByRef fldName As String) As Boolean
        ' Returns True only when the node's single-child chain descends through "term", "factor"
        ' and "expfact" to a "column_ref". FileName and fldName are written only on that True
        ' path, so they keep their values on any False return.
        Dim tstNode As Integer
        Dim vLabel As String

        tstNode = curnode
        ' First ensure that we have a column_ref

        If parser.GetNumChildren(tstNode) <> 1 Then
            ' Any level with other than exactly one child means the expression is more than a bare
            ' column, so it is not a field reference.
            Exit Function
        End If
        tstNode = parser.GetChild(tstNode, 0)

        If parser.GetLabel(tstNode) <> "term" Then
            Exit Function
        End If
        If parser.GetNumChildren(tstNode) <> 1 Then
            Exit Function
        End If
        tstNode = parser.GetChild(tstNode, 0)

        If parser.GetLabel(tstNode) <> "factor" Then
            Exit Function
        End If
        If parser.GetNumChildren(tstNode) <> 1 Then
            Exit Function
        End If
        tstNode = parser.GetChild(tstNode, 0)

        If parser.GetLabel(tstNode) <> "expfact" Then
            Exit Function
        End If
        If parser.GetNumChildren(tstNode) <> 1 Then
            Exit Function
        End If
        tstNode = parser.GetChild(tstNode, 0)

        If parser.GetLabel(tstNode) <> "column_ref" Then
            Exit Function
        End If

        ' With two or more parts only children 0 and 1 are read, as the qualifier and the field
        ' name. With one part, FileName is left as the caller passed it.
        If parser.GetNumChildren(tstNode) > 1 Then
            ' fldname is last part of multi-part id
            ' A variable (:x.y) is not a field reference
            If isVar(parser.GetChild(tstNode, 0)) Then
                Exit Function
            End If
            If isVar(parser.GetChild(tstNode, 1)) Then
                Exit Function
            End If
            ' Both parts are checked for variables before anything is assigned, so a rejected
            ' reference leaves both outputs untouched.
            FileName = parser.GetValue(parser.GetChild(tstNode, 0))

            fldName = parser.GetValue(parser.GetChild(tstNode, 1))
        Else
            ' A variable (:x) is not a field reference
            If isVar(parser.GetChild(tstNode, 0)) Then
                Exit Function
            End If
            fldName = parser.GetValue(parser.GetChild(tstNode, 0))

        End If

        isExpFieldRef = True

        vLabel = parser.GetValue(tstNode)
    End Function

    ' Purpose- determine if an EXPRESSION is a variable name
    ' Special check- in the future we may want to have different
    ' symbol names for different variable types, such as date,
    ' time, etc.  Doing so will save us the trouble of doing a
    ' lookup in the symbol table- we will know what type of
    ' variable we have.
    Private Function isVar(ByVal tstNode As Long) As Boolean

        ' Tests only the node's first child, so a node with no children is never a variable.
        ' tstNode is ByVal, so reassigning it here does not affect the caller.
        If parser.GetNumChildren(tstNode) > 0 Then
            tstNode = parser.GetChild(tstNode, 0)
            If parser.GetLabel(tstNode) = "SEQUEL_Variable" Then
                isVar = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Parses strExp on the shared parser and reports whether the tree contains any set_fct_spec
    ''' node. The parse result is not checked for errors, so the answer depends only on that search.
    ''' </summary>
    Public Function DoesExpContainAggFunction(strExp As String, Optional booleancheck As Boolean = False) As Boolean Implements IFormatSql.DoesExpContainAggFunction
        InitializeParser()

        parser.SetInputString(strExp)
        ' booleancheck parses the text as a search condition, otherwise as a single select-list
        ' item, and the choice changes which grammar the text must fit.
        If booleancheck Then
            parser.SetStartSymbol(parser.GetSymbolID("search_condition"))
        Else
            parser.SetStartSymbol(parser.GetSymbolID("select_sublist"))
        End If
        parser.Parse()
        ' The pattern matches a set_fct_spec node at any depth below node 0.
        Dim rootNode As Long = parser.StartSearch("*.set_fct_spec", 0)
        Dim nodeN As Long
        nodeN = parser.FindNext(CInt(rootNode))
        ' A positive node number means at least one match was found, and zero or less means none.
        If Not nodeN > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function IsJoinConditionSimple(strExp As String) As Boolean Implements IFormatSql.IsJoinConditionSimple
        Return True
    End Function

    Public Function ParseJoinConditionSql(strExp As String) As String() Implements IFormatSql.ParseJoinConditionSql
        Return Nothing
    End Function
End Class
