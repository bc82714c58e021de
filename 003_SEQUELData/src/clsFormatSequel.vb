' Splits a SQL statement into up to nine keyword clauses (select, from, join, where, group by,
' having, union, order by, fetch first), formats them for display in a RichTextBox, and caches the
' result so an unchanged statement at the same box width and font comes back without reformatting.
' FormatSQL is the entry point: on a new statement it calls SplitSQL to find each clause's start
' and length and buildCommentArray to collect comments, then fmtStmt cuts each clause from the
' statement and reformats only the clauses whose text changed since the last run. A union clause
' is handed to a child instance of this class, whose clauses GetClause later puts back together.
' The constructor must run first, since it loads the clause keywords and the DataBase setter uses
' the parent connection, and InitializeParser loads the grammar file that Syntax selects.
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports SEQUEL.Data.SEQUELobject
Imports PGMRX120Lib

Partial Friend Class clsFormatSequel
    Implements IFormatSql
    Dim clauseLeftMargin As Short
    Dim singleSpaceLen As Short 'len of 1 space
    Const CommentChar As Short = 167
    Dim tmpBuffer As String
    Dim tmpBufferPos As Integer
    Dim curnode As Integer

    Private mvarSequelConnection As SEQUELconnection 'local copy to hold reference to parent object
    Private mvarTypeCheckingOn As Boolean
    Dim mvarDatabase As String
    Dim mvarSyntax As String
    Friend WriteOnly Property ObjectNaming() As ObjectNamingEnum Implements IFormatSql.ObjectNaming
        Set(ByVal Value As ObjectNamingEnum)
            mvarObjectNaming = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for the write-only ObjectNaming property declared above it.
    ''' </summary>
    Private mvarObjectNaming As SEQUELobject.ObjectNamingEnum
    Dim mvarGrammarFilename As String
    Dim exprIsFieldRef As Boolean
    Dim ReportCalculation As Boolean
    Dim selectTree() As parseNodeType
    ''' <summary>
    ''' Last statement FormatSQL formatted with clause splitting; the next call compares against it
    ''' to decide whether to split again, and mvarSQLstmtFormatted holds the matching output.
    ''' </summary>
    Dim mvarSQLstmt As String
    Dim mvarSQLstmtFormatted As String
    ''' <summary>
    ''' Set only when FormatSQL receives a box, so later calls without one, including the
    ''' word-wrap-only path, use the box from an earlier call.
    ''' </summary>
    Dim mvarRTB As RichTextBox
    ''' <summary>
    ''' The statement after ClearQuotedStrings plus one trailing space, as searched by SplitSQL.
    ''' </summary>
    Dim SQLstmtCleared As String
    Dim parser As PGMRX120Lib.Pgmr
    Dim ind As Short
    Dim len0 As Single
    Dim lenR As Single
    Dim TabStrtCnt As Short
    Dim ClauseStr As String = ""
    Dim subQueryFmt() As clsFormatSequel
    Dim subQueryCnt As Short
    Dim UnionQuery As Boolean
    Dim CommentArray() As commentType
    ''' <summary>
    ''' Slots 1 to 9 hold select, from, join, where, group by, having, union, order by and fetch
    ''' first in that order, as loaded by Class_Initialize_Renamed; slot 0 gets no key.
    ''' </summary>
    Dim clauseArr(9) As clauseDef
    Dim curClause As Short
    ''' <summary>
    ''' fmtStmt resets this to zero at the start of each run and sets it to the length of the output
    ''' built so far plus one line break.
    ''' </summary>
    Dim curErrorOffset As Short
    ''' <summary>
    ''' Child formatter for the text after UNION; fmtStmt replaces it only when the union clause
    ''' text changes, and GetClause reads its clauses back.
    ''' </summary>
    Dim subQueryFmtUnion As clsFormatSequel
    Dim tabsize As Single
    Dim clauseSize As Integer
    Dim expMsg() As String
    Dim fileCount As Short
    Dim knownFieldRefs() As fldRefType

    Public WriteOnly Property parentSEQUELconnection() As SEQUELconnection
        Set(ByVal Value As SEQUELconnection)
            mvarSequelConnection = Value
        End Set
    End Property

    Public ReadOnly Property sqlStmt() As String
        Get
            sqlStmt = mvarSQLstmt
        End Get
    End Property

    Friend Property DataBase() As String
        Get
            ' An unset database reads as "*SEQUEL", and that default is stored.
            If lenb(mvarDatabase) = 0 Then
                mvarDatabase = "*SEQUEL" 'use default database
            End If
            DataBase = mvarDatabase
        End Get
        Set(ByVal Value As String)
            Dim tmp As String
            ' Empty or "*SAME" maps to "*SEQUEL"; the setter then connects at once, so the parent
            ' connection must be assigned first, which is why New sets parentSEQUELconnection
            ' before DataBase.
            If Len(Value) = 0 Or Value = "*SAME" Then
                Value = "*SEQUEL"
            End If
            mvarDatabase = Value
            Call mvarSequelConnection.DBConnect(Value, Nothing, False)
            tmp = CStr(mvarSequelConnection.DatabaseInfo(Value, SEQUELconnection.DBinfoEnum.DB_platformType))
        End Set
    End Property

    Friend Property Syntax() As String
        Get
            ' An explicitly set syntax wins; otherwise a "*SEQUEL" database gives "*SEQUEL" syntax
            ' and any other database gives "*SERVER".
            If lenb(mvarSyntax) > 0 Then
                Syntax = mvarSyntax
            Else
                If database = "*SEQUEL" Then
                    Syntax = "*SEQUEL"
                Else
                    Syntax = "*SERVER"
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' Any value other than "*SEQUEL" is stored as "*SERVER", so only two syntaxes exist,
            ' each tied to the grammar file InitializeParser will load.
            If Value = "*SEQUEL" Then
                mvarSyntax = "*SEQUEL"
            Else
                mvarSyntax = "*SERVER"
            End If
            If mvarSyntax = "*SEQUEL" Then
                mvarGrammarFilename = "SEQUEL.GMR"
            Else
                mvarGrammarFilename = "DB2_UDB.GMR"
            End If
        End Set
    End Property


    Private ReadOnly Property typeCheckingOn() As Boolean
        Get
            ' lTemp remembers the database last looked up, so the platform query and debug message
            ' run only when DataBase changes; otherwise the stored flag is returned.
            Static lTemp As String
            Dim x As String 'db platform type
            Dim writeString As String
            If database <> lTemp Then  'don't request database info if database hasn't changed
                lTemp = database
                x = CStr(mvarSequelConnection.DatabaseInfo(database, SEQUELconnection.DBinfoEnum.DB_platformType))
                ' The platform string is upper-cased, so only these four platform types, in any
                ' case, turn checking on.
                Select Case UCase(x)
                    Case "*SEQUEL", "*DB2", "*ISERIES", "*ADS"
                        writeString = "Expression Type Checking is On for Database Platform Type " & x
                        Call VPConnector.DebugPrint(writeString, True)
                        mvarTypeCheckingOn = True
                    Case Else
                        writeString = "Expression Type Checking is Off for Database Platform Type " & x
                        Call VPConnector.DebugPrint(writeString, True)
                        mvarTypeCheckingOn = False
                End Select
            End If
            typeCheckingOn = mvarTypeCheckingOn
        End Get
    End Property

    Friend ReadOnly Property GetClause(ByVal i As Short) As String Implements IFormatSql.GetClause
        Get
            Dim tmp As String
            Dim subFmt As clsFormatSequel
            ' For every slot but the union, the stored clause text is returned only when its
            ' element array has an upper bound above zero.
            If Not (i = 7) Then
                If safeUbound(clauseArr(i).ElemArr) > 0 Then
                    GetClause = clauseArr(i).ClauseInput
                Else
                    GetClause = ""
                End If
            Else
                ' The union text is rebuilt from the child formatter rather than returned as
                ' stored, and only when more than five characters were captured.
                If Len(clauseArr(i).ClauseInput) > 5 Then
                    subFmt = subQueryFmtUnion
                    ' Four spaces of padding let Left take nine characters even from a short
                    ' clause; the comparison ignores case.
                    If StrComp(Left(clauseArr(i).ClauseInput & "    ", 9), "union all", CompareMethod.Text) = 0 Then
                        tmp = "UNION ALL"
                    Else
                        tmp = "UNION"
                    End If
                    ' The child's select and from clauses are always added, and its join clause
                    ' only under "*SEQUEL" syntax.
                    tmp = tmp & " " & subFmt.GetClause(1) & " " & subFmt.GetClause(2)
                    If mvarSyntax = "*SEQUEL" Then
                        If Not subFmt(3) Then tmp = tmp & " " & subFmt.GetClause(3)
                    End If
                    ' subFmt(n) calls the default Item property, which returns clEmpty, so child
                    ' clauses 4 to 8 are appended only when the child's last run found them
                    ' non-empty; the child's fetch first clause is not added.
                    If Not subFmt(4) Then tmp = tmp & " " & subFmt.GetClause(4)
                    If Not subFmt(5) Then tmp = tmp & " " & subFmt.GetClause(5)
                    If Not subFmt(6) Then tmp = tmp & " " & subFmt.GetClause(6)
                    If Not subFmt(7) Then tmp = tmp & " " & subFmt.GetClause(7)
                    If Not subFmt(8) Then tmp = tmp & " " & subFmt.GetClause(8)
                    subFmt = Nothing
                    If Len(tmp) > 0 Then
                        GetClause = tmp
                    Else
                        GetClause = clauseArr(i).ClauseInput
                    End If
                Else
                    GetClause = ""
                End If
            End If
        End Get
    End Property

    Friend ReadOnly Property GetClauseArray(ByVal i As Short) As String() Implements IFormatSql.GetClauseArray
        Get
            ' When the element array's upper bound is 1 or less, the stored clause array is
            ' replaced by a one-slot array before returning, so callers always receive an array.
            If safeUbound(clauseArr(i).ElemArr) > 1 Then
            Else
                clauseArr(i).clauseArray = New String(0) {}
            End If
            GetClauseArray = VB6.CopyArray(clauseArr(i).clauseArray)
        End Get
    End Property

    Friend ReadOnly Property GetRemarksArray(ByVal i As Short) As String() Implements IFormatSql.GetRemarksArray
        Get
            ' Same rule as GetClauseArray, applied to the remarks array.
            If safeUbound(clauseArr(i).ElemArr) > 1 Then
            Else
                clauseArr(i).remarksArray = New String(0) {}
            End If
            GetRemarksArray = VB6.CopyArray(clauseArr(i).remarksArray)
        End Get
    End Property

    Friend ReadOnly Property GetClauseErrors(ByVal i As Short) As String() Implements IFormatSql.GetClauseErrors
        Get
            ' Unlike the other two getters, this tests the Errors array's own upper bound rather
            ' than the element array.
            If safeUbound(clauseArr(i).Errors) > 1 Then
            Else
                clauseArr(i).Errors = New String(0) {}
            End If
            GetClauseErrors = VB6.CopyArray(clauseArr(i).Errors)
        End Get
    End Property

    ''' <summary>
    ''' Default property, so fmt(i) is True when fmtStmt marked clause i empty on its last run.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal i As Short) As Boolean Implements IFormatSql.Item
        Get
            Item = clauseArr(i).clEmpty
        End Get
    End Property

    Private Function formatSQLwithoutSyntaxChecking(ByVal sqlStmt As String) As String
        'Good enough for viewing since no need to violate syntax
        'or know about changing comments

        Dim wordList As Object
        Dim wordval As Object
        Dim value As String
        Dim i As Integer
        Dim j As Integer
        ' Join forms such as "left outer join" are one capture, so the line break goes before the
        ' whole phrase rather than before "join".
        Dim matchEx As String = "\b(select|from|where|group by|having|union|order by|fetch first|(\bleft |\bright |\bpartial )?(\bouter )?\bjoin)\b"
        Dim matchEm As Match

        ' Example: "select a from b where c" becomes a line break, "select a ", a line break,
        ' "from b ", a line break, "where c", so the split below yields an empty first piece and
        ' then one piece per keyword.
        sqlStmt = Regex.Replace(sqlStmt, matchEx, vbCrLf & "$1", RegexOptions.IgnoreCase)
        value = ""
        'Loop Through all key words. Place line feed before them.
        wordList = Split(sqlStmt, vbCrLf)
        For i = 0 To wordList.length - 1
            ' Each piece is wrapped to the box width in twips, and every wrapped line gets
            ' highSpace() and a line break appended.
            wordval = autoWordWrap(wordList(i), CInt(VB6.PixelsToTwipsX(mvarRTB.Width)))
            For j = 0 To UBound(wordval)
                value += wordval(j) & highSpace() & vbCrLf
            Next j
        Next i
        formatSQLwithoutSyntaxChecking = value
        subQueryCnt = 0 'don't need subquery indentation
    End Function


    Public Function FormatSQL(ByRef sqlStmt As String, Optional ByRef rtb As RichTextBox = Nothing, Optional ByRef indent As Short = 0, Optional ByRef HideComments As Object = Nothing, Optional ByVal WordWrapOnly As Boolean = False) As String Implements IFormatSql.FormatSQL
        'Format the specified SQL statement.
        'If the statement and the text box have not changed just return
        'the last formatted string.
        Dim tmp As String
        Static lastWidth As Single
        Static tmp2 As String
        Dim lForceFmt As Boolean
        ' A passed box replaces the stored one; omitting it keeps the previous box.
        If Not (rtb Is Nothing) Then
            mvarRTB = rtb
        End If

        ' This path skips the cache and clause splitting entirely and leaves mvarSQLstmt
        ' unchanged.
        If WordWrapOnly Then
            'Pass through to the function without syntax checking
            FormatSQL = formatSQLwithoutSyntaxChecking(sqlStmt)
            Exit Function
        End If

        ' For the same statement without a box the cached output is returned; with a box it is
        ' returned only when the width in twips and the font signature (name, size, italic, bold)
        ' both match the previous call.
        If mvarSQLstmt = sqlStmt Then
            'ok, the sql statement was the same as last time.
            If Not (rtb Is Nothing) Then
                tmp = mvarRTB.Font.Name & CStr(mvarRTB.Font.SizeInPoints) & CStr(mvarRTB.Font.Italic) & CStr(mvarRTB.Font.Bold)
                If lastWidth = VB6.PixelsToTwipsX(mvarRTB.Width) Then
                    If tmp = tmp2 Then
                        FormatSQL = mvarSQLstmtFormatted
                        Exit Function
                    End If
                End If
            Else
                FormatSQL = mvarSQLstmtFormatted
                Exit Function
            End If
        Else
            ' Only a changed statement triggers splitting and comment collection; the same
            ' statement with a new width or font falls through to fmtStmt using the clauses
            ' already found.
            lForceFmt = True
        End If

        If lForceFmt Then
            ' Stored before SplitSQL because SplitSQL reads mvarSQLstmt, not this argument.
            mvarSQLstmt = sqlStmt 'ok, different statement
            'don't check syntax unless it's different
            SplitSQL() 'split statement into clauses
            'deal with comments before parsing the string
            Dim tmpStmt As String
            tmpStmt = sqlStmt


            If Not Me.Syntax = "*SEQUEL" Then
                'we want to replace /*<S with **<** and -S>*/ with **>**
                'for indented comment carry over
                tmpStmt = System.Text.RegularExpressions.Regex.Replace(tmpStmt, "(\/\*[\s]*<S)(-|(?=[A-Za-z]))", "**<**")
                tmpStmt = System.Text.RegularExpressions.Regex.Replace(tmpStmt, "-S>[\s]*\*\/", "**>**")
            End If
            Call buildCommentArray(tmpStmt)
        End If


        ' The caller's indent applies only for this call; the line after fmtStmt resets it to
        ' zero.
        subQueryCnt = indent
        If rtb Is Nothing Then
            lastWidth = 0
            tmp2 = ""
        Else
            ' Width and font signature are saved for the next cache check; without a box both are
            ' cleared.
            lastWidth = CSng(VB6.PixelsToTwipsX(mvarRTB.Width))
            tmp2 = tmp
            ind = indent ' - TAB start offset
            Call setupRTBforParse()  'tabsize now set
            'this will avoid tabs into last char in line
            len0 = VB6.PixelsToTwipsX(mvarRTB.Width) - FrameXwidth * 8 - VB6.PixelsToTwipsX(tabsize) * (ind + TabStrtCnt + 1)
        End If
        mvarSQLstmtFormatted = fmtStmt()
        FormatSQL = mvarSQLstmtFormatted
        subQueryCnt = 0 'must reinitialize back to zero or else new statment will have a margin set
    End Function

    Private Function SplitSQL() As Boolean
        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim StartPostion As Short
        Dim cntBack As Short
        Dim chrTmp As String
        Dim tmp As String
        Dim tfrCnt As Short
        Dim clauseCnt As Short
        Dim tmpStmt As String
        Dim defaultSep As String

        'replace quoted strings with qtc+cnt for string and sql query
        tmpStmt = mvarSQLstmt
        ' Quoted text is replaced first so keywords inside string literals are not taken as clause
        ' starts, and the trailing space gives a keyword at the very end a separator to match.
        tmpStmt = ClearQuotedStrings(tmpStmt, "", True, True) & " "
        SQLstmtCleared = tmpStmt


        'start at begining of stmt and get position for all 9 clauses
        i = 1
        ' Each slot is searched separately from position 1, and only the first qualifying
        ' occurrence is recorded.
        Do While i < 10
            defaultSep = " "
            ' After "from" an asterisk is also accepted as the following character, and after
            ' "where" or "having" an open paren.
            If i = 2 Then defaultSep = "*" 'asterisk must be the next char
            If i = 4 Or i = 6 Then defaultSep = "(" 'open paren may be the next char

            If Me.Syntax <> "*SEQUEL" Then
                ' Under server syntax the join slot is cleared and the counter advanced, so the
                ' same pass goes on with slot 4.
                If i = 3 Then
                    'skip the join clause
                    clauseArr(i).ClauseInput = ""
                    clauseArr(i).ElemArr = New String(0) {}
                    clauseArr(i).clauseArray = New String(0) {}
                    clauseArr(i).remarksArray = New String(0) {}
                    clauseArr(i).Errors = New String(0) {}
                    clauseArr(i).GroupCnt = 0
                    i = CShort(i + 1)
                End If
            End If
            clauseArr(i).clStart = -1
            clauseArr(i).clLen = 0

            'perform a search for the the provided text, the starting position is provided by start position
            j = 1
            Do While j > 0
                ' CompareMethod.Text makes the keyword search ignore case.
                j = InStr(j, tmpStmt, clauseArr(i).clKey, CompareMethod.Text)
                If j > 0 Then
                    ' A match at position 1 is accepted without checking the character after it.
                    If j = 1 Then
                        clauseArr(i).clStart = j 'already found it don't search any longer
                        Exit Do
                    Else
                        chrTmp = Mid(tmpStmt, j - 1, 1)
                        Select Case chrTmp
                            ' Example: in "select x from tbl " the word "from" at 10 has a blank
                            ' on both sides and qualifies; in "fromdate" the next character fails
                            ' and the search resumes one character later.
                            Case " ", vbCr, vbLf, vbTab  'char before clause key must be a space or a separator
                            chrTmp = Mid(tmpStmt, j + Len(clauseArr(i).clKey), 1)
                            Select Case chrTmp
                                Case " ", vbCr, vbLf, vbTab, defaultSep
                                clauseArr(i).clStart = j
                                j = -1 'exit while loop
                                Case Else
                                'no separator after SELECT or FROM or WHERE
                                'not a keyword; search for the next occurrance
                                j = j + 1
                            End Select
                            Case Else
                            'not a keyword; search for the next occurrance
                            j = j + 1
                        End Select
                    End If
                Else
                    j = -1 'exit while loop
                End If
            Loop
            ' ClauseInput is emptied so fmtStmt's text comparison treats any later appearance of
            ' the clause as changed.
            If clauseArr(i).clStart = -1 Then
                'avoid bad clause matches
                clauseArr(i).ClauseInput = "" ' mark that clause with a #0 so diff logic works
                clauseArr(i).ElemArr = New String(0) {}
                clauseArr(i).clauseArray = New String(0) {}
                clauseArr(i).remarksArray = New String(0) {}
                clauseArr(i).Errors = New String(0) {} ' init the array so lbound and ubound can be used later
                clauseArr(i).GroupCnt = 0
            End If
            i = CShort(i + 1)
        Loop

        'make sure we don't have a first clause in a subquery
        If clauseArr(7).clStart > -1 Then
            For i = 1 To 7
                If clauseArr(i).clStart > clauseArr(7).clStart Then
                    clauseArr(i).clStart = -1
                    clauseArr(i).ClauseInput = "" ' mark that clause with a #0 so diff logic works
                    clauseArr(i).ElemArr = New String(0) {}
                    clauseArr(i).clauseArray = New String(0) {}
                    clauseArr(i).remarksArray = New String(0) {}
                    clauseArr(i).Errors = New String(0) {} ' init the array so lbound and ubound can be used later
                    clauseArr(i).GroupCnt = 0
                End If
            Next i
        End If

        'Have we found a "JOIN" clause? Look back for the words in front of it.
        Dim lProc() As String
        ReDim lProc(2)
        lProc(0) = "RENNI" 'INNER
        lProc(1) = "RETUOLAITRAP" 'PARTIALOUTER
        lProc(2) = "TLUAFEDYLNO" 'ONLYDEFAULT

        '
        '   If we found a join clause, search backwards from the Join
        '
        If clauseArr(3).clStart > 0 Then
            'look backward
            StartPostion = CShort(clauseArr(3).clStart - 1)
            For j = StartPostion To 1 Step -1
                chrTmp = Mid(tmpStmt, j, 1)
                If Asc(chrTmp) > 64 And Asc(chrTmp) < 123 Then
                    cntBack = CShort(cntBack + 1)
                    tmp = tmp & chrTmp
                    Select Case cntBack
                        Case 5
                            '"renni" for inner
                            If StrComp(Left(tmp, 5), "RENNI", vbTextCompare) = 0 Then
                                clauseArr(3).clStart = j
                                Exit For
                            End If
                        Case 11
                            If StrComp(Left(tmp, 11), "TLUAFEDYLNO", vbTextCompare) = 0 Then
                                clauseArr(3).clStart = j
                                Exit For
                            End If
                        Case 12
                            If StrComp(Left(tmp, 12), "RETUOLAITRAP", vbTextCompare) = 0 Then
                                clauseArr(3).clStart = j
                                Exit For
                            End If
                        Case 13 'nothing longer will match
                            Exit For
                    End Select
                End If
            Next j
        End If


        'calculate the length of each clause
        i = 1
        Do While i < 10
            If Me.Syntax <> "*SEQUEL" Then
                If i = 3 Then
                    i = CShort(i + 1) 'skip the join clause
                End If
            End If
            If clauseArr(i).clStart > 0 Then
                j = 1
                Do While j < 10
                    If Me.Syntax <> "*SEQUEL" Then
                        If j = 3 Then
                            j = CShort(j + 1) 'skip the join clause
                        End If
                    End If
                    If j <> i Then
                        If clauseArr(i).clStart < clauseArr(j).clStart Then
                            If clauseArr(i).clLen = 0 Then
                                clauseArr(i).clLen = CShort(clauseArr(j).clStart - clauseArr(i).clStart - 1)
                            Else
                                ' A later clause that starts before the current end shortens the
                                ' length, so the nearest following clause decides.
                                If clauseArr(i).clStart + clauseArr(i).clLen > clauseArr(j).clStart Then
                                    clauseArr(i).clLen = CShort(clauseArr(j).clStart - clauseArr(i).clStart - 1)
                                End If
                            End If
                        End If
                    End If
                    j = CShort(j + 1)
                Loop
                If clauseArr(i).clLen = 0 Then
                    ' With no clause after it, the clause runs to the end of the padded statement:
                    ' "from tbl " above gets 18 - 10 + 1 = 9.
                    clauseArr(i).clLen = CShort(Len(tmpStmt) - clauseArr(i).clStart + 1)
                End If
            End If
            i = CShort(i + 1)
        Loop
    End Function


    Private Sub Class_Initialize_Renamed()
        Dim myvar As Object
        Dim i As Short
        'initialize the clause keywords
        myvar = Split("select ,from ,join ,where ,group by ,having ,union ,order by ,fetch first ", ",")
        i = 1
        Do While i < 10
            clauseArr(i).clKey = Trim(myvar(i - 1))
            i = CShort(i + 1)
        Loop
        tabsize = 0
    End Sub


    Public Sub New(ByVal database As String, ByVal syntax As String, ByRef con As SEQUELconnection)
        ' Order matters: keywords first, then the connection, then DataBase, which connects
        ' through it, then Syntax, which picks the grammar file.
        Call Class_Initialize_Renamed()
        parentSEQUELconnection = con
        Me.DataBase = database
        Me.Syntax = syntax
    End Sub

    Public Function InitializeParser() As Boolean
        On Error GoTo Err_Handler
        ' These statics remember the grammar last loaded, so a repeat call with the same grammar
        ' returns True without creating a new parser.
        Static lcurGrammarFilename As String = ""
        Static lupdatedGrammarFile As Boolean
        Dim writeString As String
        Dim result As Boolean, gmrFile As String

        If mvarGrammarFilename = "" Then
            mvarGrammarFilename = "SEQUEL.GMR"
        End If
        If lcurGrammarFilename <> mvarGrammarFilename Then
            lupdatedGrammarFile = False
        End If
        If lupdatedGrammarFile Then
            Return True
        End If
        writeString = "clsFormatSequel_InitializeParser - file: " & lcurGrammarFilename
        Call VPConnector.DebugPrint(writeString, True)
        ' An empty location returns False before any parser is created.
        gmrFile = getGrammarLocation(mvarGrammarFilename)
        writeString = "clsFormatSequel_InitializeParser - loc: " & gmrFile
        Call VPConnector.DebugPrint(writeString, True)
        If lenb(gmrFile) = 0 Then
            writeString = "couldn't find the grammar file " & mvarGrammarFilename
            Call VPConnector.DebugPrint(writeString, True)
            Return False
        End If
        parser = New PgmrClass
        If parser.SetGrammar(gmrFile) Then
            writeString = "Initialize Parser: " & gmrFile
            Call VPConnector.DebugPrint(writeString, True)
            lupdatedGrammarFile = True
            result = True
        Else
            lupdatedGrammarFile = False
            MsgBox("An Error occurred loading the file " & gmrFile, MsgBoxStyle.Critical, "Grammar File Error")
            result = False
        End If
        ' The name is recorded only on success, so a failed load is tried again on the next call.
        If result Then
            lcurGrammarFilename = mvarGrammarFilename
        End If
        Return result
