' Connects this class to the host in three ways: it exchanges data over keyed data queues, keeps a
' list of the databases that are currently connected, and calls the host program with command
' text. Queue writes split a string into chunks of up to DQDataLength characters, convert each
' chunk to EBCDIC and write it as a separate entry. Reads return one entry at a time, and DQFlush
' keeps reading until nothing comes back. Several routines follow the same order: flush a queue,
' queue the payload, call the host program, then read any reply. DBConnect, DBClose and the
' constructor share mvarConnectedDatabases and depend on its upper bound to know which entries
' exist.
Option Strict Off
Option Explicit On

Imports SEQUEL.Connector
Imports SEQUEL.Connector.VPConnector
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data.JobLogTypes
Imports SEQUEL.Data.ApplicationTypes
Imports SEQUEL.Data.modParser
Imports SEQUEL.Data.modCommon
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject


    ''' <summary>
    ''' Builds a fixed-layout record from UserDefault and queues it before the SETDFT *CURRENT
    ''' program call is issued.
    ''' </summary>
    Public Sub SetUserDft()

        ' We reconstruct a string in fixed format for the call to SETDFT *CURRENT

        With UserDefault

            Dim sDatParm As String
            Dim dataQueue As String
            ' The queue key is ten blanks followed by "SETDFT". Flushing it first leaves the
            ' record queued below as the only entry waiting on that key.
            dataQueue = Space(10) & "SETDFT"
            DQFlush(dataQueue)

            ' Mid$ as a statement overwrites characters in place and never changes the string's
            ' length. A field shorter than its width leaves blanks, and a longer one is cut to
            ' fit. Positions that no field covers stay blank, for example 50-69, 139 and 147-150.
            sDatParm = Space(500)
            Mid$(sDatParm, 14, 4) = .Msg1
            Mid$(sDatParm, 18, 4) = .Dec1
            Mid$(sDatParm, 22, 5) = .Uniq1
            Mid$(sDatParm, 27, 8) = .Jtyp1
            Mid$(sDatParm, 35, 5) = .Jord1
            Mid$(sDatParm, 40, 10) = .PAut1
            Mid$(sDatParm, 70, 3) = .FormL
            Mid$(sDatParm, 73, 3) = .FormW
            Mid$(sDatParm, 76, 3) = .OverFL
            Mid$(sDatParm, 79, 1) = .LPI
            Mid$(sDatParm, 80, 2) = .CPI
            Mid$(sDatParm, 82, 4) = .Summry
            Mid$(sDatParm, 86, 10) = .OutQNM
            Mid$(sDatParm, 96, 10) = .OutQLB
            Mid$(sDatParm, 106, 3) = .CpyCnt
            Mid$(sDatParm, 109, 1) = .Hold
            Mid$(sDatParm, 110, 1) = .Save
            Mid$(sDatParm, 111, 10) = .FormTyp
            Mid$(sDatParm, 121, 8) = .MbrOpt
            Mid$(sDatParm, 129, 10) = .NbrRcd
            Mid$(sDatParm, 140, 7) = .ObjAut
            Mid$(sDatParm, 151, 6) = .DatFmt
            Mid$(sDatParm, 157, 6) = .DatSep
            Mid$(sDatParm, 163, 6) = .TimFmt
            Mid$(sDatParm, 169, 6) = .TimSep
            Mid$(sDatParm, 175, 1) = .AstLvl
            Mid$(sDatParm, 177, 10) = .DFrmLb
            Mid$(sDatParm, 187, 10) = .DChgAu
            Mid$(sDatParm, 197, 1) = .DFLibl
            Mid$(sDatParm, 198, 1) = .Audit
            Mid$(sDatParm, 199, 1) = .RNPF3
            Mid$(sDatParm, 200, 1) = .RNPF5
            Mid$(sDatParm, 201, 1) = .RNPF11
            Mid$(sDatParm, 202, 1) = .RNPF15
            Mid$(sDatParm, 203, 1) = .RNPF16
            Mid$(sDatParm, 204, 1) = .RNPF18
            Mid$(sDatParm, 205, 1) = .RNPF23
            Mid$(sDatParm, 206, 1) = .RepRun
            Mid$(sDatParm, 249, 10) = .CHDJbN
            Mid$(sDatParm, 259, 10) = .CHDJbL
            Mid$(sDatParm, 269, 10) = .CHDOpF
            Mid$(sDatParm, 279, 10) = .CHDOpL
            Mid$(sDatParm, 289, 10) = .CHDOpM
            Mid$(sDatParm, 299, 10) = .PrvLib
            Mid$(sDatParm, 309, 10) = .PrvObj
            Mid$(sDatParm, 340, 1) = .AlwCmd
            Mid$(sDatParm, 341, 10) = .DCrtLb
            Mid$(sDatParm, 351, 10) = .DOutLb
            Mid$(sDatParm, 361, 1) = .DChgDf
            Mid$(sDatParm, 362, 1) = .DUpdDa
            Mid$(sDatParm, 364, 10) = .JobQNm
            Mid$(sDatParm, 374, 10) = .JobQLb
            Mid$(sDatParm, 384, 1) = .AllowDesign
            Mid$(sDatParm, 401, 10) = .HostFileName
            Mid$(sDatParm, 411, 10) = .HostFileLib
            Mid$(sDatParm, 421, 10) = .HostFileMbr
            Mid$(sDatParm, 431, 18) = .DataBase
            Mid$(sDatParm, 449, 18) = .Syntax
            Mid$(sDatParm, 477, 10) = .RepositoryLib
            Mid$(sDatParm, 491, 10) = .TemplateLib

            ' Goes through DQSndRcvAPI, which writes with the commit flag set to True.
            DQSndRcv("S", dataQueue, sDatParm)

            ' The parameter is a command name padded to ten characters, followed by its option. It
            ' is converted into aDataParm at offset 0 for CallPgm.
            sDatParm = "SETDFT    *CURRENT  "

            ConvertToEBCDICBytes(sDatParm, aDataParm, 0)
            CallPgm("Missing")

            ' This is a plain text comparison, which orders versions correctly only because both
            ' sides are zero-padded to the same width. For example, "11.01.000000" sorts before
            ' "11.02.000000", so that host also gets the template library saved here.
            If SEQUELVersion < "11.02.000000" Then SaveTemplateLibraryByRef(.TemplateLib)

        End With

    End Sub

    ''' <summary>
    ''' Returns "" when the read yields zero bytes. Otherwise it converts exactly lLength bytes from
    ''' the buffer, which has DQDataLength + 1 bytes because of its upper bound.
    ''' </summary>
    Friend Function DQDataReadStringAPI(ByRef sKeyVal As String, Optional ByVal IgnoreErrors As Boolean = False) As String

        Dim lLength As Integer
        Dim aDQData(DQDataLength) As Byte

        lLength = DQDataReadBinAPI(sKeyVal, aDQData, IgnoreErrors)

        If lLength = 0 Then
            DQDataReadStringAPI = ""
        Else
            DQDataReadStringAPI = ConvertEBCDICarray(aDQData, 0, lLength)
        End If

    End Function

    ''' <summary>
    ''' Empty data writes nothing. Otherwise each slice is written as its own entry under the same
    ''' key. For example, with a DQDataLength of 100, a 250-character string is written as three
    ''' entries of 100, 100 and 50 characters.
    ''' </summary>
    Friend Sub DQDataWriteStringAPI(ByRef sKeyVal As String, ByRef sData As String, Optional ByRef bCommit As Boolean = False)

        Dim aDQData(DQDataLength) As Byte
        Dim iTo, iFrom As Integer
        Dim sBuff As String

        If Len(sData) = 0 Then Exit Sub

        iFrom = 1
        Do
            sBuff = Mid$(sData, iFrom, DQDataLength)
            ConvertToEBCDICBytes(sBuff, aDQData, iTo)
            DQDataWriteBinAPI(sKeyVal, aDQData, iTo, bCommit)
            iFrom = iFrom + DQDataLength
        Loop Until iFrom > Len(sData)
    End Sub
    ''' <summary>
    ''' Each pass reads and discards one entry, and the loop stops at the first read that returns
    ''' length 0. On an already empty queue this is a single read.
    ''' </summary>
    Public Sub DQFlush(ByVal sKeyVal As String)
        '* If we get here we have a lock...ok to flush the queue

        Dim aDQData(DQDataLength) As Byte
        Dim iLength As Integer

        Do
            DQSndRcvBin("R", sKeyVal, aDQData, iLength)
        Loop While iLength
    End Sub
    ''' <summary>
    ''' Passes straight through to DQSndRcvAPI with the same arguments.
    ''' </summary>
    Public Sub DQSndRcv(ByVal sSndRcv As String, ByVal sKeyVal As String, ByRef sData As String, Optional ByVal IgnoreErrors As Boolean = False)

        DQSndRcvAPI(sSndRcv, sKeyVal, sData, IgnoreErrors)

    End Sub
    ''' <summary>
    ''' "S" logs the data and writes it with commit set to True. "R" replaces sData with what was
    ''' read. Any other code does nothing and leaves sData unchanged.
    ''' </summary>
    Public Sub DQSndRcvAPI(ByVal sSndRcv As String, ByVal sKeyVal As String, ByRef sData As String, Optional ByVal IgnoreErrors As Boolean = False)

        Select Case sSndRcv

            Case "S"
                'Data to host

                DebugPrint($"Write to data queue{vbTab}{sData}", True)
                DQDataWriteStringAPI(sKeyVal, sData, True)

            Case "R"
                sData = DQDataReadStringAPI(sKeyVal, IgnoreErrors)
                DebugPrint($"Read from data queue{vbTab}{sData}", True)

        End Select
    End Sub
    ''' <summary>
    ''' Binary counterpart of DQSndRcv, passing straight through to DQSndRcvBinAPI.
    ''' </summary>
    Sub DQSndRcvBin(ByVal sSndRcv As String, ByVal sKeyVal As String, ByRef aDQData() As Byte, ByRef lDataLength As Integer, Optional ByRef bCommit As Boolean = False)
        DQSndRcvBinAPI(sSndRcv, sKeyVal, aDQData, lDataLength, bCommit)
    End Sub
    Sub DQSndRcvBinAPI(ByVal sSndRcv As String, ByVal sKeyVal As String, ByRef aDQData() As Byte, ByRef lDataLength As Integer, Optional ByRef bCommit As Boolean = False)

        Select Case sSndRcv
            Case "S"
                DQDataWriteBinAPI(sKeyVal, aDQData, lDataLength, bCommit)
            Case "R"
                ' Reads here always pass False for IgnoreErrors, and lDataLength returns the byte
                ' count, 0 when nothing was read.
                lDataLength = DQDataReadBinAPI(sKeyVal, aDQData, False)
        End Select

    End Sub
    ''' <summary>
    ''' The Static locals keep their text between calls on the same instance, so each call appends
    ''' one line to every column. A blank field or "...More" ends the batch: the event gets all
    ''' seven strings plus EventTarget, and the strings are then reset. The ending call's own values
    ''' are appended before the check, so they are included in that batch.
    ''' </summary>
    Private Sub addFileField(sField As Object, sFldAttr As Object, sFldText As Object, sFldColH As Object, sFldECode As Object, sFldEWord As Object, sFldAlias As Object, EventTarget As Object)
        Static ct, cu, cv, cw, cy, cz, da As String
        ct = ct & sField & vbCrLf
        cu = cu & sFldAttr & vbCrLf
        cv = cv & sFldText & vbCrLf
        cw = cw & sFldColH & vbCrLf
        cy = cy & sFldECode & vbCrLf
        cz = cz & sFldEWord & vbCrLf
        da = da & sFldAlias & vbCrLf

        If (sField = "" Or sField = "...More") Then
            DebugPrint("preparing to raise event gotFileFieldS", True)
            DebugPrint("before raising GotFileFieldsEvent", True)
            Call RaiseEvent_(GotFileFieldSEvent, New Object() {ct, cu, cv, cw, cy, cz, da, EventTarget})
            DebugPrint("after raising GotFileFieldsEvent", True)
            ct = ""
            cu = ""
            cv = ""
            cw = ""
            cy = ""
            cz = ""
            da = ""
        End If
    End Sub

    ''' <summary>
    ''' Overload taking a raw window handle. It always forces host mode, which skips the repository
    ''' credential prompt in DBConnect.
    ''' </summary>
    Public Function dbconnect(ByRef sDBServer As String, ByVal hWnd As Integer) As Boolean
        dbconnect = DBConnect(sDBServer, New WindowWrapper(hWnd), True)

    End Function


    ''' <summary>
    ''' With On Error Resume Next, errors never throw here. Every early Exit Function returns the
    ''' default False, except the paths that set True first.
    ''' </summary>
    Public Function DBConnect(ByRef sDBServer As String, Optional owner As System.Windows.Forms.IWin32Window = Nothing, Optional ForceHostMode As Boolean = False) As Boolean

        On Error Resume Next

        Dim i As Short
        Dim connectServer As String
        Dim sStmt As String

        connectServer = UCase400(sDBServer)
        connectServer = Trim(connectServer)

        If connectServer = "*SEQUEL" Then
            ' The constructor leaves an upper bound of 0, so *SEQUEL seeds the three built-in
            ' iSeries entries only once and returns True without contacting the host.
            If UBound(mvarConnectedDatabases) < 1 Then
                ReDim mvarConnectedDatabases(2)
                With mvarConnectedDatabases(0)
                    .databaseName = "*SEQUEL"
                    .platformType = "*ISERIES"
                    .schemaTerm = "Library"
                    .caseMatters = False
                End With
                With mvarConnectedDatabases(1)
                    .databaseName = "*LOCAL"
                    .platformType = "*ISERIES"
                    .schemaTerm = "Library"
                    .caseMatters = False
                End With
                With mvarConnectedDatabases(2)
                    .databaseName = "*LOCALSYS"
                    .platformType = "*ISERIES"
                    .schemaTerm = "Library"
                    .caseMatters = False
                End With
            End If
            DBConnect = True
            Exit Function
        End If

        ' The database becomes current before the already-connected check, so reconnecting to a
        ' known name still switches to it.
        sCurrentDatabase = connectServer

        ' Names are compared after upper-casing and trimming, so a listed database returns True
        ' without another host call.
        For i = 0 To UBound(mvarConnectedDatabases)
            If mvarConnectedDatabases(i).databaseName = connectServer Then
                DBConnect = True
                Exit Function
            End If
        Next

        If ForceHostMode = False Then
            If SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository Then
                'can't use .database as it is not populated at this stage -- get a handle on ds type in repo
                Dim bJDE = False
                ' Only the host type's "*JDE" prefix is checked. If the user cancels the
                ' credential prompt, the function returns False.
                If SequelHostType(sDBServer).StartsWith("*JDE") Then bJDE = True
                If Not SwsRepository.PromptForDsCreds(sDBServer, bJDE, Nothing) Then Exit Function
            End If
        End If

        If msgLevel = 0 Then
            Connections.Progress.Show("Connecting to database: " & Trim(sDBServer), "ViewPoint")
        End If

        Err.Clear()
        ' Left$ pads or truncates the name to exactly 18 characters. For example, "PROD" becomes
        ' "PROD" followed by 14 blanks.
        sStmt = "DBCONNECT " & Left$(connectServer & Space(28), 18)
        ConvertToEBCDICBytes(sStmt, aDataParm, 0)
        CallPgm("Missing")
        ' The error state is captured right after the call, so hiding the progress window cannot
        ' change the outcome.
        Dim bCallFailed As Boolean = (Err.Number <> 0)

        If msgLevel = 0 Then
            Connections.Progress.Hide()
        End If
        If bCallFailed Then Exit Function
        ' A nonzero first return byte is treated as a failed connect.
        If aReturn(0) Then Exit Function
        Err.Clear()
        i = 29
        ' Parameter 29 describes the database: characters 1-18 are the platform type, 19-28 the
        ' schema term, and character 29 is "1" when case matters.
        sStmt = GetPgmParm(i)
        If Err.Number <> 0 Then Exit Function

        ' Each new connection is appended as a new last element, and ReDim Preserve keeps the
        ' earlier entries.
        i = UBound(mvarConnectedDatabases) + 1
        ReDim Preserve mvarConnectedDatabases(i)
        With mvarConnectedDatabases(i)
            .databaseName = connectServer
            .platformType = RTrim(Left(sStmt, 18))
            .schemaTerm = RTrim(Mid(sStmt, 19, 10))
            .caseMatters = (Mid(sStmt, 29, 1) = "1")
        End With
        DBConnect = True

    End Function

    ''' <summary>
    ''' *SEQUEL is never closed. *LOCAL and *LOCALSYS are closed but stay in the list. Any other
    ''' match has its name blanked, and the array shrinks only when that match is the last element,
    ''' so a match in the middle leaves a blank slot behind.
    ''' </summary>
    Public Sub DBClose(ByRef sDBServer As String)
        On Error Resume Next

        Dim connectServer As String
        Dim i As Short

        connectServer = UCase400(sDBServer)
        connectServer = Trim(connectServer)

        If connectServer = "*SEQUEL" Then Exit Sub

        For i = 0 To UBound(mvarConnectedDatabases)
            If mvarConnectedDatabases(i).databaseName = connectServer Then
                Call sqlclose(connectServer)
                If connectServer <> "*LOCAL" And connectServer <> "*LOCALSYS" Then
                    mvarConnectedDatabases(i).databaseName = ""
                    If i = UBound(mvarConnectedDatabases) Then
                        ReDim Preserve mvarConnectedDatabases(i - 1)
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Scans the five most recent job log entries, newest first, and uses the first one whose text
    ''' starts with "15". Characters 3-11 of that entry are the message key. In the fetched message,
    ''' characters 13-19 are the message ID and the text from 20 is cut before its first "&amp;".
    ''' Returns Nothing when no entry matches.
    ''' </summary>
    Public Function GetCmdErrMsg() As String

        Dim sJlog As String
        Dim aJlog() As String
        Dim s1, s2 As String, i As Short
        Dim sErrMsg As String
        Dim sStmt As String
        Dim j As Short

        sErrMsg = Nothing

        aJlog = GetJobLog("000000000", JobLogSequence.Backward, 5)

        For i = 0 To UBound(aJlog)
            If Left$(aJlog(i), 2) = "15" Then
                sJlog = Mid(aJlog(i), 3, 9)
                sStmt = GetJobLogMsg(sJlog)
                sJlog = ConvertMsgType(Mid(sStmt, 11, 2))
                s1 = Mid(sStmt, 13, 7)
                s2 = Mid$(sStmt, 20)
                j = InStr(s2, "&")
                If j > 0 Then s2 = Left$(s2, j - 1)
                sErrMsg = s1 & " - " & s2
                Exit For
            End If
        Next

        GetCmdErrMsg = sErrMsg

    End Function
    Private Sub Class_Initialize_Renamed()

        ObjectLoaded("SEQUELconnection", UpgradeSupport.ObjPtr(Me), True)

        ' Leaves one empty slot at index 0, an upper bound of 0, which DBConnect's *SEQUEL check
        ' relies on.
        ReDim mvarConnectedDatabases(0)

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Teardown runs under On Error Resume Next, so a failure in logging or Terminate does not stop
    ''' the object from being unregistered at the end.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next

        Dim [Object] As SEQUELobject
        If Me.SEQUELobjects.count > 0 Then

            For Each [Object] In Me.SEQUELobjects
                DebugPrint($"SEQUELconnection_Orphaned SEQUEL object -> {[Object].ObjectLibrary}/{[Object].ObjectName}", True)
            Next [Object]

        End If

        mvarSEQUELdialog = Nothing
        mvarSEQUELdialogIFS = Nothing
        mvarSEQUELdialogLIB = Nothing
        mvarSEQUELnewRepoFolder = Nothing

        DebugPrint("SEQUELconnection_Before SEQUELconnection Terminate()", True)
        Terminate()
        DebugPrint($"SEQUELConnection class terminated ({sCurrentSystem})", True)

        ObjectLoaded("SEQUELconnection", UpgradeSupport.ObjPtr(Me), False)

    End Sub


    Friend Sub Terminate()
        ' Avoid any error checking in this sub - program will crash otherwise
        On Error Resume Next

        ' This routine does not in fact delete the object, but instead releases everything
        ' on which the object's existence depends. This will prompt the Class_Terminate event
        Dim [Object] As SEQUELobject

        ' Release all local variables
        If Not mvarSEQUELobjects Is Nothing Then
            If mvarSEQUELobjects.count > 0 Then
                For Each [Object] In mvarSEQUELobjects
                    ' Objects are removed by their ObjectID.
                    Me.SEQUELobjects.Remove([Object].ObjectID)
                Next [Object]
            End If
            mvarSEQUELobjects = Nothing
        End If

        ' Runs whether or not the object collection existed.
        Disconnect()

    End Sub

    ''' <summary>
    ''' Sends the command to the "VOPTIONVARGETTOK" queue, calls GETTOK, and parses the token list
    ''' read back from "VOPTIONVARRTNTOK".
    ''' </summary>
    Public Function getVariablesList(ByRef sCmd As String) As Object

        Dim sCurrentCmd As String
        Dim i, n, sLen, sDepth As Short

        Dim jRets() As String = {}
        Dim j As Short
        Dim tmpParamName As String
        Dim momDepth As Short
        Dim bFound As Boolean
        Dim listArray(0) As String
        Dim listArrayIndex As Short
        Dim tmpString As String
        Dim camelVar As String
        Dim sQV As String
        Dim lenOptCmd As Short
        Dim iGTLoop1 As Short
        Dim len2000 As Short
        Dim sStmt As String
        sCurrentCmd = UCase400(sCmd)

        camelVar = "OPTIONVAR"

        sQV = "V" & camelVar & "GETTOK"

        Call DQFlush(sQV)

        lenOptCmd = Len(sCmd)

        ' Sends the command in slices of 2000 characters, and an empty command sends nothing. For
        ' a 4500-character command, slices start at 1, 2001 and 4001, and the last one is 4500 -
        ' 4001 + 1 = 500 characters long.
        For iGTLoop1 = 1 To Len(sCmd) Step 2000
            len2000 = 2000

            If lenOptCmd - iGTLoop1 < 2000 Then
                len2000 = lenOptCmd - iGTLoop1 + 1
            End If

            tmpString = Mid(sCmd, iGTLoop1, len2000)

            DQSndRcv("S", sQV, tmpString)
        Next

        sStmt = "GETTOK    " & "V" & camelVar & ""

        Dim starttime As System.DateTime = Now()

        ' Waits for the shared call lock, polling every millisecond and pumping window messages.
        ' It throws once DateDiff reports more than two minutes.
        While (Not System.Threading.Monitor.TryEnter(_callPrmLock))
            If DateDiff(DateInterval.Minute, starttime, Now) > 2L Then
                Throw New System.Exception("Call program timeout")
            End If
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        End While

        ' The Finally block releases the lock even when CallPgm throws.
        Try
            PgmParm = sStmt
            CallPgm("Missing")
        Finally
            Try
                System.Threading.Monitor.Exit(_callPrmLock)
            Catch exc As System.Exception
                System.Windows.Forms.MessageBox.Show("Error exiting thread in: getVariablesList")
            End Try
        End Try


        sQV = "V" & camelVar & "RTNTOK"
        DQSndRcv("R", sQV, tmpString)

        sLen = Len(tmpString)
        If sLen > 0 Then
            ' The reply starts with a four-character count, followed by 18-character records:
            ' depth (4), a second number (4) and a name (10). A count of 0 returns Nothing.
            n = CShort(Mid$(tmpString, 1, 4))

            If n = 0 Then Exit Function
            ReDim jRets(n - 1)
            n = 0

            ' Walks the records from the last to the first. For a 40-character reply, i takes the
            ' values 23 and then 5.
            For i = sLen - 17 To 5 Step -18

                sDepth = CShort(Mid$(tmpString, i, 4))
                momDepth = CShort(Mid$(tmpString, i + 4, 4))
                tmpParamName = "&" & RTrim$(Mid$(tmpString, i + 8, 10))
                bFound = False

                ' A name already accepted is skipped, so each variable appears only once.
                For j = 0 To n - 1
                    If jRets(j) = tmpParamName Then bFound = True
                Next

                If bFound = False Then

                    ' When the second number is larger than the name's length (including the "&"),
                    ' depth goes up by one before IsAVar is tested.
                    If momDepth > Len(tmpParamName) Then
                        sDepth = sDepth + 1
                    End If

                    If IsAVar(sCurrentCmd, sDepth, tmpParamName) Then

                        If Left$(tmpParamName, 2) = "&&" Then
                            tmpParamName = Mid(tmpParamName, 2)
                        End If

                        ' Element 0 of listArray is never filled, so accepted names start at index
                        ' 1.
                        listArrayIndex = listArrayIndex + 1
                        ReDim Preserve listArray(listArrayIndex)
                        listArray(listArrayIndex) = tmpParamName

                        jRets(n) = tmpParamName
                        n = n + 1

                    End If
                End If

            Next

        End If
        getVariablesList = CopyArray(listArray)

    End Function


    ''' <summary>
    ''' COMFormHwnd is set only while the event is raised. Exceptions from handlers are swallowed,
    ''' so the handle is always reset to 0 afterwards.
    ''' </summary>
    Public Sub sqlAppNotify(ByRef AppEvent As String, ByRef COMFormHwnd As Integer, Optional ByRef LibraryName As String = "", Optional ByRef ObjectName As String = "", Optional ByRef optionFileName As String = "")

        Connections.COMFormHwnd = COMFormHwnd
        Try
            Call RaiseEvent_(sqlAppDesignerEventEvent, New Object() {AppEvent, LibraryName, ObjectName, optionFileName})
        Catch
        End Try

        Connections.COMFormHwnd = 0
    End Sub
End Class
