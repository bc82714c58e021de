' Loads a dashboard from the profile file named by galrinorFile, then loads its controls in
' ascending LoadOrder. processDashboardGalrinorRepository collects the Data, Control_ and Gauge
' sections into parallel arrays and resolves repository data for each Data entry. It asks for data
' source credentials once per alias and calls parseDashboardVars for each Data entry, which merges
' that entry's unset variables into the dashboard's shared promptObj. Only after that does it show
' a single prompt and run the load pass. Module state such as arrPassedVars/arrPassedVals,
' galrinorFile, Action and the repository file fields is read and reset along the way.
Partial Public Module ParseParameters

    Public Sub processDashboardGalrinorRepository(ByRef tmpDashboard As ViewPoint.cDashboard)

        Dim i As Short
        Dim idx As Short
        Dim j As Integer
        Dim tmpStr As String
        Dim dashData As SEQUEL.Data.GalrinorFileStruct() = Nothing

        ' Three 100 ms pauses, each followed by a message pump, run before the file is read.
        Sleep(100)
        Application.DoEvents()
        Sleep(100)
        Application.DoEvents()
        Sleep(100)
        Application.DoEvents()
        Dim CtlName As String
        Dim ctlCount As Short
        Dim i1 As Integer
        Dim ctlNames() As String = Nothing
        Dim ctlLoadOrder() As Short = Nothing
        Dim ctlData() As String = Nothing
        Dim parm As String = ""

        Dim GaugeCount As Integer
        ' Captured once: ParseRepositoryFile and the credential prompts below use this value, so a
        ' connection assigned by the fallback after them is not seen there.
        Dim SEQUELconnection As SEQUEL.Data.SEQUELconnection = tmpDashboard.SEQUELconnection
        Dim maxLoadOrder As Short

        ctlCount = 0

        ' Any runtime error jumps to Err_Renamed, which only logs it, so loadControl("DONE"), the
        ' skip-flag reset and the clearing of galrinorFile are all skipped on that path.
        On Error GoTo Err_Renamed

        If Not tmpDashboard Is Nothing Then
            If tmpDashboard.isLoaded Then
                ' Copies the pending passed variables and values into the global arrays, index by
                ' index, then empties the pending ones to a single blank slot.
                If safeUbound(arrPassedVars) > 0 Then
                    ReDim GlobalarrPassedVars(safeUbound(arrPassedVars) - 1)
                    ReDim GlobalarrPassedVals(safeUbound(arrPassedVals) - 1)
                    For i = 0 To safeUbound(arrPassedVars) - 1
                        GlobalarrPassedVars(i) = arrPassedVars(i)
                        GlobalarrPassedVals(i) = arrPassedVals(i)
                    Next
                    arrPassedVars = New String(0) {}
                    arrpassedVals = New String(0) {}
                End If
            End If
        End If

        ' Reads sections Data, Data1, Data2 and so on, stopping at the first one with no Location
        ' value, so a gap in the numbering ends the scan.
        Do
            CtlName = "Data"
            If idx > 0 Then
                CtlName = CtlName & Trim(CStr(idx))
            End If
            tmpStr = Space(50)
            j = modViewPoint.GetPrivateProfileString(CtlName, "Location", "", tmpStr, 5, galrinorFile)
            If j = 0 Then
                ' With no Data section at all, readVPTdata is still called for index 0 to read the
                ' dashboard information, and its result is discarded.
                If idx = 0 Then ' GETS DASHBOARD INFO
                    readVPTdata(galrinorFile, idx, False, tmpDashboard)
                End If
                Exit Do
            End If  'j=0

            ' The four arrays grow in step so one index refers to the same entry in each; dashData
            ' grows only here, so its length equals the number of Data sections.
            ReDim Preserve ctlNames(idx)
            ReDim Preserve ctlLoadOrder(idx)
            ReDim Preserve ctlData(idx)
            ReDim Preserve dashData(idx)

            ctlNames(idx) = CtlName

            tmpStr = Space(5)
            j = GetPrivateProfileString(CtlName, "LoadOrder", "", tmpStr, 5, galrinorFile)
            If j > 0 Then
                ' A missing LoadOrder leaves 0, so the entry loads in the first pass; a
                ' non-numeric value fails CShort and ends the whole load through the error
                ' handler.
                ctlLoadOrder(idx) = CShort(Left(tmpStr, j))
                If ctlLoadOrder(idx) > maxLoadOrder Then maxLoadOrder = ctlLoadOrder(idx)
            End If

            ' The returned parameter text drives everything later: empty text, an "ERROR|" prefix
            ' or "dashboard object" each take a different branch.
            ctlData(idx) = readVPTdata(galrinorFile, idx, False, tmpDashboard)
            idx = idx + 1
        Loop  'until done with Data[n] objects

        ' Holds the Data section count, so the processing indicator at the end is turned off only
        ' when there were none.
        i1 = idx  ' save for later testing
        ctlCount = idx


        ' surface ctrlname controls (setvars, prompts, etc)
        idx = 1
        Do
            ' Control sections are numbered from 1 and appended after the Data entries; their
            ' ctlData slots stay Nothing, so the load pass loads them by name.
            CtlName = "Control_" & Trim(CStr(idx))
            tmpStr = Space(50)
            j = modViewPoint.GetPrivateProfileString(CtlName, "Location", "", tmpStr, 5, galrinorFile)
            If j = 0 Then
                Exit Do
            End If  'j=0

            ReDim Preserve ctlNames(ctlCount)
            ReDim Preserve ctlLoadOrder(ctlCount)
            ReDim Preserve ctlData(ctlCount)

            ctlNames(ctlCount) = CtlName

            tmpStr = Space(5)
            j = GetPrivateProfileString(CtlName, "LoadOrder", "", tmpStr, 5, galrinorFile)
            If j > 0 Then
                ctlLoadOrder(ctlCount) = CShort(Left(tmpStr, j))
                If ctlLoadOrder(ctlCount) > maxLoadOrder Then maxLoadOrder = ctlLoadOrder(ctlCount)
            End If

            idx = idx + 1
            ctlCount = ctlCount + 1
        Loop

        ' now if gauge controls - count them
        For GaugeCount = 0 To 50
            ' Gauge0 to Gauge50 are each probed, so unlike Data and Control_ sections, gauges may
            ' skip numbers.
            CtlName = "Gauge" & Trim(GaugeCount)
            tmpStr = Space(50)
            j = modViewPoint.GetPrivateProfileString(CtlName, "Location", "", tmpStr, 5, galrinorFile)
            If j <> 0 Then
                ReDim Preserve ctlNames(ctlCount)
                ReDim Preserve ctlLoadOrder(ctlCount)
                ReDim Preserve ctlData(ctlCount)

                ctlNames(ctlCount) = CtlName
                tmpStr = Space(5)
                j = GetPrivateProfileString(CtlName, "LoadOrder", "", tmpStr, 5, galrinorFile)
                If j > 0 Then
                    ctlLoadOrder(ctlCount) = CShort(Left(tmpStr, j))
                    If ctlLoadOrder(ctlCount) > maxLoadOrder Then maxLoadOrder = ctlLoadOrder(ctlCount)
                End If
                ctlCount = ctlCount + 1
            End If
        Next


        ' load any prompt, datasource or setvar controls
        If Not tmpDashboard Is Nothing Then
            If tmpDashboard.isLoaded Then
                ' Cleared so that the first Data object with variables creates a fresh shared
                ' prompt object in parseDashboardVars.
                tmpDashboard.promptObj = Nothing

                If ctlCount > 0 Then

                    For i = 0 To ctlCount - 1

                        Dim tmpName As String = ""
                        Dim tmpVal As String = ""


                        Dim tmpParm As String = ""

                        tmpParm = ctlData(i)

                        ' Control and gauge entries have no ctlData and are skipped, so dashData
                        ' is only indexed at Data positions.
                        If Not tmpParm Is Nothing Then
                            If tmpParm.Length > 0 Then

                                tmpName = String.Format(" {0} ", tmpParm.Trim)

                                ' An entry whose text is "dashboard object", in any case,
                                ' describes the dashboard itself and has no /V repository
                                ' reference to resolve.
                                If Not StrComp(tmpParm, "dashboard object", vbTextCompare) = 0 Then

                                    ' As GetAParm is used here, it returns nonzero while switches
                                    ' remain, putting the switch in tmpVal and its argument in
                                    ' tmpParm.
                                    Do While GetAParm(tmpName, tmpVal, tmpParm) <> 0

                                        tmpParm = Replace(tmpParm, vbCrLf, "") & ""
                                        Select Case tmpVal

                                            Case Is = "/V"
                                                ' Only the /V argument is resolved; other switches
                                                ' are ignored in this pass.
                                                dashData(i) = ParseRepositoryFile(SEQUELconnection, tmpParm)

                                        End Select
                                    Loop
                                End If
                            End If
                        End If

                    Next i

                    'determine login for each ref database object once
                    If Not dashData Is Nothing Then

                        Dim maxIdx As Short = dashData.Length - 1

                        For i = 0 To maxIdx
                            Dim GALRINORFileStruct As SEQUEL.Data.GalrinorFileStruct

                            GALRINORFileStruct = dashData(i)

                            ' Entries that no /V reference filled have no library and need no
                            ' credentials.
                            If GALRINORFileStruct.lib <> "" Then
                                ' Credentials are requested only when the data source is not yet
                                ' marked to skip and either asks for a prompt or is flagged isJde.
                                If Not GALRINORFileStruct.datasourceinfo.jdeSkipPrompt And (GALRINORFileStruct.datasourceinfo.prompt Or GALRINORFileStruct.datasourceinfo.isJde) Then

                                    'must prompt only once for each reference SEwobj with each dashboard!!
                                    If SEQUELconnection.SwsRepository.PromptForDsCreds(GALRINORFileStruct.datasourceinfo) Then
                                        ' After the credentials are accepted, the skip flag is set
                                        ' on repository data sources with the same alias.
                                        For Each ds As SEQUEL.Data.DataSourceStruct In SEQUELconnection.SwsRepository.DataSources
                                            If ds.dsAlias = GALRINORFileStruct.datasourceinfo.dsAlias Then
                                                ds.jdeSkipPrompt = True
                                            End If
                                        Next ds

                                        ' Every entry sharing the alias gets the skip flag,
                                        ' environment and role, so later passes of this loop do
                                        ' not prompt again; for example, if Data and Data2 share
                                        ' an alias, only Data prompts.
                                        For j1 As Integer = 0 To dashData.Length - 1
                                            If dashData(j1).datasourceinfo.dsAlias = GALRINORFileStruct.datasourceinfo.dsAlias Then
                                                dashData(j1).datasourceinfo.jdeSkipPrompt = True
                                                dashData(j1).datasourceinfo.jdeEnvironment = GALRINORFileStruct.datasourceinfo.jdeEnvironment
                                                dashData(j1).datasourceinfo.jdeRole = GALRINORFileStruct.datasourceinfo.jdeRole
                                            End If
                                        Next
                                    Else
                                        'user canceled
                                        GALRINORFileStruct = Nothing
                                        ' Cancelling abandons the whole load: nothing below runs,
                                        ' so no element is loaded, the skip flags are not reset
                                        ' and galrinorFile is not cleared.
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next i

                        'load any prompts
                        For i = 0 To dashData.Length - 1
                            Dim tmpVPTfileStruct As SEQUEL.Data.GalrinorFileStruct
                            tmpVPTfileStruct = dashData(i)
                            ' dashData and ctlData share indexes for Data entries, so parm is the
                            ' text read for this Data section.
                            parm = ctlData(i)
                            If parm <> "" Then
                                If Not StrComp(parm, "dashboard object", vbTextCompare) = 0 Then
                                    If Not parm.StartsWith("ERROR|") Then
                                        parseDashboardVars(parm, tmpDashboard, tmpVPTfileStruct)
                                    Else
                                        ctlData(i) = parm
                                        Dim txt As String
                                        ' Turns the index back into its section name: 0 gives
                                        ' "Data" and 2 gives "Data2", matching the names scanned
                                        ' above.
                                        txt = i.ToString
                                        If txt = "0" Then
                                            txt = ""
                                        End If
                                        txt = "Data" & txt
                                        tmpDashboard.showWindowLoadingError(Replace(parm, "ERROR|", ""), txt)
                                        ' An entry that failed to read is reported in a loading
                                        ' error window instead of being parsed.
                                        tmpDashboard.inDesignMode = False
                                    End If
                                End If
                            End If
                        Next

                    End If

                    ' now add any setvar values
                    arrPassedVars = New String(0) {}
                    ' Cleared again after every Data object has been parsed.
                    arrpassedVals = New String(0) {}

                    If Not tmpDashboard Is Nothing Then
                        If Not tmpDashboard.promptObj Is Nothing Then
                            ' Global setvar values are applied to the merged variables, and then a
                            ' single prompt is shown, owned by the dashboard window, for all
                            ' objects together.
                            Call SetvarGlobalVariableValues(tmpDashboard.promptObj.SEQUELvariables)
                            tmpDashboard.promptObj.SEQUELvariables.ShowPrompt(False, True, , tmpDashboard.dashboard.hwnd)
                        End If
                    End If

                End If ' ctlCount > 0  ' finish off all control init except viewers

            End If  ' tmpDashboard.dashboardLoaded
        End If  'Not tmpDashboard Is Nothing

        ' make sure have some object around
        If tmpDashboard.SEQUELconnection Is Nothing Then
            ' Fallbacks in order: the first system named in the file, then the first active
            ' connection.
            tmpDashboard.SEQUELconnection = ConnectToFirstSystemInGALRINOR(galrinorFile)
        End If

        If tmpDashboard.SEQUELconnection Is Nothing AndAlso ActiveConnections.count > 0 Then
            tmpDashboard.SEQUELconnection = ActiveConnections(1)
        End If

        ' One pass per load order from 0 to the highest value seen; an entry with a negative
        ' LoadOrder never matches i and is not loaded.
        For i = 0 To maxLoadOrder
            Dim j1 As Short
            For j1 = 0 To safeUbound(ctlNames) - 1

                ' Entries with the same load order load in the order they were collected: Data,
                ' then Control_, then Gauge.
                If ctlLoadOrder(j1) = i Then
                    parm = ctlData(j1)
                    If Not (parm = "") Then
                        ' Entries whose text starts with "ERROR" were already reported above and
                        ' are not loaded.
                        If Not parm.StartsWith("ERROR") Then
                            If Not StrComp(parm, "dashboard object", vbTextCompare) = 0 Then
                                ParseParms(parm, , , tmpDashboard.isLoaded, , tmpDashboard)
                            Else
                                ' Takes the section number from the name: "Data2" gives "2" and
                                ' Val returns 2, while "Data" gives "" and Val returns 0.
                                readVPTdata(galrinorFile, Val(Mid(ctlNames(j1), 5)), True, tmpDashboard)
                            End If
                        End If
                    Else
                        ' Entries with no data text, which includes every control and gauge, are
                        ' loaded by section name.
                        tmpDashboard.loadControl(ctlNames(j1))
                    End If
                End If
            Next j1
        Next i

        ' Sent once after the last entry has been loaded.
        tmpDashboard.loadControl("DONE")

        'reset loaded data sources
        For Each ds As SEQUEL.Data.DataSourceStruct In tmpDashboard.SEQUELconnection.SwsRepository.DataSources
            ' Clears the skip flags so the next dashboard prompts for credentials again. This uses
            ' the dashboard's connection, including one assigned by the fallback above.
            ds.jdeSkipPrompt = False
        Next ds

        If Not tmpDashboard Is Nothing Then
            If tmpDashboard.isLoaded Then
                tmpDashboard.showDashboard()
                tmpDashboard.doneLoadingGALRINOR()
                ' The processing indicator is turned off here only when the file had no Data
                ' sections.
                If i1 = 0 Then modDesignCommon.ShowProcessing(False, 0, 0)
            End If
        End If

        ' Cleared only on a successful run; the cancel and error paths leave it set.
        galrinorFile = ""

        Exit Sub