' Any runtime error jumps here; it is logged and shown, and the function returns whatever result
' held when the error occurred.
Err_Handler:
        Dim strerror As String
        strerror = " " & Err.Number.ToString & " " & Err.Description
        writeString = "ViewPoint was unable to initialize the ProGrammar dll in the InitializeParser Function:" & strerror
        Call VPConnector.DebugPrint(writeString, True)
        writeString = "ViewPoint has detected an incompatible or missing DLL object (pgmr120.dll). You should restart your computer." & vbCr & "If this does not resolve the issue then reinstall ViewPoint." & vbCr & strerror
        safeMsgBox(writeString, MsgBoxStyle.Critical, "Incompatible DLL", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        Return result
    End Function

#Region "Private Functions"
    Private Function fmtStmt() As String
        ' Keeps the previous run's union flag between calls, so order by is reformatted when a
        ' union appears or disappears.
        Static clTmpUnionQuery As Boolean
        Dim clhold As String
        Dim tmp As String
        Dim fmtOut As String
        Dim i As Short
        Dim j As Short
        Try

            If clauseArr(1).clStart = 0 Then Exit Function
            curErrorOffset = 0
            UnionQuery = False
            For i = 1 To 9
                If Me.Syntax <> "*SEQUEL" Then
                    If i = 3 Then
                        i = CShort(i + 1) 'ignore this clause
                    End If
                End If
                If clauseArr(i).clStart > 0 Then
                    ' Offsets found in the cleared copy are used to cut the clause from the
                    ' original statement.
                    clhold = Mid(mvarSQLstmt, clauseArr(i).clStart, clauseArr(i).clLen)
                    If lenb(clhold) > 0 Then
                        curClause = i
                        ' A clause is reformatted when its text differs from the stored text; the
                        ' union slot is always processed, and order by is also reformatted when
                        ' union presence differs from the previous run.
                        If StrComp(clhold, clauseArr(curClause).ClauseInput) <> 0 Or i = 7 Or (i = 8 And UnionQuery <> clTmpUnionQuery) Then
                            'Since sequel columns can cross statement lines, then this string comparision may break it
                            'detect changes at the statement, clause and begining of new statement.
                            If i <> 7 Then
                                clauseArr(curClause).ClauseInput = clhold ' Save the clause for next diff check
                                tmp = fmtSQLstmt(clhold, clauseArr(i).clKey)
                            Else
                                If clauseArr(7).clStart > 0 Then
                                    If Len(clhold) > 0 Then
                                        UnionQuery = True
                                        If StrComp(clhold, clauseArr(curClause).ClauseInput) <> 0 Then
                                            ' A new child formatter is built only when the union
                                            ' text changed; otherwise the same child is reused,
                                            ' and its own FormatSQL cache can return its earlier
                                            ' output.
                                            subQueryFmtUnion = New clsFormatSequel(DataBase, Syntax, mvarSequelConnection)
                                            clauseArr(curClause).ClauseInput = clhold ' Save the clause for next diff check
                                        End If
                                        ' The padding lets a short clause be compared without
                                        ' error. "UNION ALL" and the blank after it are 10
                                        ' characters, so the select text starts at 11; "UNION " is
                                        ' 6 characters, so it starts at 7.
                                        If StrComp(Left(clhold & Space(5), 9), "UNION ALL", vbTextCompare) = 0 AndAlso Char.IsWhiteSpace(Mid(clhold & Space(5), 10, 1), 0) Then
                                            clhold = Mid(clhold, 11)
                                            ClauseStr = " UNION ALL "
                                        Else
                                            clhold = Mid(clhold, 7)
                                            ClauseStr = " UNION "
                                        End If
                                        ' The child is formatted with indent 0 and the same box,
                                        ' and its output follows the UNION keyword on a new line.
                                        tmp = subQueryFmtUnion.FormatSQL(clhold, mvarRTB, 0, Nothing, False) 'changing the statment causes multiple calls to RTB
                                        ClauseStr = ClauseStr & vbCrLf & tmp
                                    End If
                                End If
                            End If
                        End If
                        ' A clause that is unchanged is still added from its elements.
                        If i > 1 Then
                            ' Clauses after the first are separated by a line break; for non-union
                            ' slots addElArrToClause runs before ClauseStr is appended.
                            fmtOut = fmtOut & vbCrLf
                        End If
                        If i <> 7 Then
                            Call addElArrToClause()
                        End If
                        fmtOut = fmtOut & ClauseStr
                        curErrorOffset = CShort(Len(fmtOut & vbCrLf)) 'position in string to cut off stuff already viewed.
                    End If
                End If
                If i <> 7 Then
                    ' A non-union slot counts as non-empty only when its element array's upper
                    ' bound exceeds 1.
                    If safeUbound(clauseArr(i).ElemArr) > 1 Then
                        clauseArr(i).clEmpty = False
                    Else
                        clauseArr(i).clEmpty = True
                    End If
                Else
                    ' For the union slot, clEmpty follows whether a union was found on this run.
                    clauseArr(i).clEmpty = Not UnionQuery
                End If
            Next i
            fmtStmt = fmtOut
            clTmpUnionQuery = UnionQuery

        Catch ex As Exception
            ' On any exception the error is logged and fmtStmt returns without text, which
            ' FormatSQL then stores and returns.
            Call VPConnector.DebugPrint("An error was encountered in fmtStmt function of clsFormatSequel", True)
            Call VPConnector.DebugPrint(ex.Message, True)
            Exit Function
        End Try
    End Function
#End Region

End Class
