' Helper code for the SQL formatter sits beside a small INI file wrapper and a column-name joiner.
' The ClsFormatSQL methods share one parser: each calls InitializeParser, sets the start symbol
' and input text, and runs Parse before it queries labels, values or positions, because those
' queries read the tree from the last parse. ReplaceNullVariables uses that tree to find each
' clause that holds a null-capable SEQUEL variable. It then overwrites the clause in the SQL text
' with a constant predicate. cIni wraps the kernel32 profile functions and records a readable
' error text when they fail, and ColumnNameFacade joins a field and a file name with a dot.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Compatibility
Imports SEQUEL.Common.Utilities
Imports SequelParserInterop
Partial Friend Class ClsFormatSQL
    Implements IFormatSql

    ''' <summary>
    ''' Returns True only when the parsed text is a plain select statement, judged by the labels of
    ''' parse nodes 3 and 4. Empty text counts as parsable without parsing, and any exception while
    ''' reading the labels leaves the result False.
    ''' </summary>
    Public Function IsSQLfullyParsable(ByVal strExp As String) As Boolean Implements IFormatSql.IsSQLfullyParsable

        IsSQLfullyParsable = False

        If strExp = "" Then Return True

        InitializeParser()
        ' The expression is compressed before it is parsed, so the tree describes the compressed
        ' text rather than the caller's original spacing.
        parser.SetInputString(modCommon.CompressExpression(strExp))
        parser.SetStartSymbol(parser.GetSymbolID("start"))


        parser.Parse()

        Try
            If parser.GetLabel(3) = "direct_select_stmt_n_rows" Then
                If parser.GetLabel(4) = "fullselect" Then
                    IsSQLfullyParsable = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Asks a text box, through a window message, to copy one line into a buffer, and returns that
    ''' line trimmed to the length the message reports.
    ''' </summary>
    Public Function getTextBoxLine(ByRef aTextBox As System.Windows.Forms.TextBox, ByRef lineNum As Short) As String
        lineNum = lineNum

        Dim result As Integer
        ' The message reads the buffer's capacity from its first two characters: 2048 And 255
        ' gives 0 in the low byte and 2048 \ 256 gives 8 in the high byte, together stating 2048.
        Dim buffer As String = Space(2048)
        Mid(buffer, 1, 1) = Chr(2048 And 255)
        Mid(buffer, 2, 1) = Chr(2048 \ 256)
        Dim ind As Short = &HC4
        result = CyvoTec.SendMessage(aTextBox.Handle.ToInt32(), ind, lineNum, buffer)
        Dim length As Short = CShort(result)
        ' The message's return value is the count of characters copied, so anything past it is
        ' leftover padding from Space(2048) and is cut off.
        getTextBoxLine = Left(buffer, length)

    End Function

    ''' <summary>
    ''' Finds SEQUEL variables that are null capable and whose value is *OMIT or *ALL, and replaces
    ''' the whole boolean predicate around each with a constant condition so the predicate drops out
    ''' of the query. This is done once for bare variable references and once for variables embedded
    ''' in string literals with &amp;&amp;. Text that does not parse is returned unchanged.
    ''' </summary>
    Public Function ReplaceNullVariables(ByRef sql As String, ByRef sqVars As SEQUELvariables) As String Implements IFormatSql.ReplaceNullVariables
        Dim aVar As SEQUELvariable
        Dim d As Integer
        Dim sql1, sql2 As String
        Dim tmpStr As String
        Dim orClause As String
        Dim andClause As String
        Dim i As Integer
        Dim wasUpdated As Boolean

        InitializeParser()
        parser.SetStartSymbol(parser.GetSymbolID("start"))
        parser.SetInputString(sql)
        parser.Parse()
        If parser.Find(".*sequel_variable", 0) > 0 Then

        End If

        If parser.GetNumErrors() > 0 Then
            Return sql
        End If


        ' 1=1 is always true and is the default, so it vanishes from an AND chain. 1=2 is always
        ' false and is used where the predicate sits in an OR chain or after WHEN, so it adds no
        ' rows there.
        orClause = "1=1"
        andClause = "1=2"

        ' The three "before" patterns test the end of the text that precedes the predicate, and
        ' orAfter tests the start of the text that follows it. The [^a-z] guards keep words such
        ' as ORDER or BAND from matching.
        Dim orBefore As New System.Text.RegularExpressions.Regex("[^a-z]OR[^a-z]$", RegexOptions.IgnoreCase)
        Dim andBefore As New System.Text.RegularExpressions.Regex("[^a-z]AND[^a-z]$", RegexOptions.IgnoreCase)
        Dim whenBefore As New System.Text.RegularExpressions.Regex("[^a-z]WHEN[^a-z]$", RegexOptions.IgnoreCase)
        Dim orAfter As New System.Text.RegularExpressions.Regex("^[^a-z]OR[^a-z]", RegexOptions.IgnoreCase)

        'Find all sequel variables in the sql text
        i = 0
        If parser.Find(".*sequel_variable", i) > 0 Then
            Dim varList, thisNode, varListSave As Integer
            Dim vparm As String
            Dim varName As String
            'We found one, set the list and get the first instance so we can loop to get all of them.
            varList = parser.StartSearch(".*sequel_variable", i)
            thisNode = 0
            varListSave = 0
            vparm = ""
            Do
                Try
                    ' FindNext returns 0 once the search is exhausted, which ends the Do loop. Any
                    ' exception for one node is swallowed, and the loop moves on to the next node.
                    thisNode = parser.FindNext(varList)
                    vparm = orClause 'check the size of the parameter.
                    If thisNode > 0 Then
                        'We know we are at a sequel_variable token, let's see what it is
                        varName = parser.GetValue(thisNode)
                        ' Names are compared case-insensitively, and only the first matching entry
                        ' in sqVars is used, because Exit For follows the match.
                        For Each aVar In sqVars
                            If String.Compare(aVar.VariableName, varName, True) = 0 Then
                                ' A variable is treated as null capable only when it has an
                                ' OmitLeading or OmitTrailing text and its value is *OMIT or *ALL
                                ' in any case. Other matches are left in place.
                                If (aVar.OmitLeading.Length > 0 Or aVar.OmitTrailing.Length > 0) And (aVar.VariableValue.ToUpper = "*OMIT" Or aVar.VariableValue.ToUpper = "*ALL") Then

                                    'Now we know we are dealing with a sequel variable that is defined as null capable
                                    'We must find out what clause this variable is in.

                                    d = thisNode
                                    ' The walk climbs parent nodes from the variable to the
                                    ' nearest boolean_factor or boolean_term, which is the
                                    ' predicate to replace.
                                    Do Until parser.GetLabel(d) = "boolean_factor" Or parser.GetLabel(d) = "boolean_term" 'We are in an OR clause
                                        d = parser.GetParent(d)
                                        tmpStr = parser.GetLabel(d)
                                        Select Case tmpStr
                                            ' Reaching one of these clause-level labels before a
                                            ' boolean node means the variable is not inside a
                                            ' predicate that can be neutralised. The usage is
                                            ' logged, and Continue For drops this variable without
                                            ' changing the text.
                                            Case "having_clause", "grouping_column_ref", "table_ref", "where_clause", "select_sublist", "union_tag", "start", "sort_spec"
                                                tmpStr = "Unsupported Null Capable Variable usage for variable " & aVar.VariableName
                                                VPConnector.DebugPrint(tmpStr, True)
                                                Continue For
                                        End Select
                                    Loop

                                    varName = parser.GetValue(d) 'this will be the variable name we need to replace.
                                    ' d now marks the predicate, and its position and size split
                                    ' the SQL into the text before it and the text after it.
                                    sql1 = sql.Substring(0, parser.GetValuePos(d))
                                    sql2 = sql.Substring((parser.GetValuePos(d) + parser.GetValueSize(d)))

                                    ' The first test of orBefore and orAfter checks what precedes
                                    ' the predicate. Example: "WHERE A=1 OR B=&V" gives sql1
                                    ' "WHERE A=1 OR ", which ends in " OR ", so vparm becomes 1=2.
                                    If orBefore.IsMatch(sql1) Then 'The variable is last in an or clause
                                        vparm = andClause
                                    End If
                                    ' A predicate followed by OR switches to 1=2 unless an AND
                                    ' precedes it. In that case the AND binds it to the left, and
                                    ' 1=1 is the value that leaves that AND term unchanged.
                                    If orAfter.IsMatch(sql2) And (Not andBefore.IsMatch(sql1)) Then 'The variable is first in an or clause
                                        vparm = andClause
                                    End If
                                    If whenBefore.IsMatch(sql1) Then 'The variable is last in a CASE statement
                                        vparm = andClause
                                    End If
                                    ' The replacement is padded to the predicate's length, so the
                                    ' rest of the text keeps its offsets. Positions read later
                                    ' from the same parse still point at the right characters. In
                                    ' the example above, "B=&V" (4 characters) becomes "1=2 ".
                                    sql = sql1 & vparm.PadRight(parser.GetValueSize(d), " ") & sql2

                                End If
                                Exit For

                            End If

                        Next aVar

                    End If

                Catch ex As Exception

                End Try
            Loop Until thisNode = 0

            ' Releases the search handle opened by StartSearch once every sequel_variable node has
            ' been visited.
            parser.EndSearch(varList)
        Else
        End If

        'Here we are going to look for literals that have &&<variable> that are contained in the literal,i.e. not a single reference.



        i = 0
        ' The second pass walks every character string literal, because a variable written inside
        ' quotes as &&NAME is a literal to the parser, not a sequel_variable node.
        If parser.Find(".*char_string_lit", i) > 0 Then
            Dim varList, thisNode, varListSave As Integer
            Dim vparm As String
            Dim varName As String
            Dim foundIt As Boolean
            'We found one, set the list and get the first instance so we can loop to get all of them.
            varList = parser.StartSearch(".*char_string_lit", i)
            thisNode = 0
            varListSave = 0
            vparm = ""
            foundIt = False
            wasUpdated = False
            Do

                ' Unlike the first pass, this loop has no Try block, so an exception here leaves
                ' the method.
                thisNode = parser.FindNext(varList)
                vparm = orClause 'check the size of the parameter.
                If thisNode > 0 Then
                    varName = parser.GetValue(thisNode)
                    ' do we have a possible instance of a variable?
                    If varName.Contains("&&") Then 'The literal has the characters && in it.  Now we can start parsing for the different variables
                        For Each aVar In sqVars
                            ' The pattern matches & plus the escaped variable name, bounded on the
                            ' left by the start of the text or a character that is neither a
                            ' letter nor a digit. It is bounded on the right by the end of the
                            ' text or a character outside letters, digits, $#@_ and the dot.
                            ' Example: in 'X&&CUST' the first & is the left bound and the closing
                            ' quote is the right bound, so variable CUST matches, but CUSTNO would
                            ' not.
                            Dim rowsqbreak As New System.Text.RegularExpressions.Regex("(?<start>^|[^A-Z0-9])(?<var>\&" & System.Text.RegularExpressions.Regex.Escape(aVar.VariableName) & ")(?<end>$|[^A-Za-z0-9\$#@_\.])", RegexOptions.IgnoreCase)
                            If rowsqbreak.IsMatch(varName) Then
                                'we found one
                                If (aVar.OmitLeading.Length > 0 Or aVar.OmitTrailing.Length > 0) And (aVar.VariableValue.ToUpper = "*ALL" Or aVar.VariableValue.ToUpper = "*OMIT") Then 'Now we want to replace this with the necessary changes

                                    'Now we know we are dealing with a sequel variable that is defined as null capable
                                    'We must find out what clause this variable is in.
                                    d = thisNode
                                    ' This walk tests the current node's label before it climbs,
                                    ' so the literal node itself is also checked against the
                                    ' unsupported clause labels.
                                    Do Until parser.GetLabel(d) = "boolean_factor" Or parser.GetLabel(d) = "boolean_term" 'We are in an OR clause
                                        tmpStr = parser.GetLabel(d)
                                        Select Case tmpStr
                                            Case "having_clause", "grouping_column_ref", "table_ref", "where_clause", "select_sublist", "union_tag", "start", "sort_spec"
                                                tmpStr = "Unsupported Null Capable Variable usage for variable " & aVar.VariableName
                                                VPConnector.DebugPrint(tmpStr, True)
                                                Continue For
                                        End Select
                                        d = parser.GetParent(d)
                                    Loop


                                    tmpStr = parser.GetValue(d) 'this will be the variable name we need to replace.
                                    sql1 = sql.Substring(0, parser.GetValuePos(d))
                                    sql2 = sql.Substring((parser.GetValuePos(d) + parser.GetValueSize(d)))

                                    If orBefore.IsMatch(sql1) Then 'The variable is last in an or clause
                                        vparm = andClause
                                    End If
                                    If orAfter.IsMatch(sql2) And (Not andBefore.IsMatch(sql1)) Then 'The variable is first in an or clause
                                        vparm = andClause
                                    End If
                                    If whenBefore.IsMatch(sql1) Then 'The variable is last in a CASE statement
                                        vparm = andClause
                                    End If
                                    ' The same padded replacement as the first pass applies here,
                                    ' so offsets stay aligned for the remaining literals found in
                                    ' the original parse.
                                    sql = sql1 & vparm.PadRight(parser.GetValueSize(d), " ") & sql2
                                End If
                                Exit For
                            End If

                        Next aVar




                    End If
                End If
            Loop Until thisNode = 0


            parser.EndSearch(varList)
        Else
        End If

        Return sql




    End Function

    ''' <summary>
    ''' Reports whether the parser finds at least one sequel_variable node anywhere in the text. A
    ''' parse or search failure is logged and reported as False.
    ''' </summary>
    Public Function DoesSqlContainVariables(ByVal Sql As String) As Boolean Implements IFormatSql.DoesSqlContainVariables
        Try
            InitializeParser()
            parser.SetStartSymbol(parser.GetSymbolID("start"))
            parser.SetInputString(Sql)
            parser.Parse()

            If parser.Find(".*sequel_variable", 0) > 0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Dim strMessage As String = "Error in DoesSqlContainVariables - returning False"
            VPConnector.DebugPrint(strMessage, True)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Holds the per-clause data of a formatted statement: the clause key, its start and length, an
    ''' empty flag, its input text, and arrays of elements, group bounds, formatted lines, remarks
    ''' and errors.
    ''' </summary>
    Private Structure clauseDef
        Public clKey As String
        Public clStart As Short
        Public clLen As Short
        Public clEmpty As Boolean
        Public ClauseInput As String
        Public ElemArr() As String
        Public GroupCnt As Short
        Public GroupStrt() As Integer
        Public GroupEnd() As Integer
        Public clauseArray() As String
        Public remarksArray() As String
        Public Errors() As String
    End Structure
    ''' <summary>
    ''' Values are grouped by range: 4 to 10 are numeric types, 11 and 12 are character types, 13 to
    ''' 20 are literal forms, 30 to 35 are date, time and duration types, 40 and 41 follow, and 998
    ''' and 999 are kept apart for parameters and invalid types.
    ''' </summary>
    Private Enum expType As Integer
        expunknown = 0
        expany = 1
        expspecialvalue = 2
        expsmallint = 4
        expinteger = 5
        expbigint = 6
        expnumeric = 7
        expdecimal = 8
        expreal = 9
        expdouble = 10
        expcharacter = 11
        expcharactervar = 12
        explitSmallInt = 13
        explitInteger = 14
        explitBigInt = 15
        expLitNumeric = 16
        expLitDecimal = 17
        expLitdouble = 18
        expliteral = 19
        expLitCharacter = 20
        expdateduration = 30
        expdate = 31
        exptimeduration = 32
        exptime = 33
        exptimestampduration = 34
        exptimestamp = 35
        expdatalink = 40
        exprowid = 41 'unique internacl string
        expparm = 998
        expinvalid = 999
    End Enum


    ''' <summary>
    ''' The field length is stored as a string, as are the name and type.
    ''' </summary>
    Private Structure fldRefType
        Dim refName As String
        Dim refType As String
        Dim refLength As String
    End Structure

    Private Structure parseNodeType
        Dim Parent As Integer
        Dim Start As Integer
    End Structure

    Private Structure commentType
        Dim commentStart As Short
        Dim commentLen As Short
    End Structure

