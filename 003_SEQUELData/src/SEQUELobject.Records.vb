Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports GlblDec
Imports IBM.Data.DB2.iSeries
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject
    ''' <summary>
    ''' Streams every script statement to the data queue, then calls the host program with CRTSCRIPT
    ''' to build the script. It returns True only when the four-character reply field in the
    ''' returned parameter is blank. On failure sErr receives the exit message, or a generic text if
    ''' an error was raised.
    ''' </summary>
    Public Function CreateScript(ByVal slib As String, ByVal sObj As String, ByRef sErr As String) As Boolean
        On Error GoTo ErrorHandler
        Dim bSuccess As Boolean
        Dim sSQL As String
        Dim sMrkValue As String
        Dim sRemarks As String
        Dim stCmdType As String
        Dim cmd As ScriptStatement
        Dim ofsql As Object
        Dim iEnd As Short
        Dim iStart As Short
        Dim iCharsLeft As Short
        Dim sSQLPart As String

        ' Variable specifications are assembled only when the script has variables.
        If SEQUELvariables.count > 0 Then
            AssembleVspec(sObj, VspecTypeEnum.CrtScriptVspec)
        End If

        'Create the script object in memory
        Call AssembleAttr(sObj, True)

        ofsql = SQConnection400
        ' The queue key is sObj padded or cut to 10 characters plus "STMT  ", e.g. "ABC" gives
        ' "ABC       STMT  ". The key is flushed first so entries left from an earlier save are
        ' not sent with this script.
        sMrkValue = VB.Left(sObj & Space(9), 10) & "STMT  "
        Call ofsql.DQFlush(sMrkValue)

        'Send the sql statement lines
        For Each cmd In mvarScriptStatements
            ' Only these three types set a code. Any other type keeps the code set for the
            ' previous statement.
            Select Case cmd.CmdType
                Case ScriptStatement.StmtTypeEnum.Hostcommand : stCmdType = "C"
                Case ScriptStatement.StmtTypeEnum.Comment : stCmdType = "*"
                Case ScriptStatement.StmtTypeEnum.EmptyLine : stCmdType = " "
            End Select
            ' Each line is the statement ID right-aligned in five characters, then "00000", then
            ' the type code, then the text. For example, ID 12, a comment and "hi" gives "
            ' 1200000*hi".
            sSQL = VB.Right(Space(5) & CStr(cmd.CmdID), 5) & "00000" & stCmdType & cmd.Command_Renamed
            iCharsLeft = VB.Len(sSQL)
            iEnd = 2000
            ' Lines longer than 2000 characters go out in pieces. For a 4500-character line,
            ' pieces start at 1, 2001 and 4001; the last is 4500-4001+1 = 500 long, and iEnd stays
            ' at 2000 until then.
            For iStart = 1 To iCharsLeft Step 2000
                If iCharsLeft - iStart < 2000 Then
                    iEnd = iCharsLeft - iStart + 1
                End If
                sSQLPart = VB.Mid$(sSQL, iStart, iEnd)
                Call ofsql.DQSndRcv("S", sMrkValue, sSQLPart)
            Next
        Next

        sMrkValue = PadQName(slib, sObj)
        ' The padded library/object name is the only argument of the CRTSCRIPT request.
        sSQL = String.Format("CRTSCRIPT {0}", sMrkValue)
        ofsql.PgmParm = sSQL
        ofsql.CallPgm()
        sSQL = ofsql.PgmReturn
        ' When position 8 of the program return is not a null character, the nine characters from
        ' there become the marker used below to fetch the exit message.
        If VB.Mid$(sSQL, 8, 1) > vbNullChar Then
            mvarMrkValue = "         "
            mvarMrkValue = VB.Mid$(sSQL, 8, 9)
        End If

        sSQL = ofsql.GetPgmParm(35)
        ' Positions 32-35 of the 35-character parameter hold a reply code; anything other than
        ' four blanks counts as failure.
        sRemarks = VB.Mid$(sSQL, 32, 4)

        If sRemarks <> "    " Then
            bSuccess = False
            sErr = ofsql.GetExitMsg(mvarMrkValue)
        Else
            bSuccess = True
        End If


        If bSuccess Then
            mvarScriptReadOnly = False
            If lenb(mvarObjectRemarks) > 0 Then
                sRemarks = mvarObjectRemarks
                sRemarks = QuoteDouble(sRemarks)
                ' The versions are compared as strings, character by character. Hosts above this
                ' one take the remarks under the *REMARKS keyword, older ones as a bare OBJINF
                ' value.
                If SQConnection.SEQUELVersion > "08.04.000043" Then
                    sSQL = String.Format("CHGSQLOBJI OBJ({0}/{1}) OBJINF((*REMARKS '", slib, sObj)
                    sSQL = sSQL & sRemarks & "'))"
                Else
                    sSQL = String.Format("CHGSQLOBJI OBJ({0}/{1}) OBJINF('", slib, sObj)
                    sSQL = sSQL & sRemarks & "')"
                End If
                Call ofsql.RunAS400Command(sSQL)
            End If

            SaveExtendedText(mvarScriptText, slib, sObj)
        End If

