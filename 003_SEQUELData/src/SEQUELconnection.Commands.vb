Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class SEQUELconnection
	Inherits MarshalByRefObject

#Region "Variables"

#Region "Variables (Private)"
#End Region

#Region "Variables (Protected)"
#End Region

#End Region

#Region "Methods (Private)"
    ''' <summary>
    ''' The name is pasted into CL command text, so only 1 to 10 characters are allowed: first a
    ''' letter or $ # @, then letters, digits, $ # @ _ or period. For example "SEQUEL" passes, while
    ''' "1LIB", "MY LIB" and an 11-character name fail.
    ''' </summary>
    Private Shared Function IsValidObjectName(ByVal sName As String) As Boolean
        If String.IsNullOrEmpty(sName) Then Return False
        Return Regex.IsMatch(sName, "^[A-Za-z$#@][A-Za-z0-9$#@_.]{0,9}$")
    End Function

    ''' <summary>
    ''' The parameter shadows the field of the same name. The result goes to the caller's variable
    ''' and to mvarSEQUELproductLibrary, not to the field. It returns only once VPTINIT is found, or
    ''' raises 9999 when the user cancels.
    ''' </summary>
    Private Sub GetProdLib(ByRef sProdLib As String)
        Dim sCmd As String

        'Get the Product Library where GALRINOR is installed
        sProdLib = Ucase400(GetCurrentUserRegValue(sCurrentSystem, "ProductLibrary", True))

        ' With no stored value, try SEQUEL, then SCSERVER10. If neither holds VPTINIT, fall back
        ' to SEQUELU, which the loop below still checks before it is used.
        If String.IsNullOrEmpty(sProdLib) Then
            'Don't know where GALRINOR is installed. Start by guessing SEQUEL
            sProdLib = "SEQUEL"

            sCmd = String.Format("CHKOBJ {0}/VPTINIT *PGM", sProdLib)
            rc = RunAS400Command(sCmd)
            If rc <> 0 Then
                DebugPrint("VPTINIT not found in library SEQUEL", True)
                sProdLib = "SCSERVER10"
                sCmd = String.Format("CHKOBJ {0}/VPTINIT *PGM", sProdLib)
                rc = RunAS400Command(sCmd)
                If rc <> 0 Then
                    DebugPrint("VPTINIT not found in library SCSERVER10", True)
                    'Set a safe default
                    sProdLib = "SEQUELU"
                End If
            End If
        End If

        ' Every candidate is checked here, including one read from the registry or just found
        ' above. Nothing is saved until CHKOBJ returns 0.
        Do
            If IsValidObjectName(sProdLib) Then
                sCmd = String.Format("CHKOBJ {0}/VPTINIT *PGM", sProdLib)
                rc = RunAS400Command(sCmd)
            Else
                rc = -1
            End If
            If rc <> 0 Then
                'Don't know where GALRINOR is installed. Ask the user for input as a last resort
                sProdLib = Trim(InputBox("Unable to find the ViewPoint initialization program VPTINIT. Type the name of the SEQUEL product library on the target system (" & sCurrentSystem & ").", "Specify SEQUEL Product library", sProdLib))
                ' InputBox returns an empty string on Cancel. Raising here leaves the registry
                ' value unchanged.
                If String.IsNullOrEmpty(sProdLib) Then
                    DebugPrint("SEQUELconnection_GetProdLib: unable to find VPTINIT in library. User canceled prompt for SEQUEL Product library.", True)
                    'User canceled.
                    Err.Raise(9999, Description:="Unable to acquire Product Library")
                End If
            End If
        Loop While rc <> 0

        'Write the new product library
        Call SetCurrentUserRegValue(sCurrentSystem, "ProductLibrary", sProdLib)

        'Return the product library we found
        mvarSEQUELproductLibrary = sProdLib
    End Sub

    '**************************************************************************************************************
    '*                                                BINARY API's                                                *
    '**************************************************************************************************************
    Friend Sub DQDataWriteBinAPI(ByRef sKeyVal As String, ByRef aDQData() As Byte, ByRef lDataLength As Integer, Optional ByRef bCommit As Boolean = False)
        ' Keys are padded with blanks to exactly 16 characters, so a key must be at most 16 long;
        ' a longer one makes Space raise. Any failing API call shows a message box and then raises
        ' with the API return code.
        Dim sKey As New Compatibility.VB6.FixedLengthString(16)
        ' This holds 17 bytes, but only the first 16 are passed as the key.
        Dim abDQKey(16) As Byte
        Dim sErrorText As String

        '--Put the key into the "FixedLengthString" variable:
        sKey.Value = sKeyVal & Space(16 - Len(sKeyVal))

        '--Convert to an array of bytes:
        ConvertToEBCDICBytes(sKey.Value, abDQKey, 0)

        ' Only the first lDataLength bytes are logged, converted from EBCDIC.
        DebugPrint("Write to data queue" & vbTab & ConvertEBCDICarray(aDQData, 0, lDataLength), True)

        rc = cwbDQ_SetKey(hDQData, abDQKey(0), 16)
        If rc <> 0 Then
            sErrorText = "Client access API cwbDQ_SetKey failed."
            GoTo DQWriteError
        End If

        rc = cwbDQ_SetDataB(hDQData, aDQData(0), lDataLength)
        If rc <> 0 Then
            sErrorText = "Client access API cwbDQ_SetData failed."
            GoTo DQWriteError
        End If
        rc = cwbDQ_Write(hDQHandle, hDQData, -1, Connections.errorHandle)
        If rc <> 0 Then
            sErrorText = "Client access API cwbDQ_Write failed."
            GoTo DQWriteError
        End If
        Exit Sub