End Class

''' <summary>
''' Reads and writes an INI file through the ANSI kernel32 profile functions. FileName must be set
''' before any read or write, and after a failed call LastErrorDescription holds the reason.
''' </summary>
Friend Class cIni

    Private Const FORMAT_MESSAGE_FROM_SYSTEM As Short = &H1000s
    Private Const FORMAT_MESSAGE_IGNORE_INSERTS As Short = &H200s
    Private Const FORMAT_PARAM As Boolean = True
    Private m_FileName As String
    Private m_LastErrorNumber As Integer
    Private m_LastErrorDescription As String
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetLastError Lib "kernel32" () As Integer
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As String, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer
    Public Property FileName() As String
        Get
            FileName = m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property

    Public ReadOnly Property LastErrorDescription() As String
        Get
            LastErrorDescription = m_LastErrorDescription
        End Get
    End Property

    ''' <summary>
    ''' Reads the thread's last Win32 error code and converts it to text in a 255-character buffer.
    ''' The text is cut at the first null character, and a code of 0 gets a generic message.
    ''' </summary>
    Private Sub GetTheLastError()

        m_LastErrorNumber = GetLastError()

        Dim strBuffer As New VB6.FixedLengthString(255)

        If (m_LastErrorNumber <> 0) Then
            FormatMessage(-1, CStr(0), m_LastErrorNumber, 0, strBuffer.Value, Len(strBuffer.Value), 0)
            m_LastErrorDescription = Left(strBuffer.Value, InStr(1, strBuffer.Value, vbNullChar) - 1)
        Else
            m_LastErrorDescription = "An unknown error has occurred"
        End If

    End Sub

    ''' <summary>
    ''' Each public read or write checks this first, and it records "No filename specified" as the
    ''' error when FileName is empty.
    ''' </summary>
    Private Function HaveFileName() As Boolean

        If Len(m_FileName) = 0 Then
            m_LastErrorDescription = "No filename specified"
            HaveFileName = False
        Else
            HaveFileName = True
        End If

    End Function

    ''' <summary>
    ''' Fills psKeys and psValues with the key=value pairs of one section, in file order. It returns
    ''' False when the API copies no characters, which covers both a missing section and an empty
    ''' one.
    ''' </summary>
    Public Function ReadSection(ByRef psSection As String, ByRef psKeys() As String, ByRef psValues() As String) As Boolean

        Dim lRecordsReturned As Integer
        ' The section text can be up to 32767 characters, and anything beyond that is truncated by
        ' the API.
        Dim strBuffer As New VB6.FixedLengthString(32767)

        If Not HaveFileName() Then
            ReadSection = False
            Exit Function
        End If

        lRecordsReturned = GetPrivateProfileSection(psSection, strBuffer.Value, Len(strBuffer.Value), m_FileName)
        If lRecordsReturned = 0 Then
            GetTheLastError()
        Else
            Dim lPos1 As Short
            Dim lPos2 As Short
            Dim sWork As String
            Dim lKeys As Short


            ' The output arrays are reset only when data came back, so on failure the caller's
            ' arrays keep their previous contents.
            ReDim psKeys(0)
            ReDim psValues(0)

            lKeys = 0
            lPos1 = 1
            ' The buffer holds entries separated by null characters. Example: "a=1", null, "b=2",
            ' null, null returns 8. Nulls sit at positions 4 and 8, giving "a=1" and "b=2", and
            ' the next null, at 9, is past 8, so the loop stops.
            lPos2 = InStr(lPos1, strBuffer.Value, vbNullChar)
            Do While lPos2 <> 0
                ReDim Preserve psKeys(lKeys)
                ReDim Preserve psValues(lKeys)
                sWork = Mid(strBuffer.Value, lPos1, lPos2 - lPos1)
                ' The key is the text before the first =, and the value at the next line is
                ' everything after that =, so a value may itself contain = signs.
                psKeys(lKeys) = Left(sWork, InStr(1, sWork, "=") - 1)
                psValues(lKeys) = Right(sWork, Len(sWork) - InStr(1, sWork, "="))
                lPos1 = lPos2 + 1
                lPos2 = InStr(lPos1, strBuffer.Value, vbNullChar)
                ' A null found beyond the count of characters returned belongs to the terminator
                ' or to unused buffer space, so the search is ended there.
                If lPos2 > lRecordsReturned Then lPos2 = 0

                lKeys = lKeys + 1
            Loop
        End If

        ReadSection = (lRecordsReturned <> 0)

    End Function

    ''' <summary>
    ''' Copies one key's value into psValue. A missing key and a key with an empty value both return
    ''' 0 characters, so both report False and leave psValue untouched.
    ''' </summary>
    Public Function ReadValue(ByRef psSection As String, ByRef psKey As String, ByRef psValue As String) As Boolean

        Dim lRecordsReturned As Integer
        Dim strBuffer As New VB6.FixedLengthString(255)

        If Not HaveFileName() Then
            ReadValue = False
            Exit Function
        End If

        ' The empty default makes an absent key copy nothing, and values longer than the
        ' 255-character buffer are truncated.
        lRecordsReturned = GetPrivateProfileString(psSection, psKey, "", strBuffer.Value, Len(strBuffer.Value), m_FileName)

        If lRecordsReturned = 0 Then
            GetTheLastError()
            ReadValue = False
        Else
            psValue = Left(strBuffer.Value, InStr(1, strBuffer.Value, vbNullChar) - 1)
            ReadValue = (lRecordsReturned <> 0)
        End If

    End Function

    ''' <summary>
    ''' Writes all the pairs as one section block, replacing the section's existing contents. The
    ''' key and value arrays must share the same upper bound.
    ''' </summary>
    Public Function WriteSection(ByRef psSection As String, ByRef psKeys() As String, ByRef psValues() As String) As Boolean

        Dim sDataString As String
        Dim lWorked As Integer
        Dim lLoop As Integer

        If Not HaveFileName() Then
            WriteSection = False
            Exit Function
        End If

        If UBound(psKeys) <> UBound(psValues) Then
            WriteSection = False
            m_LastErrorDescription = "Key array and Value array must be of the same size"
            Exit Function
        End If

        For lLoop = LBound(psKeys) To UBound(psKeys)
            ' Each pair is written as key=value followed by a null character, the separator layout
            ' the profile section functions use.
            sDataString = sDataString & psKeys(lLoop) & "=" & psValues(lLoop) & vbNullChar
        Next

        lWorked = WritePrivateProfileSection(psSection, sDataString, m_FileName)

        If (lWorked = 0) Then GetTheLastError()

        WriteSection = (lWorked <> 0)

    End Function

    ''' <summary>
    ''' Writes or overwrites a single key in one section and leaves the other keys as they are.
    ''' </summary>
    Public Function WriteValue(ByRef psSection As String, ByRef psKey As String, ByRef psValue As String) As Boolean

        Dim lWorked As Integer

        If Not HaveFileName() Then
            WriteValue = False
            Exit Function
        End If

        lWorked = WritePrivateProfileString(psSection, psKey, psValue, m_FileName)

        If (lWorked = 0) Then GetTheLastError()

        WriteValue = (lWorked <> 0)

    End Function

    Private Sub Class_Initialize_Renamed()

        m_FileName = vbNullString
        m_LastErrorDescription = vbNullString
        m_LastErrorNumber = 0

    End Sub

    ''' <summary>
    ''' Starts with no file name and no recorded error, so every read or write fails until FileName
    ''' is assigned.
    ''' </summary>
    Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' all over

        m_FileName = vbNullString
        m_LastErrorDescription = vbNullString
        m_LastErrorNumber = 0
    End Sub

    ''' <summary>
    ''' Lists every section name in the file, using the same null-separated parsing as ReadSection.
    ''' Each ReDim Preserve sets the array to the exact count found so far.
    ''' </summary>
    Public Function Enum_SectionNames(ByRef psSectionNames() As String) As Boolean

        Dim lRecordsReturned As Integer
        Dim strBuffer As New VB6.FixedLengthString(32767)

        If Not HaveFileName() Then
            Enum_SectionNames = False
            Exit Function
        End If

        lRecordsReturned = GetPrivateProfileSectionNames(strBuffer.Value, Len(strBuffer.Value), m_FileName)

        If lRecordsReturned = 0 Then
            GetTheLastError()
        Else
            Dim lPos1 As Short
            Dim lPos2 As Short
            Dim lKeys As Short

            lKeys = 0
            lPos1 = 1
            lPos2 = InStr(lPos1, strBuffer.Value, vbNullChar)
            Do While lPos2 <> 0
                ReDim Preserve psSectionNames(lKeys)
                psSectionNames(lKeys) = Mid(strBuffer.Value, lPos1, lPos2 - lPos1)
                lPos1 = lPos2 + 1
                lPos2 = InStr(lPos1, strBuffer.Value, vbNullChar)
                If lPos2 > lRecordsReturned Then lPos2 = 0

                lKeys = lKeys + 1
            Loop
        End If

        Enum_SectionNames = (lRecordsReturned <> 0)

    End Function
