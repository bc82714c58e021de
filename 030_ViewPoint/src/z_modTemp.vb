' Holds Win32 and WinINet declarations plus helpers that write and read small text files, print a
' SEQUEL object's description and open the spooled output in viewer forms, and build the "Drill
' To" menus of a viewer form. printObjectProperties wraps its command between a job-scoped
' printer-file override and its removal, then cuts the command's reply into fixed-width
' spooled-file records. addPotentialDrillDowns reads the object's pipe-separated app definition.
' It uses parseOptionCommand to skip targets already reachable through option commands, and
' validatePotentialDrillDownObject to confirm each target and fetch its menu text. CheckUrl reads
' the module-level fileHttp.
Option Strict Off
Option Explicit On
Module z_modTemp

    ''' <summary>
    ''' Header control item constants: the HDI_ values are mask bits telling which HD_ITEM fields
    ''' are valid, and the HDF_ values are fmt bits for text, image and alignment.
    ''' </summary>
    Public Const HDI_IMAGE As Short = &H20S
    Public Const HDI_FORMAT As Short = &H4S
    Public Const HDF_BITMAP_ON_RIGHT As Short = 4096
    Public Const HDF_IMAGE As Short = 2048
    Public Const HDF_STRING As Short = &H4000S
    Public Const HDF_LEFT As Short = 0
    Public Const HDF_CENTER As Short = 2
    Public Const HDF_RIGHT As Short = 1
    Public Const HDM_FIRST As Short = &H1200S
    ''' <summary>
    ''' Header control messages are numbered from HDM_FIRST, so the set-item message is that base
    ''' plus 4.
    ''' </summary>
    Public Const HDM_SETITEM As Integer = HDM_FIRST + 4
    Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
    Declare Function ShowWindowAsync Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Modifier flags for the lModifiers argument of HttpAddRequestHeaders; REPLACE is the sign
    ''' bit, so as an Integer it is negative.
    ''' </summary>
    Public Const HTTP_ADDREQ_FLAG_ADD_IF_NEW As Integer = &H10000000

    Public Const HTTP_ADDREQ_FLAG_ADD As Integer = &H20000000

    Public Const HTTP_ADDREQ_FLAG_REPLACE As Integer = &H80000000

    ''' <summary>
    ''' Read by CheckUrl, which returns the part before its first slash.
    ''' </summary>
    Private fileHttp As String

    ''' <summary>
    ''' Ansi and the A-suffixed alias make the runtime pass the header text as single-byte
    ''' characters.
    ''' </summary>
    Declare Ansi Function HttpAddRequestHeaders Lib "wininet.dll" _
                            Alias "HttpAddRequestHeadersA" (ByVal hHttpRequest As Integer, _
                            ByVal sHeaders As String, ByVal lHeadersLength As Integer, _
                            ByVal lModifiers As Integer) As Short

    Declare Ansi Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer

    ''' <summary>
    ''' Parsed from the first "|" section of the app definition as "version;runDrillTo".
    ''' </summary>
    Private Structure DDA_APPHDR
        Dim Version As String
        Dim RunDrillTo As String
    End Structure

    ''' <summary>
    ''' One drill target taken from a ";" entry of the definition's second section; ObjFields holds
    ''' the result of Split, so it is a string array.
    ''' </summary>
    Private Structure SQL_APPOBJ
        Dim objlibr As String
        Dim objName As String
        Dim objType As String
        Dim ObjFields As Object
    End Structure

    ''' <summary>
    ''' Mirrors the Win32 header item layout in field order, so it can be passed with HDM_SETITEM.
    ''' </summary>
    Public Structure HD_ITEM
        Dim mask As Integer
        Dim cxy As Integer
        Dim pszText As String
        Dim hbm As Integer
        Dim cchTextMax As Integer
        Dim fmt As Integer
        Dim lParam As Integer
        Dim iImage As Integer
        Dim iOrder As Integer
    End Structure

    ''' <summary>
    ''' Writes FileData as the whole content of FileAddress, creating the file if needed.
    ''' </summary>
    Public Sub putTmpFile(ByRef FileAddress As String, ByRef FileData As String)

        On Error GoTo err_putTmpFile

        Dim fileNumber As Short

        fileNumber = FreeFile()
        ' Opening for Output and closing at once empties the file; a Binary open alone would keep
        ' trailing bytes from a longer earlier file.
        FileOpen(fileNumber, FileAddress, OpenMode.Output)
        FileClose(fileNumber)
        ' Binary mode writes the string's characters without the quoting or line ending that
        ' Output-mode writes add.
        FileOpen(fileNumber, FileAddress, OpenMode.Binary, OpenAccess.Write)

        FilePut(fileNumber, FileData)

        FileClose(fileNumber)