DQWriteError:
        Call Connections.GetError(sErrorText, rc)
        safeMsgBox(sErrorText, MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
        Err.Raise(rc, Description:="Unable to write data queue.")
    End Sub

    ''' <summary>
    ''' Returns the number of bytes read into aDQData, or 0 when the read returns 6017 or when an
    ''' error is ignored.
    ''' </summary>
    Public Function DQDataReadBinAPI(ByVal sKeyVal As String, ByRef aDQData() As Byte, Optional ByVal IgnoreErrors As Boolean = False) As Integer
        Dim lDataLen As Integer, iQueuedItems As Integer
        Dim sKey As New Compatibility.VB6.FixedLengthString(16)
        Dim abDQKey(16) As Byte
        Dim sErrorText As String
        Dim iKeyLength As Short


        iKeyLength = Len(sKeyVal)
        sKey.Value = sKeyVal & Space(16 - iKeyLength)

        '--Convert to an array of bytes:
        ConvertToEBCDICBytes(sKey.Value, abDQKey, 0)

        rc = cwbDQ_SetKey(hDQData, abDQKey(0), 16)
        If rc <> 0 Then
            sErrorText = "Client access API cwbDQ_SetKey failed."
            GoTo DQReadError
        End If

        ' The buffer is registered with DQDataLength, so aDQData must already hold at least that
        ' many bytes.
        rc = cwbDQ_SetDataB(hDQData, aDQData(0), DQDataLength)
        If rc <> 0 Then
            sErrorText = "Client access API cwbDQ_SetData failed."
            GoTo DQReadError
        End If

        iQueuedItems = 0
        rc = cwbDQ_Read(hDQHandle, hDQData, iQueuedItems, Connections.errorHandle)

        If rc <> 0 Then
            ' A 6017 return is treated as an empty read, not an error.
            If rc = 6017 Then
                lDataLen = 0
            Else
                sErrorText = "Client access API cwbDQ_Read failed."
                GoTo DQReadError
            End If
        Else
            rc = cwbDQ_GetDataB(hDQData, aDQData(0))
            If rc <> 0 Then
                sErrorText = "Client access API cwbDQ_GetData failed."
                GoTo DQReadError
            End If
            rc = cwbDQ_GetRetDataLen(hDQData, lDataLen)
            DQDataReadBinAPI = lDataLen
        End If

        Exit Function

DQReadError:
        Call Connections.GetError(sErrorText, rc)
        DebugPrint("Error in DQDataReadBinAPI", True)
        DebugPrint(sErrorText, True)
        ' With IgnoreErrors set, the error is only logged and the function returns 0.
        If IgnoreErrors = False Then
            safeMsgBox(sErrorText, MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground, "Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Err.Raise(rc, Description:="Unable to read data queue.")
        End If
    End Function

    ''' <summary>
    ''' Runs QCAPCMD on the command text under the shared lock. sCmd is replaced with the command
    ''' text QCAPCMD returns. The result is the 7-character message ID from the error structure, or
    ''' an empty string when none is set.
    ''' </summary>
    Public Function CheckAS400Cmd(ByRef sCmd As String) As String
        Dim lprogramHandle As Long
        Dim lParmLen As Long, lRetParmLen As Long
        Dim byteParm1() As Byte, byteParm2() As Byte
        Dim byteParm2Len(4) As Byte, byteRetParm2(20) As Byte, byteParm2Len2(4) As Byte
        Dim byteParm2Len3(8) As Byte, byteRet2Parm1(4) As Byte, byteRet2Parm1Len(4) As Byte
        Dim byteRet2Parm2(15) As Byte
        Dim dTimer As DateTime

        sCmd = sCmd.Replace(vbTab, " ")

        Try
            'Get lock on class
            dTimer = Now()
            ' Waits for the lock while pumping UI events, and throws once DateDiff reports more
            ' than two minutes.
            While Not Threading.Monitor.TryEnter(_callPrmLock)
                If DateDiff(DateInterval.Minute, dTimer, Now()) > 2 Then
                    Throw New Exception("Call program timeout")
                End If
                System.Threading.Thread.Sleep(1)
                Application.DoEvents()
            End While

            Try
                rc = cwbRC_CreatePgm("QCAPCMD", "*LIBL", lprogramHandle)
            Catch ex As Exception
                DebugPrint("CheckAS400Cmd - error creating program QCAPCMD", True)
                DebugPrint("CheckAS400Cmd - " & ex.Message, True)
            End Try
            ' A GoTo out of this Try still runs the Finally, so the lock is released before
            ' errCheck runs.
            If rc <> 0 Then GoTo errCheck

            'Determine the length of Parm1
            lParmLen = Len(sCmd)
            'Set the maximum length of Parm2
            lRetParmLen = lParmLen * 2
            ' The returned-command buffer is twice the input length, but never under 100 bytes. A
            ' 30-character command gets 100 bytes; an 80-character one gets 160.
            If lRetParmLen < 100 Then lRetParmLen = 100

            ReDim byteParm1(lParmLen)
            ReDim byteParm2(lRetParmLen)

            '   Add parameters
            '   Add Parm 1 - Command to check
            rc = cwbRC_AddParm(lprogramHandle, 1, lParmLen, byteParm1(0))
            '   Add Parm 1 - Length
            rc = cwbRC_AddParm(lprogramHandle, 1, 4, byteParm2Len(0))
            '   Add Parm 1 - Error Code
            rc = cwbRC_AddParm(lprogramHandle, 1, 20, byteRetParm2(0))
            '   Add Parm 1 - Message Key
            rc = cwbRC_AddParm(lprogramHandle, 1, 4, byteParm2Len2(0))
            '   Add Parm 1 - Format
            rc = cwbRC_AddParm(lprogramHandle, 1, 8, byteParm2Len3(0))
            '   Add Parm 2 - Returned Command
            rc = cwbRC_AddParm(lprogramHandle, 2, lRetParmLen, byteParm2(0))
            '   Add Parm 2 - Length of command
            rc = cwbRC_AddParm(lprogramHandle, 1, 4, byteRet2Parm1(0))
            '   Add Parm 2 - Length parm 1 can return
            rc = cwbRC_AddParm(lprogramHandle, 2, 4, byteRet2Parm1Len(0))
            '   Add Parm 3 - Message Text to return
            rc = cwbRC_AddParm(lprogramHandle, 3, 15, byteRet2Parm2(0))
            If rc <> 0 Then GoTo errCheck
            'Convert the input string to EBCDIC
            ConvertToEBCDICBytes(sCmd, byteParm1, 0)

            'Pass the length of the input string
            toBin4(byteParm2Len(0), lParmLen)

            'Package the information to pass to the AS/400
            ConvertToEBCDICBytes("010", byteRetParm2, 0)
            ' The three characters are converted at offset 0 and copied to offsets 4 to 6 before
            ' toBin4 overwrites offsets 0 to 3. Reversing these steps would lose them.
            byteRetParm2(4) = byteRetParm2(0)
            byteRetParm2(5) = byteRetParm2(1)
            byteRetParm2(6) = byteRetParm2(2)
            toBin4(byteRetParm2(0), 4)
            toBin4(byteRetParm2(7), 0)
            toBin4(byteRetParm2(11), 0)

            'Set the returned length parameter to tell what system error messages can be up to
            toBin4(byteParm2Len2(0), 20)

            ConvertToEBCDICBytes("CPOP0100", byteParm2Len3, 0)

            toBin4(byteRet2Parm1(0), lRetParmLen)

            'Set the length of text that can be returned for Message Text
            toBin4(byteRet2Parm2(0), 15)
            Try
                rc = cwbRC_CallPgm(hRCSystemHandle, lprogramHandle, Connections.errorHandle)
            Catch ex As Exception
                DebugPrint("CheckAS400Cmd - error calling program QCAPCMD", True)
                DebugPrint("CheckAS400Cmd - " & ex.Message, True)
                rc = -1
            End Try
            If rc <> 0 Then GoTo errCheck

        Finally
            Try
                ' Exit raises when the lock was never taken, as after the timeout, hence the inner
                ' Try.
                If Threading.Monitor.IsEntered(_callPrmLock) Then Threading.Monitor.Exit(_callPrmLock)
            Catch ex As Exception
                MessageBox.Show("Error exiting thread in: CheckAS400Cmd")
            End Try
        End Try

        'Return the results
        lRetParmLen = toASCII11(byteRet2Parm1Len(0))
        ' Only the length QCAPCMD reports is converted, so unused buffer bytes are not copied into
        ' sCmd.
        sCmd = ConvertEBCDICarray(byteParm2, 0, CInt(lRetParmLen))

        '   Check Parm 2 for error message
        'Return the beginning error condition to the caller
        lRetParmLen = toASCII11(byteRet2Parm2(4))
        ' Bytes 4 to 7 of the error structure give the length available. The message ID starts at
        ' offset 8.
        If lRetParmLen > 0 Then
            CheckAS400Cmd = ConvertEBCDICarray(byteRet2Parm2, 8, 7)
        Else
            CheckAS400Cmd = ""
        End If

        rc = cwbRC_DeletePgm(lprogramHandle)

        Exit Function

' On this path the function returns Nothing rather than a message ID.
errCheck:
        DebugPrint("CheckAS400Cmd - error calling program QCAPCMD. Verify user has authority to command.", True)
        DebugPrint("CheckAS400Cmd - return code " & CStr(rc), True)
        DebugPrint("sCmd - " & sCmd, True)
        rc = cwbRC_DeletePgm(lprogramHandle)
    End Function

    ''' <summary>
    ''' True only when RSL038 reports the product present and RBT5004 returns "X" for the current
    ''' user. On True, sScheduleLib holds the schedule library; on every other path it is set to "".
    ''' </summary>
    Public Function RobotScheduleInstalled(ByRef sScheduleLib As String) As Boolean
        Dim hPgmRsl038 As Long
        Dim hPgmRBT5004 As Long
        Dim sCmd As String
        Dim sErrorText As String
        Dim sEvent As String
        Dim sSuserid As String
        Dim xP1(3) As Byte                  '4 bytes
        Dim xP2(1) As Byte                  '2 bytes
        Dim xP3(10) As Byte                 '11 bytes
        Dim xP4(1) As Byte                  '2 bytes
        Dim xP5(1) As Byte                  '2 bytes
        Dim xSuserid(10) As Byte            '11 bytes
        Dim xOwner(10) As Byte              '11 bytes
        Dim xLdtaprm(75) As Byte            '76 bytes
        Dim xFunc(1) As Byte                '2 bytes
        Dim xOnAtIn(1) As Byte              '2 bytes
        Dim xDontalow(1) As Byte            '2 bytes
        Dim xAppldflt(1) As Byte            '2 bytes
        Dim xDefault(7) As Byte             '8 bytes
        Dim xIntnumber(1) As Byte           '2 bytes

        ' Turns on full job logging, including CL commands, so the later program calls leave a
        ' trace in the server job log.
        sCmd = "CHGJOB LOG(4 00 *SECLVL) LOGCLPGM(*YES)"
        RunAS400Command(sCmd)

        'Step 1: Check to see if program RSL038 exists in the library list
        sCmd = "CHKOBJ OBJ(*LIBL/RSL038) OBJTYPE(*PGM)"
        ' If RSL038 is not on the library list, the function returns False without raising.
        If RunAS400Command(sCmd) <> 0 Then
            RobotScheduleInstalled = False
            sScheduleLib = ""
            GoTo routineExit
        End If

        'Step 2: Program exists, now run RSL038
        Dim dTimer As DateTime
        Try
            'Get lock on class
            dTimer = Now()
            While Not Threading.Monitor.TryEnter(_callPrmLock)
                If DateDiff(DateInterval.Minute, dTimer, Now()) > 2 Then
                    Throw New Exception("Call program timeout")
                End If
                System.Threading.Thread.Sleep(1)
                Application.DoEvents()
            End While

            rc = cwbRC_CreatePgm("RSL038", "*LIBL", hPgmRsl038)
            If rc <> 0 Then
                sErrorText = "could not create RSL038."
                GoTo rsl038Fail
            End If

            '3 input fields, 1 output field (Y or N depending on error)
            rc = cwbRC_AddParm(hPgmRsl038, 1, 3, xP1(0)) 'Input - Event
            rc = cwbRC_AddParm(hPgmRsl038, 1, 1, xP2(0)) 'Input - Function (G = Get Name of Library)
            ' Passed as input/output: blanks go in, and the schedule library name comes back in
            ' the same buffer.
            rc = cwbRC_AddParm(hPgmRsl038, 3, 10, xP3(0)) 'Input - Suserid
            rc = cwbRC_AddParm(hPgmRsl038, 2, 1, xP4(0)) 'Output - Object exists
            rc = cwbRC_AddParm(hPgmRsl038, 2, 1, xP5(0)) 'Output - Sequel Library

            sEvent = "RBT"
            ConvertToEBCDICBytes(sEvent, xP1, 0)

            ConvertToEBCDICBytes("G", xP2, 0)

            sSuserid = Space(10) 'not used
            ConvertToEBCDICBytes(sSuserid, xP3, 0)

            toBin4(xP4(0), 1)
            toBin4(xP5(0), 1)

            rc = cwbRC_CallPgm(hRCSystemHandle, hPgmRsl038, Connections.errorHandle)
        Finally
            Try
                If Threading.Monitor.IsEntered(_callPrmLock) Then Threading.Monitor.Exit(_callPrmLock)
            Catch ex As Exception
                MessageBox.Show("Error exiting thread in: RobotScheduleInstalled")
            End Try
        End Try
        If rc <> 0 Then
            sErrorText = "problem calling RSL038."
            GoTo rsl038Fail
        End If

        'Step 4: Get back RBT5003 object existence status
        If ConvertEBCDICToString(xP4(0), 1) <> "Y" Then
            'Robot Schedule program doesn't exist in this library.  Cannot check for user authority.
            RobotScheduleInstalled = False
            sScheduleLib = ""
            rc = cwbRC_DeletePgm(hPgmRsl038)
            GoTo routineExit
        Else 'Library name is returned in xP3
            'ConvertEBCDICToString --> used when bytes are returned, not sent to the server
            sScheduleLib = Trim(ConvertEBCDICToString(xP3(0), 10))

            'Add the schedule library to the library list
            If IsValidObjectName(sScheduleLib) Then
                ' Adds the library only when the returned name passes the object-name check, so
                ' nothing else reaches the command text.
                sCmd = "ADDLIBLE LIB(" & sScheduleLib & ") POSITION(*LAST)"
                RunAS400Command(sCmd)
            End If

            'Good, exists.
            'so now get user authority on 'Y' response from RSL038 call.
            'Step 5:
            '   Call RBT5004 to get user authority
            '   Input 1 - Owner's Sign-On  (5 fields input, 4 output)
            '   Input 2 - Event (use 'RBT')
            '   Input 3 - Suserid  (blank)
            '   Input 4 - Ldtaprm  (blank)
            '   Input 5 - Function (use x'40')
            '   Input 6 - On/At Indicator (use x'40')
            '   Input 7 - OK to Dontal (use x'40')
            '   Input 8 - OK to Delete (use x'40')
            '   Input 9 - OK to Hold (use x'40')
            '   Input 10 - OK to Release (use x'40')

            'Output 1 - Function (allow in this case a "W" (Search, Add, and Delete Jobs) or "X" (capitalized
            'Output 2 - on/at Allow 
            'Output 3 - dontal allow
            'Output 4 - hold allow
            'Output 5 - delete allow
            'Output 6 - release allow


            Try
                'Get lock on class
                dTimer = Now()
                ' The lock is released between the two program calls and taken again here, so
                ' other callers can run in between.
                While Not Threading.Monitor.TryEnter(_callPrmLock)
                    If DateDiff(DateInterval.Minute, dTimer, Now()) > 2 Then
                        Throw New Exception("Call program timeout")
                    End If
                    System.Threading.Thread.Sleep(1)
                    Application.DoEvents()
                End While

                'Create the program
                rc = cwbRC_CreatePgm("RBT5004", sScheduleLib, hPgmRBT5004)
                If rc <> 0 Then
                    sErrorText = "problem creating RBT5004."
                    GoTo rbt5004Fail
                End If
                'Add the input parameters
                rc = cwbRC_AddParm(hPgmRBT5004, 1, 10, xSuserid(0)) 'Input - owner
                rc = cwbRC_AddParm(hPgmRBT5004, 1, 10, xOwner(0)) 'Input - suserid (RBRECORD)
                rc = cwbRC_AddParm(hPgmRBT5004, 1, 75, xLdtaprm(0)) 'Input - Ldtaprm (Blank)

                '6 additional output parms
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xFunc(0))
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xOnAtIn(0))
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xDontalow(0))
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xAppldflt(0))
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xDefault(0))
                rc = cwbRC_AddParm(hPgmRBT5004, 2, 1, xIntnumber(0))
                'Convert input parameters to EBCDIC
                sSuserid = Left(UserID & Space(9), 10)
                ' The user ID is padded and cut to exactly 10 characters. For example, "BOB" plus
                ' 9 blanks gives 12 characters, and the first 10 are "BOB" and 7 blanks.
                ConvertToEBCDICBytes(sSuserid, xSuserid, 0) 'char 10 input

                ConvertToEBCDICBytes("JOBREC    ", xOwner, 0) 'char 10 input
                ConvertToEBCDICBytes(" ", xLdtaprm, 0) 'char 75 input

                ConvertToEBCDICBytes(" ", xFunc, 0) 'char 1 output
                ConvertToEBCDICBytes(" ", xOnAtIn, 0) 'char 1 output
                ConvertToEBCDICBytes(" ", xDontalow, 0) 'char 1 output
                ConvertToEBCDICBytes(" ", xAppldflt, 0) 'char 1 output
                ConvertToEBCDICBytes(" ", xDefault, 0) 'char 1 output
                ConvertToEBCDICBytes(" ", xIntnumber, 0) 'char 1 output


                'Call the program
                rc = cwbRC_CallPgm(hRCSystemHandle, hPgmRBT5004, Connections.errorHandle)
            Finally
                Try
                    If Threading.Monitor.IsEntered(_callPrmLock) Then Threading.Monitor.Exit(_callPrmLock)
                Catch ex As Exception
                    MessageBox.Show("Error exiting thread in: RobotScheduleInstalled")
                End Try
            End Try
            If rc <> 0 Then
                sErrorText = "problem calling RBT5004."
                GoTo rbt5004Fail
            End If

            'Write debug journal information on program call
            DebugPrint("SEQUELconnection_RobotScheduleInstalled, user authorization for " & sSuserid & " = [" & ConvertEBCDICToString(xFunc(0), 1) & "].", True)

            ' Only "X" counts as authorised here; any other value, including a blank, returns
            ' False.
            If ConvertEBCDICToString(xFunc(0), 1) <> "X" Then
                RobotScheduleInstalled = False
                sScheduleLib = ""
                rc = cwbRC_DeletePgm(hPgmRsl038)
                rc = cwbRC_DeletePgm(hPgmRBT5004)
                GoTo routineExit
            Else
                'Else we have accessed the program properly and the user has authority
                rc = cwbRC_DeletePgm(hPgmRsl038)
                rc = cwbRC_DeletePgm(hPgmRBT5004)
                RobotScheduleInstalled = True
                GoTo routineExit
            End If
        End If

' Both failure labels share one handler, which appends Err and connection error text to the log
' line and returns False.
rsl038Fail:
rbt5004Fail:
        sErrorText = "RobotScheduleInstalled error: " & sErrorText
        If Err.Number <> 0 Then
            sErrorText = sErrorText & " " & Err.Description
        End If
        If Connections.errorText IsNot Nothing AndAlso Connections.errorText.Length > 0 Then
            sErrorText = sErrorText & " " & Connections.errorText
        End If
        DebugPrint(sErrorText, True)
        RobotScheduleInstalled = False
        sScheduleLib = ""
        rc = cwbRC_DeletePgm(hPgmRsl038)
        rc = cwbRC_DeletePgm(hPgmRBT5004)
routineExit:
    End Function

    ''' <summary>
    ''' Runs one CL command under the shared lock and returns the API return code. A 4019 return
    ''' triggers ConnectRecovery.
    ''' </summary>
    Public Function RunAS400Command(ByRef sCmd As String, Optional ByVal IgnoreErrors As Boolean = False) As Short
        Dim beforeTimer As Double
        Dim rcTemp As Short

        Try
            DebugPrint("SEQUELconnection_RunAS400Command: " & sCmd, True)
            ' Timer counts seconds since midnight, and Int drops the fraction of the start time. A
            ' start at 100.7 and an end at 101.2 log 1.2 seconds, not 0.5.
            beforeTimer = Int(DateAndTime.Timer)

            'Get lock on class
            Dim dTimer As DateTime = Now()
            While Not Threading.Monitor.TryEnter(_callPrmLock)
                If DateDiff(DateInterval.Minute, dTimer, Now()) > 2 Then
                    Throw New Exception("Call program timeout")
                End If
                System.Threading.Thread.Sleep(1)
                Application.DoEvents()
            End While

            'run the command
            rcTemp = cwbRC_RunCmd(hRCSystemHandle, sCmd, Connections.errorHandle)
            Try
                ' The lock is released before ConnectRecovery is called, so recovery does not run
                ' while this thread holds it.
                Threading.Monitor.Exit(_callPrmLock)
            Catch ex As Exception
                MessageBox.Show("Error exiting thread in: RunAS400Command (1)")
            End Try

            ' With IgnoreErrors set, recovery and timing are skipped and the function returns 0
            ' whatever rcTemp was.
            If IgnoreErrors = False Then
                If rcTemp = 4019 Then
                    Call ConnectRecovery(sCmd)
                End If
                RunAS400Command = rcTemp
                DebugPrint("SEQUELconnection_RunAS400Command: " & Compatibility.VB6.Format(DateAndTime.Timer - beforeTimer, "##0.000") & " seconds RC=" & rcTemp, True)
            End If
            DebugPrint("RunAS400Command - before exit", True)
        Catch ex As Exception
            DebugPrint("SEQUELconnection_RunAS400Command error: " & Err.Number & " " & Err.Description, True)
            Try
                If Threading.Monitor.IsEntered(_callPrmLock) Then Threading.Monitor.Exit(_callPrmLock)
            Catch ea As Exception
                MessageBox.Show("Error exiting thread in: RunAS400Command (2)")
            End Try
            ' Any exception, including the lock timeout, is reported as 4019, but ConnectRecovery
            ' is not called on this path.
            Return 4019
        End Try
    End Function

    Public Function GetAS400CommandError() As String
        Dim errText As String
        errText = ""
        Dim bText() As Byte
        ReDim bText(256)
        Dim intErrLen As Integer
        Try
            ' Reads the first message of the connection's error handle. Only the returned length
            ' is decoded, so unused buffer bytes are not included. Any exception leaves the
            ' result as "".
            cwbSV_GetErrTextIndexed(Connections.errorHandle, 1, bText(0), 256, intErrLen)
            errText = Encoding.ASCII.GetString(bText, 0, Math.Min(intErrLen, 256))
        Catch ex As Exception

        End Try
        GetAS400CommandError = errText
    End Function

#End Region

End Class
