Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Threading
Imports System.Globalization
Imports SEQUEL.Data.SEQUELobject

Public Module modCommon

    Public Structure DataRangeStruct
        Dim ColStart As Integer
        Dim ColEnd As Integer
        Dim RowStart As Integer
        Dim RowEnd As Integer
        Dim Defined As Boolean
        Dim AllRows As Boolean

    End Structure

    Public Enum Enum_VisibleScrollBars
        vs_none = &H0
        vs_vertical = &H1
        vs_horizontal = &H2
        ''' <summary>
        ''' vs_both is its own bit, 4. It is not vs_vertical Or vs_horizontal.
        ''' </summary>
        vs_both = &H4
    End Enum

    Public Enum Enum_msgType As Integer
        StatusMsg = 1
        InformationMsg = 1
        WarningMsg = 2
        ErrorMsg = 3
    End Enum

    Public Interface Selectable
        Property SelectionStart As Integer
        Property SelectionLength As Integer
        Property Text As String
    End Interface

    Public Const GALRINOR_KEY As String = "SOFTWARE\SEQUEL ViewPoint"
    ''' <summary>
    ''' Built once at module start from the application folder.
    ''' </summary>
    Public HelpFile As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "viewpoint.chm")

    Public Const WM_NCACTIVATE As Integer = &H86

    Public gbNewViewer As Boolean

    Public gbDebugLogging As Boolean
    Public gbDebugLoggingADOprovider As Boolean

    Public FrameXwidth As Short, FrameYwidth As Short
    Public ScrollBoxX As Short, ScrollBoxY As Short

    Public FrameXwidthPixels As Short, FrameYwidthPixels As Short
    Public ScrollBoxXPixels As Short, ScrollBoxYPixels As Short

    Public Const WS_HSCROLL As Integer = &H100000
    Public Const WS_VSCROLL As Integer = &H200000

    Public Const MAX_SCDCMD_LEN As Short = 290
    Public msgLevel As Short
    Public appTaskVisible As Boolean ' False for A/B mode, True for stand-alone

    Public appCommandLine As String = ""

    Public Declare Function GetACP Lib "kernel32" () As Integer
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
    Public Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Short

    Public Const VK_SHIFT As Short = &H10S
    Public Const VK_TAB As Short = &H9S
    Public Const VK_ESCAPE As Short = &H1BS
    Public Const VK_LBUTTON As Short = &H1S
    Public Const VK_RBUTTON As Short = &H2S
    Public Const VK_CONTROL As Short = &H11S  ' ctrl key

    Private Declare Function CreateDirectory Lib "kernel32" Alias "CreateDirectoryA" (ByVal lpPathName As String, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES) As Integer
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As String, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer
    Private Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000
    Private Const FORMAT_MESSAGE_IGNORE_INSERTS As Integer = &H200
    Private Const FORMAT_MESSAGE_MAX_WIDTH_MASK As Integer = &HFF
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    Private Function APIErrorMessage(ByVal errCode As Integer) As String
        Dim Buffer As New VB6.FixedLengthString(256 + 1)
        ' With the max-width flag, the system text comes back without its own line breaks.
        Dim dwFlags As Integer = FORMAT_MESSAGE_FROM_SYSTEM Or FORMAT_MESSAGE_IGNORE_INSERTS Or FORMAT_MESSAGE_MAX_WIDTH_MASK
        Dim lpSource As String = CStr(0)
        Dim nSize As Integer
        Dim Arguments As Integer
        nSize = FormatMessage(dwFlags, lpSource, errCode, 0, Buffer.Value, 256, Arguments)

        If nSize = 0 Then
            APIErrorMessage = "Unknown error."
        Else
            ' nSize is the count of characters written. Cutting there drops the padding of the
            ' fixed-length buffer.
            APIErrorMessage = Left(Buffer.Value, nSize)
        End If

    End Function


    ''' <summary>
    ''' Path is ByRef. With RenameOnCollision the caller receives the name actually created. Any
    ''' failure, including an invalid name (error 1005), returns False with errCode and errMsg set
    ''' by the handler.
    ''' </summary>
    Public Function APIMakeDirectory(ByRef Path As String, Optional ByRef RenameOnCollision As Boolean = False, Optional ByRef errCode As Integer = Nothing, Optional ByRef errMsg As String = "") As Boolean
        Dim Counter As Integer
        Dim Sts As Integer
        Dim NewName As String = Path

        On Error GoTo APIErrorHandler

        'CHECK FOR BAD DIRECTORY NAME
        For Counter = Len(Path) To 1 Step -1
            ' Only the last path segment is validated. Parent folders are passed to
            ' CreateDirectory as they are.
            If Mid(Path, Counter, 1) = "\" Then
                NewName = Mid(Path, Counter + 1)
                Exit For
            End If
        Next Counter
        If Not EvalFileName(NewName) Then Err.Raise(1005, , "Invalid directory name.")

        Sts = NewDirectory(Path)
        If RenameOnCollision Then
            Counter = 0
            NewName = Path
            ' Each retry appends a counter to the original name, never to the previous attempt:
            ' "Data", then "Data (1)", then "Data (2)", and so on.
            While Sts = 183
                Counter = Counter + 1
                Path = NewName & " (" & Counter & ")"
                Sts = NewDirectory(Path)
            End While
        End If


        ' NewDirectory returns 0 on success. On success errCode is set to 0 and errMsg to
        ' "Directory created."
        If Sts = 0 Then
            errCode = Sts
            errMsg = "Directory created."
            APIMakeDirectory = True
        Else
            Err.Raise(Sts, , APIErrorMessage(Sts))
        End If

        Exit Function
APIErrorHandler:
        errCode = Err.Number
        errMsg = Err.Description
    End Function

    ''' <summary>
    ''' Uppercases the key first. Control keys below 32 always pass. "@" and "A" to "Z" pass, and so
    ''' does anything in the listed set. Any other key beeps and becomes 0.
    ''' </summary>
    Public Sub CheckNameChr(ByRef KeyAscii As Short)
        ' subroutine to Chek if key pressed is allowed in a library or object name
        Dim strChk As New VB6.FixedLengthString(1)

        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        ' if not a control char then
        If KeyAscii >= 32 Then
            strChk.Value = Chr(KeyAscii)
            If Not ((strChk.Value >= "@") And (strChk.Value <= "Z")) Then
                ' check if valid special characters
                If InStr("0123456789$#_.*""§ÆØÅÄÖ£¥ÃÕÑàÐ", strChk.Value) = 0 Then
                    ' beep and null keystroke if not a valid char
                    Beep()
                    KeyAscii = 0
                End If
            End If
        End If
    End Sub

    ' ClearQuotedStrings
    '   replace the contents of any quoted or parenthesized strings with
    '   spaces, or fillChr.

    Public Function ClearQuotedStrings(ByVal sql As String, Optional ByRef FillChr As String = "", Optional ByRef ClearParens As Boolean = False, Optional ByRef ClearRemarks As Boolean = True) As String

        Dim iPosition As Integer
        Dim iCloseParens As Integer
        Dim CurrentChar, NextChar As String
        Dim iSQLLen, iEndingPosition As Integer

        ' The recursive call first blanks quoted strings and remarks with spaces, so a parenthesis
        ' inside a literal or remark cannot change the depth count during the parenthesis pass.
        If ClearParens Then sql = ClearQuotedStrings(sql)

        If FillChr = "" Then FillChr = " "
        ' now walk the string, replacing the contents of strings and parens with spaces

        ' line feeds and carriage returns may interfere with recognizing SQL keywords
        sql = Replace(sql, ControlChars.Lf, " ") 'Get rid of Line Feeds
        sql = Replace(sql, ControlChars.Cr, " ") 'Get rid of Carriage Returns

        ' Every replacement above and every fill below swaps one character for one character, so
        ' the result is always as long as the input. CompressExpression depends on this to edit
        ' the masked copy and the real text at the same positions.
        iSQLLen = Len(sql)
        For iPosition = 1 To iSQLLen
            CurrentChar = Mid(sql, iPosition, 1)
            ' check for /* */ remarks
            If ClearRemarks And CurrentChar = "/" And iPosition < iSQLLen - 3 Then
                If Mid(sql, iPosition + 1, 1) = "*" Then
                    'Found start comment
                    iEndingPosition = iPosition + 1
                    Do
                        iEndingPosition = iEndingPosition + 1
                        NextChar = Mid(sql, iEndingPosition, 2)
                    Loop Until NextChar = "*/" Or NextChar = ControlChars.FormFeed Or iEndingPosition = iSQLLen - 1
                    If NextChar = "*/" Then
                        iPosition = iPosition + 2
                        Mid(sql, iPosition, (iEndingPosition - iPosition)) = StrDup((iEndingPosition - iPosition), FillChr)
                        iPosition = iEndingPosition + 2
                    End If
                End If
                ' check for { } remarks
            ElseIf ClearRemarks And CurrentChar = "{" And iPosition < iSQLLen - 2 Then
                'Found start comment
                iEndingPosition = iPosition
                Do
                    iEndingPosition = iEndingPosition + 1
                    NextChar = Mid(sql, iEndingPosition, 1)
                Loop Until NextChar = "}" Or NextChar = ControlChars.FormFeed Or iEndingPosition = iSQLLen
                If NextChar = "}" Then
                    iPosition = iPosition + 1
                    Mid(sql, iPosition, (iEndingPosition - iPosition)) = StrDup((iEndingPosition - iPosition), FillChr)
                    iPosition = iEndingPosition + 1
                End If

            ElseIf ClearParens And CurrentChar = "(" And (iPosition < iSQLLen - 2) Then
                ' iCloseParens tracks nesting depth, so only the matching close parenthesis ends
                ' the span. Example: "f(a(b)c) x" becomes "f(     ) x".
                iCloseParens = 1
                iEndingPosition = iPosition
                Do
                    iEndingPosition = iEndingPosition + 1
                    NextChar = Mid(sql, iEndingPosition, 1)
                    If NextChar = "(" Then
                        iCloseParens = iCloseParens + 1
                    End If
                    If NextChar = ")" Then
                        iCloseParens = iCloseParens - 1
                    End If
                Loop Until (iCloseParens = 0) Or NextChar = ControlChars.FormFeed Or iEndingPosition = iSQLLen
                If NextChar = ")" Then
                    iPosition = iPosition + 1
                    Mid(sql, iPosition, (iEndingPosition - iPosition)) = StrDup((iEndingPosition - iPosition), FillChr)
                    iPosition = iEndingPosition + 1
                End If

            ElseIf CurrentChar = "'" Or CurrentChar = """" And iPosition < iSQLLen - 2 Then
                ' found a starting quote. Loop through until ending quote

                iEndingPosition = iPosition
                Do
                    iEndingPosition = iEndingPosition + 1
                    NextChar = Mid(sql, iEndingPosition, 1)
                    ' Two quote characters in a row inside a literal are one escaped quote, so
                    ' both are skipped. The appended space lets the lookahead at the last
                    ' character compare against something.
                    Do While (NextChar = CurrentChar) And (Mid(sql + " ", iEndingPosition + 1, 1) = CurrentChar)
                        ' found two quotes
                        ' not for the last character
                        iEndingPosition = iEndingPosition + 2
                        NextChar = Mid(sql, iEndingPosition, 1)
                    Loop
                Loop Until (NextChar = CurrentChar) Or NextChar = ControlChars.FormFeed Or iEndingPosition = iSQLLen Or NextChar = vbNullString
                If (NextChar = CurrentChar) Then
                    iPosition = iPosition + 1
                    Mid(sql, iPosition, (iEndingPosition - iPosition)) = StrDup((iEndingPosition - iPosition), FillChr)
                    iPosition = iEndingPosition + 1
                End If
            End If

        Next iPosition
        ClearQuotedStrings = sql
    End Function

    ''' <summary>
    ''' Returns the expression on one line with redundant spaces around operators removed. Text
    ''' inside quotes keeps its spacing.
    ''' </summary>
    Public Function CompressExpression(ByVal txtExp As String) As String
        Dim sTempExp As String
        Dim i As Integer, sChar As String, nextChr As String
        Dim bCompress As Boolean

        ' Actions:
        '	Compress out Carriage Return & Line-feed pairs, Form-feeds, and Tabs
        '	Compress space characters that surround operators *-/+=<>!(
        '	Compress space characters that surround operators ()

        ' First, replace tabs and CRLFs with single space

        sTempExp = txtExp

        ' special case for ORDER
        sTempExp = Replace(sTempExp, vbCrLf & "ORDER ", " ORDER ", , , CompareMethod.Text)
        ' Lines starting with ORDER or UNION are joined with a space, using a case-insensitive
        ' match, before the general CRLF rules run.
        sTempExp = Replace(sTempExp, vbCrLf & "UNION ", " UNION ", , , CompareMethod.Text)

        ' A high space before a line break joins the two lines with no space at all. Any other
        ' high space is simply removed.
        sTempExp = Replace(sTempExp, highSpace() & vbCrLf, "")
        sTempExp = Replace(sTempExp, highSpace(), "")

        ' A line break followed by a tab is removed entirely, so a continuation line is glued to
        ' the previous line.
        sTempExp = Replace(sTempExp, vbCrLf & ControlChars.Tab, "")

        sTempExp = Replace(sTempExp, vbCrLf, " ")

        ' Under ParseLocal tabs are deleted. Otherwise each tab becomes one space.
        If modParser.ParseLocal Then
            sTempExp = Replace(sTempExp, ControlChars.Tab, "")
        Else
            sTempExp = Replace(sTempExp, ControlChars.Tab, " ")
        End If

        sTempExp = Replace(sTempExp, vbCr, " ")
        sTempExp = Replace(sTempExp, vbLf, " ")

        ' Characters 147 and 148 both become a plain double quote, before literals are masked.
        sTempExp = Replace(sTempExp, Chr(147), Chr(Asc("""")))
        sTempExp = Replace(sTempExp, Chr(148), Chr(Asc("""")))
        ' Then, clear quoted strings and remove double spaces
        sTempExp = Trim(sTempExp)
        ' txtExp keeps the real text. sTempExp is the same text with literal contents masked as
        ' "#", so spaces inside quotes never match the tests below. Every later cut is made at the
        ' same position in both strings.
        txtExp = sTempExp
        sTempExp = ClearQuotedStrings(sTempExp, "#")

        ' zap 2 or more embedded spaces
        ' 5/7 changed single SPACE in test to 2 SPACEs since doublespace undone later
        ' if user typed in SPACE
        i = InStr(sTempExp, "  ") ' Changed from vbSpace & vbSpace
        Do While i > 0
            ' This keeps the first space and drops the second, and repeats until no double space
            ' is left. "A   B" becomes "A  B" and then "A B".
            sTempExp = Left(sTempExp, i) & Mid(sTempExp, i + 2)
            txtExp = Left(txtExp, i) & Mid(txtExp, i + 2)
            i = InStr(sTempExp, "  ") ' Changed from vbSpace & vbSpace
        Loop

        ' Finally, remove extraneous spaces from right to left in quoted string

        For i = Len(sTempExp) To 1 Step -1
            ' The loop runs right to left, so removing a character never moves a position the loop
            ' still has to visit.
            If Mid(sTempExp, i, 1) = " " Then
                bCompress = False

                ' not if a single line comment precedes
                If i >= 3 Then
                    ' This looks at the two characters just before the space. A space that follows
                    ' a closing remark marker is kept.
                    If Mid(sTempExp & Space(2), i - 2, 2) = "*/" Then
                        Continue For
                    End If
                End If


                ' check for preceding an operator that can be used with one parameter
                sChar = Mid(sTempExp, i + 1, 1)
                If IsAnOperator(sChar) Then
                    ' not if a between
                    If i >= 4 Then
                        ' A space between one of these keywords and an operator is kept, so text
                        ' such as "SELECT *" or "BETWEEN -1" stays separated.
                        If StrComp(Mid(sTempExp, i - 3, 3), "ALL", CompareMethod.Text) = 0 Then Continue For
                        If i >= 5 Then
                            If StrComp(Mid(sTempExp, i - 4, 4), "FROM", CompareMethod.Text) = 0 Then Continue For
                            If i >= 6 Then
                                If StrComp(Mid(sTempExp, i - 5, 5), "WHERE", CompareMethod.Text) = 0 Then Continue For
                                If i >= 7 Then
                                    If StrComp(Mid(sTempExp, i - 6, 6), "SELECT", CompareMethod.Text) = 0 Then Continue For
                                    If StrComp(Mid(sTempExp, i - 6, 6), "HAVING", CompareMethod.Text) = 0 Then Continue For
                                    If i >= 8 Then
                                        If StrComp(Mid(sTempExp, i - 7, 7), "BETWEEN", CompareMethod.Text) = 0 Then Continue For
                                        If i >= 9 Then
                                            If StrComp(Mid(sTempExp, i - 8, 8), "DISTINCT", CompareMethod.Text) = 0 Then Continue For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' not if a special value
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "*LIBL", CompareMethod.Text) = 0 Then Continue For
                    ' A space before one of these special values (*LIBL, *ALL, and the rest) is
                    ' kept. These are case-insensitive prefix matches on the text after the space.
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 6), "*FIRST", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "*ONLY", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 6), "*BLANK", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 4), "*ALL", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 7), "*ALLUSR", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 7), "*CURLIB", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 8), "*USRLIBL", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "*NONE", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "*OMIT", CompareMethod.Text) = 0 Then Continue For
                    If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "*LAST", CompareMethod.Text) = 0 Then Continue For

                    ' not if single line comment follows
                    If Mid(sTempExp & Space(2), i + 1, 2) = "/*" Then Continue For

                    ' A space before an operator is dropped. Example: "A = B" loses the space
                    ' before B on the first pass and the space before "=" on the next, giving
                    ' "A=B".
                    bCompress = True
                Else
                    ' if the string before the character is an operator, then don't compress
                    If i > 1 Then	' don't bother checking if there is anything there
                        nextChr = Mid(sTempExp, i - 1, 1)
                        If IsAnOperator(nextChr) Then
                            ' A space after ")" is kept, so ") AND" keeps its separator. A space
                            ' after "*" is kept only when FROM follows.
                            If nextChr = ")" Then
                                Continue For
                            ElseIf nextChr = "*" Then
                                ' if * followed by from then preserve space
                                ' In SQL statement select x * from there is a space between
                                ' the asterisk and the from.
                                If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "FROM ", CompareMethod.Text) = 0 Then Continue For
                                If StrComp(Mid(sTempExp & Space(5), i + 1, 5), "FROM*", CompareMethod.Text) = 0 Then Continue For
                                bCompress = True
                            Else
                                bCompress = True
                            End If
                        End If
                    End If
                End If

                If bCompress Then
                    ' Removing at the same index in both strings keeps them aligned for the rest
                    ' of the loop.
                    sTempExp = Left(sTempExp, i - 1) & Mid(sTempExp, i + 1)
                    txtExp = Left(txtExp, i - 1) & Mid(txtExp, i + 1)
                End If
            End If
        Next i

        ' Whew - done!
        CompressExpression = txtExp

    End Function

    ''' <summary>
    ''' Scans from the end, tracking the open quote character. Outside quotes, each run of spaces
    ''' collapses to one: "A    B" becomes "A B". intPos is a Short, so the input must not exceed
    ''' 32767 characters. Character 1 is never examined.
    ''' </summary>
    Public Function CompressWhiteSpace(ByRef strSource As String) As String
        'This compresses any multiple Spaces to one space, unless insie quotation marks

        Dim intPos, intWhiteCount As Short
        Dim NewSQL, sChar, LastQuote As String

        NewSQL = strSource

        For intPos = Len(NewSQL) To 2 Step -1
            sChar = Mid(NewSQL, intPos, 1)
            If sChar = """" Or sChar = "'" Then
                If LastQuote = "" Then
                    LastQuote = sChar
                ElseIf LastQuote = sChar Then
                    LastQuote = ""
                End If
            End If
            If LastQuote = "" And sChar = " " Then
                intWhiteCount = intPos
                Do
                    intPos = intPos - 1
                Loop Until Not (Mid(NewSQL, intPos, 1) = " ") Or intPos = 1
                ' The cut keeps the last space of the run, at position intWhiteCount.
                If intWhiteCount - intPos > 1 Then
                    NewSQL = Mid(NewSQL, 1, intPos) & Mid(NewSQL, intWhiteCount)
                End If
                ' Stepping forward one cancels the loop's decrement, so the character left of the
                ' run is still checked for a quote.
                intPos = intPos + 1
            End If
        Next intPos ' Move forward 1/15/97

        CompressWhiteSpace = NewSQL
    End Function

    ''' <summary>
    ''' Returns False for blank names and for names ending in a space or period. It also returns
    ''' False for names containing any of "/\:|&lt;&gt;*? or a control character below 32.
    ''' </summary>
    Private Function EvalFileName(ByVal Name As String) As Boolean
        'Used by APIMakeDirectory and APIMakeFile to validate filenames
        Dim Displacement As Integer
        Dim InvalidChars As String

        If Len(Trim(Name)) = 0 Then Exit Function
        'CAN NOT END WITH A SPACE OR PERIOD
        'TOO MANY PERIOD'S OR ILLEGAL CHAR'S IN FILENAME.
        InvalidChars = Right(Name, 1) : If (InvalidChars = " ") Or (InvalidChars = ".") Then Exit Function
        InvalidChars = "" & ControlChars.Quote & "/\:|<>*?"
        For Displacement = 0 To 31 : InvalidChars = InvalidChars & Chr(Displacement) : Next Displacement
        For Displacement = 1 To Len(Name)
            If InStr(1, InvalidChars, Mid(Name, Displacement, 1)) > 0 Then
                Exit Function
            End If
        Next Displacement

        'ILLEGAL FILENAMES FOR DEVICE DRIVERS
        If LCase(Name) = "con" Then Exit Function
        ' Device names match the whole name only, so "con.txt" passes. The loop below adds com1 to
        ' com9 and lpt1 to lpt9.
        If LCase(Name) = "prn" Then Exit Function
        If LCase(Name) = "aux" Then Exit Function
        If LCase(Name) = "clock$" Then Exit Function
        If LCase(Name) = "nul" Then Exit Function
        For Displacement = 1 To 9
            If LCase(Name) = "com" & Displacement Then Exit Function
            If LCase(Name) = "lpt" & Displacement Then Exit Function
        Next Displacement

        EvalFileName = True
    End Function

    ''' <summary>
    ''' With the default iMinSize of -1, any readable file counts, including an empty one. With
    ''' iMinSize 0, an empty file counts as missing. If FileLen fails, iFileLen stays -1 and the
    ''' result is False.
    ''' </summary>
    Public Function FileDoesExist(ByVal sFile As String, Optional ByVal iMinSize As Short = -1) As Boolean
        'The file exists
        Dim iFileLen As Integer

        If sFile Is Nothing Then
            FileDoesExist = False
            Exit Function
        End If

        'Check file size, if size is less then minimum assume file is faulty
        On Error Resume Next
        iFileLen = -1
        iFileLen = FileLen(sFile)
        If iFileLen > iMinSize Then
            'The file is OK
            FileDoesExist = True
        Else
            'Faulty file does not exist
            FileDoesExist = False
        End If

    End Function

    ''' <summary>
    ''' Returns 1 when strParm starts with "/". Otherwise it returns the position of the "/" after
    ''' the first " /", or 0 when there is no switch.
    ''' </summary>
    Private Function FindASwitch(ByRef strParm As Object) As Short
        ' finds the next switch in the SCDCMD line

        If Left(strParm, 1) = "/" Then
            FindASwitch = 1
        Else
            FindASwitch = InStr(strParm, " /")
            If FindASwitch = 0 Then Exit Function
            FindASwitch = FindASwitch + 1
        End If

    End Function

    ''' <summary>
    ''' s is ByRef and is changed in place. Quoted names are cut to 12 characters, counting both
    ''' quotes. Unquoted names are uppercased and cut to 10: "mylibrary01" becomes "MYLIBRARY0".
    ''' </summary>
    Public Function fmt400(ByRef s As String) As String
        Dim maxLen As Short
        If Left(s, 1) = """" Then
            maxLen = 12
        Else
            maxLen = 10
            s = Ucase400(s)
        End If
        If Len(s) > maxLen Then s = Left(s, maxLen)
        fmt400 = s
    End Function

    ''' <summary>
    ''' This overload and the TextBox overload below carry identical logic and must be changed
    ''' together.
    ''' </summary>
    Public Sub FormatObjectName(ByRef tmpCtl As System.Windows.Forms.ComboBox, Optional ByRef tmpKeyAscii As Short = Nothing)

        Dim WorkString As String
        Dim iMaxLen As Short
        Dim iSelStart As Short
        Dim iSelLen As Short

        ' Keys 8 and 46 return before any change to the text or the selection.
        If tmpKeyAscii = 8 Or tmpKeyAscii = 46 Then Exit Sub 'just let delete and backspace keys go

        iSelStart = tmpCtl.SelectionStart
        iSelLen = tmpCtl.SelectionLength

        ' check if object name can be a member if so then max len is 22 else it is 10
        If Left(tmpCtl.Text, 1) = """" Then
            ' if check for second member seperator before activating
            iMaxLen = 12
            If InStr(2, tmpCtl.Text, """") <> 0 Then
                If tmpCtl.SelectionStart >= InStr(2, tmpCtl.Text, """") Then
                    If tmpKeyAscii <> 8 Then
                        tmpKeyAscii = 0
                    End If
                End If
                ' check if more than one ", if so remove it
                If tmpKeyAscii = Asc("""") Then
                    tmpKeyAscii = 0
                End If
            Else
                If iSelStart = (iMaxLen - 1) And tmpKeyAscii <> Asc("""") And tmpKeyAscii <> 8 Then tmpKeyAscii = 0
                If tmpKeyAscii = Asc("""") Then
                    tmpCtl.Text = Left(tmpCtl.Text, tmpCtl.SelectionStart)
                End If

            End If
        Else
            ' An unquoted name is cut to 10 characters and uppercased. A quote is accepted only at
            ' position 0, and then the limit rises to 12.
            tmpCtl.Text = Left(tmpCtl.Text, 10)
            iMaxLen = 10
            ' check if quote key pressed
            If tmpKeyAscii = Asc("""") Then
                If tmpCtl.SelectionStart <> 0 Then
                    tmpKeyAscii = 0
                Else
                    iMaxLen = 12
                End If
            End If
            tmpCtl.Text = UCase(tmpCtl.Text)
            ' remove any extra """"
            If InStr(tmpCtl.Text, """") <> 0 Then
                tmpCtl.Text = Left(tmpCtl.Text, Len(tmpCtl.Text) - 1)
            End If

            ' check if key pressed is allowed in a library or object name
            If tmpKeyAscii >= Asc("a") And tmpKeyAscii <= Asc("z") Then
                ' if yes then convert to uppercase
                tmpKeyAscii = tmpKeyAscii - 32
            End If
            CheckNameChr(tmpKeyAscii)
        End If


        ' if keyascii is still valid then
        If tmpKeyAscii <> 0 Then
            ' change value of txt box to have the latest key pressed inserted
            ' in the correct location
            WorkString = Left(tmpCtl.Text, iSelStart)
            ' Only the selected range is removed here. The key itself is not added, so a nonzero
            ' tmpKeyAscii is left for the control to insert at iSelStart.
            If Len(tmpCtl.Text) - iSelStart - iSelLen >= 0 Then
                WorkString = WorkString & Right(tmpCtl.Text, Len(tmpCtl.Text) - iSelStart - iSelLen)
            End If
            tmpCtl.Text = WorkString

        End If

        If Len(tmpCtl.Text) > iMaxLen Then
            tmpCtl.Text = Left(tmpCtl.Text, iMaxLen)
        End If

        ' set insertion pointer in current position
        tmpCtl.SelectionStart = iSelStart
    End Sub

    Public Sub FormatObjectName(ByRef tmpCtl As System.Windows.Forms.TextBox, Optional ByRef tmpKeyAscii As Short = Nothing)

        Dim WorkString As String
        Dim iMaxLen As Short
        Dim iSelStart As Short
        Dim iSelLen As Short

        If tmpKeyAscii = 8 Or tmpKeyAscii = 46 Then Exit Sub 'just let delete and backspace keys go

        iSelStart = tmpCtl.SelectionStart
        iSelLen = tmpCtl.SelectionLength

        ' check if object name can be a member if so then max len is 22 else it is 10
        If Left(tmpCtl.Text, 1) = """" Then
            ' if check for second member seperator before activating
            iMaxLen = 12
            If InStr(2, tmpCtl.Text, """") <> 0 Then
                If tmpCtl.SelectionStart >= InStr(2, tmpCtl.Text, """") Then
                    If tmpKeyAscii <> 8 Then
                        tmpKeyAscii = 0
                    End If
                End If
                ' check if more than one ", if so remove it
                If tmpKeyAscii = Asc("""") Then
                    tmpKeyAscii = 0
                End If
            Else
                If iSelStart = (iMaxLen - 1) And tmpKeyAscii <> Asc("""") And tmpKeyAscii <> 8 Then tmpKeyAscii = 0
                If tmpKeyAscii = Asc("""") Then
                    tmpCtl.Text = Left(tmpCtl.Text, tmpCtl.SelectionStart)
                End If

            End If
        Else
            tmpCtl.Text = Left(tmpCtl.Text, 10)
            iMaxLen = 10
            ' check if quote key pressed
            If tmpKeyAscii = Asc("""") Then
                If tmpCtl.SelectionStart <> 0 Then
                    tmpKeyAscii = 0
                Else
                    iMaxLen = 12
                End If
            End If
            tmpCtl.Text = UCase(tmpCtl.Text)
            ' remove any extra """"
            If InStr(tmpCtl.Text, """") <> 0 Then
                tmpCtl.Text = Left(tmpCtl.Text, Len(tmpCtl.Text) - 1)
            End If

            ' check if key pressed is allowed in a library or object name
            If tmpKeyAscii >= Asc("a") And tmpKeyAscii <= Asc("z") Then
                ' if yes then convert to uppercase
                tmpKeyAscii = tmpKeyAscii - 32
            End If
            CheckNameChr(tmpKeyAscii)
        End If


        ' if keyascii is still valid then
        If tmpKeyAscii <> 0 Then
            ' change value of txt box to have the latest key pressed inserted
            ' in the correct location
            WorkString = Left(tmpCtl.Text, iSelStart)
            If Len(tmpCtl.Text) - iSelStart - iSelLen >= 0 Then
                WorkString = WorkString & Right(tmpCtl.Text, Len(tmpCtl.Text) - iSelStart - iSelLen)
            End If
            tmpCtl.Text = WorkString

        End If

        If Len(tmpCtl.Text) > iMaxLen Then
            tmpCtl.Text = Left(tmpCtl.Text, iMaxLen)
        End If

        ' set insertion pointer in current position
        tmpCtl.SelectionStart = iSelStart
    End Sub

    ' GetAParm
    '   Copy one parameter from the beginning of a SCD command into strValue and
    '   then shift all the rest of the parameters and switches over so that the
    '   next parameter is immediately after the return from this proc.
    '   Parameters are separated by one space. Switches begin with a forward
    '   slash "/" and may be followed by a colon ":" and a value.
    '   NOTE: Parameters and switches can be manipulated and tested for in any
    '		way. strVarValue for a switch never includes the switch itself,
    '		the switch delimiter, or the value delimiter.
    '	NOTE 2: To manipulate the string, simply call this routine until
    '		the return value is 0 at which point strValue should be set
    '		to Empty, paramType should be set to NoPType, and there are
    '		no more parameters or switches in the string.
    ' NOTE3: This routine will return both the switch and the value without trimming
    '     for each switch. The call therefore, can reassemble with an identical string
    '     simply by concatenating the paramType, " /", the swtch, the ":", and the stripped value

    Public Function GetAParm(ByRef strParm As Object, ByRef strSwitch As Object, ByRef strValue As Object) As Short

        Dim SwithStart, SwitchEnd As Short
        Dim strStart As Short
        Dim valStart As Boolean

        ' initialization and check for return when nothing left
        ' returns only the unprocessed string if no parameters left

        SwithStart = FindASwitch(strParm)

        ' With no switch left, the function returns 0 and leaves strParm, strSwitch and strValue
        ' unchanged.
        If SwithStart <= 0 Then Exit Function

        ' Example: "/Q:abc /X" gives strSwitch "/Q", strValue "abc", leaves "/X" and returns -1.
        ' The next call gives strSwitch "/X", leaves "" and returns 0.
        strSwitch = UCase(Mid(strParm, SwithStart, 2))
        ' Add 2 to switchStart to find start of value if any
        SwithStart = SwithStart + 2

        ' check to see if end of string
        ' SELECT case to determine if switch should expect an argument
        Select Case strSwitch
            ' These switches also accept a following space as a flag with no value. Any other
            ' switch takes a value only after ":".
            Case "/I", "/A", "/B", "/N", "/Q", "/D", "/E", "/Z", "/H", "/X", "/R"
                If Mid(strParm, SwithStart, 1) = " " Then
                    strStart = -1
                ElseIf Mid(strParm, SwithStart, 1) = ":" Then
                    valStart = True
                End If

            Case Else
                If Mid(strParm, SwithStart, 1) = ":" Then
                    valStart = True
                End If

        End Select

        If valStart Then
            ' end of a switch value is determined by a space followed by "/"
            ' or end of string
            SwithStart = SwithStart + 1
            SwitchEnd = InStr(Mid(strParm, SwithStart), " /")
            If SwitchEnd = 0 Then
                strValue = Trim(Mid(strParm, SwithStart))
            Else
                strValue = Trim(Mid(strParm, SwithStart, SwitchEnd))
            End If

            SwithStart = SwithStart + SwitchEnd
            strStart = -1

        Else
            strValue = vbNullString
        End If

        ' remove the switch from the string by replacing with value
        strParm = Mid(strParm, SwithStart)

        ' The function returns 0 when a switch is found with nothing after it, so a trailing flag
        ' switch is reported with a 0 return.
        GetAParm = strStart

    End Function

    ' GetCurrentUserRegValue
    ' first we get the extra value from the current user directory
    ' and then read the value the system needs from the local machine.
    ' that means we have to shift all the values up one line for that
    ' entry in the current user registry then create a new entry with
    ' the same value as the last for the current system.
    '   We do this so that any user can run a workstation from any
    ' PC and we do not duplicate registry entries if there are none yet
    ' for a configuration

    Public Function GetCurrentUserRegValue(sGenSys As String, sValueName As String, Optional bTrimResult As Boolean = True) As String

        Try
            ' first we get the extra value from the current user directory
            If bTrimResult Then
                GetCurrentUserRegValue = Trim(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & sGenSys, sValueName, ""))
            Else
                ' Without trimming, a missing key returns Nothing rather than "". Any registry
                ' exception returns "" in both modes.
                GetCurrentUserRegValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & sGenSys, sValueName, "")
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Sub SetCurrentUserRegValue(sGenSys As String, sValuename As String, sValue As String)
        Try
            ' SetValue creates the key when it is missing. Failures are only logged, never raised.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & sGenSys, sValuename, sValue)
        Catch ex As Exception
            Dim msg As String = "modCommon_SetCurrentUserRegValue error: could not set SOFTWARE\SEQUEL ViewPoint\" & sGenSys & "\" & sValuename & " to " & sValue & " " & ex.ToString
            VPConnector.DebugPrint(msg, True)
        End Try
    End Sub
    ''' <summary>
    ''' The fallback path is returned even when that file does not exist, so callers must still
    ''' check before opening it.
    ''' </summary>
    Public Function getGrammarLocation(ByRef GrammarFileName As String) As String
        ' We look for the grammar file as follows:
        '   first, at path determined by the registry entry HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion\INSTALLPATH
        '   second, at current executable path
        ' this function will test for file existence and then return
        ' the path+filename if the file exists or simply return the path+filename if it does not exist
        Dim filename As String
        Dim sLoc As String

        ' first, look in the folder specified in the registry as INSTALLPATH or in the SEQUEL Viewpoint folder
        sLoc = GetInstallDirectory()
        filename = My.Computer.FileSystem.CombinePath(sLoc, GrammarFileName)
        If My.Computer.FileSystem.FileExists(filename) Then
            Return filename
        End If
        ' second, look in the folder where viewpoint is running
        filename = My.Computer.FileSystem.CombinePath(Application.StartupPath, GrammarFileName)
        If My.Computer.FileSystem.FileExists(filename) Then
            Return filename
        End If

        ' if still not found return the local filename which may not exist
        Return filename
    End Function

    Public Function GetInstallDirectory() As String
        ' Get installation directory
        ' this routine updated to remove the old style 3.x look in registry
        ' which used the home directory to find the installation directory
        ' the current installations all use a new INSTALLPATH variable
        ' to locate the SEQUEL directory
        ' this was partly because the installation information is invariant
        ' to home directory and we can use home directories on user boxes

        Dim sInstallationDirectory As String = If(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "INSTALLPATH", ""), "")
        If sInstallationDirectory.Length > 0 Then
            ' at present there may be set variable called VIEWPOINT which overrides the local installation
            ' may need to change this when viewpoint is installed on a server and accessed as a terminal server application
        End If
        Dim msg = "Installation Directory =" & sInstallationDirectory
        VPConnector.DebugPrint(msg, True)
        GetInstallDirectory = sInstallationDirectory
    End Function

    Public Sub GetMetricsInfo()
        'Record how big the borders are for various Windows controls
        'When these change in a later version then the changes will
        'be made here.  All forms will be unaffected since they can get
        'this information when needed.
        FrameXwidthPixels = GetSystemMetrics(32)
        FrameYwidthPixels = GetSystemMetrics(33)

        ScrollBoxXPixels = GetSystemMetrics(10)
        ScrollBoxYPixels = GetSystemMetrics(9)

        ' The twip fields are pixel counts times twips per pixel. At 15 twips per pixel, a 4 pixel
        ' frame is 60 twips. Results must fit in a Short.
        FrameXwidth = GetSystemMetrics(32) * VB6.Support.TwipsPerPixelX()
        FrameYwidth = GetSystemMetrics(33) * VB6.Support.TwipsPerPixelY()

        ScrollBoxX = GetSystemMetrics(10) * VB6.Support.TwipsPerPixelY()
        ScrollBoxY = GetSystemMetrics(9) * VB6.Support.TwipsPerPixelY()
    End Sub

    Public Function getParseLocation() As String
        Return "Client"
    End Function

    ''' <summary>
    ''' Returns "ERROR" when the file is missing or no longer than 256 bytes. Only IOException is
    ''' retried, up to 10 times, with only DoEvents between tries. Any other exception is logged and
    ''' returns "ERROR".
    ''' </summary>
    Public Function GetStringFromFile(ByVal sFile As String) As String
        Dim sStr As String = "ERROR"
        Dim i As Short
        Dim msg As String
        While i < 10
            Try
                msg = "modCommon_GetStringFromFile before FileExists: " & sFile
                VPConnector.DebugPrint(msg, True)
                If My.Computer.FileSystem.FileExists(sFile) Then
                    If My.Computer.FileSystem.GetFileInfo(sFile).Length > 256 Then
                        msg = "modCommon_GetStringFromFile before reading file"
                        VPConnector.DebugPrint(msg, True)
                        sStr = My.Computer.FileSystem.ReadAllText(sFile)
                        Application.DoEvents()
                    End If
                End If
                Return sStr
            Catch ioEx As IO.IOException
                i += 1
                Application.DoEvents()
            Catch ex As Exception
                msg = String.Format("modCommon_GetStringFromFile error: {0} {1}", Err.Number, Err.Description)
                VPConnector.DebugPrint(msg, True)
                Return sStr
            End Try
        End While
        Return sStr

    End Function

    ''' <summary>
    ''' HSpace is Static and every branch sets it nonzero, so the code page is read and logged only
    ''' on the first call.
    ''' </summary>
    Public Function highSpace() As String
        ' returns the double byte char for high space as used in a stored object
        Static HSpace As Integer

        If HSpace = Nothing Then
            Dim cp As Integer = CultureInfo.CurrentUICulture.TextInfo.ANSICodePage
            ' ANSI code pages 1250 through 1258 use character 160. Every other code page uses 255.
            Select Case cp
                Case Is < 1250
                    HSpace = 255
                Case Is > 1258
                    HSpace = 255
                Case Else
                    HSpace = 160
            End Select
            Dim msg = String.Format("modCommon_highSpace = [{0}]", HSpace)
            VPConnector.DebugPrint(msg, True)
        End If

        ' This should represent the hard non-breaking space (aka high space or fixed space).
        highSpace = Chr(HSpace)
    End Function
    ''' <summary>
    ''' The result is the position of the opening quote when iStrLoc falls inside an open literal.
    ''' It is 0 when the last quote before iStrLoc closed a literal, and iStrLoc - 1 when no quote
    ''' comes before it. Examples: ("a 'b c", 5) gives 3, ("'x' y", 5) gives 0, ("abc", 3) gives 2.
    ''' </summary>
    Public Function InStrLit(ByRef strVarString As String, ByRef iStrLoc As Short) As Short

        ' Function to check if the string at iStrLoc is contained between
        ' literali (strings of characters). If it is return the location of
        ' the beginning of the literali.

        Dim iPnt, iCodeStart As Short
        Dim strVarChar, strQuote As String

        iCodeStart = iStrLoc - 1
        For iPnt = 1 To iCodeStart
            strVarChar = Mid(strVarString, iPnt, 1)
            If strVarChar = """" Or strVarChar = "'" Then
                If strQuote = "" Then
                    strQuote = strVarChar
                    iCodeStart = iPnt
                ElseIf strQuote = strVarChar Then
                    strQuote = ""
                    iCodeStart = 0
                End If
            End If
        Next iPnt

        InStrLit = iCodeStart

    End Function

    Public Function IsAChar(ByRef sChr As String) As Boolean
        ' function checks if chr is alphanumeric or special char
        ' function returns true or false depending on if SChr is alphanumeric or special char


        IsAChar = (sChr >= "0" And sChr <= "9") Or _
        (sChr >= "@" And sChr <= "Z") Or _
        (sChr >= "a" And sChr <= "z")



        If Not IsAChar Then

            ' special case for euro symbol with windows codepage 1252
            IsAChar = InStr(",{}'""§ÆØÅÄÖ£¥ÃÕÑàÐ@#$", sChr) > 0

        End If
    End Function

    ''' <summary>
    ''' An empty sChr returns True, because InStr finds an empty search string at position 1. A
    ''' longer sChr matches only as an exact run in the list.
    ''' </summary>
    Public Function IsAnOperator(ByRef sChr As String) As Boolean
        ' function checks if characters are an operator
        IsAnOperator = InStr(1, " !*()-=+<>/|", sChr, CompareMethod.Text) > 0

    End Function

    ''' <summary>
    ''' Accepts only digits with at most one ".", and no sign. "12.5" and "." pass. "-1", "1.2.3"
    ''' and "" fail.
    ''' </summary>
    Public Function IsDecimal(ByRef Value) As Boolean

        If Len(Value) > 0 Then
            IsDecimal = Not Value Like "*[!0-9.]*" And Not Value Like "*.*.*"
        End If
    End Function

    ''' <summary>
    ''' Accepts digits only. Empty and Nothing return False.
    ''' </summary>
    Public Function IsInteger(ByRef Value) As Boolean

        If Len(Value) > 0 Then
            IsInteger = Not Value Like "*[!0-9]*"
        End If
    End Function
    ''' <summary>
    ''' Chosen for String arguments. Value.Length throws when Value is Nothing.
    ''' </summary>
    Public Function IsInteger(ByRef Value As String) As Boolean

        If Value.Length > 0 Then
            Return Not Value Like "*[!0-9]*"
        End If
    End Function
    Private Function NewDirectory(ByVal Path As String) As Integer
        Dim lpSecurityAttributes As SECURITY_ATTRIBUTES
        lpSecurityAttributes.nLength = Len(lpSecurityAttributes)
        If CreateDirectory(Path, lpSecurityAttributes) <> 0 Then Exit Function
        ' Returns 0 on success, otherwise the last Win32 error code. Declare statements capture
        ' that code after the call.
        NewDirectory = Err.LastDllError
    End Function

    Public Function ObjectExists(ByRef Con As SEQUELconnection, ByVal sObjName As String, Optional ByVal sObjLib As String = "", Optional ByVal sObjType As String = "*USRSPC", Optional ByRef objMbr As String = "", Optional ByRef badMbr As Boolean = False) As Boolean
        'Stub to reroute logic to connection routine
        Return Con.ObjectExists(sObjName, sObjLib, sObjType, objMbr, badMbr)
    End Function

    ''' <summary>
    ''' strValue is ByRef and is normalized in place. "SYS/LIB/OBJ" sets all three names. "LIB/OBJ"
    ''' sets the library and object and leaves sysName unchanged. "OBJ" gives library "*LIBL".
    ''' </summary>
    Public Sub ParseViewName(ByRef strValue As String, ByRef sysName As String, ByRef libName As String, ByRef objName As String, ByVal hwnd As Integer)
        'sysName not used currently
        Dim Posit As Short
        Dim sPart1 As String
        Dim sPart2 As String
        Dim sPart3 As String

        ' strip off slashes and concat back drop off /
        Posit = InStr(strValue, "\")
        Do While Posit > 0
            Mid(strValue, Posit, 1) = "/"
            Posit = InStr(strValue, "\")
        Loop
        If Mid(strValue, 1, 2) = "//" Then strValue = Mid(strValue, 3)

        Posit = InStr(strValue, "/") - 1
        ' A value starting with a single slash gives Posit 0, so the whole value becomes the
        ' object name.
        If Posit > 0 Then
            sPart1 = Mid(strValue, 1, Posit)
            sPart2 = Mid(strValue, Posit + 2)

            Posit = InStr(sPart2, "/") - 1
            If Posit > 0 Then
                sPart3 = Mid(sPart2, Posit + 2)
                sPart2 = Mid(sPart2, 1, Posit)
            End If
        Else
            sPart1 = strValue
        End If

        If UpgradeSupport.lenb(sPart3) > 0 Then
            ' we just parsed a system/library/object name
            sysName = sPart1
            libName = sPart2
            objName = sPart3
        ElseIf UpgradeSupport.lenb(sPart2) > 0 Then
            'We just parsed a library/object name
            libName = sPart1
            objName = sPart2
        Else
            'we just parsed an object name only.
            objName = sPart1
            libName = "*LIBL"
        End If

    End Sub

    Public Function PrinterIsInstalled(Optional ByRef DisplayNoPrinterMsg As Boolean = False) As Boolean
        'Returns True if a printer is installed, else False
        Dim sBuff As String

        ' Need to know if user has setup a printer in his/her system
        ' so we use the PrinterSettings.InstalledPrinters.Count.
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            PrinterIsInstalled = True
        Else
            If DisplayNoPrinterMsg Then

                sBuff = "No default printer installed." & vbCrLf
                sBuff = sBuff & "To install and select a default printer, " & "select the Settings / Printers command " & "in the Start menu, and then " & "double-click on the Add " & "Printer icon."
                ' Goes through safeMsgBox, so in quiet or hidden mode the message is only logged.
                Call safeMsgBox(sBuff, MsgBoxStyle.Exclamation, "Printer Error", Nothing, Nothing, Enum_msgType.WarningMsg)
            End If
            PrinterIsInstalled = False
        End If
    End Function

    ''' <summary>
    ''' The result is always exactly 10 characters, padded with spaces or cut, because of the
    ''' fixed-length buffer. Example: a quoted ABC becomes "ABC" padded to 10 characters.
    ''' </summary>
    Public Function QtdName(ByRef sName0 As String) As String
        ' Routine to strip quotes if inclosed mid string quotes stay legal

        Dim strQtdName As New VB6.FixedLengthString(10)
        Dim iPos As Short
        Dim bLegalChr As Boolean

        ' check if first char is a """
        If Left(sName0, 1) = """" Then
            ' if yes then loop through until string not long enough or illegal chr
            For iPos = 2 To Len(sName0) - 1

                ' check if a legal chr
                bLegalChr = InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789$#@._§ÆØÅÄÖ£¥ÃÕÑÐ""", Mid(sName0, iPos, 1)) > 0
                ' Every character inside the quotes is checked. When nothing is checked, as with an
                ' empty quoted name, bLegalChr stays False and the quotes are kept.
                If Not bLegalChr Then Exit For

            Next iPos

            If bLegalChr Then
                ' if all the way to the end then all chrs legal
                strQtdName.Value = Mid(sName0, 2, Len(sName0) - 2)
            Else
                ' illegal chr then must have """" inside
                strQtdName.Value = sName0
            End If
        Else
            ' string did not start with """"
            strQtdName.Value = Ucase400(sName0)
        End If

        QtdName = strQtdName.Value

    End Function

    ''' <summary>
    ''' sString is ByRef, so the caller's variable also receives the doubled quotes: it's becomes
    ''' it''s. Nothing throws on IndexOf.
    ''' </summary>
    Public Function QuoteDouble(ByRef sString As String) As String

        If sString.IndexOf("'") >= 0 Then
            ' replace inside f a string not working so use string builder
            Dim mySB As New System.Text.StringBuilder(sString)
            mySB.Replace("'", "''")
            sString = mySB.ToString
        End If
        Return sString
    End Function


    Public Function RemoveChr(ByRef s As String, ByRef chr_Renamed As String) As String
        ' routine to remove a character from a string
        Dim strTmp As Object
        Dim i As Short
        Dim strWork As String

        strTmp = Split(s, chr_Renamed)
        For i = 0 To UBound(strTmp)
            strWork = strWork & strTmp(i)
            ' Remove record separator if not the last one and not proceeded by a SPACE
            ' chr(255) is used as a field separator which sometimes needs to be removed
            ' to build a search criteria.

            If i < UBound(strTmp) Then
                ' A space is added only when the next piece does not start with one and InStrLit
                ' returns 0.
                If Left(CStr(strTmp(i + 1)), 1) <> " " Then
                    ' check if in a string, if not then add a space else leave as is
                    If InStrLit(strWork, Len(strWork)) = 0 Then
                        strWork = strWork & " "
                    End If
                End If
            End If
        Next
        RemoveChr = strWork

    End Function

    Public Function ReplaceTab(ByRef strSource As String) As String


        ' this routine should never have to be called by library procedures
        ' should specifically put the spaces where they want them.
        Dim intCRpos, intTabLoc, intTabCount, intInLitLoc As Short
        Dim NewSQL As String

        NewSQL = strSource

        ' first take care of all top carriage returns
        Do
            intCRpos = InStr(NewSQL, ControlChars.Cr)
            ' check if <cr> is first char used by date warnings script
            If intCRpos > 0 Then
                ' The run length counts the CR plus every following character below space,
                ' stopping at the end of the text.
                intTabCount = intCRpos + 1
                intTabLoc = Len(NewSQL)
                Do While Mid(NewSQL, intTabCount, 1) < " "
                    intTabCount = intTabCount + 1
                    If intTabCount > intTabLoc Then Exit Do
                Loop
                intTabCount = intTabCount - intCRpos
                intInLitLoc = InStrLit(NewSQL, intCRpos)
                ' When InStrLit returns nonzero, the run is deleted and the same number of spaces
                ' is inserted at intInLitLoc. When it returns 0, the run is overwritten in place.
                ' Either way the length stays the same.
                If intInLitLoc > 0 Then
                    NewSQL = Left(NewSQL, intInLitLoc - 1) & Space(intTabCount) & Mid(NewSQL, intInLitLoc, intCRpos - intInLitLoc) & Mid(NewSQL, intCRpos + intTabCount)
                Else
                    Mid(NewSQL, intCRpos, intTabCount) = Space(intTabCount)
                End If
            End If
        Loop Until intCRpos = 0

        ' next change all tabs to spaces
        Do
            intTabLoc = InStr(NewSQL, ControlChars.Tab)
            If intTabLoc > 0 Then
                Mid(NewSQL, intTabLoc, 1) = " "
            End If
        Loop Until intTabLoc = 0

        ReplaceTab = NewSQL
    End Function
    ''' <summary>
    ''' Title is ByRef and the caller's variable gets the "Viewpoint - " prefix. Buttons must not
    ''' already contain MsgBoxSetForeground, because that flag is added, not Or-ed.
    ''' </summary>
    Public Function safeMsgBox(ByRef Prompt As String, Optional ByRef Buttons As MsgBoxStyle = 0, Optional ByRef Title As String = "", Optional ByRef HelpFile As Object = Nothing, Optional ByRef Context As Object = Nothing, Optional ByRef msgType As Enum_msgType = Enum_msgType.StatusMsg) As MsgBoxResult
        'This routine is a call distributor to allow replacement or changes to messagebox function
        Dim res As MsgBoxResult
        Dim Msg As String

        'turn off the hourglass
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' set title text
        If String.IsNullOrEmpty(Title) Then
            Msg = Prompt
        Else
            Msg = String.Format("{0}: {1}", Title, Prompt)
        End If
        If String.IsNullOrEmpty(Title) Then
            Title = "Viewpoint - Message"
        Else
            Title = String.Format("Viewpoint - {0}", Title)
        End If
        ' A box is shown only in the visible task and only when msgLevel is below msgType.
        ' StatusMsg and InformationMsg share value 1, so they are filtered alike.
        If appTaskVisible And (msgLevel < msgType) Then
            Dim sDb As String = String.Format("modCommon_safeMsgBox: {0}", Msg)
            VPConnector.DebugPrint(sDb, True)
            Try
                res = MsgBox(Prompt, Buttons + MsgBoxStyle.MsgBoxSetForeground, Title)
            Catch ex As Exception
                res = MsgBox(Prompt, MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Title)
            End Try
        Else
            If Not appTaskVisible Then
                Dim sDb As String = String.Format("modCommon_safeMsgBox: can't show safeMsgBox: {0}", Msg)
                VPConnector.DebugPrint(sDb, True)
            Else
                Dim sDb As String = String.Format("modCommon_safeMsgBox: quiet mode safeMsgBox: {0}", Msg)
                VPConnector.DebugPrint(sDb, True)
            End If

        End If
        ' When no box is shown, res stays 0, which matches none of the MsgBoxResult button values.
        Return res
    End Function

    ''' <summary>
    ''' Returns the element count, UBound + 1: an array of 0 To 4 gives 5. Nothing, or a value that
    ''' makes UBound fail, gives 0.
    ''' </summary>
    Public Function safeUbound(ByVal arrVar) As Short

        ' function checks if array is dimmed if not returns 0
        On Error Resume Next
        If arrVar Is Nothing Then
            safeUbound = 0
        Else
            safeUbound = UBound((arrVar)) + 1
        End If

    End Function

    ''' <summary>
    ''' Trailing spaces are removed and leading ones kept. An empty result becomes "*N". Embedded
    ''' quotes are doubled: O'Neil becomes 'O''Neil'.
    ''' </summary>
    Public Function SglQuote(ByRef strItem As Object) As String

        Dim WorkCount, WorkTotal As Short
        Dim WorkString, strWork As String
        strWork = RTrim(strItem) 'n get rid of any trailing spaces

        ' check if string is an empty string
        If strWork = "" Then
            ' if yes then return *N for null
            SglQuote = "*N"
        Else

            WorkString = "'"
            WorkTotal = 1
            Do
                WorkCount = InStr(Mid(strWork, WorkTotal), "'")
                If WorkCount > 0 Then
                    ' Put single quote around string and for any sub strings found
                    WorkString = WorkString & Mid(strWork, WorkTotal, WorkCount) & "'"
                Else
                    WorkString = WorkString & Mid(strWork, WorkTotal)
                End If
                ' WorkCount is relative to WorkTotal, so the next search starts just after the
                ' quote already copied.
                WorkTotal = WorkTotal + WorkCount ' Changed to WorkTotal +
            Loop Until WorkCount = 0
            SglQuote = WorkString & "'"
        End If
    End Function

    ' StretchLastListViewColumn stretches last column to full listview width
    ' arguments: lvw=listview, col=number of col to stretch (0,1,etc.)
    ' by passing a large early col as arg 2 (like 999), you'll stretch the
    ' last column regardless of the number of columns in the listview.
    Public Sub StretchLastListViewColumn(ByRef lvw As System.Windows.Forms.ListView, Optional ByRef col As Short = Nothing)
        Dim c As System.Windows.Forms.ColumnHeader
        ' w starts at 1 and then sums every column except col. Example: client width 500 with
        ' other columns of 100 and 150 gives n = 249 and a width of 248.
        Dim w As Integer = 1
        Dim n As Integer
        Try
            For Each c In lvw.Columns
                If c.Index <> col Then w += c.Width
            Next
            n = lvw.ClientSize.Width - w
            ' col defaults to 0, the first column. An index that does not exist raises inside the
            ' Try, so only a log line is written.
            If n > 5 Then lvw.Columns(CInt(col)).Width = n - 1
        Catch ex As Exception
            Dim sMsg As String = "modCommon_StretchLastListViewColumn error: " & ex.ToString
            VPConnector.DebugPrint(sMsg, True)
        End Try
    End Sub

    Public Function StripOffFileExt(ByVal sFileName As String) As String

        If UpgradeSupport.lenb(sFileName) = 0 Then Exit Function
        ' LOOP THROUGH UNTIL THE LAST "." FOUND meaning filename is last
        sFileName = StripOffPath(sFileName)
        If InStr(1, sFileName, ".") = 0 Then
            ' must be only a filename cuz no periods exist
            StripOffFileExt = sFileName
            Exit Function
        End If
        ' Only the last extension is removed, after the path: "a.tar.gz" gives "a.tar" and
        ' ".profile" gives "".
        StripOffFileExt = Left(sFileName, InStrRev(sFileName, ".") - 1)
    End Function

    Public Function StripOffFileName(ByVal sPath As String) As String
        ' LOOP THROUGH UNTIL THE LAST "\" FOUND meaning filename is last
        If UpgradeSupport.lenb(sPath) = 0 Then Exit Function
        sPath = Replace(sPath, "/", "\")
        If InStr(1, sPath, "\") = 0 Then Exit Function
        ' The trailing backslash is kept: "C:/x/y.txt" gives "C:\x\". No separator, or empty
        ' input, returns Nothing.
        StripOffFileName = Left(sPath, InStrRev(sPath, "\"))
    End Function

    Public Function StripOffPath(ByVal sPath As String) As String
        ' LOOP THROUGH UNTIL THE LAST "\" FOUND meaning filename is last
        If UpgradeSupport.lenb(sPath) = 0 Then Exit Function
        sPath = Replace(sPath, "/", "\")
        ' A path ending in a separator returns Nothing. A name with no separator is returned with
        ' "/" already turned into "\".
        If Right(sPath, 1) = "\" Then Exit Function
        StripOffPath = sPath
        If InStr(sPath, "\") = 0 Then Exit Function ' no more path left
        StripOffPath = Right(sPath, Len(sPath) - InStrRev(sPath, "\"))
    End Function

    Public Function StripQuotes(ByRef Str_Renamed As String) As String
        ' Removes surrounding double or single quotes from sz, but does NOT
        ' remove leading or trailing spaces.
        Dim sQuote As String
        On Error Resume Next

        Dim WorkString As String
        WorkString = Trim(Str_Renamed)
        ' The quote is detected on the untrimmed input, so a leading space returns the input
        ' unchanged. Example: 'it''s' becomes it's. A missing closing quote removes only the
        ' opening one.
        Select Case Left(Str_Renamed, 1)
            Case """"
                sQuote = """"

            Case "'"
                sQuote = "'"

            Case Else
                StripQuotes = Str_Renamed
                Exit Function
        End Select
        ' replace quote
        WorkString = Mid(WorkString, 2)
        ' replace escaped quote with quote
        If Right(WorkString, 1) = sQuote Then WorkString = Left(WorkString, Len(WorkString) - 1)
        WorkString = Replace(WorkString, sQuote & sQuote, sQuote)
        StripQuotes = WorkString
    End Function

    ''' <summary>
    ''' Outer quotes become spaces, and a doubled quote inside collapses to one. Example: "'a''b' "
    ''' becomes " a'b  ". The loop bound is fixed at the start, and the last character is never
    ''' examined.
    ''' </summary>
    Public Sub StripVariableQuotes(ByRef strVarString As Object)
        ' globally strip quotes from variable strings replace with space for
        ' an extra quote like ''
        Dim iPnt As Short
        Dim bIsQuoted As Boolean

        For iPnt = 1 To Len(strVarString) - 1
            If Mid(strVarString, iPnt, 1) = "'" Then
                If Not bIsQuoted Then
                    bIsQuoted = True
                    Mid(strVarString, iPnt, 1) = " "
                Else
                    If Mid(strVarString, iPnt + 1, 1) <> "'" Then
                        bIsQuoted = False
                        Mid(strVarString, iPnt, 1) = " "
                    Else
                        ' iPnt stays on the kept quote, so the next pass starts after the removed
                        ' one.
                        strVarString = Left(strVarString, iPnt) & Mid(strVarString, iPnt + 2)
                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' strVal is ByRef and is rewritten. With a "." separator, "1,234.50CR" becomes "-1234.50".
    ''' "-.5" becomes "-0.5", and "" becomes "0".
    ''' </summary>
    Public Function unformatNumericVal(ByRef strVal As String) As String
        ' function strips out thousand seperators and takes proper decimal notation
        ' and replaces with non international notation
        ' as well as an lcase
        Dim iPos As Short

        ' i means international symbol for decimal or thousand seperator

        Dim i As String
        ' With no connections, i stays Nothing, so no decimal separator survives the scan below.
        If Not VPConnector.Connections Is Nothing Then
            If VPConnector.Connections.CommaSeparator Then
                i = ","
            Else
                i = "."
            End If
        End If
        strVal = Trim(strVal)

        ' first check if number has minus at end, if so switch around
        If Right(strVal, 2) = "CR" Then
            strVal = Mid(strVal, 1, Len(strVal) - 2) & "-"
        End If
        If Right(strVal, 1) = ")" And InStr(strVal, "(") > 0 Then strVal = Mid(strVal, 1, Len(strVal) - 1) & "-"

        Select Case Left(strVal, 1)
            Case "-" ' check if starts off with a - if so then check if decimals at beg
                If Mid(strVal, 2, 1) = i Then
                    strVal = "-0" & Mid(strVal, 2)
                End If
                iPos = 2
            Case i ' check if only a decimal has been entered i.e. '.'
                strVal = "0" & strVal
                iPos = 2
            Case Else
                iPos = 1 ' sets counter to first character
        End Select

        ' A "-" that starts or ends what is left is kept; a trailing one is moved to the front.
        While iPos <= Len(strVal)
            ' second check if just a dec or thous sep remove and center data shuld be the response
            If InStr("0123456789" & i, Mid(strVal, iPos, 1)) = 0 And Not (Mid(strVal, iPos, 1) = "-" And (iPos = 1 Or iPos = Len(strVal))) Then
                strVal = Left(strVal, iPos - 1) & Mid(strVal, iPos + 1)
            Else
                iPos = iPos + 1
            End If
        End While
        If Right(strVal, 1) = "-" Then
            strVal = "-" & Mid(strVal, 1, Len(strVal) - 1)
        End If
        If strVal = "" Then
            strVal = CStr(0)
        End If
        unformatNumericVal = strVal

    End Function

    ''' <summary>
    ''' Only Int32 values are checked. Non-negative ones are returned as they are, and negative ones
    ''' get a "_" prefix, so -3 becomes "_-3". Other types, numeric strings included, are returned
    ''' unchanged.
    ''' </summary>
    Public Function validKey(ByVal k)

        Try
            If TypeOf k Is Int32 Then   'if num only then allow otherwise make a char
                If Not k Like "*[!0-9]*" Then
                    validKey = k
                Else
                    validKey = "_" & k
                End If
            Else
                validKey = k
            End If

        Catch ex As Exception
            Dim sDb As String = String.Format("modCommon_validKey error: [{0}] {1}", k, ex.Message)
            VPConnector.DebugPrint(sDb, True)
            validKey = k
        End Try
    End Function
    ''' <summary>
    ''' Var is ByRef. The loop pumps messages until Var turns False, or until the timeout, when Var
    ''' is forced False and the result is False.
    ''' </summary>
    Public Function WaitForBoolean(ByRef Var As Boolean, ByRef timeToWait As Short) As Boolean
        ' A clock time, not Timer's seconds since midnight, so a wait across midnight still ends.
        Dim endTime As DateTime = DateTime.Now.AddSeconds(timeToWait)  'add time to wait to current time

        WaitForBoolean = True
        While Var
            If DateTime.Now < endTime Then  'check timer
                Thread.Sleep(1)
                Application.DoEvents()
            Else
                WaitForBoolean = False 'flag timeout
                Var = False
            End If
        End While

    End Function
    ''' <summary>
    ''' Parentheses are removed only when what remains is a single non-numeric token. "(ABC)" gives
    ''' "ABC". "(123)" and "F(X)" are returned unchanged, the second because it becomes "F X".
    ''' </summary>
    Public Function removeParens(ByVal s As String) As String
        Dim sTemp As String = s
        If InStr(s, "(") = 0 Then Return s
        If InStr(s, ")") = 0 Then Return s
        sTemp = Replace(sTemp, "(", " ")
        sTemp = Replace(sTemp, ")", " ")
        sTemp = Trim(sTemp)
        If IsNumeric(sTemp) Then Return s
        ' The class lists the space and the operator and quote characters. Any one of them keeps
        ' the original text.
        If sTemp Like "*[ !*=+<>/|'""-]*" Then Return s
        s = sTemp
        Return s
    End Function

    ''' <summary>
    ''' dtVal must be six digits without separators in MDY, YMD or DMY order. For any other source,
    ''' or for an unlisted target, the parts are empty or the result is Nothing.
    ''' </summary>
    Public Function ConvertJobDateFormat(ByVal dtVal As String, ByVal JobDtFrom As ExecDateFormatEnum, ByVal dtTo As ExecDateFormatEnum, Optional ByVal ToSep As String = "") As String
        'ExecDateFormatEnum
        '	Job
        '	ISO
        '	DMY
        '	JL1
        '	JUL
        '	MDY
        '	YMD
        '	EUR
        '	JIS
        '	USA
        'ExecDateFormatEnum defined in SEQUELobject

        Dim mVal As String
        Dim dVal As String
        Dim yVal As String
        Select Case JobDtFrom
            Case ExecDateFormatEnum.MDY
                mVal = Left(dtVal, 2)
                dVal = Mid(dtVal, 3, 2)
                yVal = Right(dtVal, 2)
            Case ExecDateFormatEnum.YMD
                yVal = Left(dtVal, 2)
                mVal = Mid(dtVal, 3, 2)
                dVal = Right(dtVal, 2)
            Case ExecDateFormatEnum.DMY
                dVal = Left(dtVal, 2)
                mVal = Mid(dtVal, 3, 2)
                yVal = Right(dtVal, 2)
        End Select
        Dim Century As String
        ' Two-digit years below 40 get century 20. Years of 40 and up get century 19.
        If Val(yVal) < 40 Then
            Century = "20"
        Else
            Century = "19"
        End If

        ' Job as the target keeps the source format.
        If dtTo = ExecDateFormatEnum.Job Then
            dtTo = JobDtFrom
        End If
        Select Case dtTo
            Case ExecDateFormatEnum.DMY
                ConvertJobDateFormat = dVal & ToSep & mVal & ToSep & yVal
            Case ExecDateFormatEnum.EUR
                ConvertJobDateFormat = dVal & ToSep & mVal & ToSep & Century & yVal
            Case ExecDateFormatEnum.ISO, ExecDateFormatEnum.JIS
                ' ISO and JIS always use "-", whatever ToSep holds.
                ToSep = "-"
                ConvertJobDateFormat = Century & yVal & ToSep & mVal & ToSep & dVal
            Case ExecDateFormatEnum.JL1
                Dim msg = "modCommon_ConvertJobDateFormat: developer needs to calculate Julian Date"
                VPConnector.DebugPrint(msg, True)
                ConvertJobDateFormat = Century & yVal & ToSep & Right("00" & DatePart("y", mVal & "/" & dVal & "/" & yVal), 3)
            Case ExecDateFormatEnum.JUL
                ' The day of the year is padded to three digits, so day 5 gives "005".
                ConvertJobDateFormat = yVal & ToSep & Right("00" & DatePart("y", mVal & "/" & dVal & "/" & yVal), 3)
            Case ExecDateFormatEnum.MDY
                ConvertJobDateFormat = mVal & ToSep & dVal & ToSep & yVal
            Case ExecDateFormatEnum.USA
                ConvertJobDateFormat = mVal & ToSep & dVal & ToSep & Century & yVal
            Case ExecDateFormatEnum.YMD
                ConvertJobDateFormat = yVal & ToSep & mVal & ToSep & dVal
        End Select
    End Function

    <Runtime.InteropServices.DllImport("User32.dll", EntryPoint:="SendMessage")>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("User32", EntryPoint:="SendMessage", CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVCOLUMN) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("User32", EntryPoint:="SendMessage", CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVITEM) As IntPtr
    End Function

    Private Const LVM_GETHEADER As Integer = &H1000 + 31
    Private Const LVM_SETCOLUMN As Integer = &H1000 + 26  'From CommCtrl.h
    Private Const LVCF_FMT As Integer = &H1               ' From CommCtrl.h

    Private Const LVCF_IMAGE As Integer = &H10
    Private Const LVCFMT_IMAGE As Integer = &H800
    Private Const HDM_SETIMAGELIST As Integer = &H1200 + 8
    Private Const LVM_FIRST As Long = &H1000
    Private Const LVM_SETITEM As Long = LVM_FIRST + 6
    Private Const LVM_SETEXTENDEDLISTVIEWSTYLE As Long = LVM_FIRST + 54
    Private Const LVM_GETEXTENDEDLISTVIEWSTYLE As Long = LVM_FIRST + 55
    Private Const LVS_EX_SUBITEMIMAGES As Long = &H2
    Private Const LVIF_IMAGE As Long = &H2


    ' Structure to allow access to values in LVCOLUMN
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=8, CharSet:=Runtime.InteropServices.CharSet.Auto)> _
    Public Structure LVCOLUMN
        ''' <summary>
        ''' The fields stay in this order because the structure is passed by reference to
        ''' SendMessage with sequential layout.
        ''' </summary>
        Public mask As Integer
        Public fmt As Integer
        Public cx As Integer
        Public pszText As IntPtr
        Public cchTextMax As Integer
        Public iSubItem As Integer
        Public iImage As Integer
        Public iOrder As Integer
    End Structure 'LVCOLUMN

    '  Structure to allow access to values in LVITEM
    Public Structure LVITEM
        Public Mask As Integer
        Public Item As Integer
        Public SubItem As Integer
        Public State As Integer
        Public StateMask As Integer
        Public Text As String
        Public TextMax As Integer
        Public Image As Integer
        Public Param As Integer
        Public Indent As Integer
    End Structure 'LVITEM

    ''' <summary>
    ''' Image indices come from keys "sortAsc" and "sortDesc", matched case-insensitively. A missing
    ''' key leaves -1, which shows no image.
    ''' </summary>
    Public Sub showHeaderIcon(ByRef lvw As System.Windows.Forms.ListView, ByVal img As System.Windows.Forms.ImageList)


        Dim hWndHeader As IntPtr
        Dim nret As IntPtr
        Dim sortAscImg As Integer = -1
        Dim sortDescImg As Integer = -1
        Dim c As Integer
        For c = 0 To img.Images.Count - 1
            If StrComp(img.Images.Keys(c), "sortAsc", CompareMethod.Text) = 0 Then
                sortAscImg = c
            ElseIf StrComp(img.Images.Keys(c), "sortDesc", CompareMethod.Text) = 0 Then
                sortDescImg = c
            End If
        Next c
        ' Get the handle to the listview's header control
        hWndHeader = SendMessage(lvw.Handle, LVM_GETHEADER, 0, 0)
        ' After we get the header we set the ImageList that will be used.
        nret = SendMessage(hWndHeader, HDM_SETIMAGELIST, 0, img.Handle.ToInt32)


        ' Iterate though the listview columns and set the icons for any
        ' sort ascending or sort decending icons.
        Dim colNum As Integer
        For colNum = 0 To lvw.Columns.Count - 1
            Dim colInfo As LVCOLUMN
            ' Only the format and image fields are applied. The other fields are zeroed below.
            colInfo.mask = LVCF_IMAGE Or LVCF_FMT

            ' Set the alignment of the column
            Select Case lvw.Columns(colNum).TextAlign
                Case HorizontalAlignment.Left
                    colInfo.fmt = &H1000S
                Case HorizontalAlignment.Right
                    colInfo.fmt = &H1S
                Case HorizontalAlignment.Center
                    colInfo.fmt = &H1002S
            End Select

            ' Set the image and alignment for the column
            colInfo.fmt = colInfo.fmt Or _
                LVCFMT_IMAGE

            ' Set the image that is to be shown, this could be set to a variable
            ' that is adjusted by other code to determine what image should be displayed.
            ' Using '-1' means no image should be displayed.
            If StrComp(lvw.Columns(colNum).ImageKey, "sortAsc", CompareMethod.Text) = 0 Then
                colInfo.iImage = sortAscImg
            ElseIf StrComp(lvw.Columns(colNum).ImageKey, "sortDesc", CompareMethod.Text) = 0 Then
                colInfo.iImage = sortDescImg
            Else
                colInfo.iImage = -1
            End If

            colInfo.cchTextMax = 0
            colInfo.cx = 0
            colInfo.iOrder = 0
            colInfo.iSubItem = 0
            colInfo.pszText = 0

            ' Update the column to include the image and alignment.
            nret = SendMessage(lvw.Handle, LVM_SETCOLUMN, colNum, colInfo)
        Next colNum


        ' Now that we have set the images for the header we need to set
        ' any of the SubItems that have images.  In this example we will
        ' set the image for all columns in the Listview.  This code could be
        ' adjusted to only modify certain columns and to set the image to be
        ' shown in the item to a variable that is adjusted
        ' by other code to determine what image should be displayed, if any.
        ' Below '-1' is used to determine that nothing is to be shown.

        hWndHeader = SendMessage(lvw.Handle, LVM_GETHEADER, 0, 0)

        ' After we set the extended style we need to get the new header image list handle and set it.
        ' Not sure why it is not being set first try and then after the use.
        nret = SendMessage(hWndHeader, HDM_SETIMAGELIST, 0, img.Handle.ToInt32)


        For colNum = 0 To lvw.Columns.Count - 1
            Dim lviInfo As LVITEM
            lviInfo.Mask = LVCF_IMAGE Or LVCF_FMT
            ' In this case we are setting it to display an image.
            lviInfo.Image = colNum

            ' Set the appropriate columns for this row.
            lviInfo.SubItem = 1
            lviInfo.Item = 0
            lviInfo.State = 0
            lviInfo.StateMask = 0
            lviInfo.Text = "testXX"
            lviInfo.TextMax = 10
            lviInfo.Indent = 1
            nret = SendMessage(lvw.Handle, LVM_SETITEM, colNum, lviInfo)
        Next colNum
    End Sub

    Const LcaseAlpha As String = "abcdefghijklmnopqrstuvwxyz"
    ''' <summary>
    ''' Only a to z are raised, so accented letters keep their case: "abcé" becomes "ABCé". Nothing
    ''' returns Nothing.
    ''' </summary>
    Public Function Ucase400(ByVal val As String) As String
        If val Is Nothing Then
            Return Nothing
        End If
        Try
            Dim c = val.ToCharArray
            For i As Integer = 0 To c.Length - 1
                If LcaseAlpha.Contains(CStr(c(i))) Then
                    c(i) = UCase(c(i))
                End If
            Next
            Return New String(c)
        Catch ex As Exception
            Return val
        End Try
    End Function
    ''' <summary>
    ''' args must be an Object() matching each handler's parameters. A handler that throws does not
    ''' stop the rest of the list.
    ''' </summary>
    Public Sub RaiseEvent_(eventDelegate As [Delegate], args As Object)
        If eventDelegate Is Nothing Then
            Return
        End If
        'Get list of all handlers
        Dim eventInvokationList As [Delegate]() = eventDelegate.GetInvocationList()
        'Raise the event specified in each handlers
        For Each eventInvokation As [Delegate] In eventInvokationList
            Try
                eventInvokation.Method.Invoke(eventInvokation.Target, DirectCast(args, Object()))
            Catch
                eventDelegate = [Delegate].Remove(eventDelegate, eventInvokation)
            End Try
        Next
    End Sub

    Friend Sub SetCursorDefault(ByRef frm As System.Windows.Forms.Form)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        frm.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Cursor.Current covers the running operation, and frm.Cursor keeps the wait cursor over the
    ''' form between messages. SetCursorDefault must reset both.
    ''' </summary>
    Friend Sub SetCursorWait(ByRef frm As System.Windows.Forms.Form)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        frm.Cursor = System.Windows.Forms.Cursors.WaitCursor
    End Sub

    End Module