End Class

''' <summary>
''' Joins a field name and a file name into one qualified name with a dot.
''' </summary>
Public Class ColumnNameFacade
    Public Overloads Shared Function QualifyName(ByVal fld As String, ByVal fil As String)
        ' Passes False, so this overload always returns field.file when both parts are present.
        Return QualifyName(fld, fil, False)
    End Function


    Public Overloads Shared Function QualifyName(ByVal fld As String, ByVal fil As String, ByRef fileFieldQual As Boolean) As String
        Dim tmpName As String
        ' When either part is empty, the other is returned alone, and two empty parts give an
        ' empty string.
        If Len(fld) = 0 Or Len(fil) = 0 Then
            Return fld & fil
        End If
        If IsNothing(fileFieldQual) Then
            fileFieldQual = Utility.FileFieldQualification
        End If
        ' With qualification on, a non-numeric file name goes first: ("CUSTNO", "ORDERS") gives
        ' "ORDERS.CUSTNO". A numeric file keeps field first: ("CUSTNO", "2") gives "CUSTNO.2".
        If fileFieldQual = True Then
            If IsNumeric(fil) Then
                tmpName = (fld & "." & fil)
            Else
                tmpName = (fil & "." & fld)
            End If
        Else
            tmpName = (fld & "." & fil)
        End If
        Return tmpName

    End Function
End Class
