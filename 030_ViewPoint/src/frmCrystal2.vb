' Hosts a Crystal Reports viewer for one SEQUEL object's client report. It downloads the report
' data and definition, binds the definition's tables to the data file, and then shows, prints or
' exports the report. Loading is asynchronous: a load method starts the request and pumps messages
' until the object's RequestComplete handler clears bLoadingClientData, and when no rows come back
' that handler writes an empty DBF table so the report still opens. mbLoadPrintPCFailed tells
' PCReportDisplay, PCReportExport and PCReportPrint that loading failed, and they then stop, since
' the form has already been closed. loadForm supplies the GALRINOR file name and object index that
' let the window take its saved position, toolbar and border and join a dashboard, CreateGALRINOR
' writes those settings back out, and closing deletes the downloaded files and removes the object
' from its connection.
Imports System
Imports System.Drawing.Printing
Imports System.Threading
Imports SEQUEL.Data
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Management

Partial Public Class frmCrystal2
    ''' <summary>
    ''' The border flag is kept only in this field. It starts True, is written to the GALRINOR file
    ''' as Y or N, and is cleared when a loaded file says "N".
    ''' </summary>
    Private mvarBorderShown As Boolean = True

    Const ERR_TITLE As String = "Client Report Viewer"

    ''' <summary>
    ''' Declared WithEvents so ascObject_RequestComplete receives the end of each data request; it
    ''' is set to Nothing when the form closes.
    ''' </summary>
    Public WithEvents ascobject As SEQUELobject
    ''' <summary>
    ''' The report opened by LoadReport or its two variants; PCReportDisplay, PCReportPrint,
    ''' PCReportExport and SetPCPrinter all work on whichever report was loaded last.
    ''' </summary>
    Public crxReport As ReportDocument
    ''' <summary>
    ''' When set, the first visibility change embeds this form into the dashboard's host control.
    ''' </summary>
    Public sequelDashboard As SequelDashboard

    ''' <summary>
    ''' Set True before a data request and cleared by ascObject_RequestComplete. The load methods
    ''' spin on it, so they continue only after that event has run.
    ''' </summary>
    Private bLoadingClientData As Boolean
    ''' <summary>
    ''' Path of the temporary copy of the report definition, when one was made; the FormClosed
    ''' handler deletes it.
    ''' </summary>
    Private sCopyFile As String = ""
    ''' <summary>
    ''' Set by the load methods when they fail and close the form. Callers test it right after
    ''' loading and return without touching the report.
    ''' </summary>
    Private mbLoadPrintPCFailed As Boolean

    ''' <summary>
    ''' True from loadForm until the FormClosed handler finishes.
    ''' </summary>
    Public isLoaded As Boolean
    Public inDashboard As Boolean
    Public tmpDashboard As cDashboard
    ''' <summary>
    ''' Passed to the dashboard when the form is embedded.
    ''' </summary>
    Public saveVarsInGALRINOR As Boolean
    ''' <summary>
    ''' Location string read by WindowLoad and handed to the window placement calls.
    ''' </summary>
    Private loc As String = ""
    ''' <summary>
    ''' Taken from the object's VPTfile in loadForm; a non-empty value means the window settings are
    ''' read from that file.
    ''' </summary>
    Private galrinorFileName As String = ""
    ''' <summary>
    ''' Suffix for section names, so with "2" the keys are read from section "Data2".
    ''' </summary>
    Private VPTobjN As String = ""
    ''' <summary>
    ''' Seconds from DateAndTime.Timer when a display or export began. A run time is the timer minus
    ''' this value, plus the query time.
    ''' </summary>
    Private runReportStartTime As Single

    ''' <summary>
    ''' Writes a DBF file that has a full header and field descriptors for the visible report
    ''' columns but zero records, so the report can open a table with no rows.
    ''' </summary>
    Private Sub CreateDBF(ByRef sqlObj As SEQUELobject)

        Dim i As Short
        Dim x As Short
        Dim slqCol As SEQUELcolumn
        Dim iFilenum As Short
        Dim iNumReportCols As Short
        Dim iRecLength As Short
        Dim iCharLength As Short
        Dim iCurrentPos As Short

        Dim mfilename As String = ""

        WherePush("frmCrystal2_CreateDBF")

        iFilenum = FreeFile()
        mfilename = sqlObj.ReportDataFile

        ' Binary mode writes over an existing file without shortening it, so the old file is
        ' removed first and no stale bytes remain after the new header.
        Call DeleteFile(mfilename)
        DebugPrint("frmCrystal2_CreateDBF: No data returned from view. Create empty DBF table.")

        'Purpose   : This routine was developed to build the basic 
        '            shell of a DBF file. Over time it was expanded
        '            to accommodate various types of Alpha, Numeric
        '            and Date fields which can be put into the DBF.
        FileOpen(iFilenum, mfilename, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        Try

        'the next section calculates the length of each data record and the 
        'number of fields that are in the report. The length of the data is
        'used in the file below to create the file.
        '*** calculate the record length needed for this table.
        'first count up the number of columns
        iNumReportCols = 0
        ' This loop and the descriptor loop below size fields by the same rule and must stay in
        ' step, because the header's record length must equal the sum of the field lengths plus
        ' one. Numeric types get one extra byte, other fields are capped at 255, and any precision
        ' adds one byte for the decimal point. Example: a packed field of length 7 with 2 decimals
        ' takes 9 bytes, and a 300-byte character field takes 255.
        For Each slqCol In sqlObj.ReportColumns
            ' Hidden columns are left out of both the length count and the field descriptors.
            If slqCol.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                iNumReportCols = iNumReportCols + 1
                Select Case slqCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                        iRecLength = iRecLength + 1 + slqCol.ColumnDataLength
                    Case Else
                        If slqCol.ColumnDataLength < 256 Then
                            iRecLength = iRecLength + slqCol.ColumnDataLength
                        Else
                            iRecLength = iRecLength + 255
                        End If
                End Select
                If slqCol.ColumnDataPrecision > 0 Then
                    iRecLength = iRecLength + 1
                End If
            End If
        Next
        ' One more byte for the deletion flag that starts every DBF record; with the two fields
        ' above, the total is 9 + 255 + 1 = 265.
        iRecLength = iRecLength + 1


        'In the DBF header, the client will need iNumReportCols X 32 characters 
        'which are defined in the next block of code. (11 was used to just to get 
        'the field names). These contain field name, their data type, size and 
        'decimal precision.
        '*** calculate the hdr length for this table.
        'need to save the begining of the db header.
        'the block should then have only the hdr record per DBA FILE STRUCTURE
        'So the position should equal of chars of data + 32 * NumCols+1
        iCharLength = (iNumReportCols * 32) + 33


        'Every DBF file should begin with 3 below. The next two characters in 
        'the header are the year and date that the file was created. In the next 
        'three, it puts in the month, day and year. Then the actual offset
        'of the first data record is put into the header (where actual data starts)
        'then the actual record length is put into the header.
        Dim WriteByte As Byte = 3
        ' Header byte 0 is the version marker 3, and bytes 1 to 3 hold the two-digit year, the
        ' month and the day.
        FilePut(iFilenum, WriteByte)
        FilePut(iFilenum, CByte(CShort(Now.ToString("yy"))))
        FilePut(iFilenum, CByte(Month(Now)))
        FilePut(iFilenum, CByte(DateAndTime.Day(Now)))

        'can put 0 filler except for position 12 and 13.
        For i = 4 To 7
            ' Bytes 4 to 7 are the record count, left at zero because the table has no rows.
            FilePut(iFilenum, CByte(0))
        Next

        ' Bytes 8 and 9 hold the header length, low byte first. The value 32 × columns + 33 is
        ' always odd, so it is never exactly 256. With 10 columns it is 353, written as 97 then 1;
        ' with 3 columns it is 129, written as 129 then 0.
        If iCharLength > 256 Then
            FilePut(iFilenum, CByte(iCharLength - (Int(iCharLength / 256) * 256)))
            FilePut(iFilenum, CByte(Int(iCharLength / 256)))

        Else
            FilePut(iFilenum, CByte(iCharLength))
            FilePut(iFilenum, CByte(0))

        End If

        ' Bytes 10 and 11 hold the record length the same way, so 265 is written as 9 then 1.
        If iRecLength > 255 Then
            FilePut(iFilenum, CByte(iRecLength - (Int(iRecLength / 256) * 256)))
            FilePut(iFilenum, CByte(Int(iRecLength / 256)))
        Else
            FilePut(iFilenum, CByte(iRecLength))
            FilePut(iFilenum, CByte(0))

        End If

        'can put 0 filler in and the begin putting fields descriptors back into the header via loop below.
        For i = 12 To 31
            ' Bytes 12 to 31 complete the 32-byte file header before the first field descriptor.
            FilePut(iFilenum, CByte(0))
        Next

        '*** build the hdr
        'using the column information, create the hdr record structure.
        x = 0
        ' Each visible column gets a 32-byte descriptor, in column order.
        For Each slqCol In sqlObj.ReportColumns
            If slqCol.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                ' The name is padded with zeros to ten characters, and the zero written after it
                ' closes the 11-byte name area; a six-character name gets four padding zeros plus
                ' that one.
                FilePut(iFilenum, slqCol.ColumnName, , False)
                If Len(slqCol.ColumnName) < 10 Then
                    x = 10 - Len(slqCol.ColumnName)
                    For i = 1 To x
                        FilePut(iFilenum, CByte(0))
                    Next i
                End If
                FilePut(iFilenum, CByte(0))
                'put data type
                Select Case slqCol.ColumnType
                    ' Numeric SQL types become DBF type N, dates become D, and every other type
                    ' becomes character type C.
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                        FilePut(iFilenum, "N", , False)
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_DATE
                        FilePut(iFilenum, "D", , False)
                    Case Else
                        FilePut(iFilenum, "C", , False)
                End Select

                'put 1's for length since every field now in the GALRINOR DBF (Date says its length should be 8)
                FilePut(iFilenum, CByte(1))
                ' Together with the byte written just above, these fill descriptor bytes 12 to 15.
                FilePut(iFilenum, CByte(0))
                FilePut(iFilenum, CByte(0))
                FilePut(iFilenum, CByte(0))
                'put in the length for each of the fields.
                'now putting field sizes into the DBF.
                'in order for FLOAT data to show up in CR, the change makes the DBF field 
                'size 1 longer than the SQL field size so there is a space between the numbers.
                'if the precision is also greater than zero we used need to add an extra one for the . (decimal point)
                Select Case slqCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED, SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT, SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY, SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED
                        iCurrentPos = slqCol.ColumnDataLength + 1
                    Case Else
                        If slqCol.ColumnDataLength < 256 Then
                            iCurrentPos = slqCol.ColumnDataLength
                        Else
                            iCurrentPos = 255
                        End If
                End Select
                If slqCol.ColumnDataPrecision > 0 Then
                    iCurrentPos = iCurrentPos + 1
                End If

                ' Field length goes at descriptor byte 16 and the decimal count at byte 17. The
                ' length uses the same rule as the record length, so the 7-digit packed field with
                ' 2 decimals is written as 9.
                FilePut(iFilenum, CByte(iCurrentPos))
                FilePut(iFilenum, CByte(slqCol.ColumnDataPrecision))

                ' Bytes 18 to 31 of the descriptor stay zero.
                For i = 18 To 31
                    FilePut(iFilenum, CByte(0))
                Next
            End If
        Next


        ' Byte 13 ends the field descriptor list; no records follow it.
        FilePut(iFilenum, CByte(13))
        Finally
            ' Closing in Finally releases the file number even when a write fails part way.
            FileClose(iFilenum)
        End Try
        slqCol = Nothing

        '*** finished with the dbf

        WherePop()
    End Sub

    ''' <summary>
    ''' Writes this window's settings into an INI-style GALRINOR file through the profile API.
    ''' objectNumber 0 gives sections "Data", "Function" and "Variables", while 3 gives "Data3",
    ''' "Function3" and "Variables3". The loc parameter hides the field of the same name.
    ''' </summary>
    Public Sub CreateGALRINOR(ByRef strFile As String, ByRef saveVars As Boolean, Optional ByRef objectNumber As Short = 0, Optional ByVal loc As String = "")

        Dim tmpValue As String = ""
        Dim strValue As String = ""
        Dim objNumStr As String = ""

        If objectNumber > 0 Then
            objNumStr = Trim(objectNumber)
        End If


        'save file name
        Dim tmpShort As Short = WritePrivateProfileString("Data" & objNumStr, "View", ascobject.ObjectSystem & "/" & ascobject.ObjectLibrary & "/" & ascobject.ObjectName, strFile)

        ' Only a repository connection also records the repository file.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
            tmpShort = WritePrivateProfileString("Data" & objNumStr, "RepositoryFile", ascobject.RepositoryFileGalrinor, strFile)
        End If

        'window position
        If Me.WindowState = FormWindowState.Maximized Then
            tmpValue = "0,0,0,0"
        Else
            If loc = "" Then
                ' A window that is not maximized stores left, top, width and height, each
                ' multiplied by 15, so Left 100 is saved as 1500. A maximized window stores all
                ' zeros, and a caller-supplied loc replaces the computed value.
                tmpValue = (15 * Me.Left) & "," & (15 * Me.Top) & "," & (15 * Me.Width) & "," & (15 * Me.Height)
            Else
                tmpValue = loc
            End If
        End If
        tmpShort = WritePrivateProfileString("Data" & objNumStr, "Location", tmpValue, strFile)

        If inDashboard Then
            ' Inside a dashboard, the window's stacking order is also stored under the same
            ' section.
            tmpDashboard.saveWindowOrder(Me.Handle.ToInt32, "Data" & objNumStr, strFile, True)
        End If

        'toolbar
        If Me.ToolbarShown Then
            tmpShort = WritePrivateProfileString("Data" & objNumStr, "ShowToolbar", "Y", strFile)
        Else
            tmpShort = WritePrivateProfileString("Data" & objNumStr, "ShowToolbar", "N", strFile)
        End If

        If Me.BorderShown Then
            tmpShort = WritePrivateProfileString("Data" & objNumStr, "ShowBorder", "Y", strFile)
        Else
            tmpShort = WritePrivateProfileString("Data" & objNumStr, "ShowBorder", "N", strFile)
        End If

        'write task type
        tmpShort = WritePrivateProfileString("Function" & objNumStr, "Option", "VIEW", strFile)

        'quiet mode
        strValue = ""
        ' Quiet-mode levels map to N, 1 and 2, and any other level maps to Y.
        Select Case msgLevel
            Case modCommon.Enum_QuietMode.Off
                strValue = "N"
            Case modCommon.Enum_QuietMode.Warnings
                strValue = "1"
            Case modCommon.Enum_QuietMode.Errors
                strValue = "2"
            Case Else
                strValue = "Y"
        End Select
        tmpShort = WritePrivateProfileString("Function" & objNumStr, "QuietMode", strValue, strFile)

        tmpValue = ""
        If saveVars Then
            For Each tmpVar As SEQUELvariable In ascobject.SEQUELvariables
                tmpValue = tmpVar.VariableValue
                ' A value beginning with a double or single quote is wrapped in double quotes, so
                ' 'ABC' is stored as "'ABC'". The profile API removes one enclosing pair of quotes
                ' when reading, and the wrapping keeps the value's own quotes. Appending a space
                ' first lets the test work on an empty value.
                If Strings.Left(tmpValue & " ", 1) = """" Or Strings.Left(tmpValue & " ", 1) = "'" Then
                    tmpValue = """" & tmpValue & """"
                End If
                ' The key drops the first character of the variable name, so "&CUST" is stored
                ' under key "CUST".
                tmpShort = WritePrivateProfileString("Variables" & objNumStr, Mid(tmpVar.VariableName, 2), tmpValue, strFile)
            Next tmpVar
        End If

    End Sub

    ''' <summary>
    ''' Returns the alternate column name when it has any characters, otherwise the column name.
    ''' </summary>
    Private Function DBColName(ByVal rptCol As SEQUELcolumn) As String
        With rptCol
            If Len(.ColumnAltName) > 0 Then
                DBColName = .ColumnAltName
            Else
                DBColName = .ColumnName
            End If
        End With
    End Function

    ''' <summary>
    ''' Saves this window as a GALRINOR file at a path the user picks. The file is built as a
    ''' temporary file and then renamed onto the chosen path, so the old file is replaced only once
    ''' the new one is complete.
    ''' </summary>
    Private Sub FileSaveWDef()

        Dim bSaveVariableValues As Boolean
        Dim strGalrinorFile As String = ""

        On Error GoTo Err_miSaveW
        If ascobject.SEQUELvariables.count > 0 Then
            Dim iRet As Short
            ' OkCancel (1) plus AbortRetryIgnore (2) makes 3, the Yes/No/Cancel button set, which
            ' is why the result is tested for Yes, No and Cancel. With no variables the question
            ' is skipped and no values are saved.
            iRet = safeMsgBox("Do you want to save the variable values with the definition?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Save Windows Definitions", Nothing, Nothing, Enum_msgType.StatusMsg)
            Select Case iRet
                Case MsgBoxResult.Cancel : Exit Sub
                Case MsgBoxResult.Yes : bSaveVariableValues = True
                Case MsgBoxResult.No : bSaveVariableValues = False
            End Select
        End If

        Dim sf As New SaveFileDialog

        With sf
            .FileName = ascobject.ObjectName & ".galrinor"
            .Filter = "ViewPoint file (*.galrinor)|*.GALRINOR"
        End With

        If sf.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If

        CursorWait()
        Dim ret As Short
        Dim sPath As String = sf.FileName
        Dim i As Short

        'parse out the path
        i = 1
        ' Advances i past each backslash in turn. For "C:\a\b.g" it goes 1, 4, 6 and stops with i
        ' at the start of the file name.
        Do
            ret = InStr(Mid(sPath, i), "\")
            i = i + ret
        Loop Until ret = 0

        'put the file in the VP temp dir
        strGalrinorFile = CreateTempFile("GSP")

        DeleteFile(strGalrinorFile)
        ' Variable values are written only when the user answered Yes.
        CreateGALRINOR(strGalrinorFile, bSaveVariableValues)

        'remove the end of task section
        ret = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, vbNullString)

        ' The target is deleted first because Rename fails when the destination already exists.
        DeleteFile(sf.FileName)
        Rename(strGalrinorFile, sf.FileName)

        CursorReset(False)

Exit_miSaveW:
        Exit Sub

Err_miSaveW:
        ' Error 53 resumes at the statement after the one that failed. Other errors below 32000
        ' are shown in a message box, and every path resets the cursor.
        If ((Err.Number <> 0) And (Err.Number < 32000)) Then
            Select Case Err.Number
                Case 53 : Resume Next
            End Select
            safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, Enum_msgType.ErrorMsg)
        End If
        CursorReset(False)
        GoTo Exit_miSaveW

    End Sub

    ''' <summary>
    ''' Writes each report field name and then each SQL column name to the debug log, one line per
    ''' name.
    ''' </summary>
    Private Sub LogCROFields(ByVal crxCols As StringCollection, ByVal sqlCols As StringCollection)
        Dim var As Object
        For Each var In crxCols
            DebugPrint("LogCROFields - CRO " & var)
        Next
        For Each var In sqlCols
            DebugPrint("LogCROFields - SQL " & var)
        Next
    End Sub

    ''' <summary>
    ''' Shows the report in this form's viewer after LoadReport has fetched the data and definition.
    ''' An error is shown to the user, and the form stays open.
    ''' </summary>
    Public Sub PCReportDisplay()
        ' Timing starts here; FormActivate turns it into the object's run time the first time the
        ' form is shown.
        runReportStartTime = DateAndTime.Timer

        WherePush("frmCrystal2_PCReportDisplay")

        Try

            SetTitle()

            'display errors on caller's screen
            Call LoadReport()
            ' LoadReport has already reported the failure and closed the form.
            If mbLoadPrintPCFailed Then
                WherePop()
                Exit Sub
            End If

            'crxReport is global
            SetWhat("assign crxReport to CRViewer")

            With crViewer

                'pass variables
                For Each var As SEQUELvariable In ascobject.SEQUELvariables
                    With var
                        ' Every formula field whose name matches a variable receives the
                        ' variable's value, so the report can show the values the user entered.
                        For Each crxVar As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinition In crxReport.DataDefinition.FormulaFields
                            ' A field that rejects the value is logged and skipped, and the
                            ' remaining fields are still set.
                            Try
                                ' Names are matched without regard to case. The value is quoted
                                ' with single quotes for *SEQUEL syntax on a database other than
                                ' *LOCALSYS, and with double quotes otherwise; a quote of that kind in
                                ' the value is doubled, so the value stays one string.
                                If StrComp(.VariableName, crxVar.Name, CompareMethod.Text) = 0 Then
                                    If ascobject.Syntax = "*SEQUEL" And ascobject.DataBase <> "*LOCALSYS" Then
                                        crxVar.Text = "'" & z_FixQuotes(.VariableValue) & "'"
                                    Else
                                        crxVar.Text = """" & Replace(.VariableValue, """", """""") & """"
                                    End If
                                End If
                            Catch ex As Exception
                                DebugPrint("Unable to set Formula Field (" & crxVar.Name & ") value to " & .VariableValue)
                            End Try
                        Next crxVar
                    End With
                Next var

                .DisplayBackgroundEdge = True
                .BorderStyle = BorderStyle.Fixed3D
                .ShowCloseButton = False
                .DisplayToolbar = True
                .ShowCloseButton = False
                .EnableDrillDown = True
                .ShowExportButton = True
                ' Refresh stays off and is set again after Refresh(), and the parameter panel and
                ' refresh buttons are hidden, so the report shows only the data loaded above.
                .EnableRefresh = False
                .ShowParameterPanelButton = False
                .ShowRefreshButton = False
                .ReportSource = crxReport
                .Refresh()
                .EnableRefresh = False
                .Show()
                .Zoom(1)
            End With

            ' A window opened from a GALRINOR file takes its position, toolbar and border from
            ' that file.
            If Len(galrinorFileName) > 0 Then
                Me.GALRINORFileLoad()
            End If

            'This is only needed for PC Concurrent Clients (fDesign = "")
            If Me.inDashboard Then

                ' An object loaded from a GALRINOR file was already added to the dashboard in
                ' WindowLoad. Only objects without one are added here, with no section and order
                ' 0.
                If Len(galrinorFileName) = 0 Then
                    Me.tmpDashboard.addObject(Me, Me.Handle.ToInt32, "", 0, 0)
                End If

                ' A one-millisecond timer shows the window through tmrShowMe_Tick once this method
                ' has returned.
                Me.tmrShowMe.Tag = "Data" & VPTobjN
                Me.tmrShowMe.Interval = 1
                Me.tmrShowMe.Enabled = True
            End If

            CursorReset(True)
            DebugPrint("Client Report loaded and ready to display")

            WherePop()
        Catch ex As Exception
            CursorReset(True)
            DebugPrint("Error in PCReportDisplay")
            DebugPrint(ex.Message)
            Call DisplayErrMsg(9999, ex.Message, "Error in PCReportDisplay", False)
            WherePop()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the report and exports it to sFile in the format named by sType, or by the file
    ''' extension when sType is empty. The form closes in every case, and True is returned only
    ''' after a successful export.
    ''' </summary>
    Public Function PCReportExport(ByVal sFile As String, ByVal sType As String) As Boolean

        Dim sDir As String = ""
        Dim sExportHTML As String = ""
        Dim sExportXLS As String = ""

        WherePush("frmCrystal2_PCReportExport")

        Try
            runReportStartTime = DateAndTime.Timer

            ' With the default "4", HTML exports as HTML 4.0, and with "8", Excel exports in full
            ' Excel format. Any other value stored in the registry picks HTML 3.2 or record-only
            ' Excel.
            sExportHTML = "4"
            sExportXLS = "8"

            '---- Get Values from the Registry
            sExportHTML = CStr(If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & ascobject.ObjectSystem, "CRExportHTML", sExportHTML), sExportHTML))
            sExportXLS = CStr(If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & ascobject.ObjectSystem, "CRExportXLS", sExportXLS), sExportXLS))

            '---- Add nl to filename
            sFile = Replace(sFile, "/", "\") & ""
            ' After slashes become backslashes, a bare file name with no backslash is placed in a
            ' subfolder of the user's temp directory.
            If InStr(1, sFile, "\") = 0 Then
                sDir = My.Computer.FileSystem.SpecialDirectories.Temp()
                sFile = My.Computer.FileSystem.CombinePath(sDir, "ViewPoint\" & sFile)
            End If


            Dim tmpOpts As DiskFileDestinationOptions

            tmpOpts = New DiskFileDestinationOptions()

            With ascobject
                Call LoadReport()
                ' LoadReport has already closed the form, so no export is tried.
                If mbLoadPrintPCFailed Then
                    WherePop()
                    PCReportExport = False
                    Exit Function
                End If

                With crxReport.ExportOptions
                    SetWhat("set .DestinationType = crEDTDiskFile")
                    .ExportDestinationType = ExportDestinationType.DiskFile

                    SetWhat("set .DiskFileName = " & sFile)
                    tmpOpts.DiskFileName = sFile
                    .ExportDestinationOptions = tmpOpts
                    Dim sName As String = ""

                    Dim crxOptions As ExportOptions = crxReport.ExportOptions

                    ' With no type given, "sales.pdf" gives "*pdf", which the Select below matches
                    ' in upper case. A name with no dot leaves the type empty, and the report is
                    ' exported as text.
                    If Len(sType) = 0 Then
                        sName = StripOffPath(sFile)
                        If InStrRev(sName, ".") > 0 Then
                            sType = "*" & Mid(sName, InStrRev(sName, ".") + 1)
                        End If
                    End If

                    Select Case UCase(sType)
                        Case "*TEXT", "*TXT"
                            SetWhat("set ExportOptions.FormatType = crEFTText")
                            crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Text
                        Case "*RTF"
                            SetWhat("set ExportOptions.FormatType = crEFTExactRichText")
                            crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.RichText
                        Case "*HTML"
                            If sExportHTML = "4" Then
                                SetWhat("set ExportOptions.FormatType = crEFTHTML40")
                                crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.HTML40

                            Else
                                SetWhat("set ExportOptions.FormatType = crEFTHTML32Standard")
                                crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.HTML32

                            End If

                            Dim tmpHTMLOpt As New HTMLFormatOptions()
                            tmpHTMLOpt.HTMLEnableSeparatedPages = False

                            SetWhat("ExportOptions.HTMLFileName = " & sFile)
                            tmpHTMLOpt.HTMLFileName = sFile

                            tmpHTMLOpt.HTMLHasPageNavigator = False

                            ' HTML export also receives the folder as its disk file name, with
                            ' separate pages and the page navigator turned off.
                            sDir = StripOffFileName(sFile)
                            SetWhat("set ExportOptions.DiskFileName = " & sDir)
                            tmpOpts.DiskFileName = sDir

                            crxOptions.ExportDestinationOptions = tmpOpts
                            crxOptions.FormatOptions = tmpHTMLOpt
                        Case "*PDF"
                            SetWhat("set ExportOptions.FormatType = crEFTPortableDocFormat")
                            crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        Case "*XLS"
                            If sExportXLS = "8" Then
                                SetWhat("set ExportOptions.FormatType = crEFTExcel97")
                                crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Excel

                            Else
                                SetWhat("set ExportOptions.FormatType = crEFTExcelDataOnly")
                                crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.ExcelRecord

                            End If

                            Dim tmpXLSOpt As New ExcelFormatOptions()
                            tmpXLSOpt.ShowGridLines = True
                            crxOptions.FormatOptions = tmpXLSOpt
                        Case "*RPT"
                            SetWhat("set ExportOptions.FormatType = crEFTCrystalReport")
                            crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.CrystalReport
                        ' Any unrecognised type is exported as plain text.
                        Case Else
                            SetWhat("set ExportOptions.FormatType = crEFTText")
                            crxReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Text
                    End Select

                End With
            End With

        Catch ex As Exception
            ' A failure while preparing the options closes the form and returns False.
            DebugPrint("Error in frmCrystal2.PCReportExport - before crxReport.ExportToDisk")
            DebugPrint(ex.Message)
            Call ShowProcessing(False, 0, 0)
            WherePop()
            Me.Close()
            PCReportExport = False
            Exit Function
        End Try

        SetWhat("crxReport.Export as type " & UCase(sType) & " to " & sFile)
        Try
            ' Export uses the format chosen above and always writes to sFile.
            crxReport.ExportToDisk(crxReport.ExportOptions.ExportFormatType, sFile)   'ExportToDisk
            DebugPrint("crxReport.Export as type " & UCase(sType) & " to " & sFile & " complete")
        Catch ex As Exception
            DebugPrint("Error in frmCrystal2.PCReportExport - at crxReport.ExportToDisk")
            DebugPrint(ex.Message)
            Call ShowProcessing(False, 0, 0)
            WherePop()
            Me.Close()
            PCReportExport = False
            Exit Function
        End Try
        WherePop()

        CursorReset(True)

        ' Run time is the object's query time plus the seconds spent here; with 2.5 s of query
        ' time and an export from timer 100.0 to 103.0, it is 5.5.
        ascobject.ObjectRunTime_First = ascobject.QueryTime + (DateAndTime.Timer - runReportStartTime)
        ascobject.ObjectRunTime_Finish = ascobject.ObjectRunTime_First

        Call ShowProcessing(False, 0, 0)
        Me.Close()
        Return True

    End Function

    ''' <summary>
    ''' Downloads the report data and definition, opens the definition, and points its data tables,
    ''' and those of its subreports, at the downloaded data file. When sFileName is given, the
    ''' report opens a copy of the definition instead of the original.
    ''' </summary>
    Private Sub LoadReport(Optional ByVal sFileName As String = Nothing)

        Dim tmpString As String = ""

        mbLoadPrintPCFailed = False

        WherePush("frmCrystal2_PCReportLoad")

        Try

            bLoadingClientData = True
            sCopyFile = Nothing

            Dim sDefFile As String = ""

            With ascobject
                ' MaxRecords is set to 0 before the data request is made.
                .MaxRecords = 0

                SetWhat("load CR data for object " & .ObjectID & " to " & .ReportDataFile)

                Dim tRunCheck2 As Date = Now

                ' The request completes asynchronously. The loop pumps messages until
                ' ascObject_RequestComplete clears bLoadingClientData, sleeping 1 ms per pass.
                .LoadClientReportdata(1)

                Do
                    Sleep(1)
                    Application.DoEvents()
                Loop While bLoadingClientData

                Dim tEnd2 As System.TimeSpan = Now.Subtract(tRunCheck2)
                DebugPrint("frmCrystal2_PCReportLoad: time to load data " & String.Format("{0:00}:{1:00}:{2:00}", CInt(tEnd2.TotalHours), CInt(tEnd2.TotalMinutes) Mod 60, CInt(tEnd2.TotalSeconds) Mod 60))

                ' An empty data file ends the load with error 1001. A request that returned no
                ' rows still passes, because the DBF written by CreateDBF has a header.
                If CInt(FileLen(.ReportDataFile)) = 0 Then
                    Err.Raise(1001, , "No view data was returned from the System i.")
                End If

                ' A report started from the designer already has its definition, so the definition
                ' is fetched only in other cases.
                If gbFromDesign = False Then

                    SetWhat("load CR DEF for object " & .ObjectID & " to " & .ReportDefFile)
                    .LoadClientReportDef()

                End If

                If Len(sFileName) > 0 Then
                    SetWhat("create new rpt file name: " & sFileName)
                    ' The copy sits in the definition's folder with a .tmp extension and is
                    ' remembered in sCopyFile, so the FormClosed handler deletes it.
                    sDefFile = StripOffFileName(.ReportDefFile) & StripOffFileExt(sFileName) & ".tmp"
                    DeleteFile(sDefFile)

                    SetWhat("copy the CR DEF to " & sDefFile)
                    FileCopy(.ReportDefFile, sDefFile)
                    sCopyFile = sDefFile

                Else

                    'just use the name that is returned
                    sDefFile = .ReportDefFile

                End If

                crxReport = Nothing

                SetWhat("set crxReport to CR DEF " & sDefFile)
                ' A failure to create or open the report is shown in a message box, and the load
                ' carries on to the steps below.
                Try
                    crxReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at New ReportDocument{0}{1}", vbCrLf, ex.Message))
                End Try

                Try
                    crxReport.Load(sDefFile, OpenReportMethod.OpenReportByDefault)
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at crxReport.Load{0}{1}", vbCrLf, ex.Message))
                End Try


                'set data
                SetWhat("set data in ascObject " & .ObjectID & " " & .ReportDataFile & " to crxReport table")
                Try
                    ' Table 0 is pointed at the data file first, and any error is ignored. Then
                    ' every table and subreport table whose location starts with "DBF" is pointed
                    ' there too.
                    crxReport.Database.Tables(0).Location = .ReportDataFile
                Catch ex As Exception
                End Try

                If crxReport.Database.Tables.Count > 0 Then
                    Dim crxTbl As CrystalDecisions.CrystalReports.Engine.Table
                    Dim subTbl As CrystalDecisions.CrystalReports.Engine.Table

                    For Each crxTbl In crxReport.Database.Tables
                        If crxTbl.Location.StartsWith("DBF") Then
                            crxTbl.Location = .ReportDataFile
                        End If
                    Next crxTbl

                    For Each subReport As CrystalDecisions.CrystalReports.Engine.ReportDocument In crxReport.Subreports
                        For Each subTbl In subReport.Database.Tables
                            If subTbl.Location.StartsWith("DBF") Then
                                subTbl.Location = .ReportDataFile
                            End If
                        Next
                    Next
                End If

                SetWhat("verify database driver used in ascObject " & ascobject.ObjectID & " Current dll is: " & tmpString)
                crViewer.ReportSource = crxReport

            End With

            ' The printer is set only after the report is loaded, because SetPCPrinter reads and
            ' changes crxReport's print options.
            SetPCPrinter()

            CursorReset(True)
            WherePop()


        Catch ex As Exception
            ' Any failure is shown, marked as failed for the caller, and closes the form.
            CursorReset(True)
            Call DisplayErrMsg(0, ex.Message, ERR_TITLE, True, ascobject.ObjectSystem)
            WherePop()
            mbLoadPrintPCFailed = True
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a report whose data is stored in its own definition, so no data is downloaded and no
    ''' table is repointed. The definition's type decides the path: a CRO report continues here, a
    ''' missing one raises an error, and a DBF report is handed to LoadReportDbfData.
    ''' </summary>
    Private Sub LoadReportWithEmbeddedData(Optional ByVal sFileName As String = Nothing)

        Dim iReportType As Integer
        mbLoadPrintPCFailed = False
        WherePush("frmCrystal2_PCReportLoad")

        Try

            bLoadingClientData = True
            sCopyFile = Nothing

            Dim sDefFile As String = ""

            With ascobject
                .MaxRecords = 0

                ' When the report was started from the designer, the type is not checked and the
                ' existing definition is used.
                If gbFromDesign = False Then

                    SetWhat("load CR DEF for object " & .ObjectID & " to " & .ReportDefFile)
                    iReportType = .LoadClientReportDef()

                    Select Case iReportType
                        Case ReportTypes.CRO_REPORT
                            'carry on
                        Case ReportTypes.CRO_NOT_FOUND
                            ' The raised error reaches the Catch below, which shows it, marks the
                            ' failure and closes the form.
                            Err.Raise(-2147221503, "Error loading CRO report")
                        Case ReportTypes.DBF
                            ' The definition is already fetched at this point, which is why
                            ' LoadReportDbfData does not fetch it again.
                            Call LoadReportDbfData()
                            Exit Sub
                    End Select

                End If

                If Len(sFileName) > 0 Then
                    SetWhat("create new rpt file name: " & sFileName)
                    sDefFile = StripOffFileName(.ReportDefFile) & StripOffFileExt(sFileName) & ".tmp"
                    DeleteFile(sDefFile)

                    SetWhat("copy the CR DEF to " & sDefFile)
                    FileCopy(.ReportDefFile, sDefFile)
                    sCopyFile = sDefFile

                Else

                    'just use the name that is returned
                    sDefFile = .ReportDefFile

                End If

                crxReport = Nothing

                SetWhat("set crxReport to CR DEF " & sDefFile)
                Try
                    crxReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at New ReportDocument{0}{1}", vbCrLf, ex.Message))
                End Try

                Try
                    crxReport.Load(sDefFile, OpenReportMethod.OpenReportByDefault)
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at crxReport.Load{0}{1}", vbCrLf, ex.Message))
                End Try


                crViewer.ReportSource = crxReport

            End With

            SetPCPrinter()

            CursorReset(True)
            WherePop()


        Catch ex As Exception
            CursorReset(True)
            Call DisplayErrMsg(0, ex.Message, ERR_TITLE, True, ascobject.ObjectSystem)
            WherePop()
            mbLoadPrintPCFailed = True
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as LoadReport except that it does not fetch the definition, because
    ''' LoadReportWithEmbeddedData has already done so before calling it.
    ''' </summary>
    Private Sub LoadReportDbfData(Optional ByVal sFileName As String = Nothing)

        DebugPrint("Using old method to get Client Report data as a dbf file")


        Dim tmpString As String = ""

        mbLoadPrintPCFailed = False

        WherePush("frmCrystal2_LoadReportDbfData")

        Try

            bLoadingClientData = True
            sCopyFile = Nothing

            Dim sDefFile As String = ""

            With ascobject
                .MaxRecords = 0

                SetWhat("load CR data for object " & .ObjectID & " to " & .ReportDataFile)

                Dim tRunCheck2 As Date = Now

                ' Waits for ascObject_RequestComplete in the same way as LoadReport.
                .LoadClientReportdata(1)

                Do
                    Sleep(1)
                    Application.DoEvents()
                Loop While bLoadingClientData

                Dim tEnd2 As System.TimeSpan = Now.Subtract(tRunCheck2)
                DebugPrint("frmCrystal2_LoadReportDbfData: time to load data " & String.Format("{0:00}:{1:00}:{2:00}", CInt(tEnd2.TotalHours), CInt(tEnd2.TotalMinutes) Mod 60, CInt(tEnd2.TotalSeconds) Mod 60))

                ' A data file with no bytes ends the load; an empty table from CreateDBF still
                ' passes.
                If CInt(FileLen(.ReportDataFile)) = 0 Then
                    Err.Raise(1001, , "No view data was returned from the System i.")
                End If

                If Len(sFileName) > 0 Then
                    SetWhat("create new rpt file name: " & sFileName)
                    sDefFile = StripOffFileName(.ReportDefFile) & StripOffFileExt(sFileName) & ".tmp"
                    DeleteFile(sDefFile)

                    SetWhat("copy the CR DEF to " & sDefFile)
                    FileCopy(.ReportDefFile, sDefFile)
                    sCopyFile = sDefFile

                Else

                    'just use the name that is returned
                    sDefFile = .ReportDefFile

                End If

                crxReport = Nothing

                SetWhat("set crxReport to CR DEF " & sDefFile)
                Try
                    crxReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at New ReportDocument{0}{1}", vbCrLf, ex.Message))
                End Try

                Try
                    crxReport.Load(sDefFile, OpenReportMethod.OpenReportByDefault)
                Catch ex As Exception
                    MessageBox.Show(String.Format("Error at crxReport.Load{0}{1}", vbCrLf, ex.Message))
                End Try


                'set data
                SetWhat("set data in ascObject " & .ObjectID & " " & .ReportDataFile & " to crxReport table")
                Try
                    crxReport.Database.Tables(0).Location = .ReportDataFile
                Catch ex As Exception
                End Try

                If crxReport.Database.Tables.Count > 0 Then
                    Dim crxTbl As CrystalDecisions.CrystalReports.Engine.Table
                    Dim subTbl As CrystalDecisions.CrystalReports.Engine.Table

                    For Each crxTbl In crxReport.Database.Tables
                        If crxTbl.Location.StartsWith("DBF") Then
                            crxTbl.Location = .ReportDataFile
                        End If
                    Next crxTbl

                    For Each subReport As CrystalDecisions.CrystalReports.Engine.ReportDocument In crxReport.Subreports
                        For Each subTbl In subReport.Database.Tables
                            If subTbl.Location.StartsWith("DBF") Then
                                subTbl.Location = .ReportDataFile
                            End If
                        Next
                    Next
                End If


                SetWhat("verify database driver used in ascObject " & ascobject.ObjectID & " Current dll is: " & tmpString)
                crViewer.ReportSource = crxReport

            End With

            SetPCPrinter()

            CursorReset(True)
            WherePop()


        Catch ex As Exception
            CursorReset(True)
            Call DisplayErrMsg(0, ex.Message, ERR_TITLE, True, ascobject.ObjectSystem)
            WherePop()
            mbLoadPrintPCFailed = True
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the report and prints it, then closes the form whether or not printing worked.
    ''' </summary>
    Public Sub PCReportPrint(ByVal bPromptUser As Boolean)
        WherePush("frmCrystal2_PCReportPrint")

        On Error GoTo Err_handler

        Call LoadReport()
        If mbLoadPrintPCFailed Then
            WherePop()
            Exit Sub
        End If

        SetWhat("crxReport.PrintOut")
        With crxReport

            ' With a prompt, printing goes through the viewer's print dialog. Otherwise one
            ' uncollated copy goes straight to the printer chosen by SetPCPrinter.
            If bPromptUser Then
                crViewer.PrintReport()
            Else
                Call .PrintToPrinter(1, False, -1, -1)
            End If
        End With

        WherePop()
        CursorReset(True)

