Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SEQUEL.Data


''' <summary>
''' Parses command-line switches and SETVAR pairs, normalises SQL and object-name text, gates
''' message boxes, and wraps a few Win32 calls for the forms of a desktop client. ExtractSetvars
''' fills the module arrays arrPassedVars and arrpassedVals from index 1 upward, so it has to run
''' before SetvarVariableValues and buildOptionWhere read them. SetvarVariableValues gives each pair
''' whose name matches a declared variable its value, and buildOptionWhere turns unmatched pairs
''' into WHERE terms. ClearQuotedStrings blanks literals and comments without changing the text's
''' length, which lets CompressExpression edit two strings at the same positions. The two
''' message-box helpers show dialogs only when appTaskVisible is set and msgLevel is below the
''' message's level; otherwise they write to the debug log.
''' </summary>
Public Module modCommon
    Public gbPreviewFlag As Boolean = False
    Public appCommandLine As String = ""

    ''' <summary>
    ''' Win32 AssocQueryString; pcchOut is ByRef so the API can read the buffer size and write back
    ''' the length it needs.
    ''' </summary>
    <DllImport("Shlwapi.dll", EntryPoint:="AssocQueryString", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Function AssocQueryString(ByVal flags As UInteger, ByVal str As UInteger, ByVal pszAssoc As String, ByVal pszExtra As String, ByVal pszOut As String, ByRef pcchOut As UInteger) As UInteger
    End Function

    ''' <summary>
    ''' The three SendMessage overloads differ only in the lParam type, so showHeaderIcon can pass a
    ''' plain number or an LVCOLUMN or LVITEM structure by reference.
    ''' </summary>
    <DllImport("User32.dll", EntryPoint:="SendMessage")>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As IntPtr
    End Function

    ''' <summary>
    ''' lParam is marshalled by reference so the list view reads the column structure in place.
    ''' </summary>
    <DllImport("User32", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVCOLUMN) As IntPtr
    End Function

    ''' <summary>
    ''' LVITEM by reference, used for LVM_SETITEM in showHeaderIcon.
    ''' </summary>
    <DllImport("User32", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVITEM) As IntPtr
    End Function

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Message IDs are a base plus an offset, e.g. LVM_GETHEADER = &amp;H1000 + 31 = &amp;H101F;
    ''' header messages use the &amp;H1200 base.
    ''' </summary>
    Private Const LVM_GETHEADER As Long = &H1000 + 31
    Private Const HDM_SETIMAGELIST As Long = &H1200 + 8
    Private Const LVM_SETCOLUMN As Long = &H1000 + 26
    Private Const LVCF_FMT As Long = &H1
    Private Const LVCF_IMAGE As Long = &H10
    Private Const LVCFMT_IMAGE As Long = &H800
    Private Const LVM_FIRST As Long = &H1000
    Private Const LVM_SETITEM As Long = LVM_FIRST + 6
    Private Const LVM_SETEXTENDEDLISTVIEWSTYLE As Long = (LVM_FIRST + 54)
    Private Const LVM_GETEXTENDEDLISTVIEWSTYLE As Long = (LVM_FIRST + 55)
    Private Const LVS_EX_SUBITEMIMAGES As Long = &H2
    Private Const LVIF_IMAGE As Long = &H2

    ''' <summary>
    ''' Used only by NewDirectory, which fills nLength and leaves the other two fields at zero.
    ''' </summary>
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' Returns nonzero on success; on failure NewDirectory reads the Win32 code from
    ''' Err.LastDllError, which Declare statements make available.
    ''' </summary>
    Private Declare Function CreateDirectory Lib "kernel32" Alias "CreateDirectoryA" (ByVal lpPathName As String, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES) As Integer

    ''' <summary>
    ''' ANSI variant that writes into the preallocated string passed as lpBuffer; APIErrorMessage
    ''' sizes that buffer.
    ''' </summary>
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As Integer, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Flags for APIErrorMessage: the text comes from the system message table, inserts are left as
    ''' they are, and the width mask makes FormatMessage drop the message's own line breaks.
    ''' </summary>
    Private Const FORMAT_MESSAGE_FROM_SYSTEM = &H1000
    Private Const FORMAT_MESSAGE_IGNORE_INSERTS = &H200
    Private Const FORMAT_MESSAGE_MAX_WIDTH_MASK = &HFF

    ''' <summary>
    ''' The returned Short has its high bit set while the key is down.
    ''' </summary>
    Public Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Short
    ''' <summary>
    ''' Field order mirrors the Win32 list-view item structure, because it is marshalled as is to
    ''' LVM_SETITEM.
    ''' </summary>
    Public Structure LVITEM
        Dim Mask As Integer
        Dim Item As Integer
        Dim SubItem As Integer
        Dim State As Integer
        Dim StateMask As Integer
        Dim Text As String
        Dim TextMax As Integer
        Dim Image As Integer
        Dim Param As Integer
        Dim Indent As Integer
    End Structure

    ''' <summary>
    ''' pszText is an IntPtr, so showHeaderIcon can set it to zero and pass no text with the column.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=8, CharSet:=CharSet.Auto)>
    Public Structure LVCOLUMN
        Dim mask As Int32
        Dim fmt As Int32
        Dim cx As Int32
        Dim pszText As IntPtr
        Dim cchTextMax As Int32
        Dim iSubItem As Int32
        Dim iImage As Int32
        Dim iOrder As Int32
    End Structure

    ''' <summary>
    ''' Window style bits: 1048576 = &amp;H100000 and 2097152 = &amp;H200000.
    ''' </summary>
    Public Const WS_HSCROLL = 1048576
    Public Const WS_VSCROLL = 2097152

    ''' <summary>
    ''' vs_both is its own value 4, not vs_vertical Or vs_horizontal (3).
    ''' </summary>
    Public Enum Enum_VisibleScrollBars
        vs_none = 0
        vs_vertical = 1
        vs_horizontal = 2
        vs_both = 4
    End Enum

    Public Const MAX_SCDCMD_LEN As Short = 290
    ''' <summary>
    ''' Registry path under HKEY_CURRENT_USER; SaveDefaultDatabase appends "\General" to it.
    ''' </summary>
    Public Const GALRINOR_KEY As String = "SOFTWARE\SEQUEL ViewPoint"
    ''' <summary>
    ''' Quiet threshold. A dialog appears only when msgLevel is strictly less than the message's
    ''' type value.
    ''' </summary>
    Public msgLevel As Short
    Public gbDebugLogging As Boolean
    Public gbDebugLoggingADOprovider As Boolean
    ''' <summary>
    ''' StatusMsg and InformationMsg share the value 1. With msgLevel 0 all three levels pass; with
    ''' msgLevel 2 only ErrorMsg (3) passes the msgLevel &lt; msgType test.
    ''' </summary>
    Public Enum Enum_msgType
        StatusMsg = 1
        InformationMsg = 1
        WarningMsg = 2
        ErrorMsg = 3
    End Enum
    ''' <summary>
    ''' msgLevel values set by the /Q switch: 0 shows every message, 1 hides warnings, 2 errors.
    ''' </summary>
    Public Enum Enum_QuietMode As Short
        Off = 0
        Warnings = 1
        Errors = 2
    End Enum
    ''' <summary>
    ''' When False, safeMsgBox and safeMessageBox only log and show no dialog.
    ''' </summary>
    Public appTaskVisible As Boolean
    ''' <summary>
    ''' SETVAR names, each uppercased and prefixed with "&amp;" by ExtractSetvars; slot 0 is never
    ''' written, so readers start at 1.
    ''' </summary>
    Public arrPassedVars() As String
    ''' <summary>
    ''' Values parallel to arrPassedVars at the same index, with surrounding quotes removed by
    ''' StripQuotes.
    ''' </summary>
    Public arrpassedVals() As String
    Public Const VK_SHIFT As Short = 16 ' SHIFT key
    Public Const VK_TAB As Short = 9 ' TAB key
    Public Const VK_ESCAPE As Short = 27 ' ESCAPE key
    Public Const VK_LBUTTON As Short = &H1
    Public Const VK_RBUTTON As Short = &H2
    Public Const VK_CONTROL As Short = &H11 ' CTRL key
    Public Const WM_NCACTIVATE = &H86  ' New WinMsg Constant - VB3 didn't Intercept this one.

    ''' <summary>
    ''' Cache behind ViewPointTempFolder; it stays empty until that property is first read.
    ''' </summary>
    Private mvarViewPointTempFolder As String
    ''' <summary>
    ''' Ucase400 converts only characters found here, so accented letters keep their case.
    ''' </summary>
    Const LcaseAlpha As String = "abcdefghijklmnopqrstuvwxyz"

    ''' <summary>
    ''' Asks the system for the text of a Win32 error code. It returns only the characters
    ''' FormatMessage reports writing, or "Unknown error." when it writes none, as happens for a
    ''' code with no system message.
    ''' </summary>
    Private Function APIErrorMessage(ByVal errCode As Integer) As String

        Dim msg As String
        Dim NumCharacters As Integer

        ' The API writes into the string it is given, so the buffer is allocated first: 257
        ' characters, with 256 declared as the size.
        msg = Space$(257)
        NumCharacters = FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM Or
           FORMAT_MESSAGE_IGNORE_INSERTS Or FORMAT_MESSAGE_MAX_WIDTH_MASK, 0, errCode, 0, msg, 256, 0)
        If NumCharacters = 0 Then
            APIErrorMessage = "Unknown error."
        Else
            APIErrorMessage = Left(msg, NumCharacters)
        End If

    End Function


    ''' <summary>
    ''' Creates a directory through Win32. If RenameOnCollision is set and the name exists, it
    ''' appends " (1)", " (2)" and so on until creation succeeds or fails another way. Path is
    ''' ByRef, so the caller gets back the name actually created. Errors never propagate: the
    ''' handler copies Err.Number and Err.Description into errCode and errMsg, and the function
    ''' returns False.
    ''' </summary>
    Public Function APIMakeDirectory(ByRef Path As String,
    Optional ByRef RenameOnCollision As Boolean = False,
    Optional ByRef errCode As Integer = 0, Optional ByRef errMsg As String = "") As Boolean

        ' The errors raised below also land in this handler, so the caller sees only the return
        ' value and the ByRef outputs.
        On Error GoTo APIMakeDirectory_Error

        Dim ErrorCode As Integer
        Dim I As Integer
        Dim Suffix As String
        ' Scans back to the last "\" to isolate the final segment, e.g. "C:\Temp\New" gives "New".
        ' With no backslash the whole Path is checked.
        Suffix = Path
        I = Len(Path)
        Do While I >= 1
            If Mid(Path, I, 1) = "\" Then
                Suffix = Mid(Path, I + 1)
                Exit Do
            End If
            I = I - 1
        Loop

        ' Only the final segment goes through EvalFileName; parent folders reach the API
        ' unchecked. The custom error 1005 ends up in errCode.
        If Not EvalFileName(Suffix) Then
            Err.Raise(1005, , "Invalid directory name.")
        End If

        ErrorCode = NewDirectory(Path)

        ' 183 is the Win32 "already exists" code. For an existing "C:\Temp\New" the loop tries
        ' "C:\Temp\New (1)", then "C:\Temp\New (2)". Suffix now holds the base path, and the loop
        ' stops at the first result other than 183.
        If RenameOnCollision = True Then
            I = 0
            Suffix = Path
            Do While ErrorCode = 183
                I = I + 1
                Path = Suffix & " (" & I & ")"
                ErrorCode = NewDirectory(Path)
            Loop
        End If

        If ErrorCode = 0 Then
            errCode = ErrorCode
            errMsg = "Directory created."
            APIMakeDirectory = True
        Else
            ' Raises the Win32 code with its system text so the handler below reports both.
            Err.Raise(ErrorCode, , APIErrorMessage(ErrorCode))
        End If

