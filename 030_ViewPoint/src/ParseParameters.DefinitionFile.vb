' Reads an INI-style definition file through GetPrivateProfileString and turns one numbered
' object's settings into a string of slash switches such as /V:, /T:, /R:, /SETVAR, an output
' switch, /J:, /Q:, /Z and /#:. Section names carry the object number as a suffix, so one file can
' hold many objects. When a dashboard is loaded, URL, Program and Excel entries are placed on it
' instead, and the function returns the marker "dashboard object". The environment-variable
' helpers expand %NAME% tokens in PC file paths. Both logging paths set gbDebugLogging and
' Utility.gbDebugLogging, and once set, neither path clears them.
Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data.SEQUELconnections
Imports SEQUEL.ShowCase.Import
Imports System.IO

Partial Public Module ParseParameters

    ''' <summary>
    ''' Returns the switch string, "dashboard object", or an empty string when the file is missing
    ''' or has no View or RepositoryFile entry. An objectNumber of 0 reads the unsuffixed sections
    ''' "Data", "Function" and "Variables", and only this case checks that the file exists and sets
    ''' up the dashboard; 3 reads "Data3", "Function3" and so on.
    ''' </summary>
    Private Function readVPTdata(ByRef galrinorFileName As String, ByRef objectNumber As Short, 
                        Optional ByRef loadObject As Boolean = True, 
                        Optional tmpDashboard As cDashboard = Nothing) As String
        Dim apiReturnValue As String = ""
        Dim sTmp As String = ""
        Dim apiStatus As Short
        Dim foundAlt As Boolean
        Dim hidden As Boolean
        Dim enumPos As Short
        Dim sTitle As String = ""
        Dim sArg As String = ""
        Dim sObjNbr As String = ""
        readVPTdata = ""
        ' sObjNbr stays empty for zero or negative numbers, so those read the unsuffixed sections.
        If objectNumber > 0 Then
            sObjNbr = Trim(CStr(objectNumber))
        End If
        If objectNumber = 0 Then
            'Make sure the file exists before attempting to read from it
            If Not My.Computer.FileSystem.FileExists(galrinorFileName) Then
                ShowProcessing(False, 0, 0)
                safeMsgBox("File " & galrinorFileName & " not found!", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                ' Leaving here returns the empty string assigned to readVPTdata above, not
                ' apiReturnValue.
                apiReturnValue = Nothing
                If startupFormLoaded Then
                    frmStart.Close()
                End If
                Exit Function
            ElseIf Not loadObject Then
                apiReturnValue = Nothing
                sTmp = Space(50)
                ' The API fills the preallocated space buffer and returns the number of characters
                ' copied, so Left(sTmp, apiStatus) drops the unused padding; a value of 50 or more
                ' characters is truncated to fit.
                apiStatus = GetPrivateProfileString("Dashboard", "Location", "", sTmp, 50, galrinorFileName)
                If apiStatus > 0 Then
                    If tmpDashboard Is Nothing Then
                        tmpDashboard = New cDashboard
                    End If
                    tmpDashboard.SetWindowLoc(Left(sTmp, apiStatus))
                    tmpDashboard.galrinorFileName = galrinorFileName
                    sTmp = Space(255)
                    apiStatus = GetPrivateProfileString("Dashboard", "Caption", "", sTmp, 255, galrinorFileName)
                    If apiStatus > 0 Then
                        sTmp = Left(sTmp, apiStatus)
                        tmpDashboard.dashboardTitle = sTmp
                        tmpDashboard.Caption = sTmp
                    End If
                    sTmp = Space(3)
                    ' Only the first character is tested, case-insensitively, so "Yes" or "y"
                    ' turns logging on; any other value leaves the flags unchanged.
                    apiStatus = GetPrivateProfileString("Dashboard", "Logging", "", sTmp, 3, galrinorFileName)
                    If apiStatus > 0 Then
                        If UCase(Left(sTmp, 1)) = "Y" Then
                            gbDebugLogging = True
                            Utility.gbDebugLogging = True
                        End If
                    End If
                    sTmp = Space(255)
                    apiStatus = GetPrivateProfileString("Dashboard", "Backcolor", "", sTmp, 255, galrinorFileName)
                    If apiStatus = 0 Then
                        'setting to -1 will use the window background color
                        tmpDashboard.setBackcolor("-1")
                    Else
                        sTmp = Left(sTmp, apiStatus)
                        tmpDashboard.setBackcolor(sTmp)
                    End If
                    ' Outside design mode, the read-only setup is turned off while the size is
                    ' adjusted and the dashboard is shown, then turned back on; size and window
                    ' locations are refreshed after showing.
                    If Not tmpDashboard.inDesignMode Then
                        tmpDashboard.setupReadOnlyDashboard(False)
                        tmpDashboard.adjustSize()
                    End If
                    tmpDashboard.showDashboard()
                    If Not tmpDashboard.inDesignMode Then
                        tmpDashboard.setupReadOnlyDashboard(True)
                    End If
                    tmpDashboard.updateDashboardSize(False)
                    tmpDashboard.showWindowLocations()
                End If
            End If
        End If
        ' Only a loaded dashboard gets objects; URL, then Program, then Excel is tested, and
        ' foundAlt makes the first key present win.
        If Not tmpDashboard Is Nothing Then
            If tmpDashboard.isLoaded Then
                sTmp = Space(255)
                apiStatus = GetPrivateProfileString("Data" & sObjNbr, "URL", "", sTmp, 255, galrinorFileName)
                If apiStatus > 0 Then
                    'this is a URL object, load it in the dashboard
                    foundAlt = True
                    ' The marker is set even when loadObject is False, so a caller can learn the
                    ' object type without loading it.
                    apiReturnValue = "dashboard object"
                    If loadObject Then
                        Dim sFileSpec As String = ""
                        sFileSpec = Left(sTmp, apiStatus)
                        sTmp = Space(50)
                        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Location", "", sTmp, 50, galrinorFileName)
                        sArg = Left(sTmp, apiStatus)
                        tmpDashboard.showWindowLoading(sArg, "Data" & sObjNbr)
                        Dim iWinOrder As Short
                        sTmp = Space(5)
                        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Order", "", sTmp, 5, galrinorFileName)
                        If apiStatus > 0 Then
                            ' A missing Order, LoadOrder or RefreshRate leaves the value at 0 when
                            ' it is passed to the dashboard.
                            iWinOrder = CShort(Left(sTmp, apiStatus))
                        End If
                        Dim iLoadOrder As Short
                        Dim iUpdFreq As Integer
                        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "LoadOrder", "", sTmp, 5, galrinorFileName)
                        If apiStatus > 0 Then
                            iLoadOrder = CShort(Left(sTmp, apiStatus))
                        End If
                        sTmp = Space(20)
                        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "RefreshRate", "", sTmp, 20, galrinorFileName)
                        If apiStatus > 0 Then
                            iUpdFreq = CLng(Left(sTmp, apiStatus))
                        End If
                        tmpDashboard.addURL(sFileSpec, sArg, "Data" & sObjNbr, iWinOrder, iUpdFreq, iLoadOrder)
                    End If
                End If
                If Not foundAlt Then
                    sTmp = Space(255)
                    apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Program", "", sTmp, 255, galrinorFileName)
                    If apiStatus > 0 Then
                        'this is a program, load it in the dashboard
                        foundAlt = True
                        apiReturnValue = "dashboard object"
                        If loadObject Then
                            Dim sFileSpec As String = ""
                            sFileSpec = Left(sTmp, apiStatus)
                            sTmp = Space(50)
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Location", "", sTmp, 50, galrinorFileName)
                            sArg = Left(sTmp, apiStatus)
                            tmpDashboard.showWindowLoading(sArg, "Data" & sObjNbr)
                            Dim iWinOrder As Short
                            sTmp = Space(5)
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Order", "", sTmp, 5, galrinorFileName)
                            If apiStatus > 0 Then
                                iWinOrder = CShort(Left(sTmp, apiStatus))
                            End If
                            Dim iLoadOrder As Short
                            sTmp = Space(5)
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "LoadOrder", "", sTmp, 5, galrinorFileName)
                            If apiStatus > 0 Then
                                iLoadOrder = CShort(Left(sTmp, apiStatus))
                            End If
                            tmpDashboard.addProgram(sFileSpec, sArg, "Data" & sObjNbr, iWinOrder, iLoadOrder)
                        End If
                    End If
                End If
                If Not foundAlt Then
                    sTmp = Space(255)
                    apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Excel", "", sTmp, 255, galrinorFileName)
                    If apiStatus > 0 Then
                        'this is an Excel object, load it in the dashboard
                        foundAlt = True
                        apiReturnValue = "dashboard object"
                        If loadObject Then
                            Dim sFileSpec As String = ""
                            sFileSpec = Left(sTmp, apiStatus)
                            sTmp = Space(50)
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Location", "", sTmp, 50, galrinorFileName)
                            ' Unlike the URL and Program branches, sArg is assigned only when
                            ' Location exists, otherwise it stays empty.
                            If apiStatus > 0 Then
                                sArg = Left(sTmp, apiStatus)
                            End If
                            tmpDashboard.showWindowLoading(sArg, "Data" & sObjNbr)
                            Dim iWinOrder As Short
                            sTmp = Space(5)
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Order", "", sTmp, 5, galrinorFileName)
                            If apiStatus > 0 Then
                                iWinOrder = CShort(Left(sTmp, apiStatus))
                            End If
                            Dim iLoadOrder As Short
                            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "LoadOrder", "", sTmp, 5, galrinorFileName)
                            If apiStatus > 0 Then
                                iLoadOrder = CShort(Left(sTmp, apiStatus))
                            End If
                            tmpDashboard.addExcel(sFileSpec, sArg, "Data" & sObjNbr, iWinOrder, iLoadOrder)
                        End If
                    End If
                End If
                ' Dashboard objects skip all argument building below.
                If apiReturnValue = "dashboard object" Then
                    'nothing left, return now.
                    readVPTdata = apiReturnValue
                    Exit Function
                End If
            End If
        End If
        ' Repository mode takes the view from RepositoryFile with a 1000-character buffer, and
        ' other modes from View; either one missing ends the function with an empty result.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            sTmp = Space(1000)
            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "RepositoryFile", "", sTmp, 1000, galrinorFileName)
            If apiStatus = 0 Then
                Exit Function
            Else
                apiReturnValue = " /V:" & Left(sTmp, apiStatus)
            End If
        Else
            'Get View in DataX
            sTmp = Space(100)
            apiStatus = GetPrivateProfileString("Data" & sObjNbr, "View", "", sTmp, 100, galrinorFileName)
            If apiStatus = 0 Then
                Exit Function
            Else
                apiReturnValue = " /V:" & Left(sTmp, apiStatus)
            End If
        End If
        'Get Title in DataX
        sTmp = Space(100)
        ' Title and NbrRcds are optional and appended only when present.
        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Title", "", sTmp, 100, galrinorFileName)
        If apiStatus > 0 Then
            apiReturnValue = apiReturnValue & " /T:" & Left(sTmp, apiStatus)
        End If
        'Get NbrRcds in DataX
        sTmp = Space(10)
        apiStatus = GetPrivateProfileString("Data" & sObjNbr, "NbrRcds", "", sTmp, 10, galrinorFileName)
        If apiStatus > 0 Then
            apiReturnValue = apiReturnValue & " /R:" & Left(sTmp, apiStatus)
        End If
        'Get Variables
        sTmp = Space(256)
        ' Passing Nothing as the key makes the API return every key name in the section, each
        ' followed by a null. Keys A and B give "A", null, "B", null, which Split turns into A, B
        ' and a trailing empty element.
        apiStatus = GetPrivateProfileString("Variables" & sObjNbr, Nothing, "", sTmp, 256, galrinorFileName)
        sTmp = Trim(Left(sTmp, apiStatus))
        Dim Variables As Object = Split(sTmp, vbNullChar)
        ' With keys A and B, UBound is 2 and the loop covers 0 to 1, skipping the trailing empty
        ' element; a section with no keys gives UBound 0 and no /SETVAR switch.
        If UBound(Variables) > 0 Then
            apiReturnValue = apiReturnValue & " /SETVAR("
            For enumPos = 0 To UBound(Variables) - 1
                sTmp = Space(256)
                sTitle = CStr(Variables(enumPos))
                apiStatus = GetPrivateProfileString("Variables" & sObjNbr, sTitle, "", sTmp, 256, galrinorFileName)
                sTmp = Trim(Left(sTmp, apiStatus))
                ' For example, A=1 and B=x build " /SETVAR((&A 1)(&B x))".
                apiReturnValue = apiReturnValue & String.Format("(&{0} {1})", Variables(enumPos), sTmp)
            Next enumPos
            apiReturnValue = apiReturnValue & ")"
        End If
        sTitle = Nothing
        sTmp = Space(32)
        ' The Function Option chooses which output switch is built into sTitle; a missing or
        ' unrecognised option leaves sTitle empty.
        apiStatus = GetPrivateProfileString("Function" & sObjNbr, "Option", "", sTmp, 32, galrinorFileName)
        sTmp = Trim(Left(sTmp, apiStatus))
        sTitle = ""
        Select Case sTmp
            Case "VIEW", "DISPLAY"
                'Get Hidden Option in DataX
                sTmp = Space(10)
                ' Hidden is on when the first character is Y in either case.
                apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Hidden", "", sTmp, 10, galrinorFileName)
                If apiStatus > 0 Then
                    If StrComp(Left(sTmp, 1), "Y", CompareMethod.Text) = 0 Then hidden = True
                End If
                sTmp = Space(50)
                apiStatus = GetPrivateProfileString("Data" & sObjNbr, "Location", "", sTmp, 50, galrinorFileName)
                ' A hidden object is given an off-screen location of -1000,-1000 with zero size.
                If hidden Then
                    'do not display dashboard
                    sArg = "-1000,-1000,0,0"
                Else
                    'return location data for ShowCase Report Text
                    sArg = Left(sTmp, apiStatus)
                End If
                If Not tmpDashboard Is Nothing Then
                    If tmpDashboard.isLoaded Then
                        ' Only visible objects get a loading placeholder on the dashboard.
                        If Not hidden Then
                            'add display location info to dashboard
                            tmpDashboard.showWindowLoading(Left(sTmp, apiStatus), "Data" & sObjNbr)
                        End If
                    End If
                End If
            Case "PC_FILE"
                sTmp = Space(10)
                ' This reads the fixed Graph1 section, not a numbered one, and any Selection value
                ' adds /H.
                apiStatus = GetPrivateProfileString("Graph1", "Selection", "", sTmp, 10, galrinorFileName)
                If apiStatus > 0 Then
                    sTitle = "/H"
                End If
                ' A Target of exactly "AS400" selects /B:, and any other value selects /D:;
                ' without /H, sTitle begins with a space.
                If GetGALRINORFunction("Target", 8, "", sObjNbr) = "AS400" Then
                    sTitle = sTitle & " /B:"
                Else
                    sTitle = sTitle & " /D:"
                End If
                sTmp = GetGALRINORFunction("File", 256, Nothing, sObjNbr)
                ' Paths containing a percent sign have their %NAME% tokens expanded before use.
                If InStr(sTmp, "%") > 0 Then
                    sTmp = replaceEnvironmentVariables((sTmp))
                End If
                ' "Prompt" leaves the switch without a value.
                If sTmp <> "Prompt" Then
                    sTitle = sTitle & sTmp
                End If
                sTmp = GetGALRINORFunction("MaxRecords", 8, Nothing, sObjNbr)
                ' Val returns 0 for non-numeric text, so zero or unparsable MaxRecords values are
                ' left out.
                If Val(sTmp) > 0 Then
                    sTitle = sTitle & String.Format(" /R:{0}", sTmp)
                End If
                sTmp = GetGALRINORFunction("FileType", 32, Nothing, sObjNbr)
                ' /F: is always added, even when FileType is empty.
                sTitle = sTitle & String.Format(" /F:{0}", sTmp)
                sTmp = GetGALRINORFunction("EmailAddress", 256, Nothing, sObjNbr)
                ' Email details go as address,subject,message,filename, with commas kept for empty
                ' parts.
                If Len(sTmp) > 0 Then
                    sTitle = sTitle & " /E:"
                    sTitle = sTitle & sTmp & ","
                    sTmp = GetGALRINORFunction("EmailSubject", 256, Nothing, sObjNbr)
                    sTitle = sTitle & sTmp & ","
                    sTmp = GetGALRINORFunction("EmailMessage", 256, Nothing, sObjNbr)
                    sTitle = sTitle & sTmp & ","
                    sTmp = GetGALRINORFunction("EmailFileName", 256, Nothing, sObjNbr)
                    sTitle = sTitle & sTmp
                End If
            Case "AS400_PRINT"
                sTmp = GetGALRINORFunction("OutQ", 24, Nothing, sObjNbr)
                If sTmp = "Prompt" Then
                    sTitle = "/A:"
                Else
                    sTitle = String.Format("/A:{0}", sTmp)
                End If
            Case "PC_PRINT"
                sTmp = GetGALRINORFunction("Printer", 256, Nothing, sObjNbr)
                If sTmp = "Prompt" Then
                    sTitle = "/I:"
                Else
                    sTitle = String.Format("/I:{0}", sTmp)
                End If
                ' Defaults give, for example, "/I:,N,P" for a prompted printer when SizeToFit and
                ' Orientation return their defaults.
                sTitle = sTitle & String.Format(",{0}", GetGALRINORFunction("SizeToFit", 8, "N", sObjNbr))
                sTitle = sTitle & String.Format(",{0}", GetGALRINORFunction("Orientation", 8, "P", sObjNbr))
            Case "AS400_FILE"
                sTitle = "/B:"
                ' Builds LIB/FILE(MEMBER); for example, Library LIB1, File F1 and Member M1 give
                ' "/B:LIB1/F1(M1)". A prompted File leaves just "/B:".
                If GetGALRINORFunction("File", 16, Nothing, sObjNbr) <> "Prompt" Then
                    sTmp = GetGALRINORFunction("Library", 16, Nothing, sObjNbr)
                    If Len(sTmp) > 0 Then
                        sTitle = sTitle & String.Format("{0}/", sTmp)
                    End If
                    sTmp = GetGALRINORFunction("File", 16, Nothing, sObjNbr)
                    sTitle = sTitle & sTmp
                    sTmp = GetGALRINORFunction("Member", 16, Nothing, sObjNbr)
                    If Len(sTmp) > 0 Then
                        sTitle = sTitle & String.Format("({0})", sTmp)
                    End If
                End If
                sTmp = GetGALRINORFunction("MaxRecords", 8, Nothing, sObjNbr)
                If Val(sTmp) > 0 Then
                    sTitle = sTitle & String.Format(" /R:{0}", sTmp)
                End If
            Case "EMAIL"
                ' Unlike PC_FILE, EMAIL puts the attachment name in a separate /D: switch and
                ' always adds /F:.
                sTitle = "/E:"
                sTmp = GetGALRINORFunction("EmailAddress", 256, Nothing, sObjNbr)
                sTitle = sTitle & sTmp & ","
                sTmp = GetGALRINORFunction("EmailSubject", 256, Nothing, sObjNbr)
                sTitle = sTitle & sTmp & ","
                sTmp = GetGALRINORFunction("EmailMessage", 256, Nothing, sObjNbr)
                sTitle = sTitle & sTmp
                sTmp = GetGALRINORFunction("EmailFileName", 16, Nothing, sObjNbr)
                If Len(sTmp) > 0 Then
                    sTitle = sTitle & String.Format(" /D:{0}", sTmp)
                End If
                sTmp = GetGALRINORFunction("EmailFileType", 32, Nothing, sObjNbr)
                sTitle = sTitle & String.Format(" /F:{0}", sTmp)
            Case "DESIGN"
                ' DESIGN adds only an empty /N: switch.
                sTitle = "/N:"
        End Select


        'Get JobD in DataX
        sTmp = Space(24)
        ' JobD is compared to "Prompt" case-insensitively; a match gives a bare /J:.
        apiStatus = GetPrivateProfileString("Function" & sObjNbr, "JobD", "", sTmp, 24, galrinorFileName)
        If apiStatus > 0 Then
            If StrComp(Left(sTmp, apiStatus), "Prompt", CompareMethod.Text) = 0 Then
                sTitle = sTitle & " /J:"
            Else
                sTitle = sTitle & String.Format(" /J:{0}", Left(sTmp, apiStatus))
            End If
        End If
        ' N, 0 and empty map to /Q:N, 1 and 2 pass through, and any other value, such as "Y",
        ' becomes /Q:Y.
        Select Case GetGALRINORFunction("QuietMode", 8, "N", sObjNbr)
            Case "N", "0", ""
                sTitle = sTitle & " /Q:N"
            Case "1"
                sTitle = sTitle & " /Q:1"
            Case "2"
                sTitle = sTitle & " /Q:2"
            Case Else
                sTitle = sTitle & " /Q:Y"
        End Select
        sTmp = GetGALRINORFunction("Logging", 8, "N", sObjNbr)
        ' Unlike the dashboard Logging key, this test is case-sensitive and needs exactly "Y".
        If sTmp = "Y" Then
            sTitle = sTitle & " /Z"
            gbDebugLogging = True
            Utility.gbDebugLogging = True
        End If
        ' The object number is passed on only for numbered objects.
        If objectNumber > 0 Then
            sTitle = sTitle & String.Format(" /#:{0}", objectNumber)
        End If
        ' Example: object 0 with View MYVIEW and Title Sales, no other keys, and QuietMode giving
        ' "N" returns " /V:MYVIEW /T:Sales  /Q:N", with two spaces because sTitle starts with one.
        apiReturnValue = apiReturnValue & String.Format(" {0}", sTitle)
        readVPTdata = apiReturnValue
        DebugPrint(String.Format("ParseParameters_readVPTdata: {0}", apiReturnValue))
    End Function


    ''' <summary>
    ''' Splits on % and keeps the first segment as-is. A later segment containing a backslash or dot
    ''' is kept as literal text, and any other segment is treated as a variable name.
    ''' "%TEMP%\out.csv" splits into "", "TEMP" and "\out.csv" and becomes the TEMP value plus
    ''' "\out.csv". An unset variable keeps its name, and every percent sign is dropped.
    ''' </summary>
    Function replaceEnvironmentVariables(ByVal sPath As String) As String
        Dim tmpStr As String = ""
        Dim tmpVar As String = ""
        Dim envVal As String = ""
        Dim EVar As Object = Split(sPath, "%")
        tmpVar = CStr(EVar(0))
        For i = 1 To UBound(EVar)
            tmpStr = CStr(EVar(i))
            If InStr(tmpStr, "\") > 0 Or InStr(tmpStr, ".") > 0 Then
                tmpVar = tmpVar & tmpStr
            Else
                envVal = GetEnvironmentVar(tmpStr)
                If Len(envVal) > 0 Then
                    tmpVar = tmpVar & envVal
                Else
                    tmpVar = tmpVar & tmpStr
                End If
            End If
        Next
        Return tmpVar
    End Function

    Function GetEnvironmentVar(ByVal sName As String) As String
        ' This returns the value for an environment variable
        ' if it is present in the Environment. Otherwise it
        ' returns an empty string.
        Dim sValue As String
        ' The buffer is filled with nulls, so an absent variable leaves it all nulls, which the
        ' next step cuts to an empty string.
        sValue = New String(ControlChars.NullChar, 255)
        Call GetEnvironmentVariable(sName, sValue, Len(sValue))
        ' The value is cut at the first null; with 255 characters, a value of up to 254 fits with
        ' its terminator.
        If InStr(1, sValue, vbNullChar) > 0 Then
            sValue = Left$(sValue, InStr(1, sValue, vbNullChar) - 1)
        End If
        Return sValue
    End Function
    'PCFILE
    Private Function chkPCfilename(ByRef fname As String) As String
        Dim invalidChars As String = ""
        Dim i As Short
        Dim oldName As String = ""
        oldName = fname
        ' Each of / * ? < > | and the double quote becomes an underscore, so "a/b?.csv" becomes
        ' "a_b_.csv". Backslash and colon are kept, so drive and folder parts survive. Because
        ' fname is ByRef, the caller's variable changes too.
        invalidChars = "/*?<>|"""
        For i = 1 To Len(invalidChars)
            fname = Replace(fname, Mid(invalidChars, i, 1), "_")
        Next
        If oldName <> fname Then
            DebugPrint("chkPCfilename: Invalid charactars in PC Filename")
            DebugPrint(String.Format("     {0} -> {1}", oldName, fname))
        End If
        Return fname
    End Function

    Sub SetvarGlobalVariableValues(ByVal tmpVars As SEQUELvariables)
        ' Any runtime error jumps to the label at the end, and the sub returns without reporting
        ' it.
        On Error GoTo SetvarGlobalVariableValues_Error
        Dim i As Integer
        Dim tmpVar As SEQUELvariable
        Dim Integrity As String = ""

        ' Passed names are read from index 1, so element 0 of the global arrays is never applied.
        For i = 1 To UBound(GlobalarrPassedVars)
            For Each tmpvar In tmpVars
                If tmpvar.VariableName = GlobalarrPassedVars(i) Then
                    Integrity = tmpvar.IntegrityRule
                    ' Values are uppercased when the integrity rule contains CHECK(UC), CHECK(UC
                    ' LEN) or CHECK(LEN UC) in any letter case; otherwise they are stored as
                    ' passed.
                    If InStr(1, Integrity, "CHECK(UC)", CompareMethod.Text) > 0 Or InStr(1, Integrity, "CHECK(UC LEN)", CompareMethod.Text) > 0 Or InStr(1, Integrity, "CHECK(LEN UC)", CompareMethod.Text) > 0 Then
                        tmpvar.VariableValue = UCase(GlobalarrPassedVals(i))
                    Else
                        tmpvar.VariableValue = GlobalarrPassedVals(i)
                    End If
                    ' Only the first variable with a matching name receives the value.
                    Exit For
                End If
            Next
        Next
        Exit Sub
SetvarGlobalVariableValues_Error:
    End Sub

    Private Sub saveOLEDBerror(ByVal errMsg As String, ByVal infoFile As String)
        'Save originating query and OLEDB error information to a text file
        errMsg = String.Format("OLEDBERROR{0}{1}", vbNewLine, errMsg)
        ' Overwrites a file named after infoFile with X appended, so "query.txt" becomes
        ' "query.txtX". The text is ASCII and its first line is OLEDBERROR.
        My.Computer.FileSystem.WriteAllText(infoFile & "X", errMsg, False, System.Text.Encoding.ASCII)

    End Sub

    Public ReadOnly Property processingScript() As Boolean
        Get
            ' Exposes the module flag mvarProcessingScript without allowing callers to change it.
            processingScript = mvarProcessingScript
        End Get
    End Property

End Module
