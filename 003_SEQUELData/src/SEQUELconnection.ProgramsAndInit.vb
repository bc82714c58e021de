' Runs AS400 programs and commands through the RemoteCommand API, moves files between the PC and
' the IFS by way of data queues, and performs the VPTINIT handshake that loads job, license and
' mode settings into this connection's fields. RunAS400Program and ConnectRetry serialize remote
' calls on _callPrmLock, polling TryEnter for a few minutes while pumping Windows messages.
' GALRINORInit calls GALRINORProgram first, which binds aDataParm and aReturn to the shared
' hRCProgramHandle, and then parses the reply left in aDataParm by fixed character positions.
' VPTJMsgSetup creates its program handle once and rebinds the same two parameter slots on later
' calls. Outcomes surface through the shared rc field, return strings, DebugPrint and message
' boxes.
Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject

    ''' <summary>
    ''' AS400Parms, ParmLengths and ParmTypes are parallel arrays indexed together, so the last two
    ''' need at least AS400Parms.Length entries. A create, add or call failure releases the lock and
    ''' returns without raising, leaving AS400Parms as it was passed in.
    ''' </summary>
    Public Sub RunAS400Program(AS400Program As String, AS400ProgramLibrary As String, ByRef AS400Parms As String(), ByRef ParmLengths As Integer(), ByRef ParmTypes As Integer())
        ' General purpose prc to run an as400 program and catch errors
        ' This is the new program call code that allows us to synchronize callpgm calls
        Dim lReturnHandle As Long
        Dim x As Integer
        Dim rtnCode As Integer
        Dim startTime = Now
        ' TryEnter without a timeout returns at once, so the loop polls every millisecond and
        ' calls DoEvents to keep the UI pumping. DateDiff counts minute boundaries: starting at
        ' 10:00:59, the difference first exceeds 2 at 10:03:00, so the wait lasts between two and
        ' three minutes before the exception.
        While Not Threading.Monitor.TryEnter(_callPrmLock)
            If DateDiff(DateInterval.Minute, startTime, Now) > 2 Then
                Throw New Exception("Call program timeout")
            End If
            Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        End While

        ' A nonzero return code means failure; the lock taken above has to be released before
        ' leaving, or every later call would wait for the timeout.
        rtnCode = RemoteCommand.cwbRC_CreatePgm(AS400Program, AS400ProgramLibrary, lReturnHandle)
        If rtnCode Then
            Try
                Threading.Monitor.Exit(_callPrmLock)
            Catch e As Exception
                MessageBox.Show("Error exiting thread in: RunAS400Program")
            End Try
            Exit Sub
        End If

        Dim myAS400Parms()() As Byte
        ReDim myAS400Parms(AS400Parms.Length)
        For x = 0 To AS400Parms.Length - 1
            ReDim Preserve myAS400Parms(x)(ParmLengths(x))
            ' Each value is space-padded and cut to its declared length before EBCDIC conversion:
            ' "ABC" with length 5 becomes "ABC  ", and "ABCDEFG" becomes "ABCDE".
            ConvertToEBCDICBytes(Strings.Left(AS400Parms(x) & Strings.Space(ParmLengths(x)), ParmLengths(x)),
                                                                myAS400Parms(x), ParmLengths(x))
            ' Each parameter is registered from the first byte of its buffer, the same buffer that
            ' is decoded after the call.
            rtnCode = RemoteCommand.cwbRC_AddParm(lReturnHandle, ParmTypes(x), ParmLengths(x), myAS400Parms(x)(0))
            If rtnCode Then
                Try
                    Threading.Monitor.Exit(_callPrmLock)
                Catch e As Exception
                    MessageBox.Show("Error exiting thread in: RunAS400Program")
                End Try
                Exit Sub
            End If
        Next x

        ' Call the program.
        rtnCode = RemoteCommand.cwbRC_CallPgm(Me.ClientAccessRCSystemHandle, lReturnHandle, VPConnector.Connections.errorHandle)
        If rtnCode Then
            Try
                Threading.Monitor.Exit(_callPrmLock)
            Catch e As Exception
                MessageBox.Show("Error exiting thread in: RunAS400Command")
            End Try
            Exit Sub
        End If
        ' Only parameters whose type is above 1 are decoded back into AS400Parms; all others keep
        ' the caller's original string.
        For x = 0 To AS400Parms.Length - 1
            If ParmTypes(x) > 1 Then
                AS400Parms(x) = ConvertEBCDICarray(myAS400Parms(x), 0, ParmLengths(x))
            End If
        Next x

        Try
            Threading.Monitor.Exit(_callPrmLock)
        Catch e As Exception
            MessageBox.Show("Error exiting thread in: RunAS400Program")
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' A non-empty result names the API step that failed; after a successful setup the result is
    ''' never assigned, which GALRINORInit tests with Len.
    ''' </summary>
    Private Function GALRINORProgram(ByVal sPgm As Object) As String
        Dim sMsg As String = sPgm
        rc = RemoteCommand.cwbRC_CreatePgm(sMsg, sProdLib, hRCProgramHandle)
        ' The log line is built after the call so it shows the handle value the API returned.
        sMsg = "SEQUELconnection_GALRINORProgram: cwbRC_CreatePgm(" & sPgm & "," & sProdLib & ", " & hRCProgramHandle & ") - rc = " & rc
        DebugPrint(sMsg, True)

        If rc Then
            GALRINORProgram = "Client access API cwbRC_CreatePgm failed" & vbCrLf & "trying to locate program " & sPgm & "."
            Exit Function
        End If
        rc = RemoteCommand.cwbRC_AddParm(hRCProgramHandle, 3, 256, aDataParm(0))
        If rc Then
            GALRINORProgram = "Client access API cwbRC_AddParm failed for program " & sPgm & "."
            Exit Function
        End If
        rc = RemoteCommand.cwbRC_AddParm(hRCProgramHandle, 2, 19, aReturn(0))
        If rc Then
            GALRINORProgram = "Client access API cwbRC_AddParm failed for program " & sPgm & "."
            Exit Function
        End If
    End Function

    Function CopyPCfileToIFS(PCfile As String, IFSfile As String) As Boolean
        Dim sDataQueueName = "FILE2IFS".PadRight(10)
        Dim sNameQueueName = "FILE2NAM".PadRight(10)

        ' Both queues are emptied so entries left over from an earlier transfer are not mixed in;
        ' the target path goes on the name queue before any file data.
        DQFlush(sDataQueueName)
        DQFlush(sNameQueueName)
        DQSndRcv("S", sNameQueueName, IFSfile, IFSfile.Length)
        Dim FileBytes As Integer = 2000
        Using reader = New IO.FileStream(PCfile, IO.FileMode.Open, IO.FileAccess.Read)
            Using br = New IO.BinaryReader(reader, System.Text.Encoding.ASCII)
                Dim devicedata(FileBytes) As Byte
                ' ReadBytes returns up to 2000 bytes and an empty array at end of file, which ends
                ' the loop; a 4500-byte file is sent as entries of 2000, 2000 and 500 bytes.
                devicedata = br.ReadBytes(FileBytes)
                While devicedata.Length > 0
                    DQSndRcvBin("S", sDataQueueName, devicedata, devicedata.Length, False)
                    devicedata = br.ReadBytes(FileBytes)
                End While
            End Using

        End Using
        ' The request holds only the data queue name padded to 200 characters, converted into
        ' aDataParm before the program call.
        Dim pReq = ""
        pReq = pReq & sDataQueueName.PadRight(200)
        ConvertToEBCDICBytes(pReq, aDataParm, 0)
        CallPgm("Missing")
        CopyPCfileToIFS = True
    End Function
    Function CopyIFSfileToPC(ByRef IFSfile As String, ByRef PCfile As String) As Boolean
        ' Make an as400 Job do this for us
        Dim iFirst As Integer
        Dim sDataQueueName As String
        Dim iLen As Short
        Dim iMessageLen As Integer
        Dim devicedata() As Byte
        ReDim devicedata(DQDataLength)
        sDataQueueName = "V1IMAGE"
        ' load file to data queue
        Dim sCmd As String
        ' Single quotes are doubled so the path stays inside the quoted STMF value, e.g.
        ' O'Neil.txt becomes O''Neil.txt. Entries go to the DQLibrary/DQName queue under the key
        ' V1IMAGE, which the reads below use.
        sCmd = "IFS2DTAQ STMF('" & Replace(IFSfile, "'", "''") & "') DTAQ(" & Trim(DQLibrary) & "/" & Trim(DQName) & ") DQKEY(" & sDataQueueName & ")"
        RunAS400Command(sCmd, False)
        ' Read dataqueue until we get our data or until we time out
        Dim DeviceFile As Integer
        ' The first keyed read also serves as the timeout check: zero length means nothing
        ' arrived, and the function returns its default False.
        DQSndRcvBin("R", sDataQueueName, devicedata, iMessageLen, False)
        If iMessageLen = 0 Then
            ' Possible timeout
            Exit Function
        End If

        ' have data to write out
        ' Turn on error handling.
        On Error Resume Next
        ' Attempt to delete the file.
        kill(PCfile)
        ' The delete's error code is kept in iLen; error 53 is the only failure allowed through,
        ' and any other nonzero code jumps to Boom.
        iLen = Err.Number
        On Error GoTo Boom
        If iLen > 0 Then
            ' Check to see if any error occurred.
            If iLen <> 53 Then
                GoTo Boom
            End If
        End If

        DeviceFile = FreeFile()
        FileOpen(DeviceFile, PCfile, OpenMode.Binary,
                OpenAccess.Write)
        Dim bClose As Boolean = True
        Do ' Loop until the end of file.
            ' A buffer of exactly iMessageLen bytes is copied out so FilePut writes only the
            ' received bytes and not the rest of the DQDataLength-sized devicedata.
            Dim buffer(iMessageLen - 1) As Byte
            CopyMemory(buffer(0), devicedata(0), iMessageLen)
            FilePut(DeviceFile, buffer)

            ' The end marker is a 2-byte entry whose first byte gives a negative toASCII6 result;
            ' no read follows it, and the loop also ends on a zero-length read.
            If Not (iMessageLen = 2 And toASCII6(devicedata(0)) < 0) Then
                DQSndRcvBin("R", sDataQueueName, devicedata, iMessageLen, False)
            End If
        Loop Until iMessageLen = 0 Or (iMessageLen = 2 And toASCII6(devicedata(0)) < 0)
        ' close device file
        If bClose Then FileClose(DeviceFile)
        ' close ifs file
        sCmd = "SEQUELconnection_CopyIFSfileToPC IFS File " & IFSfile & " copied to " & PCfile
        DebugPrint(sCmd, True)
        CopyIFSfileToPC = True
        Exit Function
' Any error after the delete check lands here; the code and description are logged and the
' function returns False.
Boom:
        sCmd = "SEQUELconnection_CopyIFSfileToPC error: " & Err.Number.ToString & " " & Err.Description
        DebugPrint(sCmd, True)
        If bClose Then FileClose(DeviceFile)
        Exit Function
    End Function
    Protected Sub ConnectRetry(ByVal sCmd As String, ByVal sMsg As String)
        Dim startTime = Now
        Dim lockTaken As Boolean = False
        Try
            While Not Threading.Monitor.TryEnter(_callPrmLock)
                If DateDiff(DateInterval.Minute, startTime, Now) > 2 Then
                    Throw New Exception("Call program timeout")
                End If
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            End While
            ' lockTaken is set only after acquisition, so when the wait times out the Finally
            ' block skips Monitor.Exit.
            lockTaken = True

            ' An empty sCmd selects the program path, storing sMsg in PgmParm before calling the
            ' program behind hRCProgramHandle; otherwise sCmd runs as a command. Either way the
            ' outcome is left in rc for the caller.
            If String.IsNullOrEmpty(sCmd) Then
                PgmParm = sMsg
                rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, hRCProgramHandle, VPConnector.Connections.errorHandle)
            Else
                rc = RemoteCommand.cwbRC_RunCmd(hRCSystemHandle, sCmd, VPConnector.Connections.errorHandle)
            End If
        Finally
            Try
                If lockTaken Then Threading.Monitor.Exit(_callPrmLock)
            Catch e As Exception
                MessageBox.Show("Error exiting thread in: ConnectRetry")
            End Try
        End Try
    End Sub
    Protected Sub sqlclose(ByVal sServer As String)
        Dim sCmd As String
        ' For example, a server named PRODSYS gives SQLCLOSE SERVER(PRODSYS); the name is inserted
        ' without quoting.
        sCmd = "SQLCLOSE SERVER(" & sServer & ")"
        RunAS400Command(sCmd, False)
    End Sub
    ''' <summary>
    ''' Returns "OK" on success, "Exit" when program setup fails, "Exit1" when VPTINIT reports an
    ''' error with the text in sMsg, and "Exit2" when the user must stop or restart.
    ''' </summary>
    Protected Function GALRINORInit(ByRef sMsg As String, ByVal sMsgID As String, ByVal sProdLib As String, ByVal sEmail As String) As String
        sMsg = GALRINORProgram("VPTINIT")
        If Len(sMsg) > 0 Then
            GALRINORInit = "Exit"
            Exit Function
        End If
        Dim iLen As Short
        Dim SWSsettings As String
        Dim sLog As String
        ' The request starts with the library in 10 characters. It then holds either RESTART and
        ' the existing queue name, or the e-mail padded so library and e-mail fill 256 characters,
        ' followed by a 10-character version. With a 20-character e-mail, 226 spaces follow and
        ' the version starts at position 257.
        iLen = 10 + Len(sEmail)
        If lenb(sDQName) > 0 Then
            sMsg = Left(sProdLib & "         ", 10) & "RESTART" & "   " & sDQName & "   "
        Else
            sMsg = Left(sProdLib & "         ", 10) & sEmail & Strings.StrDup(256 - iLen, Strings.Space(1)) & VPConnector.Connections.Version.PadRight(10)
        End If

        ConvertToEBCDICBytes(sMsg, aDataParm, 0)

        On Error Resume Next
        Err.Clear()
        CallPgm(sMsgID)

        ' A raised error or any sMsgID sorting above a single space counts as failure. A
        ' seven-character ID takes its text from the reply buffer; any other length falls back to
        ' Err.Description.
        If Err.Number <> 0 Or sMsgID > " " Then
            If Len(sMsgID) <> 7 Then
                sMsgID = " "
                sMsg = Err.Description
            Else
                ' For these two IDs the user gets the authorization message and "Exit2" is
                ' returned without the generic error text.
                If sMsgID = "QRY0000" Or sMsgID = "QRY9900" Then
                    safeMsgBox("ViewPoint authorization invalid. " & vbCr & "Please contact Contoso Software for assistance.", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                    GALRINORInit = "Exit2"
                    Exit Function
                End If
                sMsg = ConvertEBCDICarray(aDataParm, 0, 256)
            End If
            sMsg = "Error " & Trim(sMsgID) & " occurred calling VPTINIT during initialization." & vbCr &
               Trim(sMsg) & vbCrLf & "See System i joblog for details."
            ' rc is forced to 9999 so callers that check rc also see the failure.
            rc = 9999
            GALRINORInit = "Exit1"
            Exit Function
        End If
        On Error GoTo 0

        ' The reply is read by 1-based fixed positions: queue name 1-10, queue library 11-20, user
        ' 21-30, date and time format 31-36, permission flags 37-41, e-mail library 47-56, version
        ' 57-66, serial 67-74, e-mail flag 75, mode flag 76 and settings from 77.
        sDQName = Space(10)
        sMsg = ConvertEBCDICarray(aDataParm, 0, 200)

        sDQName = Mid(sMsg, 1, 10)
        sDQLibr = Space(10)
        sDQLibr = Mid(sMsg, 11, 10)
        mvarUserID = Space(10)
        mvarUserID = Trim(Mid(sMsg, 21, 10))
        Dim sDate As String
        sDate = Space(6)
        sDate = Mid(sMsg, 31, 6)
        ' A blank format falls back to *MDY with / and :, giving JobDateFmtA "*MDY", JobDateSepA
        ' "/" and JobTimeSepA ":".
        If sDate = "      " Then sDate = "*MDY/:"
        JobDateFmtA = Left(sDate, 4)
        JobDateSepA = Mid(sDate, 5, 1)
        JobTimeSepA = Mid(sDate, 6, 1)

        sDate = Space(5)
        sDate = Mid(sMsg, 37, 5)

        ' Blank flags default to all N; only an exact "Y" turns a permission on.
        If sDate = "     " Then sDate = "NNNNN"
        mvarAllowUFI = (Mid(sDate, 1, 1) = "Y")
        mvarAllowTBL = (Mid(sDate, 2, 1) = "Y")
        mvarAllowRW = (Mid(sDate, 3, 1) = "Y")
        mvarAllowAudit = (Mid(sDate, 4, 1) = "Y")
        sLog = "Server returned '" & Mid(sDate, 5, 1) & "' for CRO license code."
        DebugPrint(sLog, True)
        If SEQUELconnections.CrystalReportOptionInstalled Then
            ' An unrecognized code leaves mvarClientRWLicenseType as it was.
            Select Case Mid(sDate, 5, 1)
                Case "N"
                    mvarClientRWLicenseType = ClientRWLicenseType.None
                Case "Y"
                    mvarClientRWLicenseType = ClientRWLicenseType.UserBased
                Case "C"
                    mvarClientRWLicenseType = ClientRWLicenseType.Named
            End Select
        Else
            mvarClientRWLicenseType = Data.ClientRWLicenseType.None
        End If


        mvarEmailLib = Space(10)
        mvarEmailLib = Trim(Mid(sMsg, 47, 10))
        mvarSQVersion = Space(10)
        mvarSQVersion = Trim(Mid(sMsg, 57, 10))
        fixSEQUELversion()
        sDate = "SEQUELconnection_VPTinit SEQUEL Version: " & mvarSQVersion
        DebugPrint(sDate, True)

        mvarSRLNbr = Trim(Mid(sMsg, 67, 8))
        sDate = "System serial number: " & mvarSRLNbr
        DebugPrint(sDate, True)

        ' Any value other than N, including a blank, turns e-mail sending on.
        If Mid(sMsg, 75, 1) <> "N" Then
            mvarAllowESend = True
        Else
            mvarAllowESend = False
        End If

        Dim sSWSFLG As String
        sSWSFLG = ""
        sSWSFLG = Mid(sMsg, 76, 1)

        ' When the host reports repository mode and the app is visible, the /G: and /V: switches
        ' are refused, matched without regard to case.
        If sSWSFLG = "R" And appTaskVisible Then
            If appCommandLine.ToUpper.Contains("/G:") Or appCommandLine.ToUpper.Contains("/V:") Then
                safeMsgBox("This Host is in Repository mode and does not support command line switches /V or /G.", MsgBoxStyle.OkOnly, "Repository Mode", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
                Return "Exit2"
            End If
        End If

        ' Host mode keeps the settings text for a blank, H or B flag. An R flag saves repository
        ' mode and the returned URL, then asks for a restart. Repository mode accepts any flag
        ' other than blank or H; otherwise the user may switch back to host mode, and either
        ' answer ends with "Exit2".
        Select Case SEQUELconnections.Mode
            Case SEQUELconnections.enum_mode.host
                If sSWSFLG = "" Or sSWSFLG = "H" Or sSWSFLG = "B" Then
                    ' This sthe default if we have not set it up
                    SWSsettings = Mid(sMsg, 77, 128)
                ElseIf sSWSFLG = "R" Then
                    safeMsgBox("ViewPoint settings have been updated by the Host. You must restart ViewPoint for this change to take effect.", MsgBoxStyle.OkOnly, "Host mode mismatch", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
                    SaveRepoMode(True)
                    Dim foo As String
                    foo = Trim(Mid(sMsg, 77, 128))
                    SaveSwsUrl(foo)
                    Return "Exit2"
                End If


            Case SEQUELconnections.enum_mode.repository
                If sSWSFLG <> "" And sSWSFLG <> "H" Then
                    If sSWSFLG = "B" Then
                    ElseIf sSWSFLG = "R" Then
                    End If
                Else
                    Dim DR = safeMsgBox("This Host does not support Repository mode. " &
                                        "Do you wish to change your Viewpoint settings to allow access to this Host?" & vbCrLf &
                                        "This will disable access to other Hosts that require Viewpoint to use Repository mode.",
                                        MsgBoxStyle.YesNo, "Host mode mismatch", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
                    If DR = 6 Then

                        SaveRepoMode(False)
                        safeMsgBox("You must restart ViewPoint for this change to take effect.", MsgBoxStyle.OkOnly, "Host mode mismatch", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
                        Return "Exit2"
                    Else
                        Return "Exit2"
                    End If
                End If
        End Select


        ' Versions compare as strings, so the fixed-width form matters: "09.06.000000" and
        ' "10.01.000000" sort above "09.05.999999", while "09.05.000001" does not.
        If mvarSQVersion > "09.05.999999" Then
            mvarAllowUsrSpcDash = True
        Else
            mvarAllowUsrSpcDash = False
        End If

        Return "OK"
    End Function
    ''' <summary>
    ''' A zero hVPTJMSG means the program handle does not exist yet, so this call creates it and
    ''' adds both buffers as parameters. Later calls use SetParm to rebind slots 0 and 1 to the
    ''' arrays passed in.
    ''' </summary>
    Protected Sub VPTJMsgSetup(ByRef aRQSParm() As Byte, ByRef aDataParm() As Byte)
        Dim sTmp As String
        If hVPTJMSG = 0 Then
            Dim sPgm As String
            Dim sLib As String
            sPgm = "VPTJMSG"
            sLib = "*LIBL"
            rc = RemoteCommand.cwbRC_CreatePgm(sPgm, sLib, hVPTJMSG)
            If rc Then
                sTmp = "Client access API cwbRC_SetPgmName failed" & vbCrLf & "trying to locate program VPTJMSG."
                GoTo ErrorExit
            End If
            rc = RemoteCommand.cwbRC_AddParm(hVPTJMSG, 3, UBound(aRQSParm), aRQSParm(0))
            If rc Then
                sTmp = "Client access API cwbRC_AddParm failed for program VPTJMSG."
                GoTo ErrorExit
            End If
            rc = RemoteCommand.cwbRC_AddParm(hVPTJMSG, 3, UBound(aDataParm), aDataParm(0))
            If rc Then
                sTmp = "Client access API cwbRC_AddParm failed for program VPTJMSG."
                GoTo ErrorExit
            End If
        Else
            rc = RemoteCommand.cwbRC_SetParm(hVPTJMSG, 0, 3, CShort(UBound(aRQSParm)), aRQSParm(0))
            If rc Then
                sTmp = "Client access API cwbRC_AddParm failed for program VPTJMSG."
                GoTo ErrorExit
            End If
            rc = RemoteCommand.cwbRC_SetParm(hVPTJMSG, 1, 3, CShort(UBound(aDataParm)), aDataParm(0))
            If rc Then
                sTmp = "Client access API cwbRC_AddParm failed for program VPTJMSG."
                GoTo ErrorExit
            End If
        End If
        Exit Sub
' Every failure is shown to the user and then raised with rc as the error number, so callers get
' an exception rather than a return value.
ErrorExit:
        Call VPConnector.Connections.GetError(sTmp, rc)
        safeMsgBox(sTmp, MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        Err.Raise(rc, , "Error acquiring joblog.")
        Exit Sub
    End Sub
End Class
