Imports System.Text.RegularExpressions
Imports SEQUEL.Data

Partial Public Module ParseParameters

#Region " Parsing Command Line Parameters "

    Public Sub ParseParms(ParmString As String,
                          Optional ByRef OptFile As Boolean = False,
                          Optional ByRef drillObj As SEQUELobject = Nothing,
                          Optional ByRef dashboardObj As Boolean = False,
                          Optional COMFormHwnd As Integer = 0,
                          Optional ByRef tmpDashboard As cDashboard = Nothing,
                          Optional ByRef SequelConnection As SEQUEL.Data.SEQUELconnection = Nothing)

        Dim bEmail As Boolean
        Dim su1 As Short
        Dim pUDid As Short
        Dim i As Short
        Dim strParms As String = ""
        Dim strCurrent As String = ""
        Dim strCurParam As String = ""
        Dim strParVal As String = ""
        Dim strWork As String = ""
        Dim CurArg As Object
        Dim bLibFile As Boolean = False

        ' These are reset on every call, even for an empty line, so values from an earlier parse
        ' do not carry over.
        OLEDB = False
        repositoryFileName = ""   '14.0.02 - added scriptmanager to the vp run command line
        repositoryFilePath = ""


        ' From here on, any statement that throws is skipped and parsing goes on. For example, a
        ' /W value with fewer than four fields leaves the missing globals as they were.
        On Error Resume Next

        mvarProcessingScript = False
        Action = ""
        UnrepeatableRun = False
        If String.IsNullOrEmpty(ParmString) Then Exit Sub

        'helps keep track of when parsing is going on
        inParseParms += 1

        modViewPoint.CursorWait()
        ' The value is padded with a space at each end so switches can be found as " /X" and file
        ' names as ".GALRINOR ". For example, "cust.galrinor" becomes " cust.galrinor ".
        strParms = String.Format(" {0} ", ParmString.Trim())

        If Not strParms.StartsWith(" /V:", StringComparison.CurrentCultureIgnoreCase) Then
            ' Group 1 is the text before the first /T: (or the whole string), so a title
            ' containing ".galrinor " cannot make the line look like a file name. For example, "
            ' c:\r\cust.galrinor /T:Sales " becomes " /G:c:\r\cust.galrinor /T:Sales ".
            Dim mText As Match = Regex.Match(strParms, "(.*?)(\/T:|\/t:|$)")
            Dim fileN As String = mText.Groups(1).Value
            If fileN.ToUpperInvariant().Contains(".GALRINOR ") _
                Or fileN.ToUpperInvariant().Contains(".VPTVIEW ") _
                Or fileN.ToUpperInvariant().Contains(".VPTREPORT ") _
                Or fileN.ToUpperInvariant().Contains(".VPTSCRIPT ") _
                Or fileN.ToUpperInvariant().Contains(".VPTDASH ") _
                Or fileN.ToUpperInvariant().Contains(".VPTCHART ") Then
                If Not strParms.ToUpperInvariant().StartsWith(" /G:") AndAlso Not strParms.ToUpperInvariant().Contains(" /G:") Then
                    Dim ii As Integer = 1
                    ' When the line already starts with " /G" but has no colon, those three
                    ' characters are dropped before /G: is added, so the switch is not doubled.
                    If strParms.ToUpperInvariant().StartsWith(" /G") Then ii = 3
                    strParms = " /G:" & strParms.Substring(ii)
                End If
            End If
        End If
        ' A line that neither starts with a switch nor has a colon in its fourth position is taken
        ' as a bare view name. For example, " CUSTLIST " becomes " /V:CUSTLIST ".
        If strParms.Substring(1, 1) <> "/" And strParms.Substring(3, 1) <> ":" Then
            strParms = " /V:" & strParms.Substring(1)
        End If


        If strParms.ToUpperInvariant().Contains("/SETVAR(") Then
            modCommon.ExtractSetvars(strParms)
        End If
        ' This defaults to replacing records; only /O NO, in any case, turns it off.
        ASoutReplaceRecords = True
        ' When the task is not visible, the data view is always hidden. /H can only turn hiding
        ' on, never off.
        If Not modCommon.appTaskVisible Then
            HideDataView = True
        End If

        Do While modCommon.GetAParm(strParms, strCurParam, strParVal)    'get smallest aString
            strParVal = Replace(strParVal, vbCrLf, "") & ""
            Select Case strCurParam
                Case "/G"
                    strWork = strParVal
                    ' A name without a dot gets ".galrinor", and one without a backslash is taken from
                    ' the program folder. For example, "cust" becomes "<program folder>\cust.galrinor".
                    If InStr(strWork, ".") = 0 Then
                        strWork = strWork & ".galrinor"
                    End If
                    If InStr(strWork, "\") = 0 Then
                        strWork = My.Application.Info.DirectoryPath & "\" & strWork
                    End If
                    'the galrinor name file may be a shortcut file whose name is in a different case than what
                    'was specified on the command line.  In that case "cust.galrinor" would become "Cust.galrinor" for example
                    'the GetLongPath function fixes this problem by getting the actual file path for the filename
                    tmpVPTfile = GetLongPath(strWork)
                    ' When the file cannot be found, the constructed path is kept so the later
                    ' open reports the real name.
                    If Len(tmpVPTfile) = 0 Then
                        modViewPoint.DebugPrint("ParseParms GALRINOR file " & strWork & " not found")
                        tmpVPTfile = strWork
                    End If
                    openFromShortcut = True

                Case "/S"
                    SystemName = (Trim(strParVal))

                Case "/V"
                    If tmpDashboard Is Nothing Then
                        modCommon.ParseViewName(SequelConnection, strParVal, SystemName, LibraryName, viewName, repositoryFileName, repositoryFilePath, 0, Nothing, True)
                    Else 'CM01 - added else  - IF LOADING FROM SHORTCUT OR CLOSING CURRENT FILE
                        With tmpDashboard
                            Dim tmpSysobj As SEQUEL.Data.SEQUELconnection
                            tmpSysobj = .SEQUELconnection
                            modCommon.ParseViewName(tmpSysobj, strParVal, SystemName, LibraryName, viewName, repositoryFileName, repositoryFilePath, CInt(tmpDashboard.dashboard.hwnd), Nothing, True)
                            .SEQUELconnection = tmpSysobj
                        End With
                    End If
                    'we need to check the status pf the object here. Confirm if active
                    If tmpDashboard.SEQUELconnection.SEQUELconnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then

                        If viewName Is Nothing Then
                            If tmpDashboard Is Nothing Then
                            Else 'CM01 - added else  - IF LOADING FROM SHORTCUT OR CLOSING CURRENT FILE
                                If strParVal.StartsWith("ERROR|") Then
                                    'there was an error loading a data object in  a SWS viewpoint connection...unable to load dataset
                                    modViewPoint.DebugPrint("ParseParms /V - Could not LOAD view onto DashBoard: " & ParmString)
                                    'get the dataname from the command line
                                    Dim idxData As Integer = InStrRev(strParms, "/#:", -1, CompareMethod.Binary)
                                    ' InStrRev is 1-based and Substring is 0-based, so idxData + 2
                                    ' starts just after the colon of "/#:". For example, "/#:2"
                                    ' gives "Data2", while no /#: or a value of 0 gives "Data".
                                    If idxData > 0 Then su1 = CInt(strParms.Substring(idxData + 2))

                                    Dim tstr As String = su1.ToString
                                    If tstr = "0" Then tstr = ""
                                    tstr = "Data" & tstr
                                    tmpDashboard.showWindowLoadingError(Replace(strParVal, "ERROR|", ""), tstr)
                                    tmpDashboard.inDesignMode = False
                                End If
                                ParmString = "ERROR:SWS Error!"
                                modViewPoint.CursorReset(False)
                                inParseParms = 0
                                Exit Sub
                            End If
                        End If  'CM01 - this needs to be retired.....but what if the shortcut file has an error in it (bad system or view name)
                    End If

                    If Len(SystemName) = 0 Then SystemName = ActiveConnections.DefaultSystem

                    ' /V only supplies a default action. /D, /E, /I, /A and /B override it, and /D
                    ' changes it only while it is still "DisplaySEQUELobject", so switch order
                    ' matters.
                    If Len(Action) = 0 Then
                        Action = "DisplaySEQUELobject"
                    End If

                Case "/R"
                    If Len(strParVal) = 0 Then
                        MAX_RECORDS = "-1"
                    Else
                        ' The value is zero-padded and cut to its last four characters. For
                        ' example, "25" gives "0025" and "12345" gives "2345". An empty /R gives
                        ' "-1".
                        MAX_RECORDS = Right("0000" & Trim(strParVal), 4)
                    End If

                Case "/L"
                    ' The value is split at the first comma only, so the password may contain
                    ' commas. Without a comma, neither field is set. The log line leaves out both
                    ' values.
                    i = InStr(strParVal, ",")
                    If i > 0 Then
                        UserID = Trim(Left(strParVal, i - 1))
                        Password = Trim(Mid(strParVal, i + 1))
                    End If
                    modViewPoint.DebugPrint("ParseParms /L - login info")

                Case "/H"
                    HideDataView = True

                Case "/K"
                    OLEDB = True

                Case "/D"
                    ' Once /D has been seen, a later /E no longer replaces the action, so the file
                    ' is saved and the e-mail settings are still read.
                    bEmail = True
                    If Len(tmpVPTfile) = 0 _
                    And InStr(strParVal, ";") = 0 Then
                        If Action = "DisplaySEQUELobject" Then
                            '14.0.04-1796 vpr file.
                            Select Case UCase(Right("    " & strParVal, 4))
                                Case ".BMP", ".JPG", ".WMF", ".PNG"
                                    'Allow a graphic to be displayed from the command line
                                Case Else
                                    Action = "PCsaveSEQUELobject"
                            End Select
                        End If
                        'CM01 - added if test ^^
                        If InStr(strParVal, "%") > 0 Then
                            strParVal = replaceEnvironmentVariables(strParVal)
                        End If
                        ' The path is split at the last "\" (or at "/" when there is none) so
                        ' chkPCfilename checks only the file name. For example, "C:\out\Q1.xlsx"
                        ' gives folder "C:\out" and name "Q1.xlsx".
                        strCurrent = Left(strParVal, InStrRev(strParVal, "\") - 1)
                        If Len(strCurrent) = 0 Then strCurrent = Left(strParVal, InStrRev(strParVal, "/") - 1)
                        strFileName = Mid(strParVal, Len(strCurrent) + 2)
                        strFileName = chkPCfilename(strFileName)
                        strParVal = Mid(strParVal, 1, Len(strCurrent) + 1) & strFileName
                        strFileName = strParVal
                        If Len(strFileName) = 0 Then
                            ActionPrompt = True
                        Else
                            ReDim saveFileList(0)
                            saveFileList(0) = strFileName
                        End If
                        ' The file type comes from the extension without its dot ("xlsx") only
                        ' when /F has not set it already. A later /F still overwrites it.
                        If Len(strFileType) = 0 Then strFileType = System.IO.Path.GetExtension(strParVal).Substring(1)
                    Else
                        'JM01 - removed .VPR file stuff
                        If InStr(strParVal, "%") > 0 Then
                            strParVal = replaceEnvironmentVariables(strParVal)
                        End If
                        CurArg = Split(strParVal, ";")
                        If safeUbound(CurArg) > 0 Then
                            saveFileList = CurArg
                        End If
                    End If

                    If designMode Then
                        i = Len(strFileName) - 3
                    End If

                Case "/F"
                    strFileType = strParVal

                Case "/Q"
                    ' When the task is not visible, the message level is forced to 3 whatever
                    ' value is given.
                    If modCommon.appTaskVisible Then
                        Select Case UCase(Trim(strParVal))
                            Case "N", "0"
                                modCommon.msgLevel = 0
                            Case "1"
                                modCommon.msgLevel = 1
                            Case "2"
                                modCommon.msgLevel = 2
                            Case Else
                                modCommon.msgLevel = 3
                        End Select
                    Else
                        modCommon.msgLevel = 3
                    End If

                    'CM01 - added to set value of msglevel
                    ActiveConnections.msgLevelVal = modCommon.msgLevel

                Case "/T"
                    strTitle = strParVal

                Case "/E"
                    If Not bEmail Then Action = "ASemailSEQUELobject"
                    CurArg = Split(strParVal, ",")
                    ' safeUbound gives the element count: one field (the address alone) gives 1.
                    su1 = safeUbound(CurArg)
                    If su1 > 0 Then EmailAddress = CurArg(0)
                    If su1 > 1 Then EmailSubject = CurArg(1)
                    If su1 > 2 Then EmailMessage = CurArg(2)
                    'JM01
                    If su1 > 3 Then
                        EmailFileName = chkPCfilename(CStr(CurArg(3)))
                    End If
                    If Len(EmailAddress) = 0 Then
                        ActionPrompt = True
                    End If

                Case "/I"
                    Action = "PCprintSEQUELobject"
                    ' The format is printer[,scale,orientation]. For example, "HP,Y,L" gives
                    ' printer HP, scale to fit and landscape. Scale and orientation are read only
                    ' when both commas are present, and scale is only ever set on here.
                    If InStr(strParVal, ",") > 0 Then
                        gsPCPrinter = Trim(Left(strParVal, InStr(strParVal, ",") - 1))
                        strParVal = Right(strParVal, Len(strParVal) - InStr(strParVal, ","))
                        If InStr(strParVal, ",") > 0 Then
                            strWork = Trim(Left(strParVal, InStr(strParVal, ",") - 1))
                            If strWork = "Y" Then PrintDlg.gbScaleToFit = True
                            strWork = Right(strParVal, Len(strParVal) - InStr(strParVal, ","))
                            If strWork = "P" Or strWork = "L" Then
                                PrintDlg.gsOrientation = strWork
                            Else
                                PrintDlg.gsOrientation = Nothing
                            End If
                        End If
                    Else
                        gsPCPrinter = strParVal
                    End If

                    ' Case Nothing matches an empty value, since VB string comparison treats
                    ' Nothing and "" as equal. "DEFAULT" is matched case-insensitively and keeps
                    ' the default printer without a prompt.
                    Select Case UCase(gsPCPrinter)
                        Case Nothing
                            ActionPrompt = True

                        Case "DEFAULT"
                            ActionPrompt = False

                        Case Else
                            'CM03  - START AREA
                            Dim foundPrinter As Boolean
                            'detect if the printer is configured on the workstation
                            Dim query As New Management.SelectQuery("Win32_Printer")
                            Dim search As New Management.ManagementObjectSearcher(query)
                            Dim printers As Management.ManagementObjectCollection = search.Get

                            For Each printer As Management.ManagementObject In printers
                                Dim name As String = printer.Item("Name").ToString()
                                ' The match is a case-insensitive substring, so "HP" accepts the
                                ' first installed printer whose name contains HP. gsPCPrinter
                                ' keeps the text as typed, not the full printer name.
                                If name.ToUpperInvariant().Contains(gsPCPrinter.ToUpperInvariant()) Then
                                    foundPrinter = True
                                    Exit For
                                End If
                            Next
                            query = Nothing
                            printers.Dispose()
                            search.Dispose()
                            search = Nothing
                            If foundPrinter Then
                                ActionPrompt = False
                            Else
                                If Not String.IsNullOrEmpty(gsPCPrinter) Then modViewPoint.DebugPrint($"PCPrinter {gsPCPrinter} is not an installed printer, user will be prompted")
                                gsPCPrinter = ""
                                ActionPrompt = True
                            End If
                    End Select

                Case "/A"
                    Action = "ASprintSEQUELobject"
                    ' "DEFAULT" and an empty value both clear the queue, but only an empty value
                    ' prompts the user. /J follows the same rule.
                    If (strParVal = vbNullString Or UCase(strParVal) = "DEFAULT") Then
                        ASoutQ = ""
                    Else
                        ASoutQ = strParVal
                    End If
                    If strParVal <> "" Then ActionPrompt = False Else ActionPrompt = True

                Case "/B"
                    Action = "ASoutFileSEQUELobject"
                    If Len(strParVal) = 0 Then
                        ActionPrompt = True
                    End If
                    ' A value starting with "/" is a document path. Anything else is
                    ' LIB/FILE(MEMBER); for example, "MYLIB/OUTF(MBR1)" gives library MYLIB, file
                    ' OUTF and member MBR1, and *LIBL is used when no library is given.
                    If Left(strParVal, 1) = "/" Then
                        Action = "ASoutDocSEQUELobject"
                        ASoutFolder = Nothing
                        strFileName = chkPCfilename(strParVal)
                        Continue Do
                    End If
                    If InStr(strParVal, "/") > 0 Then
                        ASoutLibraryName = Left(strParVal, InStr(strParVal, "/") - 1)
                    Else
                        ASoutLibraryName = "*LIBL"
                    End If
                    ' When there is no "/", InStr returns 0 and Mid starts at 1, so the whole
                    ' value is kept as the file part.
                    strParVal = Mid(strParVal, InStr(strParVal, "/") + 1)
                    If InStr(strParVal, "(") > 0 And InStr(strParVal, ")") > 0 Then
                        strFileName = Trim(Left(strParVal, InStr(strParVal, "(") - 1))
                        ASoutMemberName = Mid(strParVal, InStr(strParVal, "(") + 1)
                        ' This drops the closing parenthesis from the member name.
                        ASoutMemberName = Left(ASoutMemberName, Len(ASoutMemberName) - 1)
                        Continue Do
                    End If
                    strFileName = strParVal

                Case "/J"
                    inBatch = True
                    If (strParVal = vbNullString Or UCase(strParVal) = "DEFAULT") Then
                        ASoutJobD = ""
                    Else
                        ASoutJobD = strParVal
                    End If
                    If strParVal = "" Then
                        ActionPrompt = True
                    End If

                Case "/O"
                    If StrComp(strParVal, "NO", CompareMethod.Text) = 0 Then
                        ASoutReplaceRecords = False
                    End If

                Case "/N"
                    designMode = True
                    If Len(strParVal) > 0 Then
                        modCommon.ParseViewName(Nothing, strParVal, SystemName, LibraryName, viewName, repositoryFileName, repositoryFilePath, 0, Nothing, True)
                        If Len(SystemName) = 0 Then SystemName = ActiveConnections.DefaultSystem
                    End If
                    If Len(Action) = 0 Then
                        Action = "DisplaySEQUELobject"
                    End If

                Case "/X"
                    bLibFile = True

                Case "/Z"
                    ' Only "Q" turns debug logging on in both modules, but VerifyLogging runs for
                    ' any /Z value.
                    If StrComp(strParVal, "Q", CompareMethod.Text) = 0 Then
                        modCommon.gbDebugLogging = True
                        SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
                    End If
                    modViewPoint.VerifyLogging()

                Case "/#"
                    pUDid = CType(strParVal, Short)

                Case "/W"
                    ' Quotes are removed before splitting on commas. The fields are server,
                    ' profile, password and environment, with role as an optional fifth field that
                    ' defaults to empty.
                    Dim vb() As String = Split(Trim(strParVal.Replace(ControlChars.Quote, String.Empty)), ",")
                    e_server = vb(0)
                    JDE_profile = vb(1)
                    JDE_password = vb(2)
                    JDE_environment = vb(3)
                    If vb.Length > 4 Then
                        JDE_role = vb(4)
                    Else
                        JDE_role = String.Empty
                    End If

                Case "/RSP"
                    'if the RSP switch is set we are to use the hs.sequel persistent dll (with registry) to get a
                    'userid and password to run the viewpoint.dll program run times server will look for the
                    'registry key provided and would look for the useid and password to login. Login info is
                    'stored in clear text in ms registry. We would also request a program name and version id
                    'to store in the hs data queue with the active for run time server to use

                    rspSwitchFlag = True
                    modViewPoint.DebugPrint("ParseParameters.ParseParms() RSP switch; " & rspSwitchFlag.ToString())

                    'create the class instances for dataQ and registry access
                    modViewPoint.DebugPrint("ParseParameters.ParseParms: before create hs.sequel.dataqcom.dataqueue")
                    dll_DataQ = New OBTARIX.SEQUEL.DataQCom.DataQueue
                    modViewPoint.DebugPrint("ParseParameters.ParseParms: before create hs.sequel.registryaccess.vptrmtcmd")
                    dll_Registry = New OBTARIX.SEQUEL.RegistryAccess.VPTRMTCMD

                    'split the command string and value from the command line.
                    ' extract the arguments and store them in the proper object array fields
                    modViewPoint.DebugPrint("ParseParameters.ParseParms: before split command string from the galrinor run command")

                    ' Field 4 is the registry service used for the login. Fields 1, 2 and 3 go to
                    ' writeKeyedDataQueue, field 0 goes into the connection array, and the message
                    ' is "ACKVPT0003" followed by the full command line.
                    dataQInfo = Split(strParVal.Trim(), ",")
                    modViewPoint.DebugPrint("ParseParameters.ParseParms: before setting dataqconnectionarray")
                    dataQConnectionArray(0) = dataQInfo(0)
                    modViewPoint.DebugPrint("ParseParameters.ParseParms() RSP switch; " & "Getting Registry info on Service: " & dataQInfo(4))
                    Dim userInfo() As String = dll_Registry.getUserPassword(dataQInfo(4))
                    dataQConnectionArray(1) = userInfo(0)
                    dataQConnectionArray(2) = userInfo(1)
                    ' Only the user ID is logged; the password is not.
                    modViewPoint.DebugPrint("ParseParameters.ParseParms() RSP switch; " & "Registry Service returned user ID: " & userInfo(0))
                    'write a keyed data queue with the name of the program calling the dll an 
                    ' arguement of the commandline, and an id
                    Dim msgError As String _
                            = dll_DataQ.writeKeyedDataQueue(dataQInfo(2), dataQInfo(1), dataQConnectionArray, dataQInfo(3), "ACKVPT0003" & ParmString)
                    If msgError <> "" Then
                        modViewPoint.DebugPrint("ParseParameters.ParseParms() RSP switch; " & "error writting to DataQ " & dataQInfo(1) & "/" & dataQInfo(2) & " ACK message: " & msgError)
                    Else
                        modViewPoint.DebugPrint("ParseParameters.ParseParms() RSP switch; " & "Returned from writeKeyedDataQueue with no errors ")
                    End If
                    userInfo = Nothing

            End Select
        Loop


        If String.IsNullOrEmpty(tmpVPTfile) Then
            If Len(Action) > 0 Then
                'MEMO show a hourglass if the dashboard is not loaded in design mode
                If tmpDashboard Is Nothing Then
                    ' The busy indicator is shown unless a dashboard is already loaded.
                    ShowProcessing(True, 0, 0)
                Else
                    If Not tmpDashboard.isLoaded Then
                        ShowProcessing(True, 0, 0)
                    End If
                End If

                If designMode Then
                    EditParsedObject()
                Else
                    modViewPoint.DebugPrint("ProcessObject " & SystemName & "/" & LibraryName & "/" & viewName)
                    ProcessObject(OptFile, drillObj, pUDid, galrinorFile, dashboardObj, COMFormHwnd, bLibFile, tmpDashboard)
                    ' The passed-value arrays are emptied after processing so the next run starts
                    ' without them.
                    ReDim modCommon.arrpassedVals(0)
                    ReDim modCommon.arrPassedVars(0)
                End If
            End If
        Else
            'CM01 - this is to prevent previously loaded views to throw error 
            galrinorFile = tmpVPTfile
            tmpVPTfile = Nothing
            strParms = Nothing
            strParVal = Space(50)
            ' The 50-space buffer receives the [Dashboard] Location entry of the galrinor file. Any
            ' count above zero marks the file as a dashboard; the text itself is not used.
            i = GetPrivateProfileString("Dashboard", "Location", "", strParVal, 50, galrinorFile)
            If i > 0 Then
                If Not (UseLegacyDashboards()) Then 'Use Expandable Dashboards
                    Dim dashFile As String = galrinorFile
                    galrinorFile = ""
                    Dim dashConnection As SEQUEL.Data.SEQUELconnection = ConnectToFirstSystemInGALRINOR(dashFile)
                    ' The failed connect has shown its message; the run ends as for a missing file.
                    If dashConnection Is Nothing Then
                        ShowProcessing(False, 0, 0)
                        If startupFormLoaded Then frmStart.Close()
                        inParseParms = 0
                        Exit Sub
                    End If
                    Dim theDashboard As New SequelDashboard(dashConnection)
                    theDashboard.OpenDashboardPcFile(dashFile, designMode)
                    modViewPoint.CursorReset(False)
                    inParseParms = 0
                    Exit Sub
                End If
                If designMode Then 'Dashboard contained in a galrinor file with parse parameters /v&/n to open into design mode 

                    If tmpDashboard Is Nothing Then
                        tmpDashboard = New ViewPoint.cDashboard
                    End If

                    ' Design mode is cleared before the dashboard opens; design versus read-only
                    ' is decided only by the branch taken here.
                    designMode = False
                    tmpDashboard.SEQUELconnection = ConnectToFirstSystemInGALRINOR(galrinorFile)  'MT06
                    If tmpDashboard.SEQUELconnection Is Nothing Then
                        ShowProcessing(False, 0, 0)
                        If startupFormLoaded Then frmStart.Close()
                        inParseParms = 0
                        Exit Sub
                    End If
                    tmpDashboard.SetupnewDashboard()
                    tmpDashboard.openDashboard(galrinorFile, "", "")
                    modViewPoint.CursorReset(False)

                    ' The counter is set to 0 rather than decremented, so any nesting level counts
                    ' as finished.
                    inParseParms = 0
                    Exit Sub
                Else
                    'read-only mode for current dashboard
                    If tmpDashboard Is Nothing Then
                        tmpDashboard = New ViewPoint.cDashboard
                    End If

                    designMode = False
                    tmpDashboard.SEQUELconnection = ConnectToFirstSystemInGALRINOR(galrinorFile) 'MT06
                    If tmpDashboard.SEQUELconnection Is Nothing Then
                        ShowProcessing(False, 0, 0)
                        If startupFormLoaded Then frmStart.Close()
                        inParseParms = 0
                        Exit Sub
                    End If
                    tmpDashboard.setupReadOnlyDashboard(False)
                    tmpDashboard.openDashboard(galrinorFile, "", "")
                    modViewPoint.CursorReset(False)

                    inParseParms = 0
                    Exit Sub
                End If
            End If

            ' This is not a dashboard, so the parameters loaded for the file are parsed by a
            ' nested call. tmpVPTfile is cleared so that call runs its action instead of opening a
            ' file again, and it is restored afterwards.
            LoadParms(ParmString)
            tmpVPTfile = Nothing
            If Len(ParmString) > 0 Then ParseParms(ParmString)
            tmpVPTfile = galrinorFile
        End If

        inParseParms = 0

    End Sub

#End Region

End Module