err_putTmpFile:
        If fileNumber <> 0 Then FileClose(fileNumber)

    End Sub

    ''' <summary>
    ''' Returns the file's lines, each ending in CR LF, stopping after the first line that takes the
    ''' total to 1024 characters or more.
    ''' </summary>
    Public Function getUpdateFile(ByRef FileAddress As String) As String

        On Error GoTo err_getUpdateFile

        getUpdateFile = ""
        Dim workData As String = ""

        Dim fileNumber As Short = FreeFile()
        If StrComp(Left(FileAddress, 7), "FILE://", CompareMethod.Text) = 0 Then
            FileAddress = Mid(FileAddress, 8)
        End If
        FileOpen(fileNumber, FileAddress, OpenMode.Input)

        Do While EOF(fileNumber) = 0

            workData = LineInput(fileNumber)
            getUpdateFile = getUpdateFile & workData & ControlChars.Cr & ControlChars.Lf

            ' With 500-character lines the total is 502 after one line and 1004 after two, so
            ' reading stops after the third at 1506.
            If (Len(getUpdateFile) >= 1024) Then
                Exit Do
            End If

        Loop

        FileClose(fileNumber)

' Errors also land here, so a failed read returns whatever lines were gathered before it.
err_getUpdateFile:
        If fileNumber <> 0 Then FileClose(fileNumber)

    End Function

    ''' <summary>
    ''' For "host/path/file" this returns "host"; with no slash the whole of fileHttp is returned.
    ''' </summary>
    Private Function CheckUrl() As String

        If InStr(fileHttp, "/") <> 0 Then
            CheckUrl = Left(fileHttp, InStr(fileHttp, "/") - 1)
        Else
            CheckUrl = fileHttp
        End If

    End Function

    ''' <summary>
    ''' Prints the object's description with a host command, then opens one frmSplFile per spooled
    ''' file found in the command's reply.
    ''' </summary>
    Public Sub printObjectProperties(ByRef obj As SEQUEL.Data.SEQUELobject)

        Dim splReleased As SEQUEL.Data.RequestReturnCodes = Nothing
        Dim cmd As String, prfSpl As String = ""
        Dim msgTxt As String
        Dim outQ As String, jobName As String, splName As String, splNumber As String

        CursorWait()

        ' HOLD(*YES) keeps the printed description on its output queue so it can be read back; the
        ' override is deleted again on every path below.
        obj.RunVPCommand(splReleased, "OVRPRTF *PRTF HOLD(*YES) OVRSCOPE(*JOB)", 0)

        Select Case obj.ObjectType
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View
                prfSpl = "DSPVIEWD " & obj.ViewLibrary & "/" & obj.viewName & " OUTPUT(*PRINT)"
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
                prfSpl = "DSPVIEWD " & obj.TableLibrary & "/" & obj.TableName & " OUTPUT(*PRINT)"
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
                prfSpl = "PRTRPTD " & obj.ReportLibrary & "/" & obj.ReportName & ""
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script
                prfSpl = "DSPSCRIPTD " & obj.ScriptLibrary & "/" & obj.ScriptName & " OUTPUT(*PRINT)"
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Dashboard
                prfSpl = "DSPDASHD DASHBOARD(" & obj.ObjectLibrary.Trim() & "/" & obj.ObjectName.Trim() & ") TYPE(*ALL) OUTPUT(*PRINT)"
            ' ClientReport has its own empty case so it does not reach the Case Else message; it
            ' runs no description command.
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
            Case Else
                cmd = "ViewPoint can't display properties for this object type."
                safeMsgBox(cmd, MsgBoxStyle.Exclamation, "Unknown type", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
                obj.RunVPCommand(splReleased, "DLTOVR *PRTF LVL(*JOB)", 0)
                CursorReset(True)
                Exit Sub
        End Select

        ' After this call the code reads prfSpl as the command's reply, not as the command text.
        obj.RunVPCommand(splReleased, prfSpl, 0)
        obj.RunVPCommand(splReleased, "DLTOVR *PRTF LVL(*JOB)", 0)
        ' A reply of 9 or more characters that does not begin with "RNP2000" is treated as
        ' failure.
        If Len(prfSpl) >= 9 And Left(prfSpl, 7) <> "RNP2000" Then
            Dim extMsg As String
            ' Characters 8 to 16 of a longer reply are taken as a message id and the text from
            ' position 17 as the message; a shorter reply gets a generic message.
            If Len(prfSpl) > 16 Then
                extMsg = RTrim(Mid(prfSpl, 17))
                msgTxt = Mid(prfSpl, 8, 9)
            Else
                extMsg = "An error occurred while trying to create the object description."
                msgTxt = prfSpl
            End If
            ' A numeric id is looked up in the job log on the object's system; any other id just
            ' shows the message text.
            If IsNumeric(msgTxt) Then
                Call ShowJobLogMessage(extMsg, obj.ObjectSystem, msgTxt, Nothing)
            Else
                Call safeMsgBox(extMsg, MsgBoxStyle.OkOnly, "Object Description Error", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            End If
            CursorReset(True)
            Exit Sub
        End If

        msgTxt = Mid(prfSpl, 8, 9)
        prfSpl = RTrim(Mid(prfSpl, 17))
        ' The first 16 characters and then 10 more are dropped, so the first spooled-file record
        ' starts at position 1.
        prfSpl = Mid(prfSpl, 11)

        ' Each record is read as 55 characters: queue 1-10, job 11-20, spooled-file name 26-51,
        ' number from 52.
        Do While Len(prfSpl) >= 11 + 44
            Dim newSplFile As New frmSplFile
            newSplFile.loadform()
            newSplFile.tmpViewObj = obj
            outQ = Left(prfSpl, 10)
            jobName = Mid(prfSpl, 11, 10)
            splName = Mid(prfSpl, 26, 26)
            ' The number takes 6 characters when all six are numeric, otherwise only 4.
            If IsNumeric(Mid(prfSpl, 52, 6)) Then
                splNumber = Mid(prfSpl, 52, 6)
            Else
                splNumber = Mid(prfSpl, 52, 4)
            End If
            ' The fields are joined in the order queue, name, job, number, which is the order
            ' DisplaySpoolFile receives.
            cmd = Trim(outQ & splName & jobName & splNumber)
            newSplFile.DisplaySpoolFile(cmd, False, frmSplFile.enumSpoolType.sqlObjectDef)
            ' Moves to position 56, the start of the next 55-character record.
            prfSpl = Mid(prfSpl, 11 + 45)
        Loop

        CursorReset(True)

    End Sub


    ''' <summary>
    ''' Adds "Drill To" buttons to the viewer's toolbar drop-down, its additional-options menu and
    ''' its row popup, one entry per valid target in the object's app definition.
    ''' </summary>
    Public Sub addPotentialDrillDowns(ByRef frm As frmViewer)
        On Error GoTo hell

        Dim objFlds() As SQL_APPOBJ
        Dim i As Integer
        Dim drillCount As Integer
        Dim drillTo, drillTo2, drillTo3 As ToolStripDropDownButton
        Dim flgDrillDownsAvailable As Boolean
        Dim appObj As SEQUEL.Data.SEQUELobject = frm.tmpViewObj
        ' Both arrays hold Count + 1 elements and are filled from index 1; parseOptionCommand's
        ' parameter order puts the library into appCmds and the object name into appLibs.
        Dim appCmds(appObj.SEQUELoptions.Count) As String
        Dim appLibs(appObj.SEQUELoptions.Count) As String
        Dim cmd As String
        For Each opt As SEQUEL.Data.SEQUELoption In appObj.SEQUELoptions
            i += 1
            parseOptionCommand(opt.Command_Renamed, appCmds(i), appLibs(i))
        Next
        Dim appHdrs As DDA_APPHDR
        ' The first "|" section is the "version;runDrillTo" header and the second lists the drill
        ' targets.
        Dim appVrsns As Object = Split(appObj.AppDefinition, "|")
        Dim appTmp As Object
        ' An empty header means version A with drill-to enabled.
        If appVrsns(0) = Nothing Then
            appHdrs.Version = "A"
            appHdrs.RunDrillTo = "1"
        Else
            appTmp = Split(CStr(appVrsns(0)), ";")
            Dim appTmpQty As Integer = UBound((appTmp))
            appHdrs.Version = appTmp(0)
            If appTmpQty > 0 Then
                appHdrs.RunDrillTo = appTmp(1)
            Else
                appHdrs.RunDrillTo = "1"
            End If
        End If
        ' Any RunDrillTo value other than "1" turns drill-to off for this object, so no menus are
        ' built.
        If appHdrs.RunDrillTo <> "1" Then
            Exit Sub
        End If
        Select Case appHdrs.Version
            Case "", "A"
                Dim objFldList() As Boolean
                Dim fltFlds() As String
                ' objFldList is indexed by ColumnIndex and marks which columns may feed a drill.
                ReDim objFldList(appObj.SEQUELcolumns.Count(True) + 1)
                'we must see if we have to filter the fields for the view
                'bcz it's been flattened with a dynamic prompt, or at least
                'if may have been flattened with a pre-selected set of
                'values that should be retained.
                Dim objFld As SEQUEL.Data.SEQUELcolumn
                ' Names in fltFlds are read from index 1, so an upper bound of 0 means no dynamic
                ' filter and every column qualifies.
                fltFlds = appObj.SEQUELconnection.DynamicFilterFields
                i = 0
                For Each objFld In appObj.SEQUELcolumns
                    'before we test to see if we include this field in
                    'the list of drilldown options, we must check
                    'if the obj is a table, and if so, is it a dimension
                    If appObj.ObjectType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table Then
                        Dim isDim As Boolean = False
                        For Each dim1 As SEQUEL.Data.TableDimension In appObj.TableDimensions
                            If StrComp(dim1.fieldName, objFld.ColumnName, CompareMethod.Text) = 0 Then
                                isDim = True
                                Exit For
                            End If
                        Next dim1
                        If Not isDim Then Continue For
                    End If
                    If UBound(fltFlds) = 0 Then
                        objFldList(objFld.ColumnIndex) = True
                        flgDrillDownsAvailable = True
                    Else
                        For i = 1 To UBound(fltFlds)
                            If StrComp(objFld.ColumnName, fltFlds(i), CompareMethod.Text) = 0 Then
                                objFldList(objFld.ColumnIndex) = True
                                flgDrillDownsAvailable = True
                                Exit For
                            End If
                        Next i
                    End If
                Next objFld
                ' The second section holds ":"-separated entries, each a ";"-separated list of
                ' fields.
                appVrsns = Split(appVrsns(1), ":")
                ReDim objFlds(0)
                Dim j As Integer = -1
                For i = 0 To UBound(appVrsns)
                    Dim drillFromField As Boolean = False
                    Dim objFldList1 As String = ""
                    Dim drillExists As Boolean = False
                    appTmp = Split(appVrsns(i), ";")
                    ' Field 12 set to "Y" marks a drill target; fields 0 to 2 are library, name
                    ' and type, and field 13 is the comma list of drill fields.
                    If appTmp(12) = "Y" Then
                        j = j + 1
                        ReDim Preserve objFlds(j)
                        With objFlds(j)
                            .objlibr = appTmp(0)
                            .objName = appTmp(1)
                            .objType = UCase(appTmp(2))
                            ' The command tables start at index 1 because index 0 is never filled.
                            ' A target already reachable through an option command does not get a
                            ' drill entry. safeUbound counts Count + 1 elements, so k ends at Count.
                            For k As Integer = 1 To safeUbound(appCmds) - 1
                                If StrComp(.objlibr, appCmds(k), CompareMethod.Text) = 0 _
                                AndAlso StrComp(.objName, appLibs(k), CompareMethod.Text) = 0 Then
                                    drillExists = True
                                    Exit For
                                End If
                            Next
                            ' A target is skipped when an option command already reaches it, when
                            ' it names the current object, when it has no field 13, or when field
                            ' 6 is "SCRVW".
                            If Not drillExists _
                            And StrComp(.objName, appObj.ObjectName, CompareMethod.Text) <> 0 _
                            And UBound(appTmp) > 12 _
                            And (UCase(appTmp(6)) <> "SCRVW") Then
                                .ObjFields = Split(appTmp(13), ",")
                                Select Case .objType
                                    ' SQL views drill only when a column survived the filter
                                    ' above; each drill field must match one of the marked
                                    ' columns.
                                    Case "SQLVIEW", "SQLVIEWM"
                                        If flgDrillDownsAvailable Then
                                            For k As Integer = 0 To UBound(.ObjFields)
                                                Dim fld As String = CStr(.ObjFields(k))
                                                ' Fields beginning with "Derived_" are never passed
                                                ' to the drill.
                                                If InStr(1, fld, "Derived_", CompareMethod.Text) = 1 Then
                                                Else
                                                    For Each objFld In appObj.SEQUELcolumns
                                                        If objFldList(objFld.ColumnIndex) Then
                                                            If StrComp(objFld.ColumnName, fld, CompareMethod.Text) = 0 Then
                                                                If Len(objFldList1) > 0 Then objFldList1 &= ","
                                                                objFldList1 &= fld
                                                                drillFromField = True
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next objFld
                                                End If
                                            Next
                                        End If
                                    ' For other target types only fields beginning with "&" are
                                    ' checked; other fields are ignored.
                                    Case Else
                                        For k As Integer = 0 To UBound(.ObjFields)
                                            Dim fld As String = CStr(.ObjFields(k))
                                            ' Appending a space lets an empty field be tested
                                            ' without error.
                                            If Left(fld & " ", 1) = "&" Then
                                                Dim fldEx As Boolean = False
                                                fld = Mid(fld, 2)
                                                For Each objFld In appObj.SEQUELcolumns
                                                    If StrComp(objFld.ColumnName, fld, CompareMethod.Text) = 0 Then
                                                        If Len(objFldList1) > 0 Then objFldList1 &= ","
                                                        objFldList1 &= fld
                                                        drillFromField = True
                                                        fldEx = True
                                                        Exit For
                                                    End If
                                                Next objFld
                                                If Not fldEx Then
                                                    'This bit of code is to match fields with variables
                                                    'We don't show the variable, but still add the field on
                                                    'under the assumption that the variable will be replaced
                                                    'with field information prior to the report being generated
                                                    'and executed
                                                    For Each objVar As SEQUEL.Data.SEQUELvariable In appObj.SEQUELvariables
                                                        ' The variable's name is compared after its first
                                                        ' character, so a variable "&REG" matches the field
                                                        ' "REG".
                                                        If StrComp(Mid(objVar.VariableName, 2), fld, CompareMethod.Text) = 0 Then
                                                            If Len(objFldList1) > 0 Then objFldList1 &= ","
                                                            objFldList1 &= fld
                                                            drillFromField = True
                                                            fldEx = True
                                                            Exit For
                                                        End If
                                                    Next objVar
                                                End If
                                                ' The first "&" field that matches neither a column
                                                ' nor a variable ends the scan; for
                                                ' "&CUST,&XYZ,&REG" with only CUST known, the list
                                                ' is "CUST" and REG is never checked, but the drill
                                                ' is still offered.
                                                If Not fldEx Then
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                End Select
                                If drillFromField Then
                                    ' cmd receives the target's description text, which becomes
                                    ' the menu label when it is not blank.
                                    If validatePotentialDrillDownObject(.objName, .objlibr, cmd, frm.tmpConnection) Then
                                        ' The three Drill To buttons are built once, when the
                                        ' first valid target appears, and all share the form's
                                        ' click handler.
                                        If drillCount = 0 Then
                                            ' Separators are added only when the option drop-down
                                            ' already has items, to divide the options from the
                                            ' drill entries.
                                            If (frm.tsbOptionDrop.DropDownItems.Count > 0) Then
                                                frm.tsbOptionDrop.DropDownItems.Add(New ToolStripSeparator())
                                                frm.miAdditionalOptions.DropDownItems.Add(New ToolStripSeparator())
                                                frm.popupRow.Items.Add(New ToolStripSeparator())
                                            End If
                                            drillTo = New ToolStripDropDownButton("Drill To")
                                            drillTo.Tag = "DrillTo"
                                            frm.tsbOptionDrop.DropDownItems.Add(drillTo)
                                            AddHandler drillTo.DropDownItemClicked, AddressOf frm.DrillTo_DropDownItemClicked
                                            drillTo2 = New ToolStripDropDownButton("Drill To")
                                            drillTo2.Tag = "DrillTo"
                                            frm.miAdditionalOptions.DropDownItems.Add(drillTo2)
                                            AddHandler drillTo2.DropDownItemClicked, AddressOf frm.DrillTo_DropDownItemClicked

                                            drillTo3 = New ToolStripDropDownButton("Drill To")
                                            drillTo3.Tag = "DrillTo"
                                            frm.popupRow.Items.Add(drillTo3)
                                            AddHandler drillTo3.DropDownItemClicked, AddressOf frm.DrillTo_DropDownItemClicked
                                        End If

                                        drillCount += 1
                                        Dim drillName As String
                                        ' With a blank description the label falls back to
                                        ' "library/name", or just the name when the library is
                                        ' blank.
                                        If Len(Trim(cmd)) > 0 Then
                                            drillName = Trim(cmd)
                                        Else
                                            drillName = ""
                                            If Len(Trim(.objlibr)) > 0 Then
                                                drillName = .objlibr & "/"
                                            End If
                                            drillName = drillName & .objName
                                        End If

                                        ' The tag carries name, library, matched field list and
                                        ' type separated by tabs; the same tag goes on all three
                                        ' menus.
                                        drillTo.DropDownItems.Add(drillName).Tag = .objName & vbTab & .objlibr & vbTab & objFldList1 & vbTab & .objType

                                        drillTo2.DropDownItems.Add(drillName).Tag = .objName & vbTab & .objlibr & vbTab & objFldList1 & vbTab & .objType

                                        drillTo3.DropDownItems.Add(drillName).Tag = .objName & vbTab & .objlibr & vbTab & objFldList1 & vbTab & .objType


                                    End If
                                End If
                            End If
                        End With
                    End If
                Next

        End Select
        Exit Sub
' Any error ends the sub with only a debug line; menu entries already added stay on the form.
hell:
        Call DebugPrint("Error encountered in addPotentialDrillDowns sub")
    End Sub


    ''' <summary>
    ''' Returns True only when the object description lookup succeeds; on any error it falls through
    ''' to return False and objText is left as it was.
    ''' </summary>
    Private Function validatePotentialDrillDownObject(ByRef objName As String, ByRef objLib As String, ByRef objText As String, ByRef tmpCon As SEQUEL.Data.SEQUELconnection) As Boolean

        On Error GoTo hell

        ' The lookup is made for type *USRSPC with detail objd0400.
        objText = tmpCon.GetObjectDescription(objLib, objName, "*USRSPC", SEQUEL.Data.SEQUELconnection.ObjectDetail.objd0400).Text
        Return True
hell:
    End Function
    ''' <summary>
    ''' Extracts the library and name of the object an option command runs, leaving both outputs
    ''' unchanged when nothing is found.
    ''' </summary>
    Private Sub parseOptionCommand(ByRef optCmd As String, ByRef objlibr As String, ByRef objName As String)
        Dim indx As Short, slsh As Short, par As Short

        ' Errors are ignored, so a failed parse leaves whatever the outputs already held.
        On Error Resume Next

        ' VPSHELL commands never name a SEQUEL object.
        If UCase(Mid(optCmd, 1, 7)) = "VPSHELL" Then Exit Sub

        ' Keywords are tried in the order REPORT(, SCRIPT(, TABLE(, VIEW(, and the first one found
        ' wins; indx then points just after the opening parenthesis.
        indx = InStr(1, UCase(optCmd), "REPORT(", CompareMethod.Text)
        If indx > 0 Then
            indx = indx + 7
        Else
            indx = InStr(1, UCase(optCmd), "SCRIPT(", CompareMethod.Text)
            If indx > 0 Then
                indx = indx + 7
            Else
                indx = InStr(1, UCase(optCmd), "TABLE(", CompareMethod.Text)
                If indx > 0 Then
                    indx = indx + 6
                Else
                    indx = InStr(1, UCase(optCmd), "VIEW(", CompareMethod.Text)
                    If indx > 0 Then
                        indx = indx + 5
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' The closing parenthesis and the slash are both searched from inside the keyword's
        ' parentheses.
        par = InStr(CInt(indx), optCmd, ")")
        slsh = InStr(CInt(indx), optCmd, "/")

        ' For "RUNRPT REPORT(MYLIB/SALES)" indx is 15, the slash is at 20 and the parenthesis at
        ' 26, giving library "MYLIB" and name "SALES".
        If slsh > 0 And slsh < par Then
            objlibr = Ucase400(Mid(optCmd, CInt(indx), CInt(slsh - indx)))
            objName = Ucase400(Mid(optCmd, slsh + 1, (par - slsh) - 1))
        Else
            objlibr = ""
            objName = Ucase400(Mid(optCmd, CInt(indx), CInt(par - indx)))
        End If

        If objlibr = "" And objName = "" Then Exit Sub

        ' Names starting with "*" and parts starting with "&" are cleared, so they never count as
        ' an option target.
        If Mid(objName, 1, 1) = "*" Then
            objlibr = ""
            objName = ""
        ElseIf Mid(objlibr, 1, 1) = "&" Or Mid(objName, 1, 1) = "&" Then
            objlibr = ""
            objName = ""
        End If

    End Sub
End Module