Err_Renamed:
        ' The error is only logged; the dashboard is neither shown nor completed on this path.
        DebugPrint("ParseParameters_processGALRINOR error: " & Err().Number & " " & Err().Description & vbCrLf & Err().Source)
    End Sub

    ''' <summary>
    ''' Builds a temporary SEQUELobject for one Data entry and adds any of its variables that still
    ''' have no value to tmpDashboard.promptObj. The temporary object is then removed from its
    ''' connection's collection, so only the merged variables remain.
    ''' </summary>
    Private Sub parseDashboardVars(ByRef ParmString As String, ByRef tmpDashboard As ViewPoint.cDashboard, Optional ByVal f As SEQUEL.Data.GalrinorFileStruct = Nothing)

        ' Static flags persist across calls and are reset only when a new prompt object is
        ' created, so the first date and the first time variable added to each prompt object set
        ' its formats.
        Static gblnGlobalPromptdate As Boolean
        Static gblnGlobalPrompttime As Boolean

        Dim Parm As String = ""
        Dim strVal As String = ""
        Dim tmpStr As String = ""
        Dim sObjIdx As Integer

        Dim oSEQUELobj1 As SEQUEL.Data.SEQUELobject

        Dim OLESystem As String = ""
        Dim OLElib As String = ""
        Dim OLEobj As String = ""

        ' A failing statement is skipped and execution continues with the next one, so later steps
        ' may run with unset values.
        On Error Resume Next

        ' Action is reset for each entry and becomes "DisplaySEQUELobject" below unless something
        ' in between sets it.
        Action = ""

        If String.IsNullOrEmpty(ParmString) Then Exit Sub
        ' The parameter string is padded with a space on each side, the same way as in the caller,
        ' before GetAParm parses it.
        Parm = String.Format(" {0} ", ParmString.Trim)

        ' The match ignores case, and setvars are extracted before the other switches are read.
        If Parm.ToUpperInvariant.Contains("/SETVAR(") Then
            Call ExtractSetvars(Parm)
        End If

        ' In repository mode the system, library and object come from the struct resolved by the
        ' caller, and /V is then ignored.
        If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
            OLESystem = f.system
            OLElib = f.lib
            OLEobj = f.obj

            repositoryFileName = f.RepositoryFileName
            repositoryFilePath = f.RepositoryFilePath
        End If

        If Len(Action) = 0 Then
            Action = "DisplaySEQUELobject"
        End If

        Do While GetAParm(Parm, strVal, tmpStr)
            tmpStr = Replace(tmpStr, vbCrLf, "") & ""
            Select Case strVal
                Case Is = "/V"
                    ' Outside repository mode, /V is parsed here, and an empty system falls back
                    ' to the default system.
                    If ActiveConnections.Mode <> SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
                        ParseViewName(Nothing, tmpStr, OLESystem, OLElib, OLEobj, RepositoryFileName, RepositoryFilePath, 0, Nothing, True)
                        If Len(OLESystem) = 0 Then
                            SystemName = ActiveConnections.DefaultSystem
                            OLESystem = SystemName
                        End If
                    End If
                ' The /# value becomes the object index; without it the index stays 0.
                Case Is = "/#"
                    sObjIdx = CInt(tmpStr)
            End Select

        Loop

        If OLElib Is Nothing Then
            Exit Sub
        End If

        ' lets create the SEQUELobject first
        oSEQUELobj1 = CreateSEQUELobject(OLESystem, OLElib, OLEobj, , , repositoryFilePath, RepositoryFileName)
        If oSEQUELobj1 Is Nothing Then
            Exit Sub
        End If

        With oSEQUELobj1

            ' For an application object, the startup object is chosen in this order: report,
            ' table, view, script. With both a report and a table, the report is used.
            If .ObjectType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application Then
                If .ReportName <> "" Then
                    OLElib = .ReportLibrary
                    OLEobj = .ReportName
                ElseIf .TableName <> "" Then
                    OLElib = .TableLibrary
                    OLEobj = .TableName
                ElseIf .viewName <> "" Then
                    OLElib = .ViewLibrary
                    OLEobj = .viewName
                ElseIf .ScriptName <> "" Then
                    OLElib = .ScriptLibrary
                    OLEobj = .ScriptName
                Else
                    DebugPrint(String.Format("ParseParameters_parsevars: no startup object in SEQUEL App [{0}]", oSEQUELobj1.appName))
                    Exit Sub
                End If

                ' The application object is removed from the collection and replaced by one built
                ' for its startup object.
                oSEQUELobj1.SEQUELconnection.SEQUELobjects.Remove(oSEQUELobj1.ObjectID)
                oSEQUELobj1 = CreateSEQUELobject(OLESystem, OLElib, OLEobj, , , repositoryFilePath, RepositoryFileName)
                If oSEQUELobj1 Is Nothing Then
                    Exit Sub
                End If
            End If
        End With

        oSEQUELobj1.VPTobjectIndex = CStr(sObjIdx)

        ' Objects without variables contribute nothing to the prompt and are removed at once.
        If oSEQUELobj1.SEQUELvariables.count = 0 Then
            oSEQUELobj1.SEQUELconnection.SEQUELobjects.Remove(oSEQUELobj1.ObjectID)
            Exit Sub
        End If

        'Load the default values from setvar commands if any exist
        With oSEQUELobj1
            ' Setvar defaults are applied first, so variables that receive a value are not merged
            ' into the prompt.
            Call SetvarVariableValues(.SEQUELvariables)
        End With

        ' The first contributing object creates the shared prompt object as an empty view in its
        ' own connection's collection.
        If tmpDashboard.promptObj Is Nothing Then
            tmpDashboard.promptObj = oSEQUELobj1.SEQUELconnection.SEQUELobjects.Add("", "", SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View)
            tmpDashboard.promptObj.DashboardHwnd = tmpDashboard.dashboard.hwnd
            gblnGlobalPromptdate = False
            gblnGlobalPrompttime = False
        End If

        ' With one contributor the prompt keeps that object's text; a second contributor sets
        ' "*REPLACE*", which becomes the dashboard title below.
        If Len(tmpDashboard.promptObj.ObjectText) = 0 Then
            tmpDashboard.promptObj.ObjectText = oSEQUELobj1.ObjectText
        Else
            tmpDashboard.promptObj.ObjectText = "*REPLACE*"
        End If

        Dim oSEQUELvar1 As SEQUEL.Data.SEQUELvariable
        Dim oSEQUELvar2 As SEQUEL.Data.SEQUELvariable

        ' Only variables still empty are merged; a name already in the prompt is added once, and
        ' any type or format mismatch is only logged.
        For Each oSEQUELvar1 In oSEQUELobj1.SEQUELvariables
            If oSEQUELvar1.VariableValue.Length = 0 Then
                Dim flag As Boolean
                flag = False
                For Each oSEQUELvar2 In tmpDashboard.promptObj.SEQUELvariables
                    If oSEQUELvar1.VariableName = oSEQUELvar2.VariableName Then
                        If oSEQUELvar1.VariableType = SEQUEL.Data.SEQUELvariable.ValidVariableTypes.DateVar Then
                            If tmpDashboard.promptObj.ExecDateFmt <> oSEQUELobj1.ExecDateFmt Or tmpDashboard.promptObj.ExecDateSep <> oSEQUELobj1.ExecDateSep Then
                                DebugPrint("Mismatched date types between objects in dashboard for variable " & oSEQUELvar1.VariableName)
                            End If
                        End If

                        If oSEQUELvar1.VariableType = SEQUEL.Data.SEQUELvariable.ValidVariableTypes.Time Then
                            If tmpDashboard.promptObj.ExecTimeFmt <> oSEQUELobj1.ExecTimeFmt Or tmpDashboard.promptObj.ExecTimeSep <> oSEQUELobj1.ExecTimeSep Then
                                DebugPrint("Mismatched time types between objects in dashboard for variable " & oSEQUELvar1.VariableName)
                            End If
                        End If

                        If oSEQUELvar1.VariableType <> oSEQUELvar2.VariableType Then
                            DebugPrint("Mismatched variable when prompting for multiple objects - Variable " & oSEQUELvar1.VariableName)
                        End If
                        flag = True
                        Exit For
                    End If
                Next
                If flag = False Then
                    oSEQUELvar2 = tmpDashboard.promptObj.SEQUELvariables.Add(oSEQUELvar1.VariableName, oSEQUELvar1.VariableType, oSEQUELvar1.Length, oSEQUELvar1.PromptText, oSEQUELvar1.DefaultValue, oSEQUELvar1.IntegrityRule, oSEQUELvar1.OmitLeading, oSEQUELvar1.OmitTrailing, oSEQUELvar1.ExtendedHelp, False, "")

                    'copy the default value to the prompt object
                    oSEQUELvar2.VariableValue = oSEQUELvar1.VariableValue

                    ' The first date or time variable added to this prompt object sets its format
                    ' and separator; later ones are only compared and logged when they differ.
                    If oSEQUELvar1.VariableType = SEQUEL.Data.SEQUELvariable.ValidVariableTypes.DateVar Then
                        If gblnGlobalPromptdate = False Then
                            tmpDashboard.promptObj.ExecDateFmt = oSEQUELobj1.ExecDateFmt
                            tmpDashboard.promptObj.ExecDateSep = oSEQUELobj1.ExecDateSep
                            gblnGlobalPromptdate = True
                        End If
                    ElseIf oSEQUELvar1.VariableType = SEQUEL.Data.SEQUELvariable.ValidVariableTypes.Time Then
                        If gblnGlobalPrompttime = False Then
                            tmpDashboard.promptObj.ExecTimeFmt = oSEQUELobj1.ExecTimeFmt
                            tmpDashboard.promptObj.ExecTimeSep = oSEQUELobj1.ExecTimeSep
                            gblnGlobalPrompttime = True
                        End If
                    End If
                End If
            End If
        Next

        ' Reached after at least two contributors, so the combined prompt is titled with the
        ' dashboard title.
        If tmpDashboard.promptObj.ObjectText = "*REPLACE*" Then tmpDashboard.promptObj.ObjectText = tmpDashboard.dashboardTitle

        ' Delete the sequelobject we used to remove its variables from the collection
        oSEQUELobj1.SEQUELconnection.SEQUELobjects.Remove(oSEQUELobj1.ObjectID)
        oSEQUELobj1 = Nothing

    End Sub

End Module
