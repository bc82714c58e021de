Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports COMTypes = System.Runtime.InteropServices.ComTypes
Imports DialogResult = System.Windows.Forms.DialogResult
Imports System.Text
Imports System.Threading
Imports System.Runtime.Remoting.Contexts
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports IBM.Data.DB2.iSeries
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Resources
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

#Region "Custom public enumeration definitions"
    ''' <summary>
    ''' Job takes 0 and USA is set to 1, so the rest follow on and Field is 10.
    ''' </summary>
    Public Enum ExecDateFormatEnum
        Job ' IBM format determined by job attribute
        USA = 1 'MM/DD/YY
        ISO 'YY-MM-DD
        EUR 'DD.MM.YY
        JIS 'YY-MM-DD
        MDY ' MM/DD/CCYY or MM/DD/YY
        YMD 'CCYY-MM-DD or YY-MM-DD
        DMY 'DD/MM/CCYY or DD/MM/YY
        JUL 'CCYYDDD or YYDDD
        JL1 ' CCYY.DDD or YY.DDD
        Field 'Take the IBM format from the DDS DATFMT keyword
    End Enum

    Public Enum ExecDateSepEnum
        Job ' IBM format determined by job attribute
        SLASH '/
        PERIOD '.
        HYPHEN '-
        COMMA ','
        BLANK ' blank
        none
    End Enum

    Public Enum ExecOptimizeEnum
        Total ' optimizes for the entire execution
        FIRSTIO 'optimizes for the first physical I/O
        MINWAIT 'optimizes to minimize waiting for I/O
        FINISH ' designed to improve the performance for running a query to completion
    End Enum

    Public Enum ExecTimeFormatEnum
        Job ' IBM format determined by job attribute
        USA = 1
        ISO
        EUR
        JIS
        HMS
        Field
    End Enum

    Public Enum ExecTimeSepEnum
        Job ' IBM format determined by job attribute
        COLON ':'
        PERIOD '.'
        COMMA ','
        BLANK ' blank
        none
    End Enum

    Public Enum ExecJoinTypeEnum
        UNDEFINED              ' no join type set
        INNERJOIN 'specifies the inner join
        PARTOUT 'specifies a parts only join
        ONLYDFT               ' specifies a parts with no default join
    End Enum

    Public Enum ExecJoinOrderEnum
        ANYORDER       'order is not important
        FILEORDER      ' combined file is ordered as specified
    End Enum

    Public Enum ExecUniqueKeyEnum
        All = -1       'specifies a numeric value.
        none = 0       'specifies the keyword none
    End Enum

    Public Enum ExecAllowCopyEnum
        YES
        NO
        IFRQD         ' allows copy only if required
    End Enum

#End Region
#Region "private variable definitions"
#End Region

#Region "code to run the named object is defined below"
#Region "SEQUELconnection.VB Methods"

    ''' <summary>
    ''' Builds the SEQUEL.RUN parm for the object type and action, calls the server, and decodes the
    ''' response type from positions 32 to 35 of the returned parm.
    ''' </summary>
    Private Sub RunAsyncVRT(ByRef RCode As RequestReturnCodes, ByRef RData As String)

        ' opens and fetches the first set of records from: a view, query, logical file
        '                                                  SQL table
        ' or runs the report and prints it using a page definition
        'Attempts to download to the PC if a filename is specified
        '***********************************************************************
        '* NOTE WELL - IF YOU CHANGE THIS FUNCTION GO THROUGH THE FULL         *
        '*             CODE HERE AND IN THE CALLED ROUTINES AND                *
        '*             ENSURE THAT THERE ARE NO HARD CODED ASSUMPTIONS        *
        '*             REGARDING THE STRUCTURE OF SEQUEL.RUN.JCM.             *
        '*                                                                    *
        '* Input Parameters:                                                  *
        '*       SEQUEL.RUN call parm as a string                             *
        '***********************************************************************
        Dim pData As FixedLengthString
        ' The filter is padded or cut to exactly 21 characters so the fields after it sit at fixed
        ' offsets in the parm.
        Const Padlen As Short = 21
        pData = New FixedLengthString(Padlen)
        Dim pFunc As String = ""
        Dim rdata8 As String
        Dim rData9_14 As String
        Dim ddsName As String
        Dim NumRecs4 As FixedLengthString
        Const NumRecsLen As Short = 4
        NumRecs4 = New FixedLengthString(NumRecsLen)
        Dim xMrk As String
        Dim Type_Renamed As String
        Dim Size As String
        Dim SizeNum As Short
        Dim secs As Single
        Dim pciFS As String = ""
        Dim pcFileName As String = Me.PCFileName

        ' Zero-padded to 4 digits, so 7 gives "0007". Values above 9999 keep only their last four
        ' digits.
        NumRecs4.Value = Right("000" & MaxRecords, 4)
        pData.Value = RData
        RData = vbNullString
        Select Case ObjectReturnType
            Case ObjectTypeEnum.View, ObjectTypeEnum.Table
                If mvarViewIsOpen Then
                    'The view MUST be closed before you can open it again
                    RCode = RequestReturnCodes.AlreadyOpen
                    Exit Sub
                End If
                Select Case mvarObjectAction
                    Case ObjectActionEnum.RunObject
                        If mvarObjectAction = ObjectActionEnum.RunObject Then NumRecs4.Value = "0025" 'run - 25 records
                        If ObjectType = ObjectTypeEnum.script And ScriptViewTempViewName = "" Then
                            pFunc = "DSPVIEWSCR" & pData.Value & NumRecs4.Value
                        Else
                            pFunc = "DSPVIEW   " & pData.Value & NumRecs4.Value
                        End If
                    Case ObjectActionEnum.PCSave, ObjectActionEnum.PCSaveExcelAddIn
                        pFunc = "DOCVIEWX  " & pData.Value & NumRecs4.Value & PCFileTypeStr & Space(10)
                End Select
            Case ObjectTypeEnum.HostReport
                'this code handles running reports
                If NumRecs4.Value = "0000" Then NumRecs4.Value = "0030" 'default to 30 lines
                Select Case mvarObjectAction
                    Case ObjectActionEnum.RunObject
                        pFunc = "REPORT    " & pData.Value & NumRecs4.Value
                    Case ObjectActionEnum.PCSave
                        pFunc = "REPORT    " & pData.Value & NumRecs4.Value & PCFileTypeStr & Space(10)
                End Select
            Case ObjectTypeEnum.ClientReport
                ' Client reports and client tables always request *DBASE, whatever PCFileTypeStr
                ' holds.
                pFunc = "DOCVIEWX  " & pData.Value & NumRecs4.Value & "*DBASE    "
            Case ObjectTypeEnum.ClientTable
                pFunc = "DOCVIEWX  " & pData.Value & NumRecs4.Value & "*DBASE    "
        End Select

        ' The versions are compared as text, so both must keep the same zero-padded layout.
        If SQConnection.SEQUELVersion < "12.00.000000" Then
            ' "DOCVIEW " keeps the 8-character width of "DOCVIEWX", so the parm offsets after it
            ' do not move.
            If pFunc.StartsWith("DOCVIEWX") Then pFunc = pFunc.Replace("DOCVIEWX", "DOCVIEW ")
        End If
        secs = DateAndTime.Timer

        VPConnector.DebugPrint($"SEQUELObject_RunAsyncVRT {pFunc}", True)

        SQConnection.PgmParm = pFunc
        SQConnection.CallPgm("Missing")

        ddsName = SQConnection.GetPgmParm(118)
        xMrk = SQConnection.PgmReturn
        If SQConnection.SEQUELVersion >= "12.00.000000" Then
            ' Only servers at 12.00 or later return an IFS path, at Mid positions 68 to 118
            ' (Substring is 0-based, so it starts at 67). With an empty pciFS, DownloadPcFile
            ' falls back to the data queue.
            If pFunc.StartsWith("DOCVIEWX") Then pciFS = ddsName.Substring(67, 51).TrimEnd
        End If
        ' runtime errors occur before any record feedback response !! 

        If Mid(xMrk, 8, 1) > vbNullChar Then
            mvarMrkValue = Mid(xMrk, 8, 9)
            mvarODPMrk = mvarMrkValue
        End If
        'Get response Type from positions 32-35
        If Mid(ddsName, 32, 1) > vbNullChar Then
            xMrk = Mid(ddsName, 32, 4)
        Else
            xMrk = "    "
        End If

        'An EOF response for a host report is treated as no response.
        If xMrk = "EOF " And ObjectReturnType = ObjectTypeEnum.HostReport Then
            xMrk = "    "
        End If

        Select Case xMrk
            Case "    "
                'no response, so the view is open
                mvarViewIsOpen = True
                ' Script views get a temporary view name from positions 11 to 20, which is kept
                ' for later calls.
                If mvarScriptView = True Or mvarBaseObjectType = "SQLSCRV" Or mvarBaseObjectType = "SQLSCRVP" Then
                    mvarScriptViewTempViewName = Mid(ddsName, 11, 10)
                End If
                Select Case ObjectReturnType
                    Case ObjectTypeEnum.View, ObjectTypeEnum.Table, ObjectTypeEnum.ClientReport, ObjectTypeEnum.ClientTable
                        RData = "V" & mvarMrkValue
                        If String.IsNullOrEmpty(mvarPCFileName) Then
                            GetRecordFeedBack(ddsName)
                            rdata8 = "V" & mvarMrkValue & "TEXT  "
                            SQConnection.DQSndRcv("R", rdata8, ddsName, False)
                            ' A reply starting with a null counts as empty, so ObjectText keeps
                            ' its earlier value.
                            If Left(ddsName, 1) = vbNullChar Then ddsName = ""
                            If Not String.IsNullOrEmpty(ddsName) Then ObjectText = ddsName
                            RCode = RequestReturnCodes.Normal
                        Else
                            'mvarPCFileName has a value and indicates running a pc runtime view
                            mvarViewIsOpen = False
                            RCode = DownloadPcFile(pciFS, pcFileName)
                        End If
                    Case ObjectTypeEnum.HostReport
                        If mvarObjectAction = ObjectActionEnum.PCSave Then
                            RCode = DownloadPcFile(pciFS, pcFileName)
                        Else
                            '-- this section deals with the V response. 
                            rData9_14 = Mid(ddsName, 36, 26)
                            RData = RTrim(Mid(ddsName, 68, 50))
                            If UpgradeSupport.lenb(RData) > 0 Then ReportText = RData          'its a program message
                            ' The object name is padded or cut to 10 characters to fit the reply
                            ' layout.
                            Size = Left(mvarObjectName & Space(10), 10)
                            Type_Renamed = RTrim(Mid(ddsName, 62, 6))
                            rdata8 = Mid(ddsName, 11, 10)
                            RData = rdata8 & rData9_14 & Size & Type_Renamed
                            RCode = RequestReturnCodes.Normal
                        End If
                End Select

            Case "DEP "
                'raised when variables must be defined.
                RCode = RequestReturnCodes.MissingVariableValue
                RData = "V" & mvarMrkValue & "15000000000Variables must be set before this runtime view can be run."
                mvarViewIsOpen = False
            Case "ERR "
                'raised when an error msg is returned
                RCode = RequestReturnCodes.UnIdentified
                RData = SQConnection.GetExitMsg("*LAST", "")
                If pFunc.StartsWith("DOCVIEW") Then

                    'check to see if file has too many records
                    Dim downloadFile As Boolean = True
                    If mvarPCFileName.EndsWith("XLSX", StringComparison.OrdinalIgnoreCase) Then
                        Dim sLastMsg As String = SQConnection.GetExitMsg("*LAST", "row limit exceeded")
                        If sLastMsg.Length > 21 Then
                            sLastMsg = sLastMsg.Substring(21)
                            RData += $"{vbCrLf}{sLastMsg}"
                        End If
                        ' Drops the first 21 characters of the exit message; a shorter message
                        ' raises an exception, which ExecuteAsyncObjectFunction reports as
                        ' UnIdentified.
                        Dim tmpmsg As String = $"{RData.Substring(21) & vbCrLf & vbCrLf & "Note: This is a limitation of the XLSX file format."}"
                        If ObjectAction = ObjectActionEnum.PCSaveExcelAddIn Then
                            modCommon.safeMsgBox(tmpmsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Error", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                            downloadFile = False
                        Else
                            If Not modCommon.safeMsgBox($"{tmpmsg}{vbCrLf}Do you want to download the file anyway?",
                                              MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Error", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg) = MsgBoxResult.Yes Then
                                downloadFile = False
                            End If
                        End If
                    End If
                    mvarViewIsOpen = False
                    If UpgradeSupport.lenb(mvarPCFileName) > 0 Then
                        If downloadFile Then RCode = DownloadPcFile(pciFS, pcFileName)
                    End If
                    ' After an ERR response, a download that worked still reports UnIdentified, so
                    ' the caller sees the message in RData.
                    If RCode = RequestReturnCodes.Normal Or RCode = RequestReturnCodes.NoRecordsAvailable Then RCode = RequestReturnCodes.UnIdentified
                End If
            Case "EOF "
                'raised when no records are available
                RCode = RequestReturnCodes.NoRecordsAvailable
                RData = "V" & mvarMrkValue
                mvarViewIsOpen = False
        End Select
        ' The Timer difference is stored as whole seconds.
        mvarQueryTime = DateAndTime.Timer - secs
    End Sub

    Private Function DownloadPcFile(ifsFilePath As String, pcFilePath As String) As RequestReturnCodes
        ' downloads the file from the IFS when a path was returned, otherwise through the data queue
        If ifsFilePath.Length > 0 Then
            DownloadPcFile = DownloadIfsFileUsingAdo(ifsFilePath, pcFilePath)
            DeleteFileFromIfs(ifsFilePath)
        Else
            DownloadPcFile = DownloadFileThroughDataQueue(pcFilePath)
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Private Function DownloadFileThroughDataQueue(pcFilePath As String) As RequestReturnCodes
        Dim ReturnBytes As Integer
        Dim WrkBytes As Integer
        Dim PcPathTaken As Boolean
        Dim recordLength As Short
        Dim nextPanelLength As Integer
        Dim pos As Short
        Dim returnString As String

        Dim panelLength As Short
        Dim filePutOK As Boolean
        Dim fileCopy() As Byte
        Dim filePutObj As Integer

        ' VB array bounds are inclusive, so this holds DQDataLength + 1 bytes.
        Dim returnBuffer(SQConnection.DQDataLength) As Byte
        Dim bytes2download As Long = 0
        Dim bytes2downloadCopyDataMark As Long = 0

        returnString = "V" & mvarMrkValue & "STREAM"
        SQConnection.DQSndRcvBin("R", returnString, returnBuffer, ReturnBytes, False)    'Returns a stream of data.

        ' Nothing came back for STREAM, so a blank request is tried; PcPathTaken records this
        ' fallback for the later requests.
        If ReturnBytes = 0 Then
            returnString = "V" & mvarMrkValue & "      "
            SQConnection.DQSndRcvBin("R", returnString, returnBuffer, ReturnBytes, False) 'Returns a stream of data.
            PcPathTaken = True
        End If

        ' Fewer than 3 bytes means there is no data to write; a 2-byte status reply is still read
        ' below.
        If ReturnBytes < 3 Then
            ' if the view or relative file has no records do nothing
        Else

            ' Deletes the old file; error 53 (file not found) is ignored, and any other error,
            ' such as a locked file, returns UnIdentified. recordLength is only scratch
            ' here.
0231:
            Try
                Kill(pcFilePath)
            Catch
                recordLength = Err.Number
            End Try
            If recordLength > 0 And recordLength <> 53 Then Return RequestReturnCodes.UnIdentified

            filePutObj = FreeFile()
            VPConnector.DebugPrint($"SEQUELObject_RunPCFile to {pcFilePath}", True)
            FileOpen(filePutObj, pcFilePath, OpenMode.Binary, OpenAccess.Write)
            filePutOK = True
            Try
            Do
                'ReturnBytes = amount of data returned.
                'WrkBytes = length of next row

                ReDim fileCopy(ReturnBytes - 1)
                VPConnector.CopyMemory(fileCopy(0), returnBuffer(0), ReturnBytes)
                FilePut(filePutObj, fileCopy)
                If mvarPCFileType = "*DBASE" Or (mvarPCFileType = "*WKS" Or mvarPCFileType = "*XLS") And ReturnBytes > 4 Then
                    If mvarPCFileType = "*WKS" Or mvarPCFileType = "*XLS" And ReturnBytes < 2000 Then
                        WrkBytes = General.toASCII11(returnBuffer(ReturnBytes - 4))
                    End If
                    ' A dBASE chunk ending in byte 26 (the dBASE end-of-file mark), or the WKS/XLS
                    ' marker value, switches to panel mode, where records are written back at
                    ' given file offsets.
                    If (mvarPCFileType = "*DBASE" And returnBuffer(ReturnBytes - 1) = 26) Or WrkBytes = 16777216 Then
                        ' The ADJUST request is used only on the STREAM path; on the blank-request
                        ' fallback the same request text is sent again.
                        If Not PcPathTaken Then returnString = "V" & mvarMrkValue & "ADJUST"
                        SQConnection.DQSndRcvBin("R", returnString, returnBuffer, ReturnBytes, False) 'Returns a stream of data.
                        If ReturnBytes < 3 Then Exit Do

                        Do
                            WrkBytes = General.toASCII6(returnBuffer(0))
                            If WrkBytes < 0 Then
                                ' insufficient data
                                If filePutOK Then FileClose(filePutObj)
                                DownloadFileThroughDataQueue = RequestReturnCodes.UnIdentified
                                Exit Function
                            End If

                            recordLength = WrkBytes
                            ' Each record header starts at offset 2: a 4-byte file offset at pos,
                            ' a 2-byte panel length at pos+4, then the data at pos+6. For example,
                            ' pos 2 with a 10-byte panel moves the next header to 18.
                            pos = 2
                            Do While recordLength > 0
                                If CInt(pos) + 6 > ReturnBytes Then
                                    ' insufficient data
                                    If filePutOK Then FileClose(filePutObj)
                                    DownloadFileThroughDataQueue = RequestReturnCodes.UnIdentified
                                    Exit Function
                                End If
                                nextPanelLength = General.toASCII11(returnBuffer(pos))
                                panelLength = General.toASCII6(returnBuffer(pos + 4))
                                ' The header and the whole panel must lie inside the bytes
                                ' received; otherwise the file is closed and UnIdentified is
                                ' returned.
                                If panelLength < 0 OrElse CInt(pos) + 6 + CInt(panelLength) > ReturnBytes Then
                                    ' insufficient data
                                    If filePutOK Then FileClose(filePutObj)
                                    DownloadFileThroughDataQueue = RequestReturnCodes.UnIdentified
                                    Exit Function
                                End If
                                ReDim fileCopy(panelLength - 1)
                                VPConnector.CopyMemory(fileCopy(0), returnBuffer(pos + 6), panelLength)
                                If nextPanelLength > 0 Then
                                    ' In Binary mode FilePut takes a 1-based byte position, so the
                                    ' 0-based offset from the server gets 1 added; a panel with
                                    ' offset 0 is appended at the current position instead.
                                    FilePut(filePutObj, fileCopy, nextPanelLength + 1)
                                Else
                                    FilePut(filePutObj, fileCopy)
                                End If
                                pos = pos + 6 + panelLength
                                recordLength = recordLength - 1
                            Loop
                            SQConnection.DQSndRcvBin("R", returnString, returnBuffer, ReturnBytes, False)  'Returns a stream of data.
                        Loop Until ReturnBytes < 3
                        ' Back to STREAM; setting ReturnBytes to 4 makes the check below send the
                        ' next request.
                        If PcPathTaken = False Then
                            returnString = "V" & mvarMrkValue & "STREAM"
                            ReturnBytes = 4
                        End If
                    End If
                End If

                ' A 2-byte reply with a negative code ends the stream, so no further request is
                ' sent after it.
                If ReturnBytes <> 2 Or General.toASCII6(returnBuffer(0)) >= 0 Then
                    SQConnection.DQSndRcvBin("R", returnString, returnBuffer, ReturnBytes, False)  'Returns a stream of data.
                End If
                bytes2download += ReturnBytes
                bytes2downloadCopyDataMark += ReturnBytes
                If bytes2downloadCopyDataMark >= 100000 Then
                    VPConnector.DebugPrint($"RunPCFile: total bytes copied from server - {bytes2download}.", True)
                    bytes2downloadCopyDataMark = 0
                End If
            Loop Until ReturnBytes = 0 Or (ReturnBytes = 2 And General.toASCII6(returnBuffer(0)) < 0)
            Catch
                If filePutOK Then FileClose(filePutObj)
                Throw
            End Try
            VPConnector.DebugPrint($"RunPCFile: file ({pcFilePath}) download complete. total bytes copied from server - {bytes2download}.", True)
            If filePutOK Then FileClose(filePutObj)
        End If

        ' The final 2-byte reply carries the status: -2 means the row limit was hit and -1 means
        ' all rows were sent.
        If ReturnBytes = 2 Then
            WrkBytes = General.toASCII6(returnBuffer(0))
            If WrkBytes = -2 Then
                'more rows than the max allowed
                DownloadFileThroughDataQueue = RequestReturnCodes.MaxRecordsReached
            Else
                If WrkBytes = -1 Then
                    'The data was complete and the available records were all returned.
                    DownloadFileThroughDataQueue = RequestReturnCodes.Normal
                Else
                    ' Unknown.
                    DownloadFileThroughDataQueue = RequestReturnCodes.UnIdentified
                End If
            End If
        Else
            If ReturnBytes = 0 Then
                'ERROR CODE -No records
                DownloadFileThroughDataQueue = RequestReturnCodes.NoRecordsAvailable
            End If
        End If
    End Function

    Private Function DownloadIfsFileUsingAdo(ifsFilePath As String, pcFilePath As String) As RequestReturnCodes

        ' Single quotes are doubled to keep the path a valid SQL string literal.
        Dim selectStatement As String = $"SELECT * FROM TABLE(QSYS2.IFS_READ_BINARY(PATH_NAME => '{Replace(ifsFilePath, "'", "''")}'))  OPTIMIZE FOR 1 ROWS"
        Dim connection As iDB2Connection = SQConnection.IbmAdoConnection
        Dim command = New iDB2Command(selectStatement, connection)
        Dim reader As iDB2DataReader = Nothing

        Try
            reader = command.ExecuteReader()

            If reader.Read() Then

                Const preferredBufferSize As Integer = 2097152
                Dim opBuffer(preferredBufferSize - 1) As Byte
                Dim opOffset As Long = 0
                Dim actualBufferLength As Integer
                Dim totalBytesDownloaded As Long = 0

                ' Delete the file if it exists
                DeleteFileFromPcIfExists(pcFilePath)

                Using stream As New FileStream(pcFilePath, FileMode.Create, FileAccess.Write)
                    Do
                        ' Reads the LINE column in 2 MB pieces from a growing offset until 0 bytes
                        ' come back. For example, a 5 MB file reads 2 MB, 2 MB, 1 MB, then 0.
                        actualBufferLength = reader.GetBytes(reader.GetOrdinal("LINE"), opOffset, opBuffer, 0, preferredBufferSize)
                        If actualBufferLength > 0 Then
                            stream.Write(opBuffer, 0, actualBufferLength)
                            opOffset += actualBufferLength
                        End If
                        totalBytesDownloaded += actualBufferLength
                    Loop While (actualBufferLength > 0)
                End Using
                Console.WriteLine("Binary data copied successfully to " & pcFilePath)
                Console.WriteLine($"Total Bytes Read = {FormatBytes(totalBytesDownloaded)}")

                ' Wait until the file is no longer in use
                Dim fileAccessTimeOut As Boolean = False
                ' Retries every 100 ms until the file opens with FileShare.None; there is no limit
                ' on attempts.
                While Not fileAccessTimeOut
                    Try
                        Using fs As New FileStream(pcFilePath, FileMode.Open, FileAccess.Read, FileShare.None)
                            fileAccessTimeOut = True
                        End Using
                    Catch ex As IOException
                        ' File is still in use, wait for some time
                        Thread.Sleep(100)
                    End Try
                End While

                Return RequestReturnCodes.Normal

            Else
                Console.WriteLine("An unknown error occurred")
                Return RequestReturnCodes.UnIdentified
            End If
        Catch ex As Exception
            Console.WriteLine("An error occurred: " & ex.Message)
            Return RequestReturnCodes.UnIdentified
        Finally
            If reader IsNot Nothing Then reader.Close()
            command.Dispose()
        End Try

    End Function

    Private Function DeleteFileFromIfs(ifsFilePath As String) As Boolean
        ' Runs RMVLNK on the server; only a return code of 0 counts as removed.
        Dim selectStatement As String = $"RMVLNK OBJLNK('{Replace(ifsFilePath, "'", "''")}')"
        Dim rc As Short
        rc = SQConnection.RunAS400Command(selectStatement, False)
        If rc = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Logs and then rethrows, so callers still see the exception.
    ''' </summary>
    Public Sub DeleteFileFromPcIfExists(filePath As String)
        Try
            If File.Exists(filePath) Then
                File.Delete(filePath)
                Console.WriteLine("File deleted successfully.")
            Else
                Console.WriteLine("File does not exist.")
            End If
        Catch ex As UnauthorizedAccessException
            Console.WriteLine("Error: Unauthorized access. You may not have permission to delete the file.")
            Throw
        Catch ex As IOException
            Console.WriteLine("Error: An I/O error occurred while attempting to delete the file.")
            Throw
        Catch ex As Exception
            Console.WriteLine("An unexpected error occurred: " & ex.Message)
            Throw
        End Try
    End Sub

    ' Function to format bytes into appropriate units (e.g., 2 MB, 200 KB, 3 bytes)
    Private Function FormatBytes(bytes As Long) As String
        ' For example, 1536 gives "1.50 KB" and 2097152 gives "2.00 MB".
        If bytes >= 1024 * 1024 Then
            ' If bytes are 1 MB or greater, convert to MB
            Return $"{bytes / (1024 * 1024):F2} MB"
        ElseIf bytes >= 1024 Then
            ' If bytes are 1 KB or greater, convert to KB
            Return $"{bytes / 1024:F2} KB"
        Else
            ' Otherwise, display bytes as is
            Return $"{bytes} bytes"
        End If
    End Function