Exit_handler:
        Me.Close()
        Exit Sub

' An error is shown together with the job log for the object's system, and then the form closes.
Err_handler:

        CursorReset(True)
        Call DisplayErrMsg(Err.Number, Err.Description, ERR_TITLE, True, ascobject.ObjectSystem)
        WherePop()
        GoTo Exit_handler

    End Sub

    ''' <summary>
    ''' Builds a three-line column heading from up to three heading lines and pads it at the top
    ''' with empty lines, so every heading ends on the same line. Heading1 "Qty" alone gives two
    ''' line breaks then "Qty". "Unit" and "Price" give one break, then "Unit", a break and "Price".
    ''' A heading that is all blank uses the display name and is padded as one line.
    ''' </summary>
    Private Function PCReportHeading(ByVal sqlCol As SEQUELcolumn) As String

        Dim sTmp As String = ""
        Dim s As String = ""
        Dim justHeads As Short = 1

        With sqlCol

            sTmp = .ColumnHeading1
            s = Trim(.ColumnHeading2)
            If Len(s) > 0 Then
                sTmp = sTmp & vbCrLf & s
                justHeads = justHeads + 1
            End If
            s = Trim(.ColumnHeading3)
            If Len(s) > 0 Then
                sTmp = sTmp & vbCrLf & s
                justHeads = justHeads + 1
            End If
            If Len(Trim(sTmp)) = 0 Then
                sTmp = .ColumnDisplayName
            End If

            If justHeads = 1 Then
                sTmp = vbCrLf & vbCrLf & sTmp
            End If
            If justHeads = 2 Then
                sTmp = vbCrLf & sTmp
            End If

            Return sTmp
        End With

    End Function

    Private Sub PrintReport()

        ' Printing goes ahead only when PrinterIsInstalled reports a printer.
        If PrinterIsInstalled(True) Then
            crViewer.PrintReport()
        End If
    End Sub

    Private Sub SetTitle()

        Dim repName As String = ""
        Dim sTitle As String = ""

        sTitle = ascobject.ObjectText
        repName = String.Format("{0}/{1}", ascobject.ObjectLibrary, ascobject.ObjectName)

        'bug #538 text title of .ObjectText is displaying
        'IBM .text property instead of the .name property when
        'both exists.
        If Len(sTitle) = 0 Then
            ' With both the library and the name empty, repName is just "/", which produces the
            ' untitled text.
            If repName = "/" Then
                sTitle = "Untitled Client Report"
            Else
                sTitle = String.Format("{0} - Client Report", repName)
            End If
        End If

        Me.Text = sTitle

    End Sub

    ''' <summary>
    ''' Moves the report to a PC printer while keeping the report's paper size and source. "Default"
    ''' means the system default printer, a printer named in the program parameters overrides either
    ''' choice, and the printer is found in WMI's Win32_Printer list.
    ''' </summary>
    Private Sub SetPCPrinter(Optional ByVal sPrinter As String = "Default")

        Dim sPrinterName As String

        Try
            modViewPoint.DebugPrint("frmCrystal2_SetPCPrinter - start")

            sPrinterName = ""
            Dim paperOrg As Long
            Dim jobPaperOrg As Long
            Dim jobPaperSize As Long
            Dim jobPaperSource As Long

            Dim settingsOrg As New PrinterSettings

            modViewPoint.WherePush("frmCrystal2_SetPCPrinter")
            With crxReport
                ' The current settings are read first so they can be put back after the printer
                ' changes.
                paperOrg = .PrintOptions.PaperOrientation
                jobPaperSize = .PrintOptions.PaperSize
                jobPaperSource = .PrintOptions.PaperSource
                modViewPoint.SetWhat("display original printer: " & .PrintOptions.PrinterName & ", Orientation: " & paperOrg & ", Source: " & jobPaperSource & ", Size: " & jobPaperSize)
            End With

            If sPrinter = "Default" Then
                Try
                    Try
                        ' A new PrinterSettings names the system default printer; if reading it
                        ' fails, the name is left empty and nothing is changed.
                        sPrinter = settingsOrg.PrinterName
                    Catch ex As Exception
                        sPrinter = ""
                    End Try
                Finally
                    settingsOrg = Nothing
                End Try
            End If

            'allow users to override default printer by specifying a printer on the program parameters.
            If Not String.IsNullOrEmpty(ParseParameters.gsPCPrinter) Then
                sPrinter = ParseParameters.gsPCPrinter
            End If

            ' Nothing changes when no printer name is known or the report already uses that
            ' printer.
            If Not String.IsNullOrEmpty(sPrinter) AndAlso (sPrinter <> crxReport.PrintOptions.PrinterName) Then

                Dim query As New SelectQuery("Win32_Printer")
                Dim searcher As New ManagementObjectSearcher(query)

                Try
                    modViewPoint.SetWhat("attempting to set printer to: " & sPrinter)
                    For Each printer As ManagementObject In searcher.Get()
                        ' Matching is by substring, and the first listed printer whose name
                        ' contains the text wins, so "Laser" would pick "Office Laser 2".
                        If (printer("Name").ToString.Contains(sPrinter)) Then
                            sPrinterName = printer("Name").ToString
                            Dim driverName As String = printer("DriverName").ToString
                            Dim portName As String = printer("PortName").ToString
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    ' A failed printer query leaves the report's printer as it was.
                    modViewPoint.DebugPrint("frmCrystal2_SetToDftPrinter find default error: " & ex.Message)
                    modViewPoint.WherePop()
                    Exit Sub
                Finally
                    query = Nothing
                    searcher = Nothing
                End Try

                Try

                    modViewPoint.SetWhat("set printer to " & sPrinterName)
                    With crxReport

                        ' A name with no match is only logged, and the report keeps its printer.
                        If sPrinterName.Length > 0 Then
                            .PrintOptions.PrinterName = sPrinterName
                        Else
                            modViewPoint.DebugPrint("Requested printer " & sPrinter & " not found on pc.")
                        End If

                        ' The paper size and source read at the start are applied again, so the
                        ' report's own values stay in force after the switch.
                        .PrintOptions.PaperSize = jobPaperSize
                        .PrintOptions.PaperSource = jobPaperSource
                        modViewPoint.SetWhat("display default printer: " & sPrinterName & ", Orientation: " & .PrintOptions.PaperOrientation & ", Source: " & .PrintOptions.PaperSource & ", Size: " & .PrintOptions.PaperSize)

                    End With

                Catch ex As Exception
                    modViewPoint.DebugPrint("frmCrystal2_SetPCPrinter printer settings error: " & ex.Message)
                End Try

            End If

            modViewPoint.DebugPrint("frmCrystal2_SetPCPrinter - end")
            modViewPoint.WherePop()

        Catch ex As Exception
            modViewPoint.DebugPrint("frmCrystal2_SetPCPrinter error occurred: " & ex.Message)
            modViewPoint.WherePop()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the object attributes dialog with a tab set chosen by object type: 4 for client and
    ''' host reports, 2 for tables, 0 for unknown and 1 for the rest. A non-zero tmpCOMhWnd makes
    ''' that window the dialog's owner.
    ''' </summary>
    Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)

        CursorWait()

        Dim frm As New ViewPoint.frmObjAtr

        With frm
            .atrViewObj = ascobject
            .mbExplorerAttributes = False

            Select Case ascobject.ObjectType
                Case SEQUELobject.ObjectTypeEnum.ClientReport, SEQUELobject.ObjectTypeEnum.HostReport
                    .showtabs = 4
                Case SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.ClientTable
                    .showtabs = 2
                Case SEQUELobject.ObjectTypeEnum.Unknown
                    .showtabs = 0
                Case Else
                    .showtabs = 1
            End Select

            If tmpCOMhWnd = 0 Then
                .ShowDialog(Me)
            Else
                .ShowDialog(New WindowWrapper(tmpCOMhWnd))
                If tmpCOMhWnd <> 0 Then
                    Const WM_NCACTIVATE As Integer = &H86
                    Dim tmpRet As Long
                    ' After the dialog closes, WM_NCACTIVATE with a non-zero wParam makes the
                    ' owner window draw its frame as active again.
                    Call SendMessage(tmpCOMhWnd, WM_NCACTIVATE, -1, tmpRet)
                End If
            End If

            Me.BringToFront()

        End With
    End Sub

    ''' <summary>
    ''' Places the window through WindowLoad, then applies the toolbar and border flags from this
    ''' object's section. Only a value of "N" changes anything, and a missing key keeps the current
    ''' state.
    ''' </summary>
    Public Sub GALRINORFileLoad()

        Call WindowLoad()

        Dim cr As String = ""
        Dim strValue As String = ""
        Dim iRetLong As Integer
        cr = Space(2)
        'set toolbar
        iRetLong = GetPrivateProfileString("Data" & VPTobjN, "ShowToolbar", "", cr, 2, galrinorFileName)
        If iRetLong > 0 Then
            strValue = UCase(Strings.Left(cr, iRetLong))
            If strValue = "N" Then
                Me.ToolbarShown = False
            End If
        End If

        'set border
        cr = Space(2)
        iRetLong = GetPrivateProfileString("Data" & VPTobjN, "ShowBorder", "", cr, 2, galrinorFileName)
        If iRetLong > 0 Then
            strValue = UCase(Strings.Left(cr, iRetLong))
            If strValue = "N" Then
                Me.BorderShown = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads Location, Order and LoadOrder from ParseParameters.galrinorFile, and the Dashboard section
    ''' from galrinorFileName. Returns False when no Location is stored.
    ''' </summary>
    Private Function WindowLoad() As Boolean

        Dim cr As String = ""
        Dim iRetLong As Integer
        Dim order As Short
        Dim loadOrder As Short

        ' A 30-character buffer returns at most 29 characters of each value.
        cr = Space(30)

        'get width and height
        iRetLong = GetPrivateProfileString("Data" & VPTobjN, "Location", "", cr, 30, ParseParameters.galrinorFile)

        ' With no stored Location, the window is neither placed nor added to a dashboard.
        If iRetLong = 0 Then
            Return False
        Else
            loc = cr.Substring(0, iRetLong)
        End If

        Try
            'get the dashboard location
            cr = Space(30)
            iRetLong = GetPrivateProfileString("Dashboard", "Location", "", cr, 30, galrinorFileName)

            'if no location is specified, display window at the top left.
            If iRetLong < 1 Then
                ' Without a dashboard Location, the window is placed on its own from the stored
                ' Location.
                SetWindowLoc(Me, loc, "n/a")

            Else

                cr = Space(30)
                ' Order and LoadOrder stay 0 when their keys are missing; Val turns "3" into 3.
                iRetLong = GetPrivateProfileString("Data" & VPTobjN, "Order", "", cr, 30, ParseParameters.galrinorFile)
                If iRetLong > 0 Then        'last tiles position
                    order = Val(Strings.Left(cr, iRetLong))
                End If

                ' The buffer is not cleared before this read, but only the first iRetLong
                ' characters are used, so leftovers from the Order value are ignored.
                iRetLong = GetPrivateProfileString("Data" & VPTobjN, "LoadOrder", "", cr, 30, ParseParameters.galrinorFile)
                If iRetLong > 0 Then        'cascade positon
                    loadOrder = Val(Strings.Left(cr, iRetLong))
                End If

                'Can't GET new window handle until the form is visible!
                Me.tmpDashboard.addObject(Me, Me.Handle.ToInt32, "Data" & VPTobjN, order, loadOrder)
                ' From here on, CreateGALRINOR, FormActivate and closing treat the window as part
                ' of the dashboard.
                inDashboard = True
                tmpDashboard.SetWindowLoc(Me.Handle, loc)
            End If

            Return True

        Catch ex As Exception
            ' Any failure while joining the dashboard returns False and is only logged.
            WindowLoad = False
            Call DebugPrint("frmCrystal2_WindowLoad Error: " & ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Ends every data request made by LoadReport and LoadReportDbfData. It reports failures,
    ''' writes an empty DBF when no records came back, and always clears bLoadingClientData so the
    ''' waiting loop can continue.
    ''' </summary>
    Private Sub ascObject_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles ascobject.RequestComplete

        Call DebugPrint("frmCrystal2: ascObject_RequestComplete:  [RCode=" & ReturnCode & "] {RData=" & returnData & "} (EventTarget=" & EventTarget & ")")

        CursorReset(False)

        Select Case ReturnCode
            Case RequestReturnCodes.Normal
            Case RequestReturnCodes.NoRecordsAvailable
                CreateDBF(ascobject)
            Case Else
                ' A return of exactly 10 characters is taken as a message id: the first character
                ' is dropped and the remaining nine are looked up through the connection. Any
                ' other text is shown as it is.
                If Len(returnData) = 10 Then
                    Call ShowErrorMessage(ascobject.SEQUELconnection.GetExitMsg(Mid(returnData, 2), ""), ascobject.SEQUELconnection.SystemName, Me, False)
                Else
                    Call ShowErrorMessage(returnData, ascobject.ObjectSystem, Me, False)
                End If
        End Select
        bLoadingClientData = False
    End Sub

    Private Sub frmCrystal2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmCrystal2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Called from Shown; the static flag inside FormActivate also keeps it to a single run.
        FormActivate()
    End Sub

    ''' <summary>
    ''' Static locals in an instance method are kept per form, so this runs once for each form. It
    ''' records the run time and applies saved display settings only when no GALRINOR file supplied the
    ''' position.
    ''' </summary>
    Private Sub FormActivate()

        Static gbActivated As Boolean

        If gbActivated = False Then

            ascobject.ObjectRunTime_First = ascobject.QueryTime + (DateAndTime.Timer - runReportStartTime)
            ascobject.ObjectRunTime_Finish = ascobject.ObjectRunTime_First
            Call ShowProcessing(False, 0, 0)

            ' Display settings saved for this form are applied only when no GALRINOR file placed
            ' the window.
            If Len(galrinorFileName) = 0 Then
                Call LoadFormDisplaySettings(Me)
            End If

            gbActivated = True

            If inDashboard Then
                ' A dashboard member resizes its dashboard instead of raising itself.
                tmpDashboard.updateDashboardSize(False)
            Else
                'ensure that this program shows on top and then puts it back to not on top.
                '  This is needed since it shows in the background andd won't display.
                Me.TopMost = True
                Me.TopMost = False
            End If

        End If

    End Sub

    Private Sub frmCrystal2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'if methods from this class are called before the form is loaded when frmStart closed prior to the form loading.

        If startupFormLoaded Then
            ' Closes the startup form once this form has loaded.
            frmStart.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closes this form and then the startup form if it is still loaded. Calls to Close inside this
    ''' class reach this method instead of Form.Close.
    ''' </summary>
    Private Shadows Sub Close()
        MyBase.Close()
        If ViewPoint.startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

    ''' <summary>
    ''' Must run before PCReportDisplay, which reads galrinorFileName and VPTobjN to decide how the
    ''' window is placed.
    ''' </summary>
    Friend Sub loadForm()
        ' Errors are skipped, so isLoaded is set even if reading the object's file name or index
        ' fails.
        On Error Resume Next

        Me.WindowState = FormWindowState.Normal
        galrinorFileName = ascobject.VPTfile
        VPTobjN = ascobject.VPTobjectIndex
        isLoaded = True


    End Sub

    Private Sub frmCrystal2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' Display settings are saved before the viewer is disposed.
        Call SaveFormDisplaySettings(Me, False)

        Try
            crViewer.Dispose()
            ' The viewer is disposed and memory collected before the temp-file sweep below; errors
            ' here are only logged.
            GC.Collect()
        Catch ex As Exception
            DebugPrint(String.Format("frmCrystal2_FormClosing error: {0}", ex.Message))
        End Try

        ' Every file in the temp folder matching "~cxd{*}.tmp" is deleted, and a file that cannot
        ' be deleted is skipped.
        For Each tFile As String In System.IO.Directory.GetFiles(System.IO.Path.GetTempPath, "~cxd{*}.tmp")
            Try
                System.IO.File.Delete(tFile)
            Catch ex As Exception
            End Try
        Next tFile

        If inDashboard Then
            ' The window leaves the dashboard only when the user closes it; other close reasons
            ' keep its dashboard entry.
            If UnloadMode = CloseReason.UserClosing Then
                tmpDashboard.removeObject(Me, 0)
            End If
        End If

        ' Cancel is written back unchanged, so this handler never stops the close.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmCrystal2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            WherePush("frmCrystal2_FormClosed")

            ' The downloaded data and definition files are deleted only for reports not started
            ' from the designer.
            If gbFromDesign = False Then
                SetWhat("delete CR data " & ascobject.ReportDataFile)
                DeleteFile(ascobject.ReportDataFile)
                Application.DoEvents()
                SetWhat("delete CR DEF  " & ascobject.ReportDefFile)
                DeleteFile(ascobject.ReportDefFile)
                Application.DoEvents()
                If Len(sCopyFile) > 0 Then
                    SetWhat("delete CR DEF  " & sCopyFile)
                    DeleteFile(sCopyFile)
                    Application.DoEvents()
                End If
            End If

            'remove the object
            ActiveConnections(ascobject.ObjectSystem).SEQUELobjects.Remove(ascobject.ObjectID)
            ' Released after the object is removed from its connection's collection; no later
            ' handler in this form can use it.
            ascobject = Nothing

            WherePop()

            isLoaded = False
        Catch ex As Exception
            DebugPrint("frmCrystal2_FormClosed error: " & ex.Message)
        End Try

    End Sub

    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
        ' Errors are skipped, so a failure here does not stop the timer from trying again.
        On Error Resume Next

        Me.Visible = True
        Me.TopMost = True
        Me.TopMost = False
        ' The timer stops only once the window is visible; otherwise the next tick tries again.
        If Me.Visible Then
            tmrShowMe.Enabled = False
            If tmpDashboard.isLoaded Then
                tmpDashboard.updateDashboardSize(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the error text from the current location and the last recorded step. It shows the
    ''' text in a message box or, when bShowJobLog is True, together with the job log of sSystem.
    ''' </summary>
    Private Sub DisplayErrMsg(ByVal sErrNumber As Integer, ByVal sErrDesc As String, Optional ByVal sTitle As String = Nothing, Optional ByVal bShowJobLog As Boolean = False, Optional ByVal sSystem As String = Nothing)

        Dim tmpMsg As String = ""
        tmpMsg = "An error occurred in " & WhereNow()

        If Len(sWhat) > 0 Then
            tmpMsg = tmpMsg & vbCrLf & "trying to " & sWhat
            ' The step is cleared after use, so a later error does not repeat it.
            sWhat = Nothing
        End If

        tmpMsg = tmpMsg & "." & vbCrLf & vbCrLf

        ' This error number or this description produces a message asking for a newer program
        ' version instead of the raw error.
        If sErrNumber = -2147206429 Or sErrDesc = "Invalid TLV record." Then
            tmpMsg = tmpMsg & "It appears that you are trying to open a client report that has been saved by someone with a newer version of ViewPoint."
            tmpMsg = tmpMsg & vbCrLf & "You need to update ViewPoint to the current version before you can open this report"
        Else
            tmpMsg = tmpMsg & "VB Error: " & CStr(sErrNumber) & " " & sErrDesc
        End If

        CursorReset(True)

        If bShowJobLog = False Then
            If Len(sTitle) > 0 Then
                Call safeMsgBox(tmpMsg, MsgBoxStyle.Critical, sTitle, Nothing, Nothing, Enum_msgType.WarningMsg)
            Else
                Call safeMsgBox(tmpMsg, MsgBoxStyle.Critical, "", Nothing, Nothing, Enum_msgType.WarningMsg)
            End If
        Else
            Call ShowJobLogMessage(tmpMsg, sSystem, Nothing, Nothing)
        End If
    End Sub

    Private Sub miCreateShortcut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miCreateShortcut.Click
        Call FileSaveWDef()
    End Sub

    Private Sub miProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miProperties.Click
        Call showAttributes()
    End Sub

    Private Sub miExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miExit.Click
        Call Me.Close()
    End Sub

    Private Sub miPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPrint.Click
        PrintReport()
    End Sub

    Private Sub miExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miExport.Click

        ' The static flag blocks a second export while one is still running. blnExported is True
        ' only for the call that set the flag, so only that call clears it in Finally; a refused
        ' call leaves the flag to the call that set it.
        Static isExporting As Boolean
        Dim blnExported As Boolean
        Try
            If Not isExporting Then
                isExporting = True
                blnExported = True
                crViewer.ExportReport()
            Else
                safeMsgBox("An export is already in progress, please finish it before exporting it again.", MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
            End If
            Return
        Catch ex As Exception
            safeMsgBox(String.Format("An error occurred while trying to export report: {0}", ex.Message), MsgBoxStyle.Critical, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Return
        Finally
            If blnExported Then isExporting = False
        End Try

    End Sub


    Private Sub crViewer_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Call ShowHelp(Enum_Help.frmPrintPC)

    End Sub

    'This procedure enables the Help Hot key to work.
    Protected Overrides Function ProcessCmdKey(ByRef msg As system.Windows.Forms.Message, ByVal keyData As system.Windows.Forms.Keys) As Boolean
        Dim sHelpKey As String = ""
        ' F1 opens help for the focused control's keyword, or for the form when the control has
        ' none. Returning True keeps the key from being processed further.
        If keyData = Keys.F1 Then
            'Capture the Help Keyword from the Focused Control.
            sHelpKey = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            'If no Focused Control just return the Help Keyword for the Controls parent form. 
            'The MDI Parent Sets the Focus to the Workspace when there are no child windows. 
            If sHelpKey Is Nothing OrElse sHelpKey.Trim.Length = 0 Then
                sHelpKey = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            Call ShowHelp(sHelpKey)
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public ReadOnly Property hWnd() As Integer
        Get
            ' The form's window handle as a 32-bit number, the form in which the dashboard calls
            ' here take it.
            hWnd = Me.Handle.ToInt32
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Caption = Me.Text
        End Get
    End Property

    Private Sub miContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miContents.Click
        Call ShowHelp(Enum_Help.vpHelpContents)
    End Sub

#Region "For com object support"
    ''' <summary>
    ''' This only stores the flag. CreateGALRINOR writes it out and GALRINORFileLoad can clear it.
    ''' </summary>
    Public Property BorderShown() As Boolean
        Get
            BorderShown = mvarBorderShown
        End Get
        Set(ByVal Value As Boolean)
            mvarBorderShown = Value
        End Set
    End Property

    Public Property ToolbarShown() As Boolean
        Get
            ' The toolbar state is the visibility of the menu strip.
            ToolbarShown = MenuStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Invoke runs the change on the thread that owns the form's handle, so the setter can
            ' be called from another thread; the handle must already exist.
            Me.Invoke(New ShowHideToolbarDelegate(AddressOf ShowHideToolbar), value)
        End Set
    End Property

    ''' <summary>
    ''' Errors while showing or hiding are only logged.
    ''' </summary>
    Private Sub ShowHideToolbar(visible As Boolean)
        Try
            MenuStrip1.Visible = visible
            Me.Refresh()
        Catch ex As Exception
            DebugPrint("Error in ShowHideToolbar")
            DebugPrint(ex.Message)
        End Try
    End Sub

    Private Delegate Sub ShowHideToolbarDelegate(visible As Boolean)

    Private Sub frmCrystal2_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' The report is closed on disposal only when CrystalReportNumber is greater than 1.
        If CrystalReportNumber > 1 Then crxReport.Close()
    End Sub

    ''' <summary>
    ''' Runs only while a menu is open in a dashboard window, polling the mouse every 100 ms, the
    ''' timer's default interval.
    ''' </summary>
    Private WithEvents MenuTimer As New System.Windows.Forms.Timer

    Private Sub MainMenu1_MenuActivate(ByVal sender As Object, ByVal e As EventArgs) Handles MenuStrip1.MenuActivate
        If Me.inDashboard Then MenuTimer.Enabled = True
    End Sub

    Private Sub MainMenu1_MenuDeactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MenuStrip1.MenuDeactivate
        If Me.inDashboard Then MenuTimer.Enabled = False
    End Sub

    Private Sub MenuTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuTimer.Tick
        Try
            ' Once the mouse leaves the window's client area, every open drop-down is closed; any
            ' error stops the timer.
            If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
                For Each item As ToolStripMenuItem In MenuStrip1.Items
                    item.HideDropDown()
                Next
            End If
        Catch ex As Exception
            MenuTimer.Enabled = False
        End Try
    End Sub

    Private Sub frmCrystal2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ' Static, so the embedding below runs on the first visibility change only.
        Static processedOnLoad As Boolean = False

        If Not processedOnLoad Then
            processedOnLoad = True

            If Me.sequelDashboard IsNot Nothing Then
                ' A form hosted by a SEQUEL dashboard is moved off screen to Left -9999, loses its
                ' toolbar, and is embedded into the host control's window along with
                ' saveVarsInGALRINOR.
                Me.Left = -9999
                Me.ToolbarShown = False
                Me.sequelDashboard.EmbedDisplayedSequelObject(Me, Me.ascobject.DashboardHostControlHandle, Me.saveVarsInGALRINOR, "", 0, 0)

            End If
        End If

    End Sub

#End Region

End Class