APIMakeDirectory_ExitHere:
        Exit Function

APIMakeDirectory_Error:

        errCode = Err.Number
        errMsg = Err.Description
        Resume APIMakeDirectory_ExitHere

    End Function


    ''' <summary>
    ''' Turns SETVAR pairs that match none of the object's variables into extra WHERE terms. It
    ''' rebuilds the whole statement from the object's clause parts, stores it in sqlStmt and sets
    ''' RunUsingSQL. Returns False only when such terms exist but the object has a HAVING clause; in
    ''' that case nothing is changed. With no extra terms it returns True and leaves the object
    ''' alone.
    ''' </summary>
    Public Function buildOptionWhere(ByRef tmpObj As SEQUELobject) As Boolean

        Dim strWhere As String = ""
        Dim bFound As Boolean
        Dim iVar As Short
        Dim sSql As String
        buildOptionWhere = True

        ' Go through the SetVar values to see if any values match up to the Variables.
        ' If they do, then add the SetVar values to the SQL statement as WHERE expressions.

        For iVar = 1 To safeUbound(arrPassedVars) - 1
            bFound = False

            ' Exact, case-sensitive comparison; the stored names already carry the "&" prefix and
            ' uppercase letters from ExtractSetvars.
            For Each tmpVar As SEQUELvariable In tmpObj.SEQUELvariables
                If tmpVar.VariableName = arrPassedVars(iVar) Then
                    bFound = True
                    Exit For
                End If
            Next

            ' Matched names are skipped here, since SetvarVariableValues assigns their values to
            ' the variables instead.
            If Not bFound Then
                If Not UCase(arrpassedVals(iVar)) = "*OMIT" And Not UCase(arrpassedVals(iVar)) = "*ALL" Then
                    If Len(strWhere) > 0 Then
                        strWhere = strWhere & " AND "
                    End If
                    ' Mid(...,2) drops the leading "&", so "&CUSTNO" with value 100 becomes
                    ' "CUSTNO=100". The value is inserted exactly as passed, with no quoting
                    ' added.
                    strWhere = strWhere & Mid(arrPassedVars(iVar), 2) & "=" & arrpassedVals(iVar)
                End If
            End If
        Next iVar

        If Len(strWhere) > 0 Then
            ' With a HAVING clause the statement is not rebuilt, and the function reports False.
            If Len(tmpObj.SQLclause(SQLClauseType.clhaving)) = 0 Then
                sSql = tmpObj.SQLclause(SQLClauseType.clselect)
                sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.clfrom)
                ' The join clause is included only when DataBase is "*SEQUEL".
                If tmpObj.DataBase = "*SEQUEL" Then
                    sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.cljoin)
                End If
                ' The stored WHERE clause is appended as it is, followed by AND and the new terms;
                ' when it is empty the WHERE keyword is supplied here.
                If Len(tmpObj.SQLclause(SQLClauseType.clwhere)) > 0 Then
                    sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.clwhere) & " AND " & strWhere
                Else
                    sSql = sSql & " WHERE " & strWhere
                End If
                sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.clgroup)
                sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.clorder)
                sSql = sSql & " " & tmpObj.SQLclause(SQLClauseType.clfetch)
                tmpObj.sqlStmt = sSql
                tmpObj.RunUsingSQL = True
                DebugPrint("buildOptionWhere SQL = ")
                DebugPrint(sSql)
            Else
                buildOptionWhere = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Filters one keystroke for an object name. It uppercases the key and lets control characters
    ''' (below 32) through unchanged. "@", A–Z, digits and the listed symbols and national letters
    ''' are accepted. Any other key beeps and is set to 0, which tells the caller to discard it.
    ''' </summary>
    Public Sub CheckNameChr(ByRef KeyAscii As Short)

        Dim I As String

        ' Make sure any other lowercase characters are made uppercase.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))

        If KeyAscii < 32 Then Exit Sub  ' If it's a control char, do nothing.

        I = Chr(KeyAscii)
        If Not (I >= "@" And I <= "Z") Then
            ' If it's not an uppercase character,
            ' and it's not a numeric character or anything on the list,
            ' then it's an illegal character.
            If Not InStr("0123456789$#_.*""§ÆØÅÄÖ£¥ÃÕÑàÐ", I) > 0 Then
                Beep()
                KeyAscii = 0  ' Change all illegal characters to 0.
            End If
        End If
    End Sub

    Public Function ClearQuotedStrings(ByVal sql As String, Optional ByRef FillChr As String = "",
    Optional ByRef ClearParens As Boolean = False,
    Optional ByRef ClearRemarks As Boolean = True) As String

        Dim I As Short
        Dim J As Short
        Dim N As Short
        Dim L As Short
        Dim C As String
        Dim Q As String


        ' Clear all literals and comments.
        ' Comments: /* .. */
        '           { .. }
        ' Literals: "..", '..'

        If ClearParens Then
            ' A first pass with default settings blanks literals and comments, so parentheses
            ' inside quotes cannot upset the nesting count in the second pass.
            sql = ClearQuotedStrings(sql)
        End If

        ' FillChr is ByRef, so the caller's variable also receives the default space.
        If FillChr = "" Then FillChr = " "
        ' Each CR and LF becomes one space, keeping the length: "A" & vbCrLf & "B" becomes "A  B".
        sql = Replace(sql, vbLf, " ") & ""
        sql = Replace(sql, vbCr, " ") & ""

        L = Len(sql)
        For I = 1 To L
            C = Mid(sql, I, 1)
            If ClearRemarks And C = "/" And I < L - 3 Then
                If Mid(sql, I + 1, 1) = "*" Then
                    J = I + 1
                    Do
                        J = J + 1
                        Q = Mid(sql, J, 2)
                    Loop Until Q = "*/" Or Q = vbFormFeed Or J = L - 1
                    If Q = "*/" Then
                        I = I + 2
                        Mid(sql, I, J - I) = New String(CChar(FillChr), J - I)
                        I = J + 2
                    End If
                End If
            ElseIf ClearRemarks And C = "{" And I < L - 2 Then
                J = I
                Do
                    J = J + 1
                    Q = Mid(sql, J, 1)
                Loop Until Q = "}" Or Q = vbFormFeed Or J = L
                If Q = "}" Then
                    I = I + 1
                    Mid(sql, I, J - I) = New String(CChar(FillChr), J - I)
                    I = J + 1
                End If
            ElseIf ClearParens And C = "(" And I < L - 2 Then
                N = 1
                J = I
                Do
                    J = J + 1
                    Q = Mid(sql, J, 1)
                    If Q = "(" Then
                        N = N + 1
                    End If
                    If Q = ")" Then
                        N = N - 1
                    End If
                Loop Until N = 0 Or Q = vbFormFeed Or J = L
                If Q = ")" Then
                    I = I + 1
                    Mid(sql, I, J - I) = New String(CChar(FillChr), J - I)
                    I = J + 1
                End If
            ElseIf C = "'" Or C = """" And I < L - 2 Then ' Or ClearParens ... elimninate
                J = I
                Do
                    J = J + 1
                    Q = Mid(sql, J, 1)
                    ' A doubled delimiter inside a literal is an escaped quote and is treated as
                    ' content: "'it''s'" becomes "'     '".
                    Do While Q = C And Mid(sql & Space(1), J + 1, 1) = C
                        J = J + 2
                        Q = Mid(sql, J, 1)
                    Loop
                Loop Until Q = C Or Q = vbFormFeed Or J = L Or Q = Nothing
                If Q = C Then
                    I = I + 1
                    Mid(sql, I, J - I) = New String(CChar(FillChr), J - I)
                    I = J + 1
                End If
            End If
        Next

        ClearQuotedStrings = sql
    End Function

    ''' <summary>
    ''' Flattens an SQL expression to one line and removes spaces that are not needed. It works on
    ''' two parallel strings of equal length: txtExp holds the real text, and C holds the same text
    ''' with literals and comments blanked to "#". Every deletion is made at the same index in both
    ''' strings, so spaces inside quotes, which are "#" in C, are never removed.
    ''' </summary>
    Public Function CompressExpression(ByVal txtExp As String) As String

        Dim I As Short
        Dim ok As Boolean
        Dim X, C, Q As String

        ' Strip comments, quotes etc, then compress.

        ' Clear all literals and comments.

        Q = "#"
        ' Line breaks before ORDER and UNION become spaces (case-insensitively), Chr(160) followed
        ' by CRLF is dropped, remaining line breaks become spaces, tabs are removed, and Chr(147)
        ' and Chr(148) become straight double quotes. Trimming happens here, before C is built, so
        ' both strings keep the same length.
        X = Trim(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(txtExp, vbCrLf & "ORDER ", " ORDER ", , , CompareMethod.Text), vbCrLf & "UNION ", " UNION ", , , CompareMethod.Text), Chr(160) & vbCrLf, ""), vbCrLf, " "), vbTab, ""), vbCr, " "), vbLf, " "), Chr(147), """"), Chr(148), """"))
        C = ClearQuotedStrings(X, Q)

        txtExp = X

        ' Squeeze out double spaces, leading and trailing spaces, leftover quotes, and tabs.

        Do While InStr(C, "  ") > 0
            I = InStr(C, "  ")
            C = Left(C, I) & Mid(C, I + 2)
            txtExp = Left(txtExp, I) & Mid(txtExp, I + 2)
        Loop

        ' The scan runs right to left, so a deletion never shifts positions still to be visited.
        I = Len(C)
        Do While I >= 1
            If Mid(C, I, 1) = " " Then

                ' OK, now align expressions.
                ok = False

                If I < 3 OrElse Mid(C & Space(2), I - 2, 2) <> "*/" Then

                    Q = Mid(C, I + 1, 1)
                    If IsAnOperator(Q) Then
                        If (I >= 4 AndAlso
                        (StrComp(Mid(C, I - 3, 3), "ALL", CompareMethod.Text) = 0 OrElse
                        (I >= 5 AndAlso
                        (StrComp(Mid(C, I - 4, 4), "FROM", CompareMethod.Text) = 0 OrElse
                        (I >= 6 AndAlso
                        (StrComp(Mid(C, I - 5, 5), "WHERE", CompareMethod.Text) = 0 OrElse
                        (I >= 7 AndAlso
                        (StrComp(Mid(C, I - 6, 6), "SELECT", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C, I - 6, 6), "HAVING", CompareMethod.Text) = 0 OrElse
                        (I >= 9 AndAlso
                        StrComp(Mid(C, I - 8, 8), "DISTINCT", CompareMethod.Text) = 0)))))))) OrElse
                        StrComp(Mid(C & Space(5), I + 1, 5), "*LIBL", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 6), "*FIRST", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 5), "*ONLY", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 6), "*BLANK", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 4), "*ALL", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 7), "*ALLUSR", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 7), "*CURLIB", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 8), "*USRLIBL", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 5), "*NONE", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 5), "*OMIT", CompareMethod.Text) = 0 OrElse
                        StrComp(Mid(C & Space(5), I + 1, 5), "*LAST", CompareMethod.Text) = 0 OrElse
                        Mid(C & Space(2), I + 1, 2) = "/*") Then

                            ' Don't eliminate *..., FUNC(*), ALL *, minus sign or /* after SELECT, FROM, WHERE, UNION, OR, NOT, LIKE, ORDER BY...

                        Else
                            ok = True
                        End If
                    ElseIf I > 1 Then
                        ' A space after an operator character is removed unless that character is
                        ' ")" or is "*" followed by FROM. Right to left, "A = B" first becomes "A
                        ' =B" here, then "A=B" through the branch above; "COUNT(*) FROM" keeps
                        ' both of its spaces.
                        X = Mid(C, I - 1, 1)
                        If IsAnOperator(X) Then

                            ' Don't eliminate functions.
                            If X = ")" OrElse X = "*" AndAlso (StrComp(Mid(C & Space(5), I + 1, 5), "FROM ", CompareMethod.Text) = 0 OrElse StrComp(Mid(C & Space(5), I + 1, 5), "FROM*", CompareMethod.Text) = 0) Then
                            Else
                                ok = True
                            End If
                        End If
                    End If
                    If ok Then
                        C = Left(C, I - 1) & Mid(C, I + 1)
                        txtExp = Left(txtExp, I - 1) & Mid(txtExp, I + 1)
                    End If
                End If
            End If
            I = I - 1
        Loop

        CompressExpression = txtExp

    End Function

    ' Squeeze out double spaces *and align expressions*

    Public Function CompressWhiteSpace(ByRef strSource As String) As String

        Dim iLen, y As Short
        Dim X As Short
        Dim ch As String = ""
        Dim iInQuote As Short
        Dim strText As String
        Dim thisChar As String = ""

        iInQuote = 0

        strText = strSource

        iLen = Len(strText)

        For X = iLen To 2 Step -1

            thisChar = Mid(strText, X, 1)

            ' Don't change any white spaces within quotes

            If thisChar = """" Or thisChar = "'" Then
                If ch = "" Then
                    ch = thisChar
                Else
                    If ch = thisChar Then ch = ""
                End If
            End If

            ' After reaching the leftmost space of a run, it keeps the text up to X and from y,
            ' leaving exactly one space. X is then stepped back by one, so the non-space character
            ' is examined next.
            If ch = "" And thisChar = " " Then
                y = X
                Do
                    X = X - 1
                Loop Until Mid(strText, X, 1) <> " " Or X = 1
                If y - X > 1 Then strText = Mid(strText, 1, X) & Mid(strText, y)
                X = X + 1
            End If

        Next X
        CompressWhiteSpace = strText

    End Function

    ''' <summary>
    ''' Returns the 1-based position of the "/" that begins the first switch: 1 if the text starts
    ''' with "/", otherwise the position after the first " /", or 0. For "abc /Q:1" it returns 5.
    ''' </summary>
    Private Function FindASwitch(ByRef strParm As Object) As Short

        If Left(CStr(strParm), 1) = "/" Then
            FindASwitch = 1
        Else
            FindASwitch = InStr(CStr(strParm), " /")
            If FindASwitch Then
                FindASwitch = FindASwitch + 1
            End If
        End If

    End Function

    ''' <summary>
    ''' Limits an object name in place, since s is ByRef. Nothing becomes "". A name starting with a
    ''' double quote keeps its case and up to 12 characters; any other name is uppercased through
    ''' Ucase400 and cut to 10, so "customerfile1" becomes "CUSTOMERFI".
    ''' </summary>
    Public Function fmt400(ByRef s As String) As String

        Dim M As Short
        If s Is Nothing Then s = ""

        If Left(s, 1) = """" Then
            M = 12
        Else
            M = 10
            s = Ucase400(s)
        End If

        If Len(s) > M Then
            s = Left(s, M)
        End If

        fmt400 = s

    End Function

    ''' <summary>
    ''' Passing the selection properties ByRef makes VB write the parameters back to those
    ''' properties on return, which is how the shared routine restores the caret after replacing
    ''' Text.
    ''' </summary>
    Public Sub FormatObjectName(ByRef tmpCtl As System.Windows.Forms.ComboBox, Optional ByRef tmpKeyAscii As Short = Nothing)

        FormatObjectName_(tmpCtl, tmpCtl.SelectionLength, tmpCtl.SelectionStart, tmpKeyAscii)

    End Sub

    Public Sub FormatObjectName(ByRef tmpCtl As System.Windows.Forms.TextBox, Optional ByRef tmpKeyAscii As Short = Nothing)

        FormatObjectName_(tmpCtl, tmpCtl.SelectionLength, tmpCtl.SelectionStart, tmpKeyAscii)

    End Sub

    ''' <summary>
    ''' Adjusts a name field and its pending keystroke before the key is applied. Backspace (8) and
    ''' dot (46) pass through untouched. Quoted names are capped at 12 characters and unquoted names
    ''' at 10, with uppercasing and CheckNameChr filtering. If the key survives, the current
    ''' selection is removed from Text so the typed key replaces it.
    ''' </summary>
    Private Sub FormatObjectName_(ByRef tmpCtl As System.Windows.Forms.Control, ByRef SelLength As Integer, ByRef selStart As Integer, Optional ByRef tmpKeyAscii As Short = Nothing)

        ' Make sure we don't upper case a KeyAscii 8=backspace, 46=dot

        Select Case tmpKeyAscii
            Case 8 ' Backspace

            Case 46 ' dot

            Case Else

                ' So we don't trash the state of the selection on the form
                Dim iStart As Integer = selStart
                Dim iLen As Integer = SelLength ' in case we trash it
                Dim iTruncLen As Integer

                ' Quoted name: once a closing quote exists, keys at or after it and further quotes
                ' are dropped.
                If Left(tmpCtl.Text, 1) = """" Then
                    iTruncLen = 12

                    If InStr(2, tmpCtl.Text, """") Then

                        If selStart >= InStr(2, tmpCtl.Text, """") And tmpKeyAscii <> Keys.Back Then
                            tmpKeyAscii = 0
                        End If

                        If tmpKeyAscii = 34 Then
                            tmpKeyAscii = 0
                        End If
                    Else

                        ' Without a closing quote, position 11 follows the opening quote and ten
                        ' characters, so only a quote or backspace is accepted there.
                        If iStart = 11 And Not tmpKeyAscii = 34 And Not tmpKeyAscii = Keys.Back Then
                            tmpKeyAscii = 0
                        End If

                        If tmpKeyAscii = 34 Then
                            ' Typing the closing quote discards everything after the caret.
                            tmpCtl.Text = Left(tmpCtl.Text, selStart)
                        End If

                    End If

                Else
                    tmpCtl.Text = Left(tmpCtl.Text, 10)
                    iTruncLen = 10

                    ' Unquoted text accepts a double quote only at position 0, where it starts a
                    ' quoted name and raises the cap to 12.
                    If tmpKeyAscii = 34 And selStart <> 0 Then
                        tmpKeyAscii = 0

                    ElseIf tmpKeyAscii = 34 And selStart = 0 Then

                        iTruncLen = 12

                    End If

                    tmpCtl.Text = Ucase400(tmpCtl.Text)

                    ' Any double quote already in the text causes its last character to be
                    ' dropped.
                    If InStr(tmpCtl.Text, """") Then
                        tmpCtl.Text = Left(tmpCtl.Text, Len(tmpCtl.Text) - 1)
                    End If

                    ' Make all lowercase characters uppercase

                    If tmpKeyAscii >= Asc("a") And tmpKeyAscii <= Asc("z") Then
                        ' ASCII lowercase codes are 32 above uppercase, e.g. 97 ("a") becomes 65
                        ' ("A").
                        tmpKeyAscii = tmpKeyAscii - 32
                    End If

                    CheckNameChr(tmpKeyAscii)

                End If

                ' The selected range is cut out: Text "ABCDE" with iStart 1 and iLen 2 becomes
                ' "ADE".
                If tmpKeyAscii Then
                    Dim strString As String

                    strString = Left(tmpCtl.Text, iStart)
                    If Len(tmpCtl.Text) - iStart - iLen >= 0 Then
                        strString = strString & Right(tmpCtl.Text, Len(tmpCtl.Text) - iStart - iLen)
                    End If

                    tmpCtl.Text = strString

                End If

                If Len(tmpCtl.Text) > iTruncLen Then
                    tmpCtl.Text = Left(tmpCtl.Text, iTruncLen)
                End If

                ' To restore the selStart back to what it was when we got called only because otherwise
                ' the selection will screw up
                selStart = iStart

        End Select

    End Sub

    ''' <summary>
    ''' Consumes the first switch from strParm and shortens strParm to what follows, so repeated
    ''' calls walk the command line. strSwitch receives the two-character switch uppercased, or
    ''' "/RSP". A value after ":" (or after "/RSP" and one separator), up to the next " /", is
    ''' trimmed into strValue. The result is True (-1) when a value is taken, for /RSP, or when a
    ''' listed switch is followed by a space. With no switch it is 0 and strParm is unchanged.
    ''' </summary>
    Public Function GetAParm(ByRef strParm As Object, ByRef strSwitch As Object, ByRef strValue As Object) As Short

        Dim iOffset As Short  ' Like a bookmark.
        Dim iString As Short ' Relative offset delta.
        Dim SepStyle As Boolean

        iOffset = FindASwitch(strParm)

        ' OK, looks like we've found /something

        If iOffset > 0 Then

            ' For "/Q:2 /X" strSwitch becomes "/Q" and iOffset now points at ":".
            strSwitch = UCase(Mid(strParm, iOffset, 2))
            iOffset = iOffset + 2 ' Bump the offset to the switch.

            ' The four-character form is used only when the whole trimmed remainder starts with
            ' "/RSP" (case-sensitive).
            If strSwitch = "/R" And strParm.ToString.Trim.StartsWith("/RSP") Then
                strSwitch = UCase(Mid(strParm, iOffset - 2, 4))
                GetAParm = True
            End If

            Select Case strSwitch

                ' Check for assignment switches such as "/I value" where ":" is optional.
                '   /I  /A  /B  /N  /Q  /D  /E  /Z  /H  /X  /R  /K  /Y

                ' Handle multiple R switches

                Case "/I", "/A", "/B", "/N", "/Q", "/D", "/E", "/Z", "/H", "/X", "/R", "/K", "/Y"

                    ' A listed switch followed by a space reports success but takes no value, so
                    ' strValue ends as Nothing below.
                    If Mid(strParm, iOffset, 1) = " " Then

                        ' Skip to the end of this argument, without knowing.
                        GetAParm = True

                    ElseIf Mid(strParm, iOffset, 1) = ":" Then

                        ' Check for the optional colon

                        SepStyle = True

                    End If

                Case "/RSP"

                    ' The extra step plus the separator skip below put the value start two
                    ' characters after "/RSP": "/RSP abc" yields "abc".
                    iOffset = iOffset + 1
                    SepStyle = True

                Case Else

                    If Mid(strParm, iOffset, 1) = ":" Then

                        ' Check for the optional colon

                        SepStyle = True

                    End If


            End Select

            ' Now, check for the assignment symbols.

            If SepStyle Then

                ' Looks like amy AutoCorrected run command has been flagged.
                ' Set the offset to the next character, and
                iOffset = iOffset + 1   ' go find the end of the string.
                ' Search in the string for a new switch.  Normal commands have a " " before
                ' the "/", but when we find the " /" string, we aren't automatically working with
                ' an AutoCorrect run command.  A good chance for one, though.

                iString = InStr(Mid(strParm, iOffset), " /")

                If iString = 0 Then

                    ' We can't find the pattern, so copy the rest of the string.
                    strValue = Trim(Mid(strParm, iOffset))

                Else

                    ' Copy from offset to just before the first character of the pattern.
                    strValue = Trim(Mid(strParm, iOffset, iString))

                End If

                ' With no later switch iString is 0, so strParm is left holding the value text,
                ' and the next call finds no switch.
                iOffset = iOffset + iString

                'Success
                GetAParm = True

            Else
                strValue = Nothing ' Failure
            End If

            ' Truncate out from the beginning of strParm to just before the offset,
            strParm = Mid(strParm, iOffset)

        End If

    End Function

    Public Function getParseLocation() As String

        Return "Client"

    End Function

    ''' <summary>
    ''' Returns the file's text only when the file exists and is larger than 256 bytes; otherwise
    ''' the result stays "ERROR". Error 70 is retried, with DoEvents between attempts, until i
    ''' reaches 10; other errors are logged.
    ''' </summary>
    Public Function GetStringFromFile(ByVal sFile As String) As String
        Dim i As Int16
        GetStringFromFile = "ERROR"
ReadFile:
        On Error GoTo ReadFile_Error
        DebugPrint("GetStringFromFile before FileExists: " & sFile)
        If My.Computer.FileSystem.FileExists(sFile) Then
            If My.Computer.FileSystem.GetFileInfo(sFile).Length > 256 Then
                DebugPrint("GetStringFromFile before reading file")
                GetStringFromFile = My.Computer.FileSystem.ReadAllText(sFile)
                Application.DoEvents()
            End If
        End If
        Exit Function

ReadFile_Error:
        If Err.Number = 70 Then
            i = i + 1
            If i < 10 Then
                Application.DoEvents()
                GoTo ReadFile
            End If
        End If
        DebugPrint("Error in GetStringFromFile: " & Err.Number & " " & Err.Description)

    End Function

    ''' <summary>
    ''' Returns the position of the quote that opens a literal still unclosed before iStrLoc, or 0
    ''' if iStrLoc is outside any literal. Whichever kind of quote opens first must be matched; the
    ''' other kind is ignored meanwhile. For "A='x y" with iStrLoc 6 it returns 3.
    ''' </summary>
    Public Function InStrLit(ByRef strVarString As String, ByRef iStrLoc As Short) As Short

        Dim I As Short
        Dim thisChar As String
        Dim osvalue As String = ""
        Dim xLocOfQuote As Short
        I = 0

        For I = 1 To iStrLoc - 1
            thisChar = Mid(strVarString, I, 1)

            If thisChar = """" Or thisChar = "'" Then
                If osvalue = "" Then
                    osvalue = thisChar
                    xLocOfQuote = I
                Else
                    If osvalue = thisChar Then
                        osvalue = ""
                        xLocOfQuote = 0
                    End If
                End If
            End If
        Next I
        InStrLit = xLocOfQuote
    End Function

    Public Function IsAChar(ByRef sChr As String) As Boolean

        ' And binds tighter than Or, so this reads as three ranges: digits, "@" through "Z", and
        ' a–z.
        IsAChar = sChr >= "0" And sChr <= "9" Or sChr >= "@" And sChr <= "Z" Or sChr >= "a" And sChr <= "z"
        If Not IsAChar Then IsAChar = InStr(",{}'""§ÆØÅÄÖ£¥ÃÕÑàÐ@#$", sChr) > 0

    End Function

    ''' <summary>
    ''' True when sChr occurs in the operator list, which includes a space. InStr returns the start
    ''' position for an empty search string, so "" also counts as an operator.
    ''' </summary>
    Public Function IsAnOperator(ByRef sChr As String) As Boolean

        IsAnOperator = (InStr(1, " !*()-=+<>/|", sChr, CompareMethod.Text) > 0)

    End Function

    ''' <summary>
    ''' Digits and dots only, with at most one dot. "1.5" passes, "-1" fails, and "." alone passes.
    ''' An empty value leaves the default False.
    ''' </summary>
    Public Function IsDecimal(ByRef Value As Object) As Boolean

        If Len(Value) > 0 Then
            IsDecimal = Not Value Like "*[!0-9.]*" And Not Value Like "*.*.*"
        End If

    End Function

    ''' <summary>
    ''' Digits only; a sign, a space or an empty value yields False.
    ''' </summary>
    Public Function IsInteger(ByRef Value As Object) As Boolean

        If Len(Value) > 0 Then
            IsInteger = Not Value Like "*[!0-9]*"
        End If

    End Function

    ''' <summary>
    ''' Returns 0 on success, or the Win32 error code from Err.LastDllError.
    ''' </summary>
    Private Function NewDirectory(ByVal Path As String) As Integer

        Dim Dummy As SECURITY_ATTRIBUTES

        ' Len of the structure gives its byte size, three Integers or 12 bytes, which the API
        ' expects in nLength.
        Dummy.nLength = Len(Dummy)

        If CreateDirectory(Path, Dummy) = False Then
            NewDirectory = Err.LastDllError
        End If

    End Function

    ''' <summary>
    ''' Opens or reuses a connection through ActiveConnections.Add, then checks the object with the
    ''' other overload, passing the library and object in that overload's order. Failures set rtnMsg
    ''' to "Not connected" (no connection, or an exception) or "Not found". On success rtnMsg is
    ''' left untouched.
    ''' </summary>
    Public Function ObjectExists(ByVal objSys As String, ByVal objLib As String, ByVal objName As String, ByRef rtnMsg As String, Optional ByVal sObjType As String = "*USRSPC") As Boolean

        Dim Con As SEQUELconnection

        Try

            Con = ActiveConnections.Add(objSys, "", "", "*SEQUEL")

            If Con Is Nothing Then
                rtnMsg = "Not connected"
                ObjectExists = False
                Exit Function
            End If

            If ObjectExists(Con, objName, objLib, sObjType, "", False) Then

                ObjectExists = True

            Else
                rtnMsg = "Not found"

            End If

        Catch ex As Exception

            rtnMsg = "Not connected"
            ObjectExists = False

        End Try

    End Function

    ''' <summary>
    ''' Builds and runs a CHKOBJ command; a return of 0 from RunAS400Command means the object
    ''' exists. For library "L", object "F", type "*FILE" and member "M1" the commands are "CHKOBJ
    ''' OBJ(L/F) OBJTYPE(*FILE)" and then the same with " MBR(M1)" added. A failing member check
    ''' sets badMbr and returns False.
    ''' </summary>
    Public Function ObjectExists(ByRef Con As SEQUELconnection, ByVal sObjName As String,
    Optional ByVal sObjLib As String = "", Optional ByVal sObjType As String = "*USRSPC",
    Optional ByRef objMbr As String = "", Optional ByRef badMbr As Boolean = False) As Boolean

        Dim sCmd As String
        Dim sDSPSAVF As String

        sCmd = "CHKOBJ OBJ("

        ' *USRLIBL is sent as *LIBL, matched case-insensitively.
        sObjLib = Replace(sObjLib, "*USRLIBL", "*LIBL", , , CompareMethod.Text)
        ' An empty name also equals vbNullString, so OBJ() then holds the library alone, without a
        ' slash.
        If sObjName = vbNullString Then
            sCmd = sCmd & sObjLib
        Else
            sCmd = sCmd & sObjLib & "/"
        End If
        sCmd = sCmd & sObjName & ") OBJTYPE(" & sObjType & ")"
        sDSPSAVF = sCmd
        If Con.RunAS400Command(sDSPSAVF, False) = 0 Then
            ObjectExists = True
            If Len(objMbr) > 0 Then
                sCmd = sCmd & " MBR(" & objMbr & ")"
                ' StrComp returns 0 when the texts are equal ignoring case, so *FIRST skips the
                ' member check.
                If StrComp(objMbr, "*FIRST", CompareMethod.Text) Then
                    If Not Con.RunAS400Command(sCmd, False) = 0 Then
                        badMbr = True
                        ObjectExists = False
                    End If
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Handles "*REPOSITORY/.../name.galrinor" values. The last "/" segment is the file name, and
    ''' its containing folder is the rest with "*REPOSITORY" replaced by the repository path. For
    ''' "*REPOSITORY/Sales/q1.galrinor" the name is "q1.galrinor" and the folder is the repository
    ''' path plus "/Sales". Anything else returns the default structure.
    ''' </summary>
    Public Function ParseRepositoryFile(ByRef con As SEQUELconnection, ByRef strValue As String) As SEQUEL.Data.GalrinorFileStruct

        Dim repositoryFileName As String = ""
        Dim repositoryFilePath As String = ""
        Dim fileInfo As SEQUEL.Data.GalrinorFileStruct

        If strValue.StartsWith("*REPOSITORY", StringComparison.CurrentCultureIgnoreCase) Then
            Dim filePath As String() = Split(strValue, "/")
            repositoryFileName = filePath(filePath.Length - 1)
            ' The name must contain ".GALRINOR" in any case; otherwise nothing is looked up.
            If Not repositoryFileName.ToUpper.Contains(".GALRINOR") Then
                repositoryFileName = ""
                Return fileInfo
            Else
                repositoryFilePath = Replace(strValue, "/" + repositoryFileName, "", , , CompareMethod.Text)
                If repositoryFileName.Length > 0 Then
                    repositoryFilePath = Replace(repositoryFilePath, "*REPOSITORY", con.SwsRepository.path, , , CompareMethod.Text)
                    fileInfo = con.SwsRepository.GetGalrinorInfo(repositoryFilePath, repositoryFileName)
                End If
            End If
        End If
        Return fileInfo

    End Function
    ''' <summary>
    ''' Splits a view reference into system, library and object. Repository references fill the
    ''' outputs from the file's information. Failures write "ERROR|reason" into strValue, and a
    ''' declined credential prompt clears the outputs. Other references are slash paths with one to
    ''' three parts.
    ''' </summary>
    Public Sub ParseViewName(ByRef con As SEQUELconnection, ByRef strValue As String, ByRef sysName As String, ByRef libName As String, ByRef objName As String,
                             ByRef repositoryFileName As String, ByRef repositoryFilePath As String, Optional ByVal dashboardHwnd As Integer = 0, Optional ByRef repoFileInfo As SEQUEL.Data.GalrinorFileStruct = Nothing, Optional ByVal promptDsCreds As Boolean = True)

        Dim fileInfo As SEQUEL.Data.GalrinorFileStruct
        If strValue.StartsWith("*REPOSITORY", StringComparison.CurrentCultureIgnoreCase) Then
            Dim filePath As String() = Split(strValue, "/")
            repositoryFileName = filePath(filePath.Length - 1)
            If Not repositoryFileName.ToUpper.Contains(".GALRINOR") Then
                repositoryFileName = ""
                Exit Sub
            Else
                repositoryFilePath = Replace(strValue, "/" + repositoryFileName, "", , , CompareMethod.Text)
                If repositoryFileName.Length > 0 Then
                    repositoryFilePath = Replace(repositoryFilePath, "*REPOSITORY", con.SwsRepository.path, , , CompareMethod.Text)
                    fileInfo = con.SwsRepository.GetGalrinorInfo(repositoryFilePath, repositoryFileName)
                    repoFileInfo = fileInfo
                    sysName = fileInfo.system
                    libName = fileInfo.lib
                    objName = fileInfo.obj
                    ' The outputs have already been set from fileInfo when permission is denied;
                    ' only strValue reports the error.
                    If fileInfo.text.Contains("Permission denied") Then
                        strValue = "ERROR|Permission denied"
                        Exit Sub
                    Else
                        Try
                            If Not fileInfo.lib = "" Then
                                ' Credentials are requested only when the library is set and the
                                ' data source asks for a prompt or isJde is set. A False result
                                ' clears the outputs but leaves strValue as it was.
                                If fileInfo.datasourceinfo.prompt Or fileInfo.datasourceinfo.isJde Then
                                    If Not con.SwsRepository.PromptForDsCreds(fileInfo.datasourceinfo, New WindowWrapper(dashboardHwnd)) = True Then
                                        fileInfo = Nothing
                                        repoFileInfo = Nothing
                                        sysName = Nothing : libName = Nothing : objName = Nothing
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            repoFileInfo = Nothing
                            sysName = Nothing : libName = Nothing : objName = Nothing
                            strValue = "ERROR|" & ex.Message
                        End Try
                    End If
                End If
            End If
        Else
            Dim I As Short
            Dim X, Q, xFile As String
            Q = ""
            X = ""
            xFile = ""
            ' Now the user is always allowed to enter the system along with the View name.

            I = InStr(strValue, "\")
            Do While I > 0
                Mid(strValue, I, 1) = "/"
                I = InStr(strValue, "\")
            Loop

            ' A leading "//" is dropped, so "//S1/LIB/OBJ" reads like "S1/LIB/OBJ".
            If Mid(strValue, 1, 2) = "//" Then
                strValue = Mid(strValue, 3)
            End If

            I = InStr(strValue, "/") - 1

            If I > 0 Then
                xFile = Mid(strValue, 1, I)
                Q = Mid(strValue, I + 2)
                I = InStr(Q, "/") - 1
                If I > 0 Then
                    X = Mid(Q, I + 2)
                    Q = Mid(Q, 1, I)
                End If
            Else
                xFile = strValue
            End If

            ' "S1/LIB/OBJ" fills all three outputs; "LIB/OBJ" sets library and object and leaves
            ' sysName as passed; "OBJ" defaults the library to "*LIBL".
            If Len(X) > 0 Then
                sysName = xFile : libName = Q : objName = X
            ElseIf Len(Q) > 0 Then
                libName = xFile : objName = Q
            Else
                objName = xFile : libName = "*LIBL"
            End If

            objName = Trim(objName)
            libName = Trim(libName)
            sysName = Trim(sysName)
        End If



    End Sub

    ''' <summary>
    ''' True when at least one printer is installed. Otherwise a warning goes through safeMsgBox,
    ''' which may only log it, depending on visibility and quiet level.
    ''' </summary>
    Public Function PrinterIsInstalled(Optional ByRef DisplayNoPrinterMsg As Boolean = False) As Boolean

        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            PrinterIsInstalled = True
        Else
            Call safeMsgBox("No default printer installed." & ControlChars.Cr & ControlChars.Lf & "To install and select a default printer, select the Settings / Printers command in the Start menu, and then double-click on the Add Printer icon.", MsgBoxStyle.Exclamation, "Printer Error", , , Enum_msgType.WarningMsg)
            PrinterIsInstalled = False
        End If

    End Function

    ''' <summary>
    ''' For a quoted name whose inner characters all come from the allowed set, the quotes are
    ''' removed. Otherwise a quoted name is kept as given, while an unquoted name is uppercased
    ''' through Ucase400. The result is padded with spaces to 10 characters but not cut, so
    ''' "\"ABC\"" gives "ABC" plus seven spaces, and "\"A B\"" keeps its quotes because of the
    ''' space.
    ''' </summary>
    Public Function QtdName(ByRef sName0 As String) As String

        Dim sName As String
        Dim I As Short
        Dim OK As Boolean

        If Left(sName0, 1) = """" Then
            For I = 2 To Len(sName0) - 1
                OK = InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789$#@._§ÆØÅÄÖ£¥ÃÕÑàÐ""", "" & Mid(sName0, I, 1)) > 0
                If Not OK Then
                    Exit For
                End If
            Next
            If OK Then
                sName = (Mid(sName0, 2, Len(sName0) - 2))
            Else
                sName = sName0
            End If
        Else
            sName = Ucase400(sName0)
        End If

        QtdName = sName.PadRight(10)

    End Function

    Public Sub QuoteDouble(ByRef sString As String)

        Dim I As Short
        Dim J As Short

        I = 1
        J = InStr(Mid(sString, I), "'")
        Do While J > 0
            I = I + J - 1
            sString = Left(sString, I) & Mid(sString, I)
            I = I + 2
            J = InStr(Mid(sString, I), "'")
        Loop

    End Sub

    ''' <summary>
    ''' Removes every occurrence of chr_Renamed, leaving a space where one stood. No space is added
    ''' if the next piece already starts with one or if the join point is inside an open literal
    ''' according to InStrLit. "A,B" and "A, B" both become "A B".
    ''' </summary>
    Public Function RemoveChr(ByRef s As String, ByRef chr_Renamed As String) As String

        Dim V As Object
        Dim I As Short
        Dim s1 As String = ""

        V = Split(s, chr_Renamed)

        For I = 0 To UBound(V)

            s1 = s1 & V(I)

            If I < UBound(V) Then
                If Left(V(I + 1), 1) <> " " Then
                    If InStrLit(s1, Len(s1)) = 0 Then
                        s1 = s1 & " "
                    End If
                End If
            End If

        Next I

        RemoveChr = s1

    End Function

    ''' <summary>
    ''' First replaces each CR and the control characters after it with the same number of spaces,
    ''' then turns each tab into one space. The length never changes.
    ''' </summary>
    Public Function ReplaceTab(ByRef strSource As String) As String

        Dim iTab, X As Short
        Dim iLocOfString, tabLimit As Short
        Dim strText As String

        strText = strSource

        Do
            iTab = InStr(strText, vbCr)

            If iTab > 0 Then
                X = iTab + 1
                tabLimit = Len(strText)

                ' Mid past the end returns "", which sorts below a space, so the tabLimit check is
                ' what ends the run at the text's end.
                Do While Mid(strText, X, 1) < " "
                    X = X + 1
                    If X > tabLimit Then GoTo Out
                Loop
Out:

                X = X - iTab

                iLocOfString = InStrLit(strText, iTab)

                ' If the tab replacement begins before an opening quote,
                ' do not replace the tabs inside this pair of quotes

                If iLocOfString > 0 Then
                    strText = Left(strText, iLocOfString - 1) & Space(X) & Mid(strText, iLocOfString, iTab - iLocOfString) & Mid(strText, iTab + X)
                Else
                    Mid(strText, iTab, X) = Space(X)
                End If
            End If
        Loop Until iTab = 0

        ' Replace Tabs with Spaces

        Do
            iTab = InStr(strText, vbTab)

            If iTab > 0 Then
                Mid(strText, iTab, 1) = " "
            End If
        Loop Until iTab = 0

        ReplaceTab = strText

    End Function

    ''' <summary>
    ''' Shows a system-modal MsgBox only when appTaskVisible is set and msgLevel is below msgType.
    ''' Otherwise it only logs and returns the default value 0, which corresponds to no button.
    ''' </summary>
    Public Function safeMsgBox(ByRef Prompt As String, Optional ByRef Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByRef Title As String = "", Optional ByRef HelpFile As Object = Nothing, Optional ByRef Context As Object = Nothing, Optional ByRef msgType As Enum_msgType = Enum_msgType.StatusMsg) As MsgBoxResult
        ' The cursor is reset first, so a wait cursor does not remain while a dialog is up.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Dim tMsg As String

        If String.IsNullOrEmpty(Title) Then
            tMsg = Prompt
        Else
            ' The combined title and prompt are used only for the log; the dialog receives them
            ' separately.
            tMsg = String.Format("{0}: {1}", Title, Prompt)
        End If
        If String.IsNullOrEmpty(Title) Then Title = "ViewPoint"

        'Needed to stop use of helper toolbar when set as Always on ToP!
        If appTaskVisible And (msgLevel < msgType) Then
            DebugPrint(String.Format("MsgBox: {0}", tMsg))
            'Force the message box to always use Top_MOST
            safeMsgBox = MsgBox(Prompt, Buttons + MsgBoxStyle.SystemModal, Title)
        Else
            If Not appTaskVisible Then
                DebugPrint("Can't show safeMsgBox: " + tMsg)
            Else
                DebugPrint("Quiet mode safeMsgBox: " + tMsg)
            End If
        End If

    End Function

    ''' <summary>
    ''' Like safeMsgBox, but the message icon doubles as the level. The standard icon values (Error
    ''' 16, Question 32, Warning 48, Information 64) exceed every Enum_QuietMode value, so those
    ''' icons pass while MessageBoxIcon.None (0) never shows.
    ''' </summary>
    Public Function safeMessageBox(ByRef Prompt As String, Optional ByRef Buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByRef Title As String = "", Optional ByRef HelpFile As Object = Nothing, Optional ByRef Context As Object = Nothing, Optional ByRef msgType As MessageBoxIcon = MessageBoxIcon.Information) As DialogResult

        System.Windows.Forms.Cursor.Current = Cursors.Default

        Dim tMsg As String

        If Len(Title) > 0 Then tMsg = Title & ": " & Prompt Else tMsg = Prompt
        If Len(Title) = 0 Then Title = "ViewPoint"

        If appTaskVisible And (msgLevel < msgType) Then
            DebugPrint("modCommon_safeMessageBox: " & tMsg)      '  you gotta at least tell me who called you?
            ' With no COM form handle registered the box has no owner; otherwise it is owned by
            ' that window.
            If ActiveConnections.COMFormHwnd = 0 Then
                safeMessageBox = MessageBox.Show(Prompt, Title, Buttons, msgType)
            Else
                'Add the dialog boxes to the current form that has the focus so we can user-activate other winforms on top of them.
                safeMessageBox = MessageBox.Show(ActiveConnections.COMFormWindow, Prompt, Title, Buttons, msgType)
            End If
        Else
            DebugPrint("modCommon: Can't show safeMessageBox: " & tMsg)
        End If

    End Function

    Public Function safeUbound(ByVal arrVar As Object) As Integer
        Return SEQUEL.Common.Utilities.Utility.safeUbound(arrVar)
    End Function

    ''' <summary>
    ''' Writes DefaultDatabase under the "\General" subkey of GALRINOR_KEY. If that key is absent,
    ''' OpenSubKey returns Nothing and the resulting exception is caught and logged; the key is not
    ''' created here.
    ''' </summary>
    Public Sub SaveDefaultDatabase(ByRef objServer As String)

        Try
            Using tmp As RegistryKey = Registry.CurrentUser.OpenSubKey(GALRINOR_KEY & "\General", True)
                tmp.SetValue("DefaultDatabase", objServer)
            End Using
        Catch
            DebugPrint("SaveDefaultDatabase failed")
        End Try

    End Sub

    ''' <summary>
    ''' Gives each passed SETVAR value to the variable with exactly the same name. The value is
    ''' uppercased when the variable's IntegrityRule contains CHECK(UC), CHECK(UC LEN) or CHECK(LEN
    ''' UC), ignoring case. Any error, for instance arrays that were never filled, jumps to the end
    ''' and keeps the assignments already made.
    ''' </summary>
    Public Sub SetvarVariableValues(ByRef tmpVars As SEQUELvariables)


        Dim iVar As Short
        On Error GoTo returnback
        ' Go through the SetVar values to see if any values match up to the Variables.
        ' If they do, then set the variable values from the SetVar values.

        For iVar = 1 To UBound(arrPassedVars)
            For Each tmpVar As SEQUELvariable In tmpVars
                If tmpVar.VariableName = arrPassedVars(iVar) Then
                    Dim iRule As String = tmpVar.IntegrityRule
                    If InStr(1, iRule, "CHECK(UC)", CompareMethod.Text) > 0 Or InStr(1, iRule, "CHECK(UC LEN)", CompareMethod.Text) > 0 Or InStr(1, iRule, "CHECK(LEN UC)", CompareMethod.Text) > 0 Then
                        tmpVar.VariableValue = UCase(arrpassedVals(iVar))
                    Else
                        tmpVar.VariableValue = arrpassedVals(iVar)
                    End If
                    Exit For
                End If
            Next
        Next iVar
returnback:

    End Sub

    ''' <summary>
    ''' Wraps text in single quotes for a command and doubles embedded quotes: "it's" gives
    ''' "'it''s'". Trailing spaces are trimmed first, and a blank value becomes *N.
    ''' </summary>
    Public Function SglQuote(ByRef strItem As Object) As String

        Dim I, S As Short
        Dim sItem As String

        sItem = RTrim(CStr(strItem))

        If sItem = "" Then
            SglQuote = "*N"
        Else
            SglQuote = "'"
            I = 1
            Do
                S = InStr(Mid(sItem, I), "'")
                If S > 0 Then
                    SglQuote = SglQuote & Mid(sItem, I, S) & "'"
                Else
                    SglQuote = SglQuote & Mid(sItem, I)
                End If
                I = I + S
            Loop Until S = 0
            SglQuote = SglQuote & "'"
        End If

    End Function

    ''' <summary>
    ''' Widens column col (column 0 by default) to fill the remaining client width. With width 500
    ''' and other columns of 100 and 150, E is 251 and the column becomes 248 wide. Nothing changes
    ''' when 5 or fewer pixels remain.
    ''' </summary>
    Public Sub StretchLastListViewColumn(ByRef lvw As ListView, Optional ByRef col As Short = 0)

        Dim colHead As ColumnHeader
        Dim E, widthLast As Integer
        E = 1
        For Each colHead In lvw.Columns
            If Not colHead.Index = col Then
                E = E + colHead.Width
            End If
        Next
        widthLast = lvw.ClientSize.Width - E
        If widthLast > 5 Then lvw.Columns(col).Width = widthLast - 1

    End Sub

    ''' <summary>
    ''' Drops the path and the last extension: "C:\a\b.tar.gz" gives "b.tar". A path ending in a
    ''' separator gives "".
    ''' </summary>
    Public Function StripOffFileExt(ByVal sFileName As String) As String

        StripOffFileExt = ""

        If Len(sFileName) = 0 Then Exit Function

        sFileName = StripOffPath(sFileName)

        If InStr(1, sFileName, ".") = 0 Then
            StripOffFileExt = sFileName
        Else
            StripOffFileExt = Left(sFileName, InStrRev(sFileName, ".") - 1)
        End If

    End Function

    ''' <summary>
    ''' Keeps the folder part with its trailing backslash after "/" becomes "\": "C:/a/b.txt" gives
    ''' "C:\a\". Without a separator it returns "".
    ''' </summary>
    Public Function StripOffFileName(ByVal sPath As String) As String

        StripOffFileName = ""

        If Len(sPath) = 0 Then Exit Function

        sPath = Replace(sPath, "/", "\")

        If InStr(1, sPath, "\") Then
            StripOffFileName = Left(sPath, InStrRev(sPath, "\"))
        End If

    End Function

    ''' <summary>
    ''' Returns the last path segment, the whole text if there is no separator, or "" when the path
    ''' ends with a separator.
    ''' </summary>
    Public Function StripOffPath(ByVal sPath As String) As String

        StripOffPath = ""

        If Len(sPath) = 0 Then Exit Function

        sPath = Replace(sPath, "/", "\")

        If Right(sPath, 1) = "\" Then Exit Function

        StripOffPath = sPath

        If InStr(sPath, "\") Then
            StripOffPath = Right(sPath, Len(sPath) - InStrRev(sPath, "\"))
        End If

    End Function

    ''' <summary>
    ''' Removes the surrounding quotes and un-doubles embedded quotes of that kind: "'it''s'" gives
    ''' "it's". The opening quote is tested on the untrimmed text, so a value with leading spaces
    ''' comes back unchanged.
    ''' </summary>
    Public Function StripQuotes(ByRef Str_Renamed As String) As String

        On Error Resume Next
        Dim S As String
        Dim C As String

        S = Trim(Str_Renamed)

        Select Case Left(Str_Renamed, 1)
            Case """"
                C = """"
            Case "'"
                C = "'"
            Case Else
                StripQuotes = Str_Renamed
                Exit Function
        End Select

        S = Mid(S, 2)

        If Right(S, 1) = C Then

            S = Left(S, Len(S) - 1)

        End If

        S = Replace(S, C & C, C)

        ' Now restore double single or double quotes

        StripQuotes = S

    End Function

    ''' <summary>
    ''' Blanks the single quotes that open and close literals and collapses doubled quotes inside
    ''' them. "'a''b' " becomes " a'b  ".
    ''' </summary>
    Public Sub StripVariableQuotes(ByRef strVarString As Object)

        Dim I As Short
        Dim boolQ As Boolean

        For I = 1 To Len(strVarString) - 1
            If Mid(strVarString, I, 1) = "'" Then
                If Not boolQ Then
                    boolQ = True
                    Mid(strVarString, I, 1) = " "
                ElseIf Mid(strVarString, I + 1, 1) <> "'" Then
                    boolQ = False
                    Mid(strVarString, I, 1) = " "
                Else
                    strVarString = Left(strVarString, I) & Mid(strVarString, I + 2)
                End If

            End If
        Next I

    End Sub

    ''' <summary>
    ''' D is "," when the connection settings use a comma separator and "." otherwise. With ",",
    ''' "1.234,5" becomes "1234,5". strVal is ByRef and receives the result as well.
    ''' </summary>
    Public Function unformatNumericVal(ByRef strVal As String) As String

        Dim I As Short
        Dim X As String
        Dim D As String

        ' Takes a formatted string, i.e. $(100,000.00) and turns it into a string like "-100000.00" for the purpose
        ' of storing it into a numeric variable.

        If Not ActiveConnections Is Nothing Then
            If ActiveConnections.CommaSeparator Then
                D = ","
            Else
                D = "."
            End If
        End If

        strVal = Trim(strVal)

        ' A trailing CR or a pair of parentheses both mark a negative number and are turned into a
        ' trailing minus. "$(100,000.00)" becomes "$(100,000.00-".
        If Right(strVal, 2) = "CR" Then
            strVal = Mid(strVal, 1, Len(strVal) - 2) & "-"
        End If
        If Right(strVal, 1) = ")" And InStr(strVal, "(") > 0 Then strVal = Mid(strVal, 1, Len(strVal) - 1) & "-"

        X = Left(strVal, 1)

        ' A leading minus or decimal character gets a zero digit, so "-.5" becomes "-0.5" and ".5"
        ' becomes "0.5".
        If X = "-" Then                         ' If it's just a minus sign, let it pass.

            If Mid(strVal, 2, 1) = D Then
                strVal = "-0" & Mid(strVal, 2)
            End If

            I = 2
        ElseIf X = D Then              ' Plus sign or decimal char
            strVal = "0" & strVal
            I = 2
        Else
            I = 1
        End If

        ' Drops every character except digits, D, and a minus in the first or last position.
        ' "$(100,000.00-" becomes "100000.00-".
        Do While I <= Len(strVal)
            If InStr("0123456789" & D, Mid(strVal, I, 1)) = 0 And Not (Mid(strVal, I, 1) = "-" And (I = 1 Or I = Len(strVal))) Then
                strVal = Left(strVal, I - 1) & Mid(strVal, I + 1)
            Else
                I = I + 1
            End If
        Loop

        ' A trailing minus moves to the front: "100000.00-" becomes "-100000.00".
        If Right(strVal, 1) = "-" Then
            strVal = "-" & Mid(strVal, 1, Len(strVal) - 1)
        End If


        ' Assigning 0 to the string yields "0".
        If strVal = "" Then strVal = 0

        unformatNumericVal = strVal

    End Function

    ' VB requires that keys to a collection be valid identifiers.
    ' Check for numeric, and prepend keys beginning with "_"
    ' Whole numbers pass unchanged, so an Integer still reads by position (m_ViewMarkers(j) in
    ' frmViewerCfg); other numeric text gets the "_" prefix.

    Public Function validKey(ByVal k As Object) As Object
        ' 12 stays 12, "1.5" becomes "_1.5", and "abc" is returned unchanged.
        If IsNumeric(k) Then
            If Not k Like "*[!0-9]*" Then
                validKey = k
            Else
                validKey = "_" & k
            End If
        Else
            validKey = k
        End If
    End Function
    ''' <summary>
    ''' Attaches img to the list view's header and sets each column's icon from its ImageKey.
    ''' "sortAsc" and "sortDesc" map to those keys' positions in img, and any other key gets no
    ''' image. A second loop attaches the list again and sends LVM_SETITEM once per column.
    ''' </summary>
    Public Sub showHeaderIcon(ByRef lvw As ListView, img As ImageList)
        ' Associate the imagelist with the header.
        Dim iSortAsc As Integer = -1
        Dim iSortDesc As Integer = -1
        Dim i As Integer
        ' An index stays -1 when img has no image with that key, so columns asking for it show
        ' none.
        For i = 0 To img.Images.Count - 1
            If StrComp(img.Images.Keys(i), "sortAsc", CompareMethod.Text) = 0 Then
                iSortAsc = i
            ElseIf StrComp(img.Images.Keys(i), "sortDesc", CompareMethod.Text) = 0 Then
                iSortDesc = i
            End If
        Next
        Dim hHwnd As IntPtr
        ' The header is its own child window; LVM_GETHEADER returns its handle.
        hHwnd = SendMessage(lvw.Handle, LVM_GETHEADER, 0, 0)
        SendMessage(hHwnd, HDM_SETIMAGELIST, 0, img.Handle.ToInt32)
        Dim newval As LVCOLUMN
        For i = 0 To lvw.Columns.Count - 1
            newval.mask = LVCF_FMT Or LVCF_IMAGE
            ' Note: It's LVCFMT_BITMAP_ON_RIGHT to place
            ' the image on the right side of the text!
            Select Case lvw.Columns(i).TextAlign
                Case HorizontalAlignment.Left
                    newval.fmt = &H1000
                Case HorizontalAlignment.Right
                    newval.fmt = 1
                Case HorizontalAlignment.Center
                    newval.fmt = &H1002
            End Select
            newval.fmt = newval.fmt Or LVCFMT_IMAGE
            If StrComp(lvw.Columns(i).ImageKey, "sortAsc", CompareMethod.Text) = 0 Then
                newval.iImage = iSortAsc
            ElseIf StrComp(lvw.Columns(i).ImageKey, "sortDesc", CompareMethod.Text) = 0 Then
                newval.iImage = iSortDesc
            Else
                newval.iImage = -1
            End If
            ' The mask names only format and image, so these zeroed fields are not applied.
            newval.cchTextMax = 0
            newval.cx = 0
            newval.iOrder = 0
            newval.iSubItem = 0
            newval.pszText = 0
            SendMessage(lvw.Handle, LVM_SETCOLUMN, i, newval)
        Next

        Dim hHeader As IntPtr
        hHeader = SendMessage(lvw.Handle, LVM_GETHEADER, 0, 0)
        SendMessage(hHeader, HDM_SETIMAGELIST, 0, img.Handle.ToInt32)
        Dim sInfo As LVITEM
        For i = 0 To lvw.Columns.Count - 1
            sInfo.Mask = 17
            sInfo.Image = i
            sInfo.SubItem = 1
            sInfo.Item = 0
            sInfo.State = 0
            sInfo.StateMask = 0
            sInfo.Text = "testXX"
            sInfo.TextMax = 10
            sInfo.Indent = 1
            SendMessage(lvw.Handle, LVM_SETITEM, i, sInfo)
        Next i

    End Sub

    ''' <summary>
    ''' Uppercases only ASCII a–z and leaves other characters as they are, so "abcé1" becomes
    ''' "ABCé1". val must not be Nothing; fmt400 turns Nothing into "" before calling.
    ''' </summary>
    Public Function Ucase400(ByVal val As String) As String
        Dim t As Char() = val.ToCharArray
        For i As Integer = 0 To t.Length - 1
            If LcaseAlpha.Contains(t(i)) Then
                t(i) = UCase(t(i))
            End If
        Next
        Return New String(t)
    End Function

    Public ReadOnly Property ViewPointTempFolder() As String
        Get
            ' Created on first read and cached. Directory.CreateDirectory does nothing if the
            ' folder exists, and later reads return the cached path without checking again.
            If mvarViewPointTempFolder = "" Then
                Dim tempFolder As String = System.IO.Path.GetTempPath & "ViewPoint\"
                System.IO.Directory.CreateDirectory(tempFolder)
                mvarViewPointTempFolder = tempFolder
            End If

            ViewPointTempFolder = mvarViewPointTempFolder
        End Get
    End Property

    ''' <summary>
    ''' Creates an empty file in the same temp subfolder and returns its full path. The name is the
    ''' prefix followed by a random name.
    ''' </summary>
    Public Function CreateTempFile(ByVal sPrefix As String) As String
        ' Create a temporary file for the caller and
        ' return the string containing its full path.
        Dim tempFolder As String = ""
        CreateTempFile = ""

        tempFolder = System.IO.Path.GetTempPath & "ViewPoint\"
        System.IO.Directory.CreateDirectory(tempFolder)
        CreateTempFile = System.IO.Path.GetRandomFileName

        Select Case sPrefix
            ' GetRandomFileName returns an 8.3 name such as "abcdefgh.xyz". For these prefixes its
            ' four-character extension is replaced, so "RPT" yields "RPTabcdefgh.RPT".
            Case "DBF", "RPT", "GSP"  ' Direct path to be sent to ViewPoint, so append .EXT to the file name
                CreateTempFile = CreateTempFile.Substring(0, CreateTempFile.Length - 4)
                CreateTempFile = CreateTempFile & "." & sPrefix
        End Select

        CreateTempFile = sPrefix + CreateTempFile       '   to mimic GetTempFileName
        CreateTempFile = tempFolder + CreateTempFile
        ' The file is created and closed immediately, so it exists with zero length when the path
        ' is returned.
        System.IO.File.Create(CreateTempFile).Close()

    End Function

    ''' <summary>
    ''' Rejects a directory name that is blank, ends in a space or dot, contains " / \ : | &lt; &gt;
    ''' * ? or a character below 32, or is a reserved device name. Device names match exactly and
    ''' ignore case, so "CON" fails but "con.txt" passes.
    ''' </summary>
    Private Function EvalFileName(ByVal Name As String) As Boolean

        Dim I As Integer

        EvalFileName = True

        If Len(Trim(Name)) = 0 Then
            EvalFileName = False
            Exit Function
        End If

        Select Case Right(Name, 1)

            Case " ", "."
                EvalFileName = False
                Exit Function

        End Select

        Dim illegalChars As String
        illegalChars = """/\:|<>*?"

        For I = 0 To 31
            illegalChars = illegalChars & Chr(I)
        Next

        For I = 1 To Len(Name)
            If InStr(1, illegalChars, Mid(Name, I, 1)) > 0 Then
                EvalFileName = False
                Exit Function
            End If
        Next I

        ' It's illegal if it's a reserved file name.

        Select Case LCase(Name)

            Case "con", "prn", "aux", "clock$", "nul"
                EvalFileName = False
                Exit Function

        End Select

        For I = 1 To 9
            Select Case LCase(Name)
                Case "com" & I, "lpt" & I
                    EvalFileName = False
                    Exit Function
            End Select
        Next

    End Function

    ''' <summary>
    ''' Removes the "/SETVAR(...)" section from strCMD and stores its pairs. For "/SETVAR((&amp;A
    ''' 'x')(B 2)) rest" it stores "&amp;A" = "x" and "&amp;B" = "2" at slots 1 and 2 and leaves
    ''' "rest". The search is case-insensitive, but the section must be present: with loc 0 Left
    ''' gets length -1 and throws.
    ''' </summary>
    Public Sub ExtractSetvars(ByRef strCMD As String)

        Dim strTemp As String
        Dim ok, haveQuote As Boolean
        Dim chKey, chVal As String
        Dim loc, nQuotes, iSpaces As Short
        Dim keyLen As Short
        Dim leadPart As String

        loc = InStr(UCase(strCMD), "/SETVAR(")

        leadPart = Left(strCMD, loc - 1)

        ' Skips the eight characters of "/SETVAR(" so scanning starts at the first pair's "(".
        strCMD = Mid(strCMD, loc + 8)

        Do While Not ok

            loc = 1  ' Start the search for expressions on the expression.
            nQuotes = 0

            Do While loc < Len(strCMD)
                strTemp = Mid(strCMD, loc, 1)
                Select Case strTemp

                    Case "("

                        ' nQuotes counts parenthesis depth. A ")" at depth 0 is the section's
                        ' closing parenthesis, which drives it negative and ends the outer loop.
                        nQuotes = nQuotes + 1

                    Case ")"

                        nQuotes = nQuotes - 1
                        If nQuotes <= 0 Then
                            Exit Do
                        End If

                    ' Skips a quoted value up to a closing quote that is not doubled, so
                    ' parentheses inside quotes are not counted.
                    Case "'", """"

                        Do
                            loc = loc + 1
                            If Mid(strCMD, loc, 1) = strTemp And Mid(strCMD, loc + 1, 1) <> strTemp Then Exit Do
                            If loc >= Len(strCMD) - 2 Then Exit Do
                        Loop

                End Select ' Select
                loc = loc + 1 ' Increment location
            Loop ' While Loc < Len(sTemp)

            If nQuotes = 0 Then  'Alright, it looks like we got a name/value pair.

                strTemp = Trim(Mid(strCMD, 1, loc))
                ' Strips the pair's parentheses and appends a space, so the key always ends at a
                ' space. "(&A)" alone gives key "&A" and an empty value.
                strTemp = Trim(Mid(strTemp, 2, Len(strTemp) - 2)) & " "
                If Not Left(strTemp, 1) = "&" Then
                    strTemp = "&" + strTemp
                End If
                ' iSpaces is local and starts at 0, so each call renumbers from slot 1, and ReDim
                ' Preserve resizes both arrays to the new count.
                iSpaces = iSpaces + 1
                ReDim Preserve arrPassedVars(iSpaces)
                ReDim Preserve arrpassedVals(iSpaces)
                keyLen = InStr(strTemp, " ") - 1
                chKey = Ucase400(Mid(strTemp, 1, keyLen))
                arrPassedVars(iSpaces) = Ucase400(chKey) ' Uppercase the VAR name.
                chVal = Trim(Mid(strTemp, keyLen + 1))
                arrpassedVals(iSpaces) = StripQuotes(chVal)

            End If

            strCMD = LTrim(Mid(strCMD, loc + 1))

            If nQuotes < 0 Then
                ok = True
                Exit Do
            End If

        Loop

        strCMD = leadPart & strCMD

    End Sub

    ''' <summary>
    ''' True when sFile exists and its length exceeds iMinSize. With the default -1 an empty file
    ''' counts; with 0 it does not. Nothing returns False.
    ''' </summary>
    Public Function FileDoesExist(ByVal sFile As String, Optional ByVal iMinSize As Int16 = -1) As Boolean
        If sFile Is Nothing Then Return False
        '' check for access to network related stuff.  We were long running here when the network is down.
        My.Computer.FileSystem.CurrentDirectory = Application.StartupPath

        If My.Computer.FileSystem.FileExists(sFile) Then
            '' there are cases where the file is still being created.  If you check for this and
            '' just return no you are in a whole heap of trouble because nothing else behaves
            '' like this, everything else assumes that if it exists, it is complete.
            If CInt(FileLen(sFile)) > iMinSize Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
End Module
