Imports System.Runtime.InteropServices

Partial Public Module ParseParameters
    ''' <summary>
    ''' Module-level state is shared by these routines. galrinorFile must hold the shortcut file path
    ''' while LoadParms and GetGALRINORFunction run.
    ''' </summary>
    Private GlobalarrPassedVars() As String
    Private GlobalarrPassedVals() As String
 
    Private HideDataView As Boolean
    Private UnrepeatableRun As Boolean
    Private inParseParms As Integer
    Private ActionPrompt As Boolean
    Private inBatch As Boolean
    Private designMode As Boolean
    Private ASoutReplaceRecords As Boolean   'Python 10661 ability to tell Append or Replace in As/oJob Repeat

    Public tmpVPTfile As String = ""
    Public saveFileList() As String
    Private Const MAX_PATH As Integer = 260
    Private e_server As String
    Private JDE_profile As String
    Private JDE_password As String
    Private JDE_environment As String
    Private JDE_role As String
    Private Declare Function GetLongPathName Lib "kernel32" Alias _
               "GetLongPathNameA" (ByVal lpszShortPath As String, _
               ByVal lpszLongPath As String, _
               ByVal cchBuffer As Integer) As Integer
    Private Declare Function GetShortPathName Lib "kernel32" Alias _
               "GetShortPathNameA" (ByVal lpszLongPath As String, _
               ByVal lpszShortPath As String, _
               ByVal cchBuffer As Integer) As Integer
    Public Declare Function GetEnvironmentVariable Lib "kernel32" _
        Alias "GetEnvironmentVariableA" (ByVal lpName As String, _
        ByVal lpBuffer As String, ByVal nSize As Long) As Long

    Private SystemName As String = ""
    Private LibraryName As String = ""
    Private viewName As String = ""
    Private repositoryFilePath As String = ""
    Private repositoryFileName As String = ""
    Private MAX_RECORDS As String = ""
    Private Action As String = ""
    Private OLEDB As Boolean = False
    Private strFileName As String = ""
    Private strFileType As String = ""
    Private strTitle As String = ""
    Private EmailAddress As String = ""
    Private EmailSubject As String = ""
    Private EmailMessage As String = ""
    Private EmailFileName As String = ""
    Private ASoutFolder As String = ""
    Private ASoutQ As String = ""
    Private ASoutJobD As String = ""
    Private ASoutLibraryName As String = ""
    Private ASoutMemberName As String = ""
    Public gsPCPrinter As String = ""
    Public galrinorFile As String = ""
    Public DashboardFile As String = ""
    Private UserID As String = ""
    Private Password As String = ""
    Private mvarProcessingScript As Boolean = False
    Private openFromShortcut As Boolean = False
    Private rspSwitchFlag As Boolean = False    'added for 13794 to force keeping attributes of system/library/view
    Private dataQConnectionArray(2) As String 'DataQ extension
    Private dll_DataQ As OBTARIX.SEQUEL.DataQCom.DataQueue 'DataQ extension
    Private dll_Registry As OBTARIX.SEQUEL.RegistryAccess.VPTRMTCMD 'DataQ extension
    Private dataQInfo() As String 'DataQ extension
    Private CrystalHwnd As Integer = 0 'Python 9965
 
    'Takes a Pathname; returns True if the file exists, False if not (42942)
    Public Function PathFileExists(ByVal sPath As String) As Boolean
        ' Returns False, rather than throwing, for an empty, null or malformed path.
        Return IO.File.Exists(sPath)
    End Function

    Public Function GetLongPath(ByVal ShortPath As String) As String
        Dim LongName As String
        Dim sBuffer As String
        Dim lRetVal As Integer
        Dim sTmp As String

        ' The "A" API writes ANSI characters into this preallocated buffer of MAX_PATH nulls.
        ' Longer paths do not fit.
        sTmp = New String(ControlChars.NullChar, MAX_PATH)

        lRetVal = GetLongPathName(ShortPath, sTmp, MAX_PATH)
        sBuffer = sTmp
        ' The result is cut at the first null. If the call fails, the buffer stays all nulls and
        ' the function returns an empty string.
        LongName = Left$(sBuffer, InStr(sBuffer, vbNullChar) - 1)

        GetLongPath = LongName
    End Function

    Public Function GetShortPath(ByVal LongPath As String) As String
        Dim ShortName As String
        Dim sBuffer As String
        Dim lRetVal As Integer
        Dim sTmp As String
        sTmp = ""
        sTmp = New String(ControlChars.NullChar, MAX_PATH)

        lRetVal = GetShortPathName(LongPath, sTmp, MAX_PATH)
        sBuffer = sTmp
        ' Same rule as GetLongPath: the text ends at the first null, and a failed call gives an
        ' empty string.
        ShortName = Left$(sBuffer, InStr(sBuffer, vbNullChar) - 1)

        GetShortPath = ShortName
    End Function

    Public Sub EditParsedObject()
        CursorWait()

        'Try to connect to the system - use ParseConnectTo400
        Dim editingSEQUELconnection As SEQUEL.Data.SEQUELconnection = ParseConnectTo400(SystemName)

        If Not editingSEQUELconnection Is Nothing Then
            Dim connectionAllowsDesignWrites As Boolean
            connectionAllowsDesignWrites = editingSEQUELconnection.AllowRW
            Dim connectionAllowsDesignTables As Boolean
            connectionAllowsDesignTables = editingSEQUELconnection.AllowTBL
            Dim editingSEQUELobject As SEQUEL.Data.SEQUELobject

            ' This design permission is checked before the object type is known, so it gates
            ' views, reports, tables, scripts and dashboards alike.
            If Not editingSEQUELconnection.DftAllowDesign Then
                'We don't have permission to use the DMWDFT command on this connection
                CursorReset(True)
                Call modCommon.safeMsgBox($"You are not authorized to design SEQUEL views on {editingSEQUELconnection.SystemName}!", MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                Exit Sub
            End If

            ' With no library and no view, a new view is created instead of opening an existing
            ' object.
            If Len(LibraryName) = 0 And Len(viewName) = 0 Then
                'Create a new view
                If (objDesigner Is Nothing) Then
                    objDesigner = New cDesigner
                End If
                objDesigner.newSEQUELview(editingSEQUELconnection, Nothing, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, False, False)
                Exit Sub
            Else
                'Try to determine the object type
                editingSEQUELobject = modDesignCommon.CreateSEQUELobject(SystemName, LibraryName, viewName, Nothing, "", "", "")
            End If
            If Not editingSEQUELobject Is Nothing Then
                editingSEQUELobject.OpenedFromShortcut = openFromShortcut
                Dim reportLicenseMessage As String = ""
                Select Case editingSEQUELobject.ObjectType
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View
                        ' One designer instance is created on first use and shared by all object
                        ' types.
                        If (objDesigner Is Nothing) Then
                            objDesigner = New cDesigner
                        End If
                        objDesigner.editSEQUELviewFromParseParms(editingSEQUELobject)
                        'Save Recent
                        modRegistry.SaveRecent(editingSEQUELobject, 0, False)
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
                        ' Select Case True takes the first matching case. A failed client access
                        ' check always wins, even when design writes are allowed.
                        Select Case True
                            Case Not gbClientAccessLevelOK
                                Call modViewPoint.ShowClientAccessADOmsg()
                                'can't do much with shortcuts....else causes crash down the line when trying to open the report
                            Case connectionAllowsDesignWrites
                                If (objDesigner Is Nothing) Then
                                    objDesigner = New cDesigner
                                End If
                                objDesigner.editSEQUELviewFromParseParms(editingSEQUELobject)

                                'Save Recent
                                modRegistry.SaveRecent(editingSEQUELobject, 0, False)
                            Case Else
                                Call modCommon.safeMsgBox($"You are not authorized to design SEQUEL reports on {editingSEQUELconnection.SystemName}", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                        End Select
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
                        Dim editText As String = ""
                        editText = editingSEQUELconnection.AllowClientReportDesign

                        ' An empty AllowClientReportDesign text means design is allowed. Any other
                        ' text is the reason shown to the user.
                        If editText = "" Then
                            ' Per-user licensing needs a license from the host before the designer
                            ' opens. If none is granted, editText is filled and the message below
                            ' is shown.
                            If editingSEQUELconnection.ClientRWLicenseType = SEQUEL.Data.ClientRWLicenseType.UserBased Then
                                If editingSEQUELobject.GetClientReportLicense("MISSING") Then
                                    If (objDesigner Is Nothing) Then
                                        objDesigner = New cDesigner
                                    End If
                                    objDesigner.editSEQUELviewFromParseParms(editingSEQUELobject)
                                    'Save Recent
                                    SaveRecent(editingSEQUELobject, 0, False)
                                Else
                                    editText = "ViewPoint was unable to get a license from " & editingSEQUELconnection.SystemName
                                End If
                            Else
                                If (objDesigner Is Nothing) Then
                                    objDesigner = New cDesigner
                                End If

                                objDesigner.editSEQUELobject(SystemName, LibraryName, viewName, False, Nothing, False)
                            End If
                        End If

                        If editText.Length > 0 Then
                            Call modCommon.safeMsgBox("You cannot edit this report because " & editText, MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                        End If
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
                        If connectionAllowsDesignTables Then
                            If (objDesigner Is Nothing) Then
                                objDesigner = New cDesigner
                            End If
                            objDesigner.editSEQUELviewFromParseParms(editingSEQUELobject)

                            'Save Recent
                            modRegistry.SaveRecent(editingSEQUELobject, 0, False)
                        Else
                            Call modCommon.safeMsgBox($"You are not authorized to design SEQUEL tables on {editingSEQUELconnection.SystemName}", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                        End If
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script
                        If (objDesigner Is Nothing) Then
                            objDesigner = New cDesigner
                        End If
                        objDesigner.editSEQUELscriptFromParseParms(editingSEQUELobject)

                        'Save Recent
                        modRegistry.SaveRecent(editingSEQUELobject, 0, False)
                    Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Dashboard
                        Dim dashboard As New cDashboard
                        ' Cleared before opening so the dashboard is not shown in design mode.
                        designMode = False 'Python 13117
                        dashboard.PCDashboardOpen(editingSEQUELobject.SEQUELconnection, editingSEQUELobject.ObjectName, editingSEQUELobject.ObjectLibrary, "", "")
                        'Save Recent
                        modRegistry.SaveRecent(editingSEQUELobject, 0, False)

                    Case Else
                        Call modCommon.safeMsgBox("ViewPoint is not currently able to edit this type of SEQUEL object.", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                End Select
            End If
            CursorReset(False)
            ShowProcessing(False, 0, 0)
        End If

    End Sub

    Private Function GetGALRINORFunction(ByVal sOption As String, _
                                    ByVal iLength As Short, _
                                    ByVal sDft As String, _
                                    Optional ByRef objNumber As String = "") As String
        'Python 5317 Need to know how many Objects are in each .GALRINOR file extracted

        Dim temp As String = ""
        Dim strTemp As String
        Dim intCnt As Short

        temp = Space(iLength)

        ' objNumber selects the section. "" reads [Function] and "2" reads [Function2]. At most
        ' iLength characters are read, so longer values are cut before trimming.
        intCnt = GetPrivateProfileString("Function" & objNumber, sOption, "", temp, iLength, galrinorFile)

        strTemp = Left(temp, intCnt)
        strTemp = Trim(strTemp)
        GetGALRINORFunction = strTemp
    End Function

    Public Function GetGALRINORSwitches(ByVal sGALRINOR As String) As String
        ' LoadParms and GetGALRINORFunction read the file name from this module field, so it must be
        ' set before the call. LoadParms rewrites sGALRINOR in place into the switch string. That
        ' string is Nothing when the file is missing and empty for CRYSTALADDIN.
        galrinorFile = sGALRINOR
        'Python 12295 reset this here out of LoadParms
        LoadParms(sGALRINOR)
        GetGALRINORSwitches = sGALRINOR
        ' Cleared so a later call cannot read a stale file name.
        galrinorFile = Nothing
    End Function

    Private Sub LoadParms(ByRef strParm As String)

        Dim SelectOutput As Short
        Dim intCnt As Short
        Dim temp As String = ""
        Dim tmpPath As String = ""
        Dim tmpFileName As String = ""
        Dim arrStr As Object
        Dim intArrCnt As Short
        Dim tmpVarName As String = ""
        Dim tmpParVar As String = ""

        'Make sure Switch and command arguments(Variables) are in Upper Case:
        strParm = UCase(strParm)

        If Not My.Computer.FileSystem.FileExists(galrinorFile) Then
            ShowProcessing(False, 0, 0)
            Call modCommon.safeMsgBox("File " & galrinorFile & " not found!", MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            strParm = Nothing
            If startupFormLoaded Then
                frmStart.Close()
            End If
            Exit Sub
        End If

        'If a local (mapped) or network drive was specified in the command line, it will be used.  The path is specified with the /G switch on the command line.
        If InStr(strParm, "/G:") > 0 Then
            tmpPath = Left(strParm, InStr(strParm, "/G:") - 1)
            ' tmpPath is everything before "/G:". tmpFileName is everything after ".galrinor", with
            ' three spaces added. "C:\R\A.GALRINOR /G:X" gives tmpPath "C:\R\A.GALRINOR " and tmpFileName "
            ' /G:X   ". Both are appended after the switches at the end.
            tmpFileName = Mid$(strParm & "   ", InStr(1, strParm, ".galrinor", vbTextCompare) + Len(".galrinor"))
        End If
        ' From here strParm is rebuilt only from the file's contents. Whatever the caller passed,
        ' apart from the /G: pieces, is discarded.
        strParm = Nothing
        'Now figure out the meaning of the switches
        temp = Space(10)
        SelectOutput = GetPrivateProfileString("Graph1", "Selection", "", temp, 10, galrinorFile)

        '**** GET THE VIEW NAME - CONVERT TO UPPERCASE ****
        temp = Space(100)
        intCnt = GetPrivateProfileString("Data", "View", "", temp, 100, galrinorFile)
        strParm = " /V:" & Left(temp, intCnt)

        'Pass Default Report Title to VP from .GALRINOR/.VDX Files
        temp = Space(100)
        intCnt = GetPrivateProfileString("Data", "Title", "", temp, 100, galrinorFile)
        If intCnt > 0 Then strParm = strParm & " /T:" & Left(temp, intCnt)

        temp = Space(10)
        intCnt = GetPrivateProfileString("Data", "NbrRcds", "", temp, 10, galrinorFile)
        If intCnt > 0 Then strParm = strParm & " /R:" & Left(temp, intCnt)

        temp = Space(256)
        ' With a null key the call returns every key name in the section, each ending in a null.
        ' For keys A and B the text is "A", null, "B", null, so Split gives "A", "B" and "". The
        ' loop stops one short to skip that trailing empty entry. An empty section yields a single
        ' element, and no /SETVAR is added.
        intCnt = GetPrivateProfileString("Variables", Nothing, "", temp, 256, galrinorFile)
        temp = Trim(Left(temp, intCnt))

        'Any report variables that are to be set in VP are in the form of /SETVAR(VARIABLE(value))
        arrStr = Split(temp, vbNullChar)
        If UBound(arrStr) > 0 Then
            strParm = strParm & " /SETVAR("
            For intArrCnt = 0 To (UBound(arrStr) - 1)
                temp = Space(256)
                tmpVarName = CStr(arrStr(intArrCnt))
                intCnt = GetPrivateProfileString("Variables", tmpVarName, "", temp, 256, galrinorFile)
                temp = Trim(Left(temp, intCnt))
                ' Each variable becomes "(&NAME value)" inside one /SETVAR group. A=1 and B=2 give
                ' /SETVAR((&A 1)(&B 2)).
                strParm = strParm & "(&" & arrStr(intArrCnt) & " " & temp & ")"
            Next
            strParm = strParm & ")"
        End If

        'Report Weaver switches, to send output to destinations other than the default (usually printer)
        '(Actually, there are no defaults now; report go only to the viewer.)

        tmpParVar = Nothing
        '/E:EmailAddress, EmailSubject, EmailMessage, EmailFileName/
        '/F:file type
        '/D:path (download path)
        '/H hidden (report to viewer only)
        '/A:AS/400 output queue
        '      /R:number of records
        '/B:
        '/I:printer device
        '/J:AS/400 Job description
        '/L:list filters (in SEQUEL files ONLY for now-it is applied automatically from VP filters)

        ' Get up to 32 characters to see what kind of report output is requested.
        temp = Space(32)
        intCnt = GetPrivateProfileString("Function", "Option", "", temp, 32, galrinorFile)

        ' And now, what to do with it!
        temp = Trim(Left(temp, intCnt))
        tmpParVar = ""

        ' Which one is specified
        Select Case temp
            Case "VIEW", "DISPLAY"  'Python 14884
                'nothing, since it goes to the viewer unless these switches are given to tweak it
                temp = Space(10)
                SelectOutput = GetPrivateProfileString("Data", "Hidden", "", temp, 10, galrinorFile)
                ' Hidden=Y, as the viewer saves a data view it did not show, opens it hidden (/H).
                If SelectOutput > 0 AndAlso UCase(Left(temp, 1)) = "Y" Then tmpParVar = "/H"

            Case "PC_FILE"
                ' First the hidden (/h) switch, if selected
                temp = Space(10)
                SelectOutput = GetPrivateProfileString("Graph1", "Selection", "", temp, 10, galrinorFile)

                ' SelectOutput is the character count read, so any non-empty Graph1 Selection
                ' value adds /H.
                If SelectOutput > 0 Then
                    tmpParVar = "/H"
                End If

                ' Get the Target platform - if it is an AS400
                If UCase(GetGALRINORFunction("Target", 8, "")) = "AS400" Then
                    tmpParVar = tmpParVar & " /B:"
                Else
                    tmpParVar = tmpParVar & " /D:"
                End If

                ' Now get the FILE part for the AS400 and the PC
                ' (THank goodness it is the same for both)
                temp = GetGALRINORFunction("File", 256, Nothing)

                'Some files precede their name with an environment variable. (Python 5907)
                If InStr(temp, "%") > 0 Then temp = replaceEnvironmentVariables(temp)
                ' This comparison is exact and case-sensitive. "Prompt" leaves /B: or /D: with no
                ' path.
                If temp <> "Prompt" Then
                    'Only concatenate if the file is not "Prompt"
                    'Add File name to the parm string.
                    tmpParVar = tmpParVar & temp
                End If

                temp = GetGALRINORFunction("MaxRecords", 8, Nothing)
                If Val(temp) > 0 Then tmpParVar = tmpParVar & " /R:" & temp

                ' Get the file type (notice we need it for both the AS400 and the PC)
                temp = GetGALRINORFunction("FileType", 32, Nothing)
                tmpParVar = tmpParVar & " /F:" & temp

                '/E:EmailAddress, EmailSubject, EmailMessage, EmailFileName/
                'The switch becomes /E:emailaddress,emailsubject,emailmessage,filename
                temp = GetGALRINORFunction("EmailAddress", 256, Nothing)
                If Len(temp) > 0 Then
                    tmpParVar = tmpParVar & " /E:"
                    ' Fields are joined by bare commas in the order address, subject, message,
                    ' file name. A value containing a comma shifts every later field.
                    tmpParVar = tmpParVar & temp & ","
                    temp = GetGALRINORFunction("EmailSubject", 256, Nothing)
                    tmpParVar = tmpParVar & temp & ","
                    temp = GetGALRINORFunction("EmailMessage", 256, Nothing)
                    tmpParVar = tmpParVar & temp & ","
                    temp = GetGALRINORFunction("EmailFileName", 256, Nothing)
                    tmpParVar = tmpParVar & temp
                End If

            Case "AS400_PRINT"
                'OutQ ID
                temp = GetGALRINORFunction("OutQ", 24, Nothing)
                If StrComp(temp, "Prompt", vbTextCompare) = 0 Then
                    tmpParVar = "/A:"
                Else
                    tmpParVar = "/A:" & temp
                End If
            Case "PC_PRINT"
                ' The printer / device name
                temp = GetGALRINORFunction("Printer", 256, Nothing)
                If StrComp(temp, "Prompt", vbTextCompare) = 0 Then
                    tmpParVar = "/I:"
                Else
                    tmpParVar = "/I:" & temp 'the device name
                End If

                ' SizeToFit option printing of SEQUEL Reports 
                ' Added for IST python 14327
                tmpParVar = tmpParVar & "," & GetGALRINORFunction("SizeToFit", 8, "N")

                ' Orientation option printing of SEQUEL Reports 
                ' Added for IST python 14327
                tmpParVar = tmpParVar & "," & GetGALRINORFunction("Orientation", 8, "P")

            Case "AS400_FILE"
                ' Now get the FILE part for the AS400
                tmpParVar = "/B:"
                If GetGALRINORFunction("File", 16, Nothing) <> "Prompt" Then
                    temp = GetGALRINORFunction("Library", 16, Nothing)
                    If Len(temp) > 0 Then tmpParVar = tmpParVar & temp & "/"
                    temp = GetGALRINORFunction("File", 16, Nothing)
                    tmpParVar = tmpParVar & temp
                    temp = GetGALRINORFunction("Member", 16, Nothing)
                    If Len(temp) > 0 Then tmpParVar = tmpParVar & "(" & temp & ")"
                End If

                temp = GetGALRINORFunction("MaxRecords", 8, Nothing)
                If Val(temp) > 0 Then tmpParVar = tmpParVar & " /R:" & temp

        '/E:EmailAddress, EmailSubject, EmailMessage, EmailFileName/
        'The switch becomes /E:emailaddress,emailsubject,emailmessage
            Case "EMAIL"
                ' Unlike PC_FILE, this /E: has only three fields. The e-mail file name goes out as
                ' a separate /D: switch, and only when it is set.
                tmpParVar = "/E:"
                temp = GetGALRINORFunction("EmailAddress", 256, Nothing)
                tmpParVar = tmpParVar & temp & ","
                temp = GetGALRINORFunction("EmailSubject", 256, Nothing)
                tmpParVar = tmpParVar & temp & ","
                temp = GetGALRINORFunction("EmailMessage", 256, Nothing)
                tmpParVar = tmpParVar & temp
                temp = GetGALRINORFunction("EmailFileName", 16, Nothing)
                If Len(temp) > 0 Then tmpParVar = tmpParVar & " /D:" & temp
                temp = GetGALRINORFunction("EmailFileType", 32, Nothing)
                tmpParVar = tmpParVar & " /F:" & temp

            Case "DESIGN"
                tmpParVar = "/N:"

            Case "CRYSTALADDIN"
                ' Do not need to send any info to ViewPoint to a new process to display data
                ' VP has nothing more to do.
                Call SaveCrystalReport2(galrinorFile)
                ' The empty string tells the caller there is nothing to run. Exiting here also
                ' skips the JobD, QuietMode and Logging switches.
                strParm = ""
                ShowProcessing(False, 0, 0)
                If startupFormLoaded Then frmStart.Close()
                Exit Sub

        End Select

        ' Now add the Jobd on the end of all other specifications.  It is in the same place
        ' in the .GALRINOR file regardless of the output type.
        temp = Space(24)
        ' The JobD key is in [Function] for every output type. The return value is the character
        ' count, and 0 means no /J: switch.
        SelectOutput = GetPrivateProfileString("Function", "JobD", "", temp, 24, galrinorFile)
        If SelectOutput > 0 Then
            If StrComp(Left(temp, SelectOutput), "Prompt", vbTextCompare) = 0 Then
                tmpParVar = tmpParVar & " /J:"
            Else
                tmpParVar = tmpParVar & " /J:" & Left(temp, SelectOutput)
            End If
        End If

        ' The Quiet Mode - N, 0 or nothing is N; 1 and 2 are passed on; anything else is Y.
        temp = GetGALRINORFunction("QuietMode", 8, "N")
        'Python 11918 Adding a switch so that we decide to send 1 or 2.
        Select Case UCase(temp)
            ' An empty or missing QuietMode value maps to /Q:N. Only "1" and "2" pass through
            ' unchanged, and any other value becomes /Q:Y.
            Case "N", "0", ""
                tmpParVar = tmpParVar & " /Q:N"
            Case "1"
                tmpParVar = tmpParVar & " /Q:1"
            Case "2"
                tmpParVar = tmpParVar & " /Q:2"
            Case Else
                tmpParVar = tmpParVar & " /Q:Y"
        End Select

        ' Logging - if Y then turn on logging
        temp = GetGALRINORFunction("Logging", 8, "N")
        If UCase(temp) = "Y" Then
            tmpParVar = tmpParVar & " /Z"
            'Python 13911
            gbDebugLogging = True
            SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
        End If
        ' All the parmeters are known now.  Twiddle them into place
        strParm = strParm & " " & tmpParVar & " " & tmpPath & " " & tmpFileName

        DebugPrint("ParseParameters_LoadParms: " & strParm)

    End Sub

    Public Function ParseConnectTo400(ByRef ParseSystem As String) As SEQUEL.Data.SEQUELconnection
        Dim aConnection As SEQUEL.Data.SEQUELconnection = Nothing

        'Pass UserID and Password so that they are set prior to connecting
        Dim rtnConnection As SEQUEL.Data.SEQUELconnection = ActiveConnections.Add(ParseSystem, UserID, Password, "*SEQUEL")

        ' The failure path sets the exit code, resets the cursor and shows the message itself.
        ' Callers only need to check for Nothing.
        If rtnConnection Is Nothing Then
            ExitCode = ExitCodeEnum.ErrorOccurred
            Call CursorReset(True)
            Call modCommon.safeMsgBox("ViewPoint failed to connect to " & ParseSystem, MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        Else
            'Python 12721
            Call DebugPrint($"ParseParameters_ParseConnectTo400: connected to {ParseSystem}")
            aConnection = rtnConnection

        End If

        Return aConnection
    End Function

End Module
