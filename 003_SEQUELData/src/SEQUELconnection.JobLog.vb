' Requests host-side work for a SEQUELconnection by writing fixed-width text commands into a
' parameter area (PgmParm, or aDataParm as EBCDIC bytes), running CallPgm, and reading the reply
' back from that area or from a data queue through DQSndRcvBin. Job-log access goes through
' VPTJMsg with a 20-character request. GetJobLog splits the reply into header-plus-text records,
' and GetExitMsg scans them in batches of 25 to choose one message. GetUserDft fills UserDefault
' from fixed offsets in an EBCDIC record and uses the class field cs to print a raw dump only when
' sCurrentSystem changes. Each request method writes its request, then calls CallPgm, then reads
' the reply, in that order.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports SEQUEL.Common
Imports SEQUEL.Data.Ado
Imports SEQUEL.Data.InputParameter
Imports Connection = SEQUEL.Data.Ado.Connection
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class SEQUELconnection
	Inherits MarshalByRefObject
	
	' Members for object operation
	Private cs As String
	
	' Return Special Values
	Public Function GetSpecialValues() As String
		' The command name is padded to ten characters, as in the other CallPgm requests here; the
		' result is what GetPgmParm yields for a length of 127.
		Const cx_Padded As String = "GETVALS   "
		PgmParm = cx_Padded
		Dim clrtn As String = "Missing"
		CallPgm(clrtn)
		Return GetPgmParm(127)
	End Function
	
	''' <summary>
	''' Asks the host for edit masks for a numeric field and unpacks the reply, a sequence of
	''' records each made of a three-digit length followed by that many characters. With no edit
	''' code, records 0 to 4 come back as a String array. With an edit code, only the first record
	''' is read and returned as a String, so callers must check the returned type.
	''' </summary>
	Public Function GetEditMask(ByRef FldLen As Short, ByRef FldDec As Short, Optional ByRef EditCode As String = "") As Object
		Dim clrtn As String
        Dim csEDIT(5) As String
		' This local cs shadows the class field of the same name. The edit code is padded or cut
		' to exactly two characters, so a missing code becomes two blanks and selects the
		' five-mask reply.
		Dim cs As String = Left(EditCode & "  ", 2)
        Dim nElements As Short
		
		If cs = "  " Then
			nElements = 4
		Else
			nElements = 0
		End If
        ' Length and decimals become two digits each, and values above 99 keep only their last two
        ' digits. For example, FldLen 7, FldDec 2 and no code give "IPDEDIT   0702  ".
        clrtn = "IPDEDIT   " & Right("00" & CStr(FldLen), 2) & Right("00" & CStr(FldDec), 2) & cs
        PgmParm = clrtn
        Dim clrtnx As String = "Missing"
        CallPgm(clrtnx)
        clrtn = GetPgmParm(256)
        Dim nLen As Short
        Dim nPos As Short = 1
        ' Trace: a reply starting "003ABC000" yields "ABC" for element 0 and moves nPos from 1 to
        ' 7. The zero length there yields "" and moves nPos to 10. Slot 5 of csEDIT is never
        ' filled.
        For nIdx As Short = 0 To nElements
            nLen = CShort(Mid(clrtn, nPos, 3))
            If nLen > 0 Then
                csEDIT(nIdx) = Mid(clrtn, nPos + 3, nLen)
            Else
                csEDIT(nIdx) = ""
            End If
            nPos = nPos + nLen + 3
        Next nIdx
        If nElements = 0 Then
            GetEditMask = csEDIT(0)
        Else
            GetEditMask = VB6.CopyArray(csEDIT)
        End If
		
	End Function
	
    ''' <summary>
    ''' Returns the library names matching Filter, gathered from one or more reply buffers. Each
    ''' buffer holds a four-digit entry count followed by ten-character names. On the success paths
    ''' the list always ends with an extra empty string, and a queue read that returns nothing gives
    ''' a list holding only that empty string.
    ''' </summary>
    Public Function GetLibrariesNow(ByRef Filter As String) As List(Of String)
        ' Layout: "QSYS" padded to ten, then Filter padded or cut to ten, then "*LIB" padded to
        ' twenty. Below, this is prefixed by the ten-character command name NAMLIST.
        Dim sCMD As String = "QSYS      " & Left(Filter & "          ", 10) & "*LIB                "
        Dim i As Short
        Dim nEntCnt As Object
        Dim sEntry, sLib, sTxt, sLibs As String
        Dim bqDataParm(DQDataLength) As Byte
        Dim nIdx As Integer
        Dim nEntLen As Integer = 10
        Dim j As Short
        Dim libList As New Generic.List(Of String)
		
        GC.Collect()
        sDQKey = "NAMLIST"
        sLib = "NAMLIST   " & sCMD
        ConvertToEBCDICBytes(sLib, aDataParm, 0)
        Dim lrtn As String = "Missing"
        CallPgm(lrtn)
        ' Parsing happens only when the first aReturn byte is 64. Any other value falls through to
        ' End Function, which returns Nothing.
        If aReturn(0) <> 64 Then
        Else
            sLib = ConvertEBCDICarray(aDataParm, 0, 4)
            ' A numeric count at the start of aDataParm means the names came back inline. In that
            ' case its first 256 bytes are copied and nIdx stays 0, so the loop below runs exactly
            ' once. Otherwise the names are read from the data queue under key NAMLIST.
            If IsNumeric(sLib) Then
                VPConnector.CopyMemory(bqDataParm(0), aDataParm(0), 256)
            Else
                DQSndRcvBin("R", sDQKey, bqDataParm, nIdx, False)
                If nIdx = 0 Then
                    libList.Add("")
                    Return libList
                End If
            End If
            Do
                j = 4
                ' Trace: the buffer "0002QGPL      MYLIB     " gives two entries, read from
                ' offsets 4 and 14, which become "QGPL" and "MYLIB" after RTrim. Blank entries are
                ' skipped.
                nEntCnt = CShort(ConvertEBCDICarray(bqDataParm, 0, 4))
                For i = 1 To CShort(nEntCnt)
                    sLibs = ConvertEBCDICarray(bqDataParm, j, nEntLen)
                    sLibs = RTrim(sLibs)
                    If UpgradeSupport.lenb(sLibs) > 0 Then
                        Try
                            libList.Add(sLibs)
                        Catch
                        End Try
                    End If
                    j = j + nEntLen
                Next i
                ' Another buffer is read from the queue while the previous read returned data. A
                ' read leaving nIdx at 0 ends the loop.
                If nIdx > 0 Then
                    DQSndRcvBin("R", sDQKey, bqDataParm, nIdx, False)
                End If
            Loop Until nIdx = 0

            'need to figure out how many libraries returned
            libList.Add("")
            Return libList
        End If
    End Function

	''' <summary>
	''' Fetches up to lMsGCnt job-log entries through VPTJMsg. Each entry comes back as an
	''' eleven-character header followed by the message text. In the header, the first two
	''' characters are the message type and the next nine are the marker that GetExitMsg reads from
	''' position 3. Forward reads send direction N and backward reads send P. A numeric marker above
	''' zero selects request kind 2; anything else selects kind 1.
	''' </summary>
	Public Function GetJobLog(ByVal StartMrk As String, ByVal flgMsgSeq As JobLogSequence, ByVal lMsGCnt As Short) As String()
		Dim strSeq As String
        Dim sSeq As String
        Dim sMsgCnt As String
        If Val(StartMrk) > 0 Then
            strSeq = "2 "
        Else
            strSeq = "1 "
        End If
		
		If flgMsgSeq = JobLogSequence.Forward Then
            sSeq = "N"
        Else
            sSeq = "P"
			'If no current value then get last
			If Val(StartMrk) = 0 Then StartMrk = "J"
		End If

		' The count is sent as three digits. Zero becomes 050, and values above 999 keep only
		' their last three digits.
		sMsgCnt = Right("000" & CStr(lMsGCnt), 3)
		If sMsgCnt = "000" Then sMsgCnt = "050"

        Dim lrtnL, lrtnO, nLenM As Short
        Dim csPrmL As String
        Dim lrtnx As String
        ' csPrms starts with one more slot than the requested count and grows by ten whenever more
        ' records arrive.
        Dim csPrms(CInt(sMsgCnt)) As String
		' Trace: StartMrk "123", Forward and 25 give "2 000000123025N02000". Backward with no
		' marker gives "1 00000000J025P02000".
		csPrmL = strSeq & Right("000000000" & StartMrk, 9) & sMsgCnt & sSeq & Right("00000" & CStr(2000), 5)
        Dim length As Integer
        VPTJMsg(csPrmL, lrtnx, Nothing)
		length = Len(lrtnx)
		lrtnO = 0
		lrtnL = 1
		Do While lrtnL < length
            ' Each record is 11 header characters, a four-digit text length, then the text. For
            ' example, "02000000123" + "0005" + "Hello" becomes "02000000123Hello", and the next
            ' record starts 20 characters later. A zero or non-numeric length ends parsing.
            nLenM = CShort(Val(Mid(lrtnx, lrtnL + 11, 4)))
			If nLenM > 0 Then
				If lrtnO > UBound(csPrms) Then
					ReDim Preserve csPrms(lrtnO + 10)
				End If
				csPrms(lrtnO) = Mid(lrtnx, lrtnL, 11) & Mid(lrtnx, lrtnL + 15, nLenM)
				lrtnO = lrtnO + 1
				lrtnL = lrtnL + 15 + nLenM
			Else
				lrtnL = length
			End If
		Loop 
        ' With no records lrtnO is 0, so the array is cut to an upper bound of -1 and comes back
        ' empty.
        ReDim Preserve csPrms(lrtnO - 1)
        GetJobLog = VB6.CopyArray(csPrms)
	End Function

    ''' <summary>
    ''' Request kind 3 asks for one entry at MrkValue. The raw VPTJMsg reply is returned unparsed.
    ''' </summary>
    Public Function GetJobLogMsg(ByRef MrkValue As String) As String
        Dim csPrmL As String
        Dim lrtnx As String
        csPrmL = "3 " & Right("000000000" & MrkValue, 9) & "001N" & Right("00000" & CStr(2000), 5)
        VPTJMsg(csPrmL, lrtnx, Nothing)
        Return lrtnx
    End Function

	Public Function GetJobLogRcvMsg(ByRef MrkValue As String) As String
        Dim csPrmL, lrtnx As String
        Dim bXdata(DQDataLength) As Byte

        ' Request kind 4 has the same layout as kind 3 but also passes a byte buffer to VPTJMsg.
        ' Only the string reply is returned; bXdata is dropped.
        csPrmL = "4 " & Right("000000000" & MrkValue, 9) & "001N" & Right("00000" & CStr(2000), 5)
        VPTJMsg(csPrmL, lrtnx, bXdata)
        Return lrtnx
	End Function
	
	''' <summary>
	''' Scans the job log in batches of 25 to pick one entry. Candidates are the last type 01 or 15
	''' entry seen, a saved type 02 entry standing in for certain texts, or, when srchKey is given,
	''' the entry containing it. "*LAST" starts a backward read with no marker; any other MrkValue
	''' starts forward from that marker. The result is "" or "V" + marker + entry; e.g.
	''' "15000000456Query not created" gives "V00000045615000000456Query not created".
	''' </summary>
	Public Function GetExitMsg(ByRef MrkValue As String, Optional ByVal srchKey As String = "") As String
        Dim lrtnValue As String
        Dim csPrms() As String
		Dim nL As Short
		Dim csMrk As String
		Dim csLogLine As String
		Dim csMsgId As String
        Dim nSNDMSGTxt, nLastMsg As Short
        Dim csMsgLogLine As String
        Dim nMon As Boolean
		Dim seq As JobLogSequence
		
		'make first call to GetJobLog
		If MrkValue = "*LAST" Then
			csMrk = CStr(0)
			seq = JobLogSequence.Backward
		Else
			csMrk = MrkValue
			seq = JobLogSequence.Forward
		End If
		
		'The loop is looking in the job log for some message given some mark.  The entries are saved and
		'maybe searched for some key.
        Do
			'Calll the job log and get the next 25 lines from the log
			csPrms = GetJobLog(csMrk, seq, 25)
			' Starting with the first record, find lines in the job log
			' that look like each of the sndpgmmsg calls that we've done
            nL = 0
			'if no lines returned exit loop
            If UBound(csPrms) < 1 Then
                Exit Do
            End If
            If seq = JobLogSequence.Backward Then
                'if searching backwards from the end then find the last program message
                Do While (Left(csPrms(nL), 2) <> "08" Or InStr(1, csPrms(nL), "VPTJMSG", CompareMethod.Text) > 0) And nL < UBound(csPrms)
                    nL = nL + 1
                Loop
                csMrk = Mid(csPrms(nL), 3, 9)
            End If
            'look in everything returned from search of job log starting with last record found.
            Do
                ' Forward scanning advances before reading, so entry 0, the record at the starting
                ' marker, is never examined. Backward scanning walks down toward index 0 and stops
                ' there.
                If seq = JobLogSequence.Forward Then
                    nL = nL + 1
                ElseIf nL > 0 Then
                    nL = nL - 1
                End If
                csLogLine = csPrms(nL) 'csPrms is array of log entried 25, starting at MrkValue, then 24 more in desired sequence
                csMsgId = Left(csLogLine, 2)
                'find last program message
                If csMsgId = "02" And Mid(csLogLine, 12, 40) <> "Query definition template  not valid." Then
                    If nSNDMSGTxt = 0 Then
                        nSNDMSGTxt = nL
                        csMsgLogLine = ""
                    ElseIf Mid(csPrms(nSNDMSGTxt), 12) <> Mid(csLogLine, 12) Then
                        nSNDMSGTxt = nL
                        csMsgLogLine = ""
                    End If
                End If
                'find the last escape message
                If csMsgId = "01" Or csMsgId = "15" Then
                    nLastMsg = nL
                    csMsgLogLine = csLogLine
                End If
                'was error call to VPTJMSG
                If csMsgId = "08" Then
                    nMon = True
                End If
                ' With a search key, a matching entry ends both loops. Every non-matching entry
                ' clears csLogLine and the saved escape line, so only a match or an empty result
                ' can remain.
                If srchKey.Length > 0 Then
                    If csLogLine.Contains(srchKey) Then
                        nMon = True
                    Else
                        csLogLine = ""
                        csMsgLogLine = ""
                    End If
                End If
            Loop Until nL = UBound(csPrms) Or nL = 0 Or nMon

            'was looking for most recent CMP or INQ message - if not error, escape or end of app msg in job log
            ' If we've looked at all 25 lines without finding it, look at 25 more lines.
            ' If we get all 25 and there's no MON, grab what we can anyway.
            If nL < 25 Then
                nMon = True
            End If
            'Loop until not searching for monitor or error
        Loop Until nMon

        'if an exception was found in the job log use it...
        If csMsgLogLine <> "" Then
            csLogLine = csMsgLogLine
        End If

        ' And binds tighter than Or here. So the template-invalid and VPTJMSG request texts are
        ' replaced by the saved type 02 entry whatever their type, while the two texts checked
        ' with the "15" prefix need type 15.
        If nSNDMSGTxt > 0 Then
            'see if escape message is actually a querey monitor message
            If Left(csLogLine, 2) = "15" And (Mid(csLogLine, 12, 15) = "Unmonitored exc" Or Mid(csLogLine, 12, 15) = "Query not creat") Or (Mid(csLogLine, 12, 40) = "Query definition template  not valid." Or Mid(csLogLine, 12, 43) = "Client request - run program *LIBL/VPTJMSG.") Then
                csLogLine = csPrms(nSNDMSGTxt)
            End If
        End If

        ' End of loop - everything looped through, a message was found, endpgm found, or loop error condition
        If csLogLine = "" Then
            GetExitMsg = ""
        Else
            'The job log message line returned will always have the messageserial as the 1st item in return string
            csMrk = Mid(csLogLine, 3, 9)
            'strmatch is same as serial so just put V in beginning header and use csLogLine
            GetExitMsg = "V" & csMrk & csLogLine
        End If
    End Function

    ''' <summary>
    ''' Maps two-character job-log type codes to names, and several codes share a name. Any other
    ''' code comes back with its digits, e.g. "99" gives "Message Type 99".
    ''' </summary>
    Public Function ConvertMsgType(ByRef strMsgTyp As String) As String
        Select Case strMsgTyp
            Case "01"
                ConvertMsgType = "Completion"
            Case "02"
                ConvertMsgType = "Diagnostic"
            Case "04"
                ConvertMsgType = "Informational"
            Case "05"
                ConvertMsgType = "Inquiry"
            Case "06"
                ConvertMsgType = "Inquiry - Sender Copy"
            Case "08", "10"
                ConvertMsgType = "Request"
            Case "15"
                ConvertMsgType = "Escape"
            Case "14"
                ConvertMsgType = "Notify"
            Case "21", "22", "23", "24", "25"
                ConvertMsgType = "Reply"
            Case Else
                ConvertMsgType = "Message Type " & strMsgTyp
        End Select
    End Function

	''' <summary>
	''' Copies the start of aDataParm into the caller's array, capped at 1024 bytes. aReturn here is
	''' the parameter, which must hold at least the copied length; lrtnLen is left unchanged.
	''' </summary>
	Friend Sub GetPgmParmA(ByRef aReturn() As Byte, ByRef lrtnLen As Short)
		Dim nLen As Integer
		If lrtnLen > 1024 Then
			nLen = 1024
		Else
			nLen = lrtnLen
		End If
        VPConnector.CopyMemory(aReturn(0), aDataParm(0), nLen)
    End Sub
	
	''' <summary>
	''' Reads the current user's General/Email registry value through modCommon.
	''' </summary>
	Public Sub GetEmail(ByRef sEmail As String)
        sEmail = modCommon.GetCurrentUserRegValue("General", "Email", True)
    End Sub
	
	''' <summary>
	''' Duplicates are not checked, so the same EventTarget can fill several slots, and a target of
	''' 0 leaves its slot looking free.
	''' </summary>
	Public Sub CancelAsyncFunction(ByRef EventTarget As Integer)
		Dim i As Short
        Dim lFnd As Boolean
		For i = 0 To UBound(VPConnector.CancelEventArray)
			' The first free (zero) slot receives EventTarget. Only when none is free is slot 0
			' overwritten.
			If VPConnector.CancelEventArray(i) = 0 Then
				VPConnector.CancelEventArray(i) = EventTarget
				lFnd = True
				Exit For
			End If
		Next 
		If lFnd = False Then
			VPConnector.CancelEventArray(0) = EventTarget
		End If
	End Sub
	
	''' <summary>
	''' Logs, runs DisconnectDelete, and only then closes mvarADOConnection2 if its State is
	''' nonzero, dropping the reference whenever it was set.
	''' </summary>
	Protected Sub Disconnect()
		Dim sMsg As String

        sMsg = "SEQUELconnection_Disconnect: ending connection to " & sCurrentSystem
		VPConnector.DebugPrint(sMsg, True)

        Call DisconnectDelete()
		
		If Not mvarADOConnection2 Is Nothing Then
            If mvarADOConnection2.State Then
                mvarADOConnection2.Close()
            End If
            mvarADOConnection2 = Nothing
        End If

        Try
            If VPConnector.Connections IsNot Nothing Then
                If ShowTrayIcon Then
                End If
            End If
        Catch
        End Try
		
	End Sub
	
    ''' <summary>
    ''' Loads UserDefault from a defaults record whose fields sit at fixed zero-based offsets. The
    ''' record is first read from the data queue under "VPTINIT   SQDFT ". If nothing is waiting,
    ''' GETDFT *CURRENT is run and the queue is read under the GETDFT key, then under the first key
    ''' again. When either of the first two reads returns data, the entries left under the first key
    ''' are flushed.
    ''' </summary>
    Public Sub GetUserDft()
		' VPTINIT    SQDFT
		Dim sMsg As String
        Dim cReturn(DQDataLength) As Byte
        Dim nBufInxI As Integer
        Dim lrtn As String
		
		' Initialize system connection info to default
		DQSndRcvBin("R", "VPTINIT   SQDFT ", cReturn, nBufInxI, False)
		If nBufInxI = 0 Then
			' Get system connection info from product library
            ConvertToEBCDICBytes("GETDFT    *CURRENT  ", aDataParm, 0)
            lrtn = "Missing"
            CallPgm(lrtn)
		End If
		If nBufInxI = 0 Then
			DQSndRcvBin("R", "          GETDFT", cReturn, nBufInxI, False)
		End If
		If nBufInxI = 0 Then
			DQSndRcvBin("R", "VPTINIT   SQDFT ", cReturn, nBufInxI, False)
		Else
			DQFlush("VPTINIT   SQDFT ")
		End If
		' Errors from here on are logged and end the sub, leaving UserDefault only partly filled.
		' The queue reads above are not covered by this handler.
		On Error GoTo Err_Handler
		
        Dim sDft As String
        Dim smptyp, st, nBufInx, i As Short
        ' Dumps the first 500 bytes as five rows of ten ten-character chunks, each with a ruler
        ' line. This happens only when sCurrentSystem differs from the system last dumped, which
        ' cs records; for example, row 2 covers offsets 200 to 299.
        If cs <> sCurrentSystem Then
            For smptyp = 0 To 4
                sDft = ""
                st = smptyp * 100 + 1
                For i = 1 To 10
                    sDft = sDft & ConvertEBCDICarray(cReturn, st - 1, 10)
                    st = CShort(st + 10)
                Next i
                lrtn = "Dft" & Format(smptyp * 100 + 1, "000") & " 1234567810 234567820 234567830 234567840 234567850 234567860 234567870 234567880 234567890 234567100"
                VPConnector.DebugPrint(lrtn, True)
                lrtn = "       " & sDft
                VPConnector.DebugPrint(lrtn, True)
            Next smptyp
            cs = sCurrentSystem
        End If
        With UserDefault
            .Msg1 = ConvertEBCDICarray(cReturn, 13, 4)
            .Dec1 = ConvertEBCDICarray(cReturn, 17, 4)
            .Uniq1 = ConvertEBCDICarray(cReturn, 21, 5)
            .Jtyp1 = ConvertEBCDICarray(cReturn, 26, 8)
            .Jord1 = ConvertEBCDICarray(cReturn, 34, 5)
            .PAut1 = ConvertEBCDICarray(cReturn, 39, 10)
            ' *SAME is stored as *LIBCRTAUT.
            If Trim(.PAut1) = "*SAME" Then
                .PAut1 = "*LIBCRTAUT"
            End If
            .FormL = ConvertEBCDICarray(cReturn, 69, 3)
            .FormW = ConvertEBCDICarray(cReturn, 72, 3)
            .OverFL = ConvertEBCDICarray(cReturn, 75, 3)
            .LPI = ConvertEBCDICarray(cReturn, 78, 1)
            .CPI = ConvertEBCDICarray(cReturn, 79, 2)
            Dim sFormL As String = New String(.FormL)
            Dim sFormW As String = New String(.FormW)
            Dim sOverFL As String = New String(.OverFL)
            ' The comparisons with "001" are string comparisons on the padded text. An invalid
            ' length becomes 066 and an invalid width becomes 132.
            If Not IsNumeric(sFormL) Or sFormL < "001" Then
                .FormL = "066"
            End If
            If Not IsNumeric(sFormW) Or sFormW < "001" Then
                .FormW = "132"
            End If
            ' Overflow is kept only if it is numeric, at least 001, and equal to the form length
            ' as read. Otherwise it becomes the form length minus LPI, e.g. 066 and 6 give "060".
            ' A non-numeric LPI raises an error, which goes to Err_Handler.
            If Not IsNumeric(sOverFL) Or sOverFL < "001" Or sOverFL <> sFormL Then
                .OverFL = Right("000" & CStr(CInt(New String(.FormL)) - CInt(New String(.LPI))), 3)
            End If
            .Summry = ConvertEBCDICarray(cReturn, 81, 4)
            .OutQNM = ConvertEBCDICarray(cReturn, 85, 10)
            .OutQLB = ConvertEBCDICarray(cReturn, 95, 10)
            .CpyCnt = ConvertEBCDICarray(cReturn, 105, 3)
            .Hold = ConvertEBCDICarray(cReturn, 108, 1)
            .Save = ConvertEBCDICarray(cReturn, 109, 1)
            .FormTyp = ConvertEBCDICarray(cReturn, 110, 10)
            .MbrOpt = ConvertEBCDICarray(cReturn, 120, 8)
            .NbrRcd = ConvertEBCDICarray(cReturn, 128, 10)
            .ObjAut = ConvertEBCDICarray(cReturn, 139, 7)
            .DatFmt = ConvertEBCDICarray(cReturn, 150, 6)
            .DatSep = ConvertEBCDICarray(cReturn, 156, 6)
            .TimFmt = ConvertEBCDICarray(cReturn, 162, 6)
            .TimSep = ConvertEBCDICarray(cReturn, 168, 6)
            .AstLvl = ConvertEBCDICarray(cReturn, 174, 1)
            .DFrmLb = ConvertEBCDICarray(cReturn, 176, 10)
            .DChgAu = ConvertEBCDICarray(cReturn, 186, 10)
            .DFLibl = ConvertEBCDICarray(cReturn, 196, 1)
            .Audit = ConvertEBCDICarray(cReturn, 197, 1)
            .RNPF3 = ConvertEBCDICarray(cReturn, 198, 1)
            .RNPF5 = ConvertEBCDICarray(cReturn, 199, 1)
            .RNPF11 = ConvertEBCDICarray(cReturn, 200, 1)
            .RNPF15 = ConvertEBCDICarray(cReturn, 201, 1)
            .RNPF16 = ConvertEBCDICarray(cReturn, 202, 1)
            .RNPF18 = ConvertEBCDICarray(cReturn, 203, 1)
            .RNPF23 = ConvertEBCDICarray(cReturn, 204, 1)
            .RepRun = ConvertEBCDICarray(cReturn, 205, 1)
            .CHDJbN = ConvertEBCDICarray(cReturn, 248, 10)
            .CHDJbL = ConvertEBCDICarray(cReturn, 258, 10)
            .CHDOpF = ConvertEBCDICarray(cReturn, 268, 10)
            .CHDOpL = ConvertEBCDICarray(cReturn, 278, 10)
            .CHDOpM = ConvertEBCDICarray(cReturn, 288, 10)
            .PrvLib = ConvertEBCDICarray(cReturn, 298, 10)
            .PrvObj = ConvertEBCDICarray(cReturn, 308, 10)
            .AlwCmd = ConvertEBCDICarray(cReturn, 339, 1)
            .DCrtLb = ConvertEBCDICarray(cReturn, 340, 10)
            .DOutLb = ConvertEBCDICarray(cReturn, 350, 10)
            .DChgDf = ConvertEBCDICarray(cReturn, 360, 1)
            .DUpdDa = ConvertEBCDICarray(cReturn, 361, 1)
            .JobQNm = ConvertEBCDICarray(cReturn, 363, 10)
            .JobQLb = ConvertEBCDICarray(cReturn, 373, 10)
            .AllowDesign = ConvertEBCDICarray(cReturn, 383, 1)
            'You can use language, data base, and syntax with local files, but not alias files
            If nBufInxI > 400 Then
                .HostFileName = ConvertEBCDICarray(cReturn, 400, 10)
                .HostFileLib = ConvertEBCDICarray(cReturn, 410, 10)
                ' "*LIBL" padded to ten is replaced by ProductLibrary().
                If .HostFileLib = "*LIBL     " Then .HostFileLib = ProductLibrary()
                .HostFileMbr = ConvertEBCDICarray(cReturn, 420, 10)
                .DataBase = ConvertEBCDICarray(cReturn, 430, 18)
                .Syntax = ConvertEBCDICarray(cReturn, 448, 18)
            Else
                .HostFileName = " "
                .HostFileLib = " "
                .HostFileMbr = " "
                .DataBase = "*SEQUEL"
                .Syntax = "*SEQUEL"
            End If
            ' Versions compare as strings, which orders correctly only while they keep the fixed
            ' "NN.NN.NNNNNN" width. RepositoryLib is read only for versions above 11.00.000000,
            ' and TemplateLib only from 11.02.000000 on. Older versions get the template library
            ' from GetTemplateLibrary below.
            If SEQUELVersion > "11.00.000000" Then
                .RepositoryLib = ConvertEBCDICarray(cReturn, 476, 10)
                If SEQUELVersion >= "11.02.000000" Then
                    .TemplateLib = ConvertEBCDICarray(cReturn, 490, 10)
                End If
            End If
        End With
        If SEQUELVersion < "11.02.000000" Then
            UserDefault.TemplateLib = GetTemplateLibrary()
        End If
        Exit Sub

Err_Handler:
        sMsg = "SEQUELconnection_GetUserDft error: " & Err.Number.ToString & " " & Err.Description
        VPConnector.DebugPrint(sMsg, True)
    End Sub

    ''' <summary>
    ''' The untyped parameter shadows any member named sCurrentSystem. The stored list is run as one
    ''' CHGLIBL command, e.g. "QGPL MYLIB" becomes "CHGLIBL QGPL MYLIB". The return code is left in
    ''' VPConnector.rc, and a nonzero code beeps and shows a warning that includes the command.
    ''' </summary>
    Private Sub SetInitialLibraryList(ByVal sCurrentSystem)
        Dim sLibraryList As String = ""
        sLibraryList = modCommon.GetCurrentUserRegValue(sCurrentSystem, "LibraryList", True)
        If String.IsNullOrEmpty(sLibraryList) Then
            VPConnector.DebugPrint("SEQUELconnection_SetInitialLibraryList: no library list in registry.", True)
            Exit Sub
        End If
        sLibraryList = String.Format("CHGLIBL {0}", sLibraryList)
        VPConnector.rc = RunAS400Command(sLibraryList, False)
        If VPConnector.rc <> 0 Then
            Beep()
            sLibraryList = String.Format("{0}{1}Change library list function failed during initialization.{2}Check System i joblog for more information.", sLibraryList, ControlChars.Cr, vbCrLf)
            modCommon.safeMsgBox(sLibraryList, MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
        Else
            VPConnector.DebugPrint("SEQUELconnection_SetInitialLibraryList: " & sLibraryList, True)
        End If
    End Sub
End Class