#Region "code executed as a thread is defined here"

    ''' <summary>
    ''' Runs on a worker thread. Every RunObject, PCSave or INSRT call ends in a completion event,
    ''' success or failure.
    ''' </summary>
    Private Sub ExecuteAsyncObjectFunction(threadParms As SEQUELconnection.ThreadParms)
        Dim RCode As RequestReturnCodes
        Dim RData As String
        Dim wrk As String
        Dim AsynchFunction As Integer = threadParms.AsyncFunction
        Dim Filter As String = threadParms.Filter
        Dim EventTarget As Integer = threadParms.EventTarget
        Try
            'get response data for each function 
            Select Case AsynchFunction
                Case SEQUELconnection.AsyncFunctionsEnum.RunObject, SEQUELconnection.AsyncFunctionsEnum.PCSave, SEQUELconnection.AsyncFunctionsEnum.PCSaveExcelAddIn
                    Select Case ObjectReturnType
                        Case ObjectTypeEnum.View, ObjectTypeEnum.HostReport, ObjectTypeEnum.Table, ObjectTypeEnum.ClientReport, ObjectTypeEnum.ClientTable
                            RData = Filter
                            RunAsyncVRT(RCode, RData)
                            'this is a named script run in a job
                        Case ObjectTypeEnum.script
                            RunAsyncScript((EventTarget))
                            RCode = RequestReturnCodes.Normal
                            RData = "V" & mvarMrkValue
                    End Select

                Case SEQUELconnection.AsyncFunctionsEnum.SetClause
                    ' For SetClause, Filter carries the clause type number as text.
                    Dim sqlClauseType As SQLClauseType = CShort(Filter)

                    ParseClause(sqlClauseType, (EventTarget))

                    RCode = RequestReturnCodes.Normal
                    RData = "V" & mvarMrkValue

                Case SEQUELconnection.AsyncFunctionsEnum.LoadReportDB
                    LoadReportDB((EventTarget))

                Case SEQUELconnection.AsyncFunctionsEnum.INSRT
                    LoadTable()

            End Select


            ' SetClause and LoadReportDB raise no completion event from here.
            If AsynchFunction <> SEQUELconnection.AsyncFunctionsEnum.SetClause And AsynchFunction <> SEQUELconnection.AsyncFunctionsEnum.LoadReportDB Then

                wrk = $"SEQUELobject.RUN complete. Function:{AsynchFunction} RCode:{RCode} RData:{RData} EventTarget:{EventTarget}"
                VPConnector.DebugPrint(wrk, True)
                If ObjectReturnType = ObjectTypeEnum.script Then
                Else
                    If OLEDB Then saveOLEDBinfo(RCode, RData)
                End If
                RequestReturnCode = RCode
                RaiseRequestCompleteEvent(New Object() {RCode, RData, EventTarget})
            End If
        Catch ex As Exception
            ' RCode may still hold a value set before the failure; the event always reports
            ' UnIdentified.
            RData = Err.Description
            wrk = $"SEQUELobject.RUN ERROR! Function:{AsynchFunction} RCode:{RCode} RData:{RData} Error:{RData}"
            VPConnector.DebugPrint(wrk, True)

            Try
                If OLEDB Then saveOLEDBinfo(RCode, RData)
            Catch exSave As Exception
                VPConnector.DebugPrint("SEQUELobject.RUN error saving OLEDB info: " & exSave.Message, True)
            End Try
            RaiseRequestCompleteEvent(New Object() {RequestReturnCodes.UnIdentified, RData, EventTarget})

        Finally

            ' Reset the flag after completing the asynchronous function
            asyncFunctionRunning = False
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' function launches a thread to execute the function and upon success will create the reports database object.
    ''' </summary>
    ''' <param name="EventTarget"></param>
    Public Sub LoadReportDatabase(ByRef EventTarget As Integer)
        ' creates a new  reports Database for this connection

        Dim threadParms As New SEQUELconnection.ThreadParms With {
            .AsyncFunction = SEQUELconnection.AsyncFunctionsEnum.LoadReportDB,
            .EventTarget = EventTarget
        }
        Dim asyncThread As New Thread(AddressOf ExecuteAsyncObjectFunction)
        asyncFunctionRunning = True
        asyncThread.Start(threadParms)
        ' Join blocks the caller until the worker ends, so the result exists when this returns.
        asyncThread.Join()  ' we sit and wait to complete caller is expecting a result
    End Sub

    ''' <summary>
    ''' Runs the current run action for the query or object 
    ''' </summary>
    ''' <param name="EventTarget"></param>
    Protected Overridable Function RunAction(ByRef EventTarget As Integer, sLib As String, sview As String) As Boolean
        Select Case mvarObjectAction
            Case ObjectActionEnum.RunObject
                Dim threadParms As New SEQUELconnection.ThreadParms With {
                    .AsyncFunction = CType(mvarObjectAction, SEQUELconnection.AsyncFunctionsEnum),
                    .Filter = sLib & "/" & sview,
                    .EventTarget = EventTarget
                }
                Dim asyncThread As New Thread(AddressOf ExecuteAsyncObjectFunction)
                asyncFunctionRunning = True
                asyncThread.Start(threadParms)
                ' RunObject polls the flag cleared in ExecuteAsyncObjectFunction's Finally and
                ' pumps messages, so the UI keeps responding while it waits.
                Do While asyncFunctionRunning
                    modCommon.Sleep(100)
                    System.Windows.Forms.Application.DoEvents()
                Loop
            Case ObjectActionEnum.PCSave, ObjectActionEnum.PCSaveExcelAddIn
                Dim threadParms As New SEQUELconnection.ThreadParms With {
                    .AsyncFunction = CType(mvarObjectAction, SEQUELconnection.AsyncFunctionsEnum),
                    .Filter = sLib & "/" & sview,
                    .EventTarget = EventTarget
                }
                Dim asyncThread As New Thread(AddressOf ExecuteAsyncObjectFunction)
                asyncFunctionRunning = True
                asyncThread.Start(threadParms)
                ' PCSave blocks the calling thread until the download ends.
                asyncThread.Join()
            Case ObjectActionEnum.CloseODP
                EndExec() 'close the View/Report/Query
            Case ObjectActionEnum.ASEmail ' email the view
                SbmASSend(EventTarget)
            Case ObjectActionEnum.ASPrint ' print the view - conditional on return type
                Select Case ObjectReturnType
                    Case ObjectTypeEnum.View, ObjectTypeEnum.Table
                        SbmASPrint(EventTarget)
                    Case ObjectTypeEnum.HostReport
                        SbmASReport(EventTarget)
                End Select
            Case ObjectActionEnum.ASOutfile ' outfile the view
                SbmASOutFile(EventTarget)
            Case ObjectActionEnum.ASOutDoc ' save the view
                SbmASOutDoc(EventTarget)
            Case ObjectActionEnum.ASOutTable ' create a table with the view
                SbmASOutTable(EventTarget)
            Case ObjectActionEnum.ASScript ' process the script view
                SbmASScript(EventTarget)
        End Select

        Return False
    End Function


#End Region
#End Region

#Region "Private Delegate Declarations"
    Public Delegate Sub GotClauseItemEventHandler(ByRef iclause As SQLClauseType, ByRef ReturnData As String, ByRef EventTarget As Integer)
#End Region

End Class