' The normal path and the error path both pass through here, so the function result always comes
' from bSuccess.
ExitSub:
        ofsql = Nothing
        CreateScript = bSuccess
        Exit Function
ErrorHandler:
        bSuccess = False
        sErr = "Something unexpected happened while trying to save the script. Please look at the joblog for further information."
        GoTo ExitSub
    End Function

    Public Function GetRecord(ByRef GetFunctionData As String) As Object
        GetRecord = GetRecordAPI(GetFunctionData)
    End Function

    ''' <summary>
    ''' Returns one record per call, sliced from a block held in GetRecordData. A new block is read
    ''' only when no buffered records remain and mvarEOF_IND is 0. When a block cannot be read, or
    ''' its length field is negative, a RequestReturnCodes value is returned instead.
    ''' </summary>
    Public Function GetRecordAPI(ByRef GetFunctionData As String) As Object
        ' The array is Static so the block survives between calls; later calls read from it at
        ' mvarBufferStart without touching the queue.
        Static GetRecordData(SQConnection.DQDataLength) As Byte
        Dim sRecord As String
        Dim sRecData As String
        Dim iBytesRead As Integer
        Dim MrkValue As String
        Dim Reportname As String
        Dim splfName As String
        Dim splfNumber As String
        Dim sMessage As String

        Try
            If mvarRecordsInQueue <= 0 And mvarEOF_IND = 0 Then
                ' Requests of 16 characters or fewer are used directly as the view-data key.
                ' Longer ones carry a report request: the key in 1-10, the report at 11 (26
                ' chars), the spool file name at 37 (10) and its number at 47 (6).
                If Len(GetFunctionData) <= 16 Then
                    sRecord = GetFunctionData
                Else
                    sRecord = VB.Left(GetFunctionData, 10) & "      "
                    ' Spool attributes are read once per report, while the page count is still 0.
                    ' "SPLFA " is placed in positions 11-16 for that read and then blanked again.
                    If mvarRptPageCount = 0 Then
                        Mid$(sRecord, 11, 6) = "SPLFA "
                        Call GetSplfAttr(sRecord)
                        Mid$(sRecord, 11, 6) = "      "
                    End If
                End If

                iBytesRead = SQConnection.DQDataReadBinAPI(sRecord, GetRecordData, False)
                ' An empty read means no data has been produced yet. The matching host request
                ' (view or spool) is issued and the queue is read once more.
                If iBytesRead = 0 Then
                    If Len(GetFunctionData) <= 16 Then
                        MrkValue = VB.Mid$(sRecord, 2)
                        Call GetViewData(MrkValue)
                        iBytesRead = SQConnection.DQDataReadBinAPI(sRecord, GetRecordData, False)
                    Else
                        Reportname = VB.Mid$(GetFunctionData, 11, 26)
                        splfName = VB.Mid$(GetFunctionData, 37, 10)
                        splfNumber = VB.Mid$(GetFunctionData, 47, 6)
                        Call GetSpoolData(sRecord, Reportname, splfName, splfNumber)
                        iBytesRead = SQConnection.DQDataReadBinAPI(sRecord, GetRecordData, False)
                    End If
                End If

                If iBytesRead = 0 Then
                    GetRecordAPI = RequestReturnCodes.UnIdentified
                    GoTo ExitFunction
                End If

                ' The first two bytes hold the record length, where -1, -2 and -3 are status
                ' markers; those bytes are then overwritten with "@@".
                mvarBufferRecLen = toASCII6(GetRecordData(0))
                CopyMemory(GetRecordData(0), System.Text.Encoding.ASCII.GetBytes("@@")(0), 2)

                If mvarBufferRecLen < 0 Then
                    If (mvarBufferRecLen = -1) Then        'EOF has been reached
                        GetRecordAPI = RequestReturnCodes.EndOfFile
                        mvarRptPageCount = 0
                        mvarBufferStart = 0
                        mvarEOF_IND = 0
                    ElseIf (mvarBufferRecLen = -2) Then    'Max Records to be handled has been reached
                        GetRecordAPI = RequestReturnCodes.MaxRecordsReached
                        mvarRptPageCount = 0
                        mvarBufferStart = 0
                        mvarEOF_IND = 0
                    ElseIf (mvarBufferRecLen = -3) Then    'EOP has been reached
                        GetRecordAPI = RequestReturnCodes.EndOfPage
                    End If
                Else
                    ' Records in the block = (bytes read - 2-byte header) / record length. For
                    ' example, 802 bytes with 80-byte records gives 10.
                    mvarRecordsInQueue = (iBytesRead - 2) / mvarBufferRecLen
                End If

                mvarBufferStart = 2

            End If

            ' For status markers no record is decoded and the return code set above stands.
            ' Otherwise the next mvarBufferRecLen bytes are converted from EBCDIC, null characters
            ' are removed, and the position and count move on by one record.
            If mvarBufferRecLen > 0 Then
                sRecData = SQConnection.ConvertEBCDICarray(GetRecordData, mvarBufferStart, mvarBufferRecLen)
                GetRecordAPI = Replace(sRecData, vbNullChar, "") & ""
                mvarBufferStart = mvarBufferStart + mvarBufferRecLen
                mvarRecordsInQueue = mvarRecordsInQueue - 1
            End If
        Catch ex As Exception
            ' Exceptions are only logged, so the caller receives Nothing.
            sMessage = String.Format("SEQUELobject_GetRecordAPI error: {0}", ex)
            Call VPConnector.DebugPrint(sMessage, True)
        End Try

ExitFunction:
        Exit Function
    End Function

    ''' <summary>
    ''' Reads report settings from fixed offsets of an EBCDIC block; each offset is 10 higher than
    ''' where AssembleRptDS writes the same field. An empty report text falls back to the object
    ''' text, and the database is replaced unless the block says "*SAME".
    ''' </summary>
    Private Sub ParseRptDS(ByRef aDQData() As Byte)
        Dim ofsql As SEQUELconnection
        Dim sText As String

        ofsql = SQConnection

        ReportText = RTrim(ofsql.ConvertEBCDICarray(aDQData, 30, 50))
        If ReportText = "" And lenb(mvarObjectText) > 0 Then
            ReportText = mvarObjectText
        End If
        mvarRptFooting = RTrim(ofsql.ConvertEBCDICarray(aDQData, 80, 30))
        mvarRptFormType = RTrim(ofsql.ConvertEBCDICarray(aDQData, 110, 10))
        mvarRptFormLength = ofsql.ConvertEBCDICarray(aDQData, 120, 3)
        mvarRptFormwidth = ofsql.ConvertEBCDICarray(aDQData, 123, 3)
        mvarRptLPI = ofsql.ConvertEBCDICarray(aDQData, 126, 1)
        mvarRptCPI = ofsql.ConvertEBCDICarray(aDQData, 127, 2)
        mvarRptFormOverFlow = ofsql.ConvertEBCDICarray(aDQData, 129, 3)
        mvarRptCopies = Val(ofsql.ConvertEBCDICarray(aDQData, 132, 3))
        mvarRptHoldOnOutQueue = (ofsql.ConvertEBCDICarray(aDQData, 135, 1) = "Y")
        mvarRptSaveAfterPrint = (ofsql.ConvertEBCDICarray(aDQData, 136, 1) = "Y")
        sText = Ucase400(Trim(ofsql.ConvertEBCDICarray(aDQData, 146, 18)))
        If sText <> "*SAME" Then DataBase = sText

        ofsql = Nothing

    End Sub
    ''' <summary>
    ''' Reads the spool attribute block for the key. Blocks shorter than 448 bytes leave every
    ''' report property unchanged. Numeric attributes are binary fields converted with toASCII11;
    ''' text attributes are EBCDIC.
    ''' </summary>
    Private Sub GetSplfAttr(ByVal sDQKey As String)
        Dim iBytesRead As Integer
        Dim aDQData(SQConnection.DQDataLength) As Byte

        iBytesRead = SQConnection.DQDataReadBinAPI(sDQKey, aDQData, False)
        If iBytesRead < 448 Then Exit Sub

        mvarRptFormType = SQConnection.ConvertEBCDICarray(aDQData, 88, 10)
        mvarRptHoldOnOutQueue = (SQConnection.ConvertEBCDICarray(aDQData, 128, 10) = "*YES      ")
        mvarRptSaveAfterPrint = (SQConnection.ConvertEBCDICarray(aDQData, 138, 10) = "*YES      ")
        mvarRptPageCount = toASCII11(aDQData(148))
        mvarRptCopies = toASCII11(aDQData(172))
        mvarRptCPI = toASCII11(aDQData(180))
        mvarRptLPI = toASCII11(aDQData(184))
        mvarRptFooting = SQConnection.ConvertEBCDICarray(aDQData, 278, 30)
        mvarRptFormLength = toASCII11(aDQData(432))
        mvarRptFormwidth = toASCII11(aDQData(436))
        mvarRptFormOverFlow = toASCII11(aDQData(444))

    End Sub

    ''' <summary>
    ''' Positions the open data path by record number or by key through a DSPDATA program call.
    ''' Returns True when the reply code at positions 32-35 is blank.
    ''' </summary>
    Public Function DataPosition(ByRef sPosition As String) As Boolean
        Dim sMsg As String
        Dim sDQKey As String
        Dim sAbsCode As VB6.FixedLengthString
        Dim sMrkValue As String
        Dim sPosVal As String

        If mvarAccessPath = "Record number" Then
            sMrkValue = "R"
            ' A record number is right-aligned and zero-filled to 10 characters ("42" gives
            ' "0000000042"); a key is left-aligned and blank-padded to 10.
            sPosVal = VB.Right("0000000000" & Trim(sPosition), 10)
        Else
            sMrkValue = "K"
            sPosVal = VB.Left(sPosition & Space(10), 10)
        End If

        sAbsCode = New VB6.FixedLengthString(4)
        ' The block size is mvarMaxRecords as four digits (250 gives "0250"), or "0030" when it is
        ' not positive. Values above 9999 keep only their last four digits, so 12345 gives "2345".
        If mvarMaxRecords > 0 Then
            sAbsCode.Value = VB.Right("0000" & CStr(mvarMaxRecords), 4)
        Else
            sAbsCode.Value = "0030"
        End If

        sDQKey = "DSPDATA   " & mvarODPMrk & " " & sMrkValue & sPosVal & sAbsCode.Value
        With SQConnection
            .PgmParm = sDQKey
            .CallPgm()
            sMsg = .GetPgmParm(83)

            ' The low bounds are cleared so that GetRecordFeedBack takes the first values at the
            ' new position.
            mvarLowRRN = 0
            mvarLowKeyValue = ""
            Call GetRecordFeedBack(sMsg)
            If VB.Mid$(sMsg, 32, 4) > "    " Then
                Dim asMessage As String
                asMessage = VB.Mid$(sMsg, 32, 4)
                If asMessage = "EOF " Then
                    DataPosition = False
                Else
                    DataPosition = False
                End If
            Else
                DataPosition = True
            End If

        End With
        ' The buffer is emptied so the next GetRecordAPI call reads a fresh block from the new
        ' position.
        mvarBufferStart = 0
        mvarRecordsInQueue = 0
        mvarEOF_IND = DataPosition = False
    End Function
    ''' <summary>
    ''' Builds the report definition block and sends it to the queue under the report name padded to
    ''' 10 plus sKeyVal, after flushing that key. The block is 143 bytes, or 164 on hosts whose
    ''' version string compares above the one tested.
    ''' </summary>
    Private Sub AssembleRptDS(ByRef sReport As String, ByRef sKeyVal As String)
        Dim asMrkValue As String
        Dim asData As String
        Dim iDsLen As Integer
        Dim abTmp(50) As Byte

        Dim abData() As Byte
        iDsLen = 143
        If SQConnection.SEQUELVersion <= "08.03.000141" Then
            iDsLen = 143
        Else
            iDsLen = 164
        End If

        ReDim abData(iDsLen)
        asMrkValue = Left(sReport & Space(10), 10) & sKeyVal
        Call SQConnection.DQFlush(asMrkValue)

        asData = Space(iDsLen)
        ' The source object is chosen in this order: table, then script, then an SQL run, then
        ' view.
        If lenb(mvarTableName) > 0 Then
            Mid$(asData, 1, 20) = Left(mvarTableName & Space(10), 10) & _
                            Left(mvarTableLibrary & Space(10), 10)
        ElseIf lenb(mvarScriptName) > 0 Then
            Mid$(asData, 1, 20) = Left(mvarScriptName & Space(10), 10) & _
                            Left(mvarScriptLibrary & Space(10), 10)
        ElseIf RunUsingSQL Then
            Mid$(asData, 1, 20) = "SQLEXEC   QTEMP     "
        ElseIf lenb(mvarViewName) > 0 Then
            If mvarViewLibL Then
                Mid$(asData, 1, 20) = Left(mvarViewName & Space(10), 10) & _
                                "*LIBL     "
            Else
                Mid$(asData, 1, 20) = Left(mvarViewName & Space(10), 10) & _
                                Left(mvarViewLibrary & Space(10), 10)
            End If
        End If

        ' Numeric settings are zero-filled to their field widths, e.g. a form length of 66 gives
        ' "066".
        Mid$(asData, 111, 3) = Right("00" & CStr(mvarRptFormLength), 3)
        Mid$(asData, 114, 3) = Right("00" & CStr(mvarRptFormwidth), 3)
        Mid$(asData, 117, 1) = CStr(mvarRptLPI)
        Mid$(asData, 118, 2) = Right("0" & CStr(mvarRptCPI), 2)
        Mid$(asData, 120, 3) = Right("00" & CStr(mvarRptFormOverFlow), 3)
        Mid$(asData, 123, 3) = Right("00" & CStr(mvarRptCopies), 3)

        If mvarRptHoldOnOutQueue Then
            Mid$(asData, 126, 1) = "Y"
        Else
            Mid$(asData, 126, 1) = "N"
        End If

        If mvarRptSaveAfterPrint Then
            Mid$(asData, 127, 1) = "Y"
        Else
            Mid$(asData, 127, 1) = "N"
        End If
        If SQConnection.SEQUELVersion > "08.03.000141" Then Mid$(asData, 137, 18) = DataBase

        ' Public authority always takes the last 10 characters of the block, whichever length
        ' applies.
        Mid$(asData, iDsLen - 9, 10) = mvarViewPubAut

        SQConnection.ConvertToEBCDICBytes(asData, abData, 0)
        ' Each text field is converted into the temporary buffer after blanking it first, so a
        ' short value does not keep bytes from the previous field. It is then copied to zero-based
        ' offsets 20, 70 and 100.
        SQConnection.ConvertToEBCDICBytes(Space(50), abTmp, 0)
        SQConnection.ConvertToEBCDICBytes(Left(ReportText, 50), abTmp, 0)
        CopyMemory(abData(20), abTmp(0), 50)
        SQConnection.ConvertToEBCDICBytes(Space(30), abTmp, 0)
        SQConnection.ConvertToEBCDICBytes(mvarRptFooting, abTmp, 0)
        CopyMemory(abData(70), abTmp(0), 30)
        SQConnection.ConvertToEBCDICBytes(Space(10), abTmp, 0)
        SQConnection.ConvertToEBCDICBytes(mvarRptFormType, abTmp, 0)
        CopyMemory(abData(100), abTmp(0), 10)

        SQConnection.DQSndRcvBin("S", asMrkValue, abData, iDsLen, False)

    End Sub
    ''' <summary>
    ''' Updates the access path and the low/high record-number and key bounds from the feedback
    ''' parameter, and does nothing on EOF. Low values are set only while still cleared; high values
    ''' are replaced on each call.
    ''' </summary>
    Private Sub GetRecordFeedBack(ByRef sMsg As String)
        Dim sMrkValue As String
        Dim tmp(83) As Byte
        Dim tmpNum As String

        If VB.Mid$(sMsg, 32, 3) = "EOF" Then
            Exit Sub
        End If

        If mvarAccessPath = "" Then
            mvarAccessPath = Trim(VB.Mid$(sMsg, 11, 10))
            If mvarAccessPath = "" Then
                mvarAccessPath = "Record number"
            End If
        End If

        ' When the feedback is short or its record-number fields are not numeric, the binary
        ' values at raw parameter offsets 35 and 49 are converted to text and written into
        ' positions 64 and 74.
        If VB.Len(sMsg) < 83 Or Not IsNumeric(VB.Mid$(sMsg, 64, 10)) Or Not IsNumeric(VB.Mid$(sMsg, 74, 10)) Then
            Call SQConnection.GetPgmParmA(tmp, 73)
            tmpNum = "00000000000"
            rc = cwbDT_Bin4BToASCII11(tmpNum, tmp(35))
            Mid$(sMsg, 64, 10) = tmpNum
            rc = cwbDT_Bin4BToASCII11(tmpNum, tmp(49))
            Mid$(sMsg, 74, 10) = tmpNum
        End If

        If mvarLowRRN = 0 Then
            mvarLowRRN = VB.Mid$(sMsg, 64, 10)
        End If
        If mvarLowKeyValue = "" Then
            mvarLowKeyValue = RTrim(VB.Mid$(sMsg, 40, 10))
        End If

        mvarHighRRN = VB.Mid$(sMsg, 74, 10)
        mvarHighKeyValue = RTrim(VB.Mid$(sMsg, 54, 10))

    End Sub

    ''' <summary>
    ''' Like GetRecordFeedBack, but it reads 11-character record numbers only when the message has
    ''' at least 83 characters, and leaves the high key value untouched.
    ''' </summary>
    Private Sub GetRecordFeedBackADO(ByRef sMsg As String)
        If mvarAccessPath = vbNullString Then
            mvarAccessPath = Trim(VB.Mid$(sMsg, 11, 10))
            If mvarAccessPath = vbNullString Then
                mvarAccessPath = "Record number"
            End If
        End If

        If mvarLowRRN = 0 And VB.Len(sMsg) >= 83 Then
            mvarLowRRN = VB.Mid$(sMsg, 64, 11)
        End If
        If mvarLowKeyValue = vbNullString Then
            mvarLowKeyValue = Trim(VB.Mid$(sMsg, 40, 10))
        End If
        If VB.Len(sMsg) >= 83 Then
            mvarHighRRN = VB.Mid$(sMsg, 74, 11)
        End If

    End Sub
    ''' <summary>
    ''' Asks the host to fill the queue for MrkValue through DSPDATA. The 12 blanks stand where
    ''' DataPosition puts its separator, mode and position value, and the block size follows the
    ''' same rule as there.
    ''' </summary>
    Private Sub GetViewData(ByRef MrkValue As String)
        Dim sMsg As String
        Dim sDQKey As String
        Dim sAbsCode As VB6.FixedLengthString

        sAbsCode = New VB6.FixedLengthString(4)
        If mvarMaxRecords > 0 Then
            sAbsCode.Value = VB.Right("0000" & CStr(mvarMaxRecords), 4)
        Else
            sAbsCode.Value = "0030"
        End If

        sDQKey = "DSPDATA   " & MrkValue & Space(12) & sAbsCode.Value
        With SQConnection
            .PgmParm = sDQKey
            .CallPgm()
            sMsg = .GetPgmParm(83)

            Call GetRecordFeedBack(sMsg)
        End With

    End Sub

    ''' <summary>
    ''' Queues the report definition under the "RPTLAY" key before calling RPTLAYOUT with the report
    ''' name padded to 10, the layout name and 10 blanks.
    ''' </summary>
    Public Sub GetReportLayout(ByRef sLayoutName As String)
        Dim sDQKey As String

        Call AssembleRptDS(mvarReportName, "RPTLAY")

        sDQKey = "RPTLAYOUT " & VB.Left(mvarReportName & Space(10), 10) & sLayoutName & Space(10)
        With SQConnection
            .PgmParm = sDQKey
            .CallPgm()
        End With

    End Sub

End Class
