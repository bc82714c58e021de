' Builds one SEQUEL object from the module-level request settings and runs the requested action on
' it. ProcessObject connects to the host system, creates the object, and fills in its title,
' record limit, file type, variables, drill parent and dashboard prompt values. A first Select on
' Action sets per-action output properties, and a second Select dispatches to the matching run
' routine. Action may change between them, so the order of these steps matters. Every failure
' jumps to errorExit, which sets ExitCode, writes an OLEDB error file or data-queue error message
' where needed, and closes the start form.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports SEQUEL.Data
Imports SEQUEL.Data.SEQUELobject
Imports VB = Microsoft.VisualBasic


Partial Public Module ParseParameters

    ''' <summary>
    ''' objectNumber and galrinorFile are stored on the object as VPTobjectIndex and VPTfile.
    ''' drillObj makes the new object a drill child of that object. dashboardObj with tmpDashboard
    ''' supplies prompt values. COMFormHwnd, when positive, is handed to the active connections.
    ''' displayInAlt turns a PC save into a display.
    ''' </summary>
    Sub ProcessObject(Optional ByRef OptFile As Boolean = False, _
                      Optional ByRef drillObj As SEQUELobject = Nothing, Optional ByRef objectNumber As Short = Nothing, _
                      Optional ByRef galrinorFile As String = "", Optional ByRef dashboardObj As Boolean = False, _
                      Optional ByVal COMFormHwnd As Integer = Nothing, _
                      Optional ByVal displayInAlt As Boolean = False, _
                      Optional ByRef tmpDashboard As cDashboard = Nothing)

        Dim drillDefFile As Boolean
        Dim command As String, tempString As String, drillDefFileName As String = ""

        ' errMsg keeps "Unknown Error" unless object creation or file-type resolution fails;
        ' errorExit writes it to the OLEDB error file.
        Dim errMsg As String = "Unknown Error", EmailCC As String = ""
        Dim EmailBCC As String = ""
        Dim UI As Boolean

        ' The printer check runs before On Error is set, so a missing printer reaches errorExit
        ' with Err still clear and is logged with error number 0.
        If Action = "PCprintSEQUELobject" Then
            UI = True
            If PrinterIsInstalled(UI) = False Then
                ShowProcessing(False, 0, 0)
                GoTo errorExit
            End If
        End If

        ' From here on, any runtime error, such as a Nothing tmpDashboard while dashboardObj is
        ' True, jumps to errorExit.
        On Error GoTo errorExit

        ' The JD Edwards sign-on command is sent only when both a server and a profile are given;
        ' otherwise the code just connects. Single quotes inside the quoted values are doubled so
        ' they stay inside their quoted parameter.
        If e_server <> "" And JDE_profile <> "" Then
            Dim tempconnect As SEQUELconnection = ParseConnectTo400(SystemName)
            command = "JDECONNECT SERVER(" & e_server & _
                ") USRPRF(" & UserID & _
                ") PASSWORD('" & Replace(Password, "'", "''") & _
                "') JDEPRF(" & JDE_profile & _
                ") JDEPASSWRD('" & Replace(JDE_password, "'", "''") & _
                "') JDEENV('" & Replace(JDE_environment, "'", "''") & _
                "') JDEROLE(" & JDE_role & ")"
            ' This logs the same command with both passwords masked.
            DebugPrint("JDE Command: JDECONNECT SERVER(" & e_server & _
                ") USRPRF(" & UserID & _
                ") PASSWORD('*****') JDEPRF(" & JDE_profile & _
                ") JDEPASSWRD('*****') JDEENV('" & JDE_environment & _
                "') JDEROLE(" & JDE_role & ")")
            tempconnect.RunAS400Command(command, False)
        Else
            ParseConnectTo400(SystemName)
        End If

        Dim baseObj As SEQUELobject, it As SEQUELobject

        baseObj = CreateSEQUELobject(SystemName, LibraryName, viewName, Nothing, "", "", "")
        If baseObj Is Nothing Then
            errMsg = String.Format("Unable to create SEQUEL object {0}/{1}/{2}", _
                                   SystemName, LibraryName, viewName)

            DebugPrint(String.Format("ParseParameters_ProcessObject error: {0}.", errMsg))
            ShowProcessing(False, 0, 0)
            GoTo errorExit
        End If
        baseObj.OLEDB = OLEDB
        baseObj.RepositoryFileName = repositoryFileName
        baseObj.RepositoryFilePath = repositoryFilePath
        ' A Template object is recreated from its own system, library and view, this time with the
        ' repository path and name. Its option-file and application fields are copied over. The
        ' template is saved to the recent list before it is removed from its connection's object
        ' collection.
        If baseObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.Template Then
            'user wants to duplicate the FILE, then display it to datalens 62814
            it = baseObj
            baseObj = CreateSEQUELobject(it.ObjectSystem, it.ViewLibrary, it.viewName, Nothing, "", repositoryFilePath, repositoryFileName)
            With baseObj
                .OptFileLibrary = it.OptFileLibrary
                .OptFileName = it.OptFileName
                .OptFileMember = it.OptFileMember
                .appName = it.appName
                .AppLibrary = it.AppLibrary
            End With
            SaveRecent(it, 0, True)
            it.SEQUELconnection.SEQUELobjects.Remove(it.ObjectID)
        End If

        ' For an OLEDB request, a TABLE object asked to be saved is switched to a display, with
        ' strFileName kept as its PC file name. The later Selects then take the display branch.
        If OLEDB = True Then
            '100114 if PCsaveSEQUELobject, change it to 'display it to the user' 
            If baseObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.TABLE And Action = "PCsaveSEQUELobject" Then
                Action = "DisplaySEQUELobject"
                baseObj.PCFileName = strFileName
            End If
        End If

        baseObj.VPTobjectIndex = objectNumber

        baseObj.VPTfile = galrinorFile

        ' Only a non-TABLE drill parent passes its option file, application settings and display
        ' definition file to the child, and marks the child as not repeatable. drillDefFile and
        ' drillDefFileName reach DisplaySEQUELobject further down.
        If Not drillObj Is Nothing Then
            baseObj.parentSEQUELobject = drillObj
            If drillObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.TABLE Then
                With baseObj
                    .OptFileLibrary = drillObj.OptFileLibrary
                    .OptFileName = drillObj.OptFileName
                    .OptFileMember = drillObj.OptFileMember
                    .appName = drillObj.appName
                    .AppLibrary = drillObj.AppLibrary
                    .AppDefinition = drillObj.AppDefinition
                    .RepeatableRun = False
                End With
                drillDefFileName = drillObj.DisplayDefFile
                drillDefFile = True
            End If
        End If
        '11.0.14
        If Len(strTitle) > 0 Then
            baseObj.ObjectText = strTitle
            strTitle = ""
        ElseIf Len(baseObj.ObjectText) = 0 Then
            baseObj.ObjectText = baseObj.ObjectSystem & "/" & baseObj.ObjectLibrary & "/" & baseObj.ObjectName
        End If
        '8.2.000
        If Val(MAX_RECORDS) > 0 Then
            ' Positive values go through limitMax with 9999 as its second argument.
            baseObj.MaxRecords = limitMax(MAX_RECORDS, 9999)
        ElseIf Val(MAX_RECORDS) = -1 Then
            ' A value of -1 only takes effect for a display; other actions keep the object's own
            ' limit.
            If Action = "DisplaySEQUELobject" Then baseObj.MaxRecords = -1
        Else
            ' With no MAX_RECORDS, the connection default decides the limit. "500" gives 500,
            ' "*ALL" gives 0 and "*NONE" gives 1. Any other text leaves MaxRecords unchanged.
            tempString = baseObj.SEQUELconnection.DftNbrRcds
            If IsNumeric(tempString) Then
                baseObj.MaxRecords = CInt(tempString)
            ElseIf tempString = "*ALL" Then
                baseObj.MaxRecords = 0
            ElseIf tempString = "*NONE" Then
                baseObj.MaxRecords = 1
            End If
        End If

        ' An explicit file type wins over the file-name extension. Matching ignores case, so
        ' ".txt" becomes ".TXT" and maps to "*SDF".
        If Len(strFileType) > 0 Then
            '9080
            Select Case UCase$(strFileType)
                Case ".CSV", "CSV", "*DELIMITED"
                    baseObj.PCFileTypeStr = "*DELIMITED"
                Case ".SDF", "SDF", "*SDF", ".TXT", "TXT", "*TXT"
                    baseObj.PCFileTypeStr = "*SDF"
                Case ".HTM", "HTM", "*HTM", "HTML", "*HTML" '57014
                    baseObj.PCFileTypeStr = "*HTML"
                Case ".XML", "XML", "*XML"  '41014
                    baseObj.PCFileTypeStr = "*XML"
                Case ".XLS", "XLS", "*XLS"
                    baseObj.PCFileTypeStr = "*XLS"
                Case ".WKS", "WKS", "*WKS"
                    baseObj.PCFileTypeStr = "*WKS"
                Case ".DBF", "DBF", "*DBASE"
                    baseObj.PCFileTypeStr = "*DBASE"
                Case ".MRG", "MRG", "*MERGE" 'MS Word   '52016
                    baseObj.PCFileTypeStr = "*MERGE"
                Case ".PDF", "PDF", "*PDF"   '81014
                    baseObj.PCFileTypeStr = "*PDF"
                Case ".RTF", "RTF", "*RTF"   '81014 MS Word
                    baseObj.PCFileTypeStr = "*RTF"
                Case ".RPT", "RPT", "*RPT" 'Crystal   '82916
                    baseObj.PCFileTypeStr = "*RPT"
                Case "*NONE" '121520 used in the DOWNLOADDOCUMENT call,
                    baseObj.PCFileTypeStr = "*NONE"
                ' An unknown type is passed through as given. The run stops only if PCFileTypeStr
                ' reads back empty after the assignment.
                Case Else
                    baseObj.PCFileTypeStr = strFileType
                    If baseObj.PCFileTypeStr = "" Then
                        errMsg = String.Format("Invalid file type: {0}", strFileType)
                        DebugPrint(String.Format("ParseParameters_ProcessObject error: {0}.", errMsg))
                        GoTo errorExit
                    End If
            End Select
        ElseIf Len(strFileName) > 0 Then
            ' With no explicit type, the type is derived from strFileName.
            setObjPCFileTypeStr(strFileName, baseObj)
        End If
        If baseObj.SEQUELvariables.count > 0 Then
            SetvarVariableValues(baseObj.SEQUELvariables)
        End If
        '41314 - when coming from dashboard, UnrepeatableRun will be TRUE
        'to prevent the object from being saved in the recently run queries
        'and to avoid potential duplication 
        If UnrepeatableRun Then baseObj.RepeatableRun = False


        ' This first pass only prepares properties for the action. Running happens in the second
        ' Select, after the run-time variables are checked.
        Select Case Action
            Case "DisplaySEQUELobject"
                ' A failed buildOptionWhere is fatal in one case only: a drill from a non-TABLE
                ' parent into a view with a Union clause. That object is removed from its
                ' connection's collection before leaving. Every other failure is just logged, or
                ' ignored when there is no drill parent, and the run continues.
                If buildOptionWhere(baseObj) = False Then
                    If Not drillObj Is Nothing Then
                        If drillObj.ObjectReturnType <> SEQUELobject.ObjectTypeEnum.TABLE Then
                            If Len(baseObj.SQLclause(SQLClauseType.clunion)) > 0 Then
                                ShowProcessing(False, 0, 0)
                                DebugPrint("ViewPoint is unable to drill to a View with a Union clause.")
                                safeMsgBox("ViewPoint is unable to drill to a View with a Union clause.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                                ActiveConnections(baseObj.ObjectSystem).SEQUELobjects.Remove(baseObj.ObjectID)
                                GoTo errorExit
                            End If
                            DebugPrint("buildOptionWhere Failed")
                        Else
                            DebugPrint("buildOptionWhere Failed")
                        End If
                    End If
                End If
                ' For display, subject, message and attachment name are set only when an address
                ' is given. For a HostReport, the address list is split with the EmailCC and
                ' EmailBCC locals, and those locals become the CC and BCC fields.
                If EmailAddress.Length > 0 Then
                    If baseObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.HostReport Then
                        SplitEmailAddresses(EmailAddress, EmailCC, EmailBCC)
                        baseObj.EmailAddress = EmailAddress
                        baseObj.EmailCC = EmailCC
                        baseObj.EmailBCC = EmailBCC
                    Else
                        baseObj.EmailAddress = EmailAddress
                    End If
                    baseObj.EmailSubject = EmailSubject
                    baseObj.EmailMessage = EmailMessage

                    baseObj.EmailFileName = EmailFileName
                End If
            Case "PCsaveSEQUELobject"
                ' The target directory is checked before PCFileName is set. A missing or
                ' unreachable directory is logged with the machine and user names, shown to the
                ' user, and ends the run.
                If strFileName <> String.Empty Then
                    Dim fileDir As String = Path.GetDirectoryName(strFileName)
                    If Not PathFileExists(fileDir) Then
                        ShowProcessing(False, 0, 0)
                        DebugPrint("ParseParameters.ProcessObject(): ViewPoint will not be able to create the file; The path " & fileDir & _
                                   " does not exist/or no access to from this PC " & Environment.MachineName & _
                                   "(user: " & Environment.UserName & ")")
                        safeMsgBox("ViewPoint will not be able to create the file " & _
                                     fileDir & vbNewLine & "The path does not exist.", MsgBoxStyle.Exclamation, "ViewPoint Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
                        GoTo errorExit
                    End If
                    baseObj.PCFileName = strFileName
                End If
                ' The PC file name set above stays on the object when a save is turned into a
                ' display.
                If displayInAlt Then
                    Action = "DisplaySEQUELobject"
                End If
            Case "ASprintSEQUELobject"
                'VPTwebReports
                If ASoutQ <> "" Then
                    baseObj.ASoutQueue = ASoutQ
                End If
            Case "ASoutFileSEQUELobject"    'fileName, folder, replace/append
                baseObj.ASoutFileName = strFileName
                baseObj.ASoutFolder = ASoutFolder
                baseObj.ASoutReplaceRecords = ASoutReplaceRecords
                baseObj.ASoutLibraryName = ASoutLibraryName
                baseObj.ASoutMemberName = ASoutMemberName
            Case "ASoutDocSEQUELobject"
                baseObj.ASoutFileName = strFileName
                baseObj.ASoutFolder = ASoutFolder
                baseObj.ASoutLibraryName = ASoutLibraryName
                baseObj.ASoutMemberName = ASoutMemberName
                ' This copies the type resolved earlier from strFileType or strFileName, so that
                ' resolution must come before this Select. Documents always replace existing
                ' records.
                baseObj.ASoutFileTypeStr = baseObj.PCFileTypeStr    'moved from the end of this case statement
                baseObj.ASoutReplaceRecords = True
            ' Unlike the display branch, subject, message, output file name and type are set even
            ' when no address is given.
            Case "ASemailSEQUELobject"  'to email address, subject, message    61013
                If EmailAddress.Length > 0 Then
                    If baseObj.ObjectReturnType = SEQUELobject.ObjectTypeEnum.HostReport Then
                        SplitEmailAddresses(EmailAddress, EmailCC, EmailBCC)
                        baseObj.EmailAddress = EmailAddress
                        baseObj.EmailCC = EmailCC
                        baseObj.EmailBCC = EmailBCC
                    Else
                        baseObj.EmailAddress = EmailAddress
                    End If

                End If
                baseObj.EmailSubject = EmailSubject
                baseObj.EmailMessage = EmailMessage
                baseObj.ASoutFileName = strFileName
                baseObj.ASoutFileTypeStr = baseObj.PCFileTypeStr
        End Select
        ' The job description is overridden only when one is supplied.
        If Len(ASoutJobD) > 0 Then baseObj.ASoutJobDescription = ASoutJobD
        '76.000 dashboard
        If dashboardObj = True Then
            If Not tmpDashboard.promptObj Is Nothing Then
                For Each v As SEQUELvariable In baseObj.SEQUELvariables
                    For Each v2 As SEQUELvariable In tmpDashboard.promptObj.SEQUELvariables
                        If StrComp(v.VariableName, v2.VariableName, CompareMethod.Text) = 0 Then
                            v.VariableValue = v2.VariableValue
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
        ' A failed variable check ends the run through errorExit, so ExitCode reports an error.
        If Not CheckRunTimeVariables(baseObj, Action, False, Nothing, COMFormHwnd, False) Then GoTo errorExit
        'if the script exists, then disable partioning
        If baseObj.ScriptName <> "" Then mvarProcessingScript = True
        ' The form handle is passed on only when a positive one was given.
        If COMFormHwnd > 0 Then activeconnections.COMFormHwnd = COMFormHwnd

        ' Every run routine gets Not ActionPrompt as its second argument.
        Select Case Action
            Case "DisplaySEQUELobject"
                DisplaySEQUELobject(baseObj, True, HideDataView, inBatch, Not ActionPrompt _
                                    , dashboardObj, False, 0, 0, False, drillDefFile, drillDefFileName _
                                    , displayInAlt, tmpDashboard, Nothing)
            Case "PCsaveSEQUELobject"
                PCsaveSEQUELobject(baseObj, Not ActionPrompt, Nothing)
            Case "ASoutFileSEQUELobject"
                ASoutFileSEQUELobject(baseObj, Not ActionPrompt, Nothing)
            Case "ASoutDocSEQUELobject"
                ASoutDocSEQUELobject(baseObj, Not ActionPrompt, Nothing) '9.0.050
            Case "ASemailSEQUELobject"  '60613    Email
                ASemailSEQUELobject(baseObj, Not ActionPrompt, Nothing)
            Case "PCprintSEQUELobject"
                PCprintSEQUELobject(baseObj, Not ActionPrompt, 0)
            Case "ASprintSEQUELobject" 'VPTwebReports / AS Spool File
                ASprintSEQUELobject(baseObj, Not ActionPrompt, Nothing)
            ' An unrecognised action is only logged and shown. It does not go to errorExit, so
            ' ExitCode is not set to an error here.
            Case Else
                DebugPrint("ParseParameters.ProcessObject(): Error processing SEQUEL object! Action: " & Action)
                safeMsgBox("Error processing SEQUEL object!", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)

        End Select

        ' Except for display, PC save, attribute display and PC print, the object is removed from
        ' its connection's collection after the run and the start form is closed.
        If Not (Action = "DisplaySEQUELobject" Or _
            Action = "PCsaveSEQUELobject" Or _
            Action = "DisplayObjectAttributes" Or _
            Action = "PCprintSEQUELobject") Then
            activeconnections.Item(baseObj.ObjectSystem).SEQUELobjects.Remove(baseObj.ObjectID)
            If startupFormLoaded = True Then frmStart.Close()
        End If

        ' On an RSP switch, a completion message is written to the keyed data queue named by
        ' dataQInfo. A non-empty return is logged as the write error. The flag is cleared so the
        ' message goes out only once.
        If rspSwitchFlag Then
            DebugPrint("ParseParameters.ProcessObject() RSP switch; " & rspSwitchFlag.ToString & " CMP message")
            Dim tmpStr As String
            tmpStr = dll_DataQ.writeKeyedDataQueue(dataQInfo(2), dataQInfo(1), dataQConnectionArray, dataQInfo(3), "CMPVPT0004")
            If tmpStr <> "" Then
                DebugPrint("ParseParameters.ProcessObject() RSP switch; error writting to DataQ " & dataQInfo(1) & "/" & dataQInfo(2) & " CMP message: " & tmpStr)
            End If

            rspSwitchFlag = False
        End If
        ' This stops the success path from falling through into errorExit.
        Exit Sub
errorExit:
        ' Every jump to errorExit marks the process exit code as an error, whether or not a
        ' runtime error is pending.
        ExitCode = ExitCodeEnum.ErrorOccurred
        DebugPrint(String.Format("ParseParameters_ProcessObject error: {0} {1}{2}{3}", _
        Err.Number, Err.Description, vbNewLine, Err.Source))
        ' On Error clears Err, so its description is kept first for the data-queue message.
        Dim errorMsgTemp = Err.Description
        ' From here, a failure while reporting the error is ignored so the remaining cleanup still
        ' runs.
        On Error Resume Next
        'if called from a web application, error msg should be saved in OLEDB file for display
        If OLEDB = True Then
            ' Web callers read the error from this file, so it receives errMsg together with the
            ' requested file name.
            saveOLEDBerror(errMsg, strFileName)
        End If
        If rspSwitchFlag Then
            ' The RSP caller gets an error message on the data queue in place of the completion
            ' message, and the flag is cleared as on the success path.
            dll_DataQ.writeKeyedDataQueue(dataQInfo(2), dataQInfo(1), dataQConnectionArray, dataQInfo(3), "ERRVPT0005 " & errorMsgTemp)
            rspSwitchFlag = False
        End If
        ' The start form is closed on the error path as well.
        If startupFormLoaded = True Then frmStart.Close()


    End Sub

End Module
