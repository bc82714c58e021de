' Provides text helpers for script lines: reading lines out of a multi-line edit control by window
' handle, stripping surrounding quotes, building tab runs, and deciding whether a match of a
' variable name in an upper-cased line is a real variable reference. GetLine calls GetCharFromLine
' to turn a line number into a character offset, and LineLenX to get that line's length, before it
' sends EM_GETLINE through CyvoTec.SendMessage. IsAVar returns its verdict and also moves
' intStrBeg through ByRef.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module modParser
	
	Public ParseLocal As Boolean
	Public m_hwnd As Integer
	
	''' <summary>
	''' Win32 edit-control and window message numbers used with SendMessage; WM_SETTEXT is &amp;HC.
	''' </summary>
	Public Const WM_SETTEXT As Short = &HCS
	Public Const EM_GETLINECOUNT As Short = 186
	Public Const EM_GETLINE As Short = 196
	Public Const EM_LINEINDEX As Short = 187
	Public Const EM_LINELENGTH As Short = 193
	Public Const WM_GETFONT As Short = 49
	Public Const WM_SETFONT As Short = 48
	Public Const HWND_BOTTOM As Short = 1
	
	''' <summary>
	''' Strips one pair of matching single or double quotes from a value longer than two characters,
	''' so "'ab'" becomes "ab" and "''" is kept. Because Str is ByRef, the caller's variable is
	''' changed as well.
	''' </summary>
	Private Function removeQuotes(ByRef Str As String) As String
		Dim StrL, StrR As String
		
		If Len(Str) > 2 Then
			StrL = VB.Left(Str, 1)
			StrR = VB.Right(Str, 1)
			If StrComp(StrL, "'") = 0 Or StrComp(StrL, """") = 0 Then
				If StrComp(StrR, StrL) = 0 Then
					Str = Mid(Str, 2, Len(Str) - 2)
				End If
			End If
		End If
		removeQuotes = Str
	End Function
	
	Public Function GetCharFromLine(ByRef hwnd As Integer, ByRef LineIndex As Integer) As Integer
		GetCharFromLine = CyvoTec.SendMessage(hwnd, EM_LINEINDEX, LineIndex, 0)
	End Function

    Public Function GetLine(ByRef hwnd As Integer, ByRef LineIndex As Integer) As String
        Dim buffer() As Byte
        Dim LineLen As Integer

        Dim LineNum As Integer
        ' EM_LINEINDEX turns the line number into a character offset, because EM_LINELENGTH
        ' expects a character position and not a line number.
        LineNum = GetCharFromLine(hwnd, LineIndex)

        LineLen = LineLenX(hwnd, LineNum)

        ' A length of 0 or less leaves the function without assigning a result, so it returns
        ' Nothing.
        If (LineLen = 1) Then
            LineLen = 2
        ElseIf (LineLen < 1) Then
            Exit Function
        End If
        ' The buffer holds LineLen+1 bytes. EM_GETLINE reads its capacity from the first word of
        ' the buffer, so that is written as low byte then high byte; for example, 300 gives bytes
        ' 44 and 1.
        ReDim buffer(LineLen)
        buffer(0) = LineLen And 255
        buffer(1) = (LineLen \ 256) And 255
        LineLen = CyvoTec.SendMessage(hwnd, EM_GETLINE, LineIndex, buffer(0))
        ' The bytes are decoded as UTF-16 and converted to wide characters. The text is then cut
        ' to the count that EM_GETLINE returned.
        GetLine = VB.Left(StrConv(System.Text.Encoding.Unicode.GetString(buffer), VbStrConv.Wide), LineLen)
    End Function

    Public Function LineLenX(ByRef hwnd As Integer, ByRef CharPos As Integer) As Integer
        LineLenX = CyvoTec.SendMessage(hwnd, EM_LINELENGTH, CharPos, 0)
    End Function
	
	Private Function DWord(ByRef wHi As Short, ByRef wLo As Short) As Integer
		If (wHi And &H8000) Then
			DWord = ((wHi And &H7FFF) * 65536) Or (wLo And &HFFFF) Or (&H80000000)
		Else
			
			DWord = (wHi * 65536) Or (wLo And &HFFFF)
		End If
	End Function
	
	''' <summary>
	''' Returns cnt tab characters, so 3 gives three tabs. A cnt of 0 or less skips the loop and
	''' returns Nothing.
	''' </summary>
	Public Function addTabs(ByRef cnt As Short) As String
		Dim i As Short
		For i = 1 To cnt
			addTabs = addTabs & VB.vbTab
		Next 
	End Function
	
	''' <summary>
	''' Returns True when UCaseVar found at intStrBeg in UCaseStr is a standalone variable
	''' reference. It returns False when the match is followed by an identifier character, lies
	''' inside quotes without a preceding "&amp;", follows "&amp;" or "_", or sits inside an extra
	''' bracket within SETVAR(. In each case intStrBeg is moved so the caller can continue scanning.
	''' </summary>
	Public Function IsAVar(ByRef UCaseStr As String, ByRef intStrBeg As Short, ByRef UCaseVar As String) As Boolean
		Dim Lett, cnt, i As Short
		Dim Subj As Short, SU As String
        Dim StrQt As String
        Dim tmp As String

        ' Checks the character right after the match, or a space when the match ends the line, to
        ' reject matches that are only the front of a longer name.
        If VB.Len(UCaseStr) >= (intStrBeg + VB.Len(UCaseVar)) Then
            tmp = VB.Mid(UCaseStr, intStrBeg + VB.Len(UCaseVar), 1)
        Else
            tmp = " "
        End If

        If (InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789#@$_§ÆØÅÄÖ£¥ÃÕÑàÐ", tmp) > 0) Then
            Lett = -1
            intStrBeg = intStrBeg + 1
        Else
            Lett = 0
            ' Scans up to the match position, toggling Lett when a quote opens and closes with the
            ' same quote character, so Lett ends as -1 only if the match lies inside an open
            ' string.
            For i = 1 To intStrBeg
                SU = VB.Mid(UCaseStr, i, 1)

                If SU = "'" Or SU = """" Then
                    If Not Lett Then
                        StrQt = SU
                        Lett = -1
                    Else
                        If SU = StrQt Then Lett = 0
                    End If
                End If
            Next

            If Lett Then
                ' Inside a string, a variable preceded by "&" still counts. The start moves back
                ' one and "&" is added to UCaseVar so the caller covers the "&" too.
                If intStrBeg > 1 And VB.Mid(UCaseStr, intStrBeg - 1, 1) = "&" Then
                    Lett = 0
                    intStrBeg = intStrBeg - 1
                    UCaseVar = "&" & UCaseVar
                Else
                    intStrBeg = intStrBeg + 1
                End If
            Else
                If intStrBeg > 1 Then
                    SU = VB.Mid(UCaseStr, intStrBeg - 1, 1)
                    If SU = "&" Then
                        Lett = -1
                        intStrBeg = intStrBeg + 1
                    ElseIf SU = "(" Then
                        cnt = 1
                        ' Finds the last "SETVAR(" starting before the match. If it starts at
                        ' position 1, cnt stays 1 and the bracket check is skipped.
                        Subj = InStr(UCaseStr, "SETVAR(")
                        Do While Subj > 0 And cnt < intStrBeg
                            If Subj < intStrBeg Then cnt = Subj
                            Subj = InStr(Subj + 1, UCaseStr, "SETVAR(")
                        Loop
                        If cnt > 1 Then
                            ' Counts brackets from just after "SETVAR(". In "Y=SETVAR(F(X)" with X
                            ' at 12, SETVAR( is at 3, so the scan covers F and "(" at 10 and 11,
                            ' leaves Subj at 1, and X is rejected.
                            cnt = cnt + 7
                            Subj = 0
                            Do While cnt < intStrBeg
                                SU = VB.Mid(UCaseStr, cnt, 1)
                                If SU = "(" Then
                                    Subj = Subj + 1
                                ElseIf SU = ")" Then
                                    Subj = Subj - 1
                                End If
                                cnt = cnt + 1
                            Loop
                            If Subj = 1 Then
                                Lett = -1
                                intStrBeg = intStrBeg + Len(UCaseVar) - 1
                            End If
                        End If
                    End If
                End If
            End If

            If (Not Lett And intStrBeg > 1) Then
                If VB.Mid(UCaseStr, intStrBeg - 1, 1) = "_" Then
                    Lett = -1
                    intStrBeg = intStrBeg + Len(UCaseVar) + 1
                End If
            End If
        End If

        ' Lett is -1 or 0, so Not turns -1 into False and 0 into True.
        IsAVar = Not Lett
    End Function
End Module
