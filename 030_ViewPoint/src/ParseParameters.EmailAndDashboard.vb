Imports VB = Microsoft.VisualBasic
Imports SEQUEL.Data
Imports ViewPoint.Module1
Imports SEQUEL.Data.DD
Imports SEQUEL.Common.Utilities
Partial Public Module ParseParameters
    ''' <summary>
    ''' Addresses may be separated by commas or semicolons. An entry prefixed CC:, BCC: or TO: (in
    ''' any case) goes to that list, and an entry with no prefix goes to To. New addresses are
    ''' appended to any existing CC and BCC values, joined with "; ". Example: "a@x, cc:b@y" gives
    ''' To "a@x" and CC "b@y".
    ''' </summary>
    Private Sub SplitEmailAddresses(ByRef emailTo As String, ByRef emailCC As String, ByRef emailBCC As String)
        Dim arrEmailAddresses() As String
        Dim emailToSave As String

        emailToSave = emailTo
        Try
            If emailTo.Contains(",") Then
                emailTo = emailTo.Replace(",", ";")
            End If
            ' A value without any separator is left exactly as passed, prefix included.
            If emailTo.Contains(";") Then
                arrEmailAddresses = Split(emailTo, ";")
                emailTo = ""
                For i = 0 To arrEmailAddresses.Length - 1
                    arrEmailAddresses(i) = Trim(arrEmailAddresses(i))
                    If Left(arrEmailAddresses(i).ToUpperInvariant, 3) = "CC:" Then
                        If emailCC.Length > 0 Then
                            emailCC &= "; " & arrEmailAddresses(i).Substring(3)
                        Else
                            emailCC = arrEmailAddresses(i).Substring(3)
                        End If
                    ElseIf Left(arrEmailAddresses(i).ToUpperInvariant, 4) = "BCC:" Then
                        If emailBCC.Length > 0 Then
                            emailBCC &= "; " & arrEmailAddresses(i).Substring(4)
                        Else
                            emailBCC = arrEmailAddresses(i).Substring(4)
                        End If
                    Else
                        If Left(arrEmailAddresses(i).ToUpperInvariant, 3) = "TO:" Then
                            If emailTo.Length > 0 Then
                                emailTo &= "; " & arrEmailAddresses(i).Substring(3)
                            Else
                                emailTo = arrEmailAddresses(i).Substring(3)
                            End If

                        Else
                            If emailTo.Length > 0 Then
                                emailTo &= "; " & arrEmailAddresses(i)
                            Else
                                emailTo = arrEmailAddresses(i)
                            End If
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            ' On any error the original To value is restored and CC and BCC are emptied, even if
            ' they held values on entry.
            emailTo = emailToSave
            emailCC = ""
            emailBCC = ""
            DebugPrint(String.Format("ParseParameters_SplitEamilAddresses error: {0}", ex.Message))
        End Try


    End Sub
    ''' <summary>
    ''' Only the last four characters are compared, case-insensitively. Any other ending, or no
    ''' extension at all, falls back to *DELIMITED. Example: "report.html" ends in "HTML", so it
    ''' maps to *DELIMITED.
    ''' </summary>
    Public Sub setObjPCFileTypeStr(ByRef fullFileName As String, ByRef obj As SEQUELobject)
        Select Case UCase(Right("    " & fullFileName, 4))
            Case ".CSV"
                obj.PCFileTypeStr = "*DELIMITED"
            Case ".SDF"
                obj.PCFileTypeStr = "*SDF"
            Case ".HTM"
                obj.PCFileTypeStr = "*HTML"
            Case ".XML"
                obj.PCFileTypeStr = "*XML"
            Case ".XLS"
                obj.PCFileTypeStr = "*XLS"
            Case ".WKS"
                obj.PCFileTypeStr = "*WKS"
            Case ".DBF"
                obj.PCFileTypeStr = "*DBASE"
            Case ".MRG"
                obj.PCFileTypeStr = "*MERGE"
            Case ".PDF"
                obj.PCFileTypeStr = "*PDF"
            Case ".RTF"
                obj.PCFileTypeStr = "*RTF"
            Case Else
                obj.PCFileTypeStr = "*DELIMITED"
        End Select
    End Sub

    '
    '
    Public Sub processDashboardGALRINOR(ByRef tmpDashboard As cDashboard)
        '
        Dim i As Int16, controlNum As Int16
        Dim arrControls() As String
        Dim arrLoadOrder() As Int16
        Dim arrControlText() As String
        Dim cntr As Int16
        Dim objectText As String
        '
        Dim controlName As String
        Dim keyStr As String
        Dim valStr As String
        Dim InitialNumberOfObjects As Int32
        Dim maxLoadOrder As Int16
        Dim j As Int32
        Dim n As Int32
        '
        Dim numberOfControls As Int16
        Dim numberOfGauges As Int32


        ' Repository mode is handled entirely by a separate loader and skips everything below.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
            processDashboardGalrinorRepository(tmpDashboard)
            Exit Sub
        End If

        ' Pending window messages are processed three times, with 100 ms pauses, before the file
        ' is read.
        Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        '
        objectText = ""
        ' check for errors
        On Error GoTo errorhandler
        '
        '
        Dim controlPropertyString As String = ""
        Dim controlIsOnNewDashboardStr As String
        Dim controlIsOnNewDashboard As Boolean
        Dim thisDashboardControlChanged As Boolean
        If Not tmpDashboard Is Nothing Then
            If tmpDashboard.isLoaded Then
                '
                'Now check for global variables in the passed vars so that we can use them in the queries
                'as they are added for each object with RunQuery if the object contains the global variable.
                '
                If safeUbound(arrPassedVars) > 0 Then
                    ' The passed variables are copied into the module-level globals. The source
                    ' arrays are then reduced to a single empty slot, so later per-object parsing
                    ' does not see them again.
                    ReDim GlobalarrPassedVars(safeUbound(arrPassedVars) - 1)
                    ReDim GlobalarrPassedVals(safeUbound(arrpassedVals) - 1)
                    For i = 0 To safeUbound(arrPassedVars) - 1
                        GlobalarrPassedVars(i) = arrPassedVars(i)
                        GlobalarrPassedVals(i) = arrpassedVals(i)
                    Next
                    ReDim arrPassedVars(0)
                    ReDim arrpassedVals(0)
                End If
            End If
        End If
        ' Data sections are read until the first one with no Location key. The first is "Data"
        ' with no number, then "Data1", "Data2" and so on.
        Do
            keyStr = "Data"
            If controlNum > 0 Then
                keyStr = keyStr & Trim(CStr(controlNum))
            End If
            controlName = Space(50)
            j = GetPrivateProfileString(keyStr, "Location", "", controlName, 5, galrinorFile)
            '
            '
            If j = 0 Then
                'whoops.exit loop as we have done them all.
                'we first increae the number of controls by 1 or 2 - one for prompt and one for dashboard
                If controlNum = 0 Then
                    ' Even with no Data section at all, index 0 is still read once. Its result is
                    ' not kept.
                    readVPTdata(galrinorFile, controlNum, False, tmpDashboard)
                End If
                Exit Do
            Else
                'add this control to the arrays and deal with it
                'use dataX here even though it may have different naming 'function'_X
                ' This way we can call loadGALRINOR with the name of a compound object to load its sections in order
                ' and make the use of loadGALRINORCompoundObject obsolete
                'This is for backward compatibility
                '
                ReDim Preserve arrControls(controlNum)
                ReDim Preserve arrLoadOrder(controlNum)
                ReDim Preserve arrControlText(controlNum)
                arrControls(controlNum) = keyStr
                controlName = Space(5)
                j = GetPrivateProfileString(keyStr, "LoadOrder", "", controlName, 5, galrinorFile)
                ' LoadOrder is read as at most 5 characters and stored as Int16. maxLoadOrder
                ' bounds the loading loop further down.
                If j > 0 Then
                    arrLoadOrder(controlNum) = Left(controlName, j)
                    If arrLoadOrder(controlNum) > maxLoadOrder Then
                        maxLoadOrder = arrLoadOrder(controlNum)
                    End If
                End If
                'read the object into the work var, then pass it to code that parses the parameters
                '
                arrControlText(controlNum) = readVPTdata(galrinorFile, controlNum, False, tmpDashboard)
                controlNum += 1
            End If
        Loop

        InitialNumberOfObjects = controlNum

        numberOfControls = controlNum
        controlNum = 1
        ' Control sections are numbered from 1 (Control_1, Control_2 and so on). They are appended
        ' after the Data entries, at indices starting from numberOfControls.
        Do
            keyStr = "Control_" & Trim(CStr(controlNum))
            controlName = Space(50)
            j = GetPrivateProfileString(keyStr, "Location", "", controlName, 5, galrinorFile)
            '
            '
            If j = 0 Then
                'whoops.exit loop as we have done them all.
                Exit Do
            Else
                'add this control to the arrays and deal with it
                'use dataX here even though it may have different naming 'function'_X
                ' This way we can call loadGALRINOR with the name of a compound object to load its sections in order
                ' and make the use of loadGALRINORCompoundObject obsolete
                'This is for backward compatibility
                '
                ReDim Preserve arrControls(numberOfControls)
                ReDim Preserve arrLoadOrder(numberOfControls)
                ReDim Preserve arrControlText(numberOfControls)
                arrControls(numberOfControls) = keyStr
                controlName = Space(5)
                j = GetPrivateProfileString(keyStr, "LoadOrder", "", controlName, 5, galrinorFile)
                If j > 0 Then
                    arrLoadOrder(numberOfControls) = Left(controlName, j)
                    If arrLoadOrder(numberOfControls) > maxLoadOrder Then
                        maxLoadOrder = arrLoadOrder(numberOfControls)
                    End If
                End If
                controlNum += 1
            End If
            numberOfControls += 1
        Loop
        ' Gauge sections are probed from Gauge0 to Gauge50 and may have gaps. Data and Control_
        ' sections instead stop at the first missing number.
        For numberOfGauges = 0 To 50

            keyStr = "Gauge" & Trim(CStr(numberOfGauges))
            controlName = Space(50)
            j = GetPrivateProfileString(keyStr, "Location", "", controlName, 5, galrinorFile)

            If j > 0 Then

                '
                ReDim Preserve arrControls(numberOfControls)
                ReDim Preserve arrLoadOrder(numberOfControls)
                ReDim Preserve arrControlText(numberOfControls)
                arrControls(numberOfControls) = keyStr
                controlName = Space(5)
                j = GetPrivateProfileString(keyStr, "LoadOrder", "", controlName, 5, galrinorFile)
                If j > 0 Then
                    arrLoadOrder(numberOfControls) = Left(controlName, j)
                    If arrLoadOrder(numberOfControls) > maxLoadOrder Then
                        maxLoadOrder = arrLoadOrder(numberOfControls)
                    End If
                End If
                numberOfControls += 1
            End If
        Next numberOfGauges

        'The code above will try to load several dashboards when in repository and more than one dashboard
        'has been saved with the same name so ... return if in repositoy.
        If Not tmpDashboard Is Nothing Then
            If Not tmpDashboard Is Nothing Then
                If tmpDashboard.isLoaded Then
                    tmpDashboard.promptObj = Nothing
                    If numberOfControls > 0 Then


                        'run through the objects and check for prompts - finale version will only run one object - the dummy object for the dashboard
                        For i = 0 To numberOfControls - 1
                            objectText = arrControlText(i)
                            ' Only real object text is scanned for prompt variables. Empty entries
                            ' and the "dashboard object" placeholder are skipped, and the
                            ' placeholder is matched case-insensitively.
                            If objectText <> "" AndAlso StrComp(objectText, "dashboard object", CompareMethod.Text) <> 0 Then

                                parseDashboardVars(objectText, tmpDashboard, Nothing)

                            End If
                        Next i
                        'if prompt then display  - hwnd may not be correct...change on issues
                        ReDim arrPassedVars(0)
                        ReDim arrpassedVals(0)
                        If Not tmpDashboard Is Nothing Then
                            If Not tmpDashboard.promptObj Is Nothing Then
                                SetvarGlobalVariableValues(tmpDashboard.promptObj.SEQUELvariables)
                                tmpDashboard.promptObj.SEQUELvariables.ShowPrompt(False, True, False, tmpDashboard.dashboard.hwnd, False)
                            End If
                        End If
                    End If

                End If     'tmpdashboard Is Nothing Then
                'get the dashboard connection and see if we can connect to the first system open
            End If
        End If

        ' The connection is taken from the first system named in the file if possible. Otherwise
        ' the first active connection is used; the collection is indexed from 1.
        If tmpDashboard Is Nothing Then
            galrinorFile = ""
            Exit Sub
        End If
        If tmpDashboard.SEQUELconnection Is Nothing Then
            tmpDashboard.SEQUELconnection = ConnectToFirstSystemInGALRINOR(galrinorFile)
        End If
        If tmpDashboard.SEQUELconnection Is Nothing Then
            If ActiveConnections.count > 0 Then  ' we have some active connections
                tmpDashboard.SEQUELconnection = ActiveConnections.Item(1)
            End If
        End If
        'now, we have all of the objects in arrays. Run through them by load order
        For i = 0 To maxLoadOrder
            Dim l As Int16
            For l = 0 To safeUbound(arrControls) - 1
                If arrLoadOrder(l) = i Then
                    'here we load the object and control properties in order
                    objectText = arrControlText(l)
                    If objectText <> "" Then
                        If StrComp(objectText, "dashboard object", CompareMethod.Text) <> 0 Then
                            'safe to run this now, as the dashboard object will be specified when we call parse parms
                            'and run the object in MODE_DASH mode.
                            'parse parms will load the dashboard with the correct size so that
                            'we can then add controls to it
                            'symbolic name for dashboard object when loading the object into the
                            'control and will be overwritten when we have the properites applied from the
                            'control
                            ParseParms(objectText, False, Nothing, tmpDashboard.isLoaded, 0, tmpDashboard, Nothing)
                        Else
                            ' Data sections are named "Data" plus an optional number, so Mid from
                            ' character 5 gives the index back: "Data3" gives 3, and plain "Data"
                            ' gives Val("") = 0. The dashboard placeholder is read again here with
                            ' True rather than parsed.
                            readVPTdata(galrinorFile, Val(Mid(arrControls(l), 5)), True, tmpDashboard)
                        End If
                    Else
                        ' Control and gauge entries never get object text, so they are handed to
                        ' the dashboard by section name.
                        tmpDashboard.loadControl(arrControls(l))
                    End If
                End If
            Next l
        Next i
        '
        tmpDashboard.loadControl("DONE")
        ''none of these should bee called if running in Dashboard mode in SEQUEL  just in case
        If Not tmpDashboard Is Nothing AndAlso tmpDashboard.isLoaded Then
            tmpDashboard.showDashboard()
            tmpDashboard.doneLoadingGALRINOR()
            ' The processing indicator is turned off here only when the file had no Data sections.
            If InitialNumberOfObjects = 0 Then
                ShowProcessing(False, 0, 0)
            End If
        End If
        ' galrinorFile is cleared only on the normal path. After an error it keeps the last file name.
        galrinorFile = ""
        Exit Sub
errorhandler:
        DebugPrint(String.Format("ParseParameters_processGALRINOR error: {0} {1}" + vbCrLf + "{2}",
                                 Err.Number, Err.Description, Err.Source))
    End Sub
End Module
