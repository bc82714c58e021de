Option Explicit On

Imports SEQUEL.Data
Imports System.Management


''' <summary>
''' Client report window that fills a local dBase file from the server, binds it to a Crystal
''' definition, and views, prints or exports it. Each instance serves one ascobject and removes it
''' from its connection's objects on close.
''' </summary>
Public Class frmCrystal1

    Public sequelDashboard As SequelDashboard
    Private mvarBorderShown As Boolean = True

    Const ERR_TITLE As String = "Client Report Viewer"
    Public WithEvents ascobject As SEQUELobject

    ''' <summary>
    ''' The Crystal application is created with the form, and FormClosing drops it.
    ''' </summary>
    Public crxApplication As CRAXDRT.Application = New CRAXDRT.ApplicationClass
    Public crxReport As CRAXDRT.Report

    Dim bLoadingClientData As Boolean
    Dim sCopyFile As String = ""
    ''' <summary>
    ''' Set by PCReportLoad. True means the load failed and the form is already closing.
    ''' </summary>
    Dim mbLoadPrintPCFailed As Boolean

    Public isLoaded As Boolean
    Public inDashboard As Boolean
    Public tmpDashboard As cDashboard
    Public saveVarsInGALRINOR As Boolean
    Dim loc As String = ""
    Dim galrinorFileName As String = ""
    Dim VPTobjN As String = ""
    Dim runReportStartTime As Single


    ''' <summary>
    ''' Writes a dBase III table header for the non-derived report columns to sqlObj.ReportDataFile.
    ''' The record count bytes stay zero and no records are written, so the result is an empty table
    ''' whose field layout matches the report columns.
    ''' </summary>
    Private Sub CreateDBF(ByRef sqlObj As SEQUELobject)
        '********************************************************
        '*
        '*   Name: CreateDBF
        '*
        '*   Type: Small Private subroutine
        '*
        ' Purpose: Create a PC file with correct dbf label
        '*
        '* Inputs: sqlObj     .. (ByRef, SEQUELobject)
        '*
        '* Output: dBase File Resource
        '*
        '********************************************************
        Dim f As Short
        Dim Offset As Short
        Dim recSize As Short
        Dim ColCount As Short
        Dim i As Short
        Dim thisCol As SEQUELcolumn
        Dim v As Short
        Dim sFile As String = ""

        Call WherePush("frmCrystal1_CreateDBF")
        f = CType(FreeFile(), Short)
        sFile = sqlObj.ReportDataFile
        ' The old file is deleted first because a binary-mode open does not truncate, and leftover
        ' bytes from a longer earlier file would follow the new header.
        DeleteFile(sFile)

        Call DebugPrint("frmCrystal1_CreateDBF: No data returned from view. Create empty DBF table.")
        FileOpen(f, sFile, OpenMode.Binary) 'Open file
        Try

        ColCount = 0
        Offset = 0

        ' This pass computes the record length into Offset. The per-column lengths here must stay
        ' identical to the lengths written into the field descriptors below, or the header's
        ' record length will disagree with the sum of its fields.
        For Each thisCol In sqlObj.ReportColumns
            If thisCol.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                ColCount = CType(ColCount + 1, Short)
                Select Case thisCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        Offset = CType(Offset + thisCol.ColumnDataLength + 1, Short)
                    Case Else
                        ' Character fields are capped at 255 because the descriptor stores the
                        ' field length in a single byte.
                        If thisCol.ColumnDataLength < 256 Then
                            Offset = Offset + thisCol.ColumnDataLength
                        Else
                            Offset = CType(Offset + 255, Short)
                        End If
                End Select
                If thisCol.ColumnDataPrecision > 0 Then
                    Offset = CType(Offset + 1, Short)
                End If
            End If
        Next thisCol

        ' One extra byte per record for the dBase deletion flag. For a 10-byte character column
        ' and a 7-byte decimal column with precision 2, Offset is 10 + (7 + 1 + 1) + 1 = 20.
        Offset = CType(Offset + 1, Short)

        ' Header length is 32 bytes per field descriptor plus the 32-byte table header and the
        ' one-byte terminator. For example, 3 columns give 3 * 32 + 33 = 129.
        recSize = CType((ColCount * 32) + 33, Short)
        FilePut(f, CByte(3)) 'dBase III
        FilePut(f, CByte(CShort(Now.ToString("yy")))) 'Year last updated
        FilePut(f, CByte(Microsoft.VisualBasic.Month(Now))) 'Month last updated
        FilePut(f, CByte(Microsoft.VisualBasic.Day(Now))) 'Day last updated

        ' Bytes 4 to 7 hold the record count, and zero marks the table as having no records.
        For i = 4 To 7
            FilePut(f, CByte(0))
        Next i
        ' Header and record lengths are stored as two-byte little-endian values, low byte first.
        ' For 300 that is 44, then 1.
        If recSize > 256 Then
            FilePut(f, CByte(recSize - Int(recSize / 256) * 256))
            FilePut(f, CType(Int(recSize / 256), Byte))
        Else
            FilePut(f, CByte(recSize))
            FilePut(f, CByte(0))
        End If
        If Offset > 255 Then
            FilePut(f, CByte(Offset - Int(Offset / 256) * 256))
            FilePut(f, CType(Int(Offset / 256), Byte))
        Else
            FilePut(f, CByte(Offset))
            FilePut(f, CByte(0))
        End If
        ' Bytes 12 to 31 of the table header are reserved and written as zero.
        For i = 12 To 31
            FilePut(f, CByte(0))
        Next i
        For Each thisCol In sqlObj.ReportColumns
            If thisCol.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                ' The field name occupies 11 bytes: the name, zero padding up to 10 characters,
                ' and the terminating zero written after it.
                FilePut(f, thisCol.ColumnName, , False)
                If Len(thisCol.ColumnName) < 10 Then
                    Dim by As Short = CType(10 - Len(thisCol.ColumnName), Short)
                    For i = 1 To by
                        FilePut(f, CByte(0))
                    Next i
                End If
                FilePut(f, CByte(0))
                Select Case thisCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        ' Numeric report column types become dBase numeric fields, dates become
                        ' date fields, and everything else is stored as character data.
                        FilePut(f, "N", , False)              'Number data
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_DATE
                        FilePut(f, "D", , False)
                    Case Else
                        FilePut(f, "C", , False)
                End Select
                ' Four bytes of field data address; only the first byte is set.
                FilePut(f, CByte(1))
                FilePut(f, CByte(0))
                FilePut(f, CByte(0))
                FilePut(f, CByte(0))
                Select Case thisCol.ColumnType
                    Case SEQUELcolumn.ColumnDataTypes.COLUMN_PACKED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_ZONED,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_BINARY,
                         SEQUELcolumn.ColumnDataTypes.COLUMN_FLOAT
                        v = CType(thisCol.ColumnDataLength + 1, Short)
                    Case Else
                        If thisCol.ColumnDataLength < 256 Then
                            v = thisCol.ColumnDataLength
                        Else
                            v = 255
                        End If
                End Select

                If thisCol.ColumnDataPrecision > 0 Then
                    v = CType(v + 1, Short)
                End If
                ' Field length and decimal count, followed by 14 reserved zero bytes that bring
                ' the descriptor to 32 bytes.
                FilePut(f, CByte(v))
                FilePut(f, CByte(thisCol.ColumnDataPrecision))
                For i = 18 To 31
                    FilePut(f, CByte(0))
                Next i
            End If
        Next thisCol
        ' The 0x0D byte ends the field descriptor array and is the one byte counted in the 33
        ' added to the header length.
        FilePut(f, CByte(13))
        Finally
            FileClose(f)
        End Try
        thisCol = Nothing
        Call WherePop()
    End Sub

    ''' <summary>
    ''' Writes the window definition for this object as INI sections in strFile: Data and Function,
    ''' plus Variables when saveVars is set. A positive objectNumber is appended to each section
    ''' name, so 3 gives "Data3" and 0 gives "Data".
    ''' </summary>
    Public Sub CreateGALRINOR(ByRef strFile As String, ByRef saveVars As Boolean, Optional ByRef objectNumber As Short = 0, Optional ByVal loc As String = "")
        Dim strPlacement As String = ""
        Dim vSubDir As String = ""

        '   create a new GALRINOR file with the name supplied

        If objectNumber > 0 Then
            vSubDir = Trim(CStr(objectNumber))
        End If
        Dim tempStr As String

        WritePrivateProfileString("Data" & vSubDir, "View", ascobject.ObjectSystem & "/" & _
                                ascobject.ObjectLibrary & "/" & ascobject.ObjectName, strFile)
        Dim thisVar As SEQUELvariable

        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then _
          WritePrivateProfileString("Data" & vSubDir, "RepositoryFile", _
                                    CStr(ascobject.RepositoryFileGalrinor), strFile)


        If Me.WindowState = FormWindowState.Maximized Then
            ' A maximized window is stored as "0,0,0,0" rather than its bounds.
            strPlacement = "0,0,0,0"
        Else
            If loc = "" Then  'if a location wasn't provided 
                ' Bounds are stored multiplied by 15, so a Left of 100 is written as 1500.
                strPlacement = 15 * Me.Left & "," & 15 * Me.Top & "," & _
                                    15 * Me.Width & "," & 15 * Me.Height
            Else
                strPlacement = loc  'location provided from folder define (set it from there)
            End If
        End If

        WritePrivateProfileString("Data" & vSubDir, "Location", strPlacement, strFile)
        If inDashboard Then
            ' In a dashboard the window order is saved under the same Data section.
            tmpDashboard.saveWindowOrder(Me.Handle.ToInt32, "Data" & vSubDir, strFile, True)
        End If

        If ToolbarShown Then
            WritePrivateProfileString("Data" & vSubDir, "ShowToolbar", "Y", strFile)
        Else
            WritePrivateProfileString("Data" & vSubDir, "ShowToolbar", "N", strFile)
        End If

        If BorderShown Then
            WritePrivateProfileString("Data" & vSubDir, "ShowBorder", "Y", strFile)
        Else
            WritePrivateProfileString("Data" & vSubDir, "ShowBorder", "N", strFile)
        End If

        WritePrivateProfileString("Function" & vSubDir, "Option", "VIEW", strFile)
        tempStr = ""
        ' msgLevel 0, 1 and 2 map to "N", "1" and "2"; any other level is written as "Y".
        Select Case msgLevel
            Case 0 : tempStr = "N"
            Case 1 : tempStr = "1"
            Case 2 : tempStr = "2"
            Case Else : tempStr = "Y"
        End Select
        WritePrivateProfileString("Function" & vSubDir, "QuietMode", tempStr, strFile)

        Dim t As String = ""
        If saveVars Then
            For Each thisVar In ascobject.SEQUELvariables
                t = thisVar.VariableValue
                ' GetPrivateProfileString strips one pair of enclosing quotes when reading, so a
                ' value that begins with a quote is wrapped in double quotes to come back
                ' unchanged.
                If Strings.Left(t & " ", 1) = "" & ControlChars.Quote Or Strings.Left(t & " ", 1) = "'" Then
                    t = ControlChars.Quote & t & ControlChars.Quote
                End If
                ' The key drops the first character of the variable name.
                WritePrivateProfileString("Variables" & vSubDir, Mid(thisVar.VariableName, 2), t, strFile)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The alternate name, when present, is the name compared against the Crystal field names.
    ''' </summary>
    Private Function DBColName(ByVal rptCol As SEQUELcolumn) As String
        Dim thisCol As SEQUELcolumn

        thisCol = rptCol
        If Len(thisCol.ColumnAltName) > 0 Then
            DBColName = thisCol.ColumnAltName
        Else
            DBColName = thisCol.ColumnName
        End If
        thisCol = Nothing
    End Function

    ''' <summary>
    ''' Creates a shortcut definition file. The user is asked about saving variable values only when
    ''' variables exist; otherwise they are not saved.
    ''' </summary>
    Private Sub FileSaveWDef()
        ' saveas menu option
        '************************************************************************
        '*
        '*   Type: Event Procedure
        '*
        '************************************************************************
        Dim f As SaveFileDialog
        Dim bSaveVars As Boolean     'Save or don't save variables
        Dim vDataDir As String       'Data file path
        Dim i As Short
        Dim rc As Short

        On Error GoTo PROC_ERR

        If ascobject.SEQUELvariables.count > 0 Then  'if variables exist, ask if save desired
            Select Case safeMsgBox("Do you want to save the variable values with the definition?", _
                                 MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, _
                                 "Save Windows Definitions")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    bSaveVars = True
                Case MsgBoxResult.No
                    bSaveVars = False
            End Select
        End If
        f = New SaveFileDialog
        With f
            .FileName = ascobject.ObjectName & ".galrinor"
            .Filter = "ViewPoint file (*.galrinor)|*.GALRINOR"
        End With
        If f.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        CursorWait()
        vDataDir = f.FileName
        i = 1
        Do
            rc = CType(InStr(Mid(vDataDir, i), "\"), Short)
            i = i + rc
        Loop Until rc = 0
        ' The definition is built in a temp file and renamed over the chosen file only after it is
        ' complete, so an error part way through leaves any existing file as it was.
        vDataDir = CreateTempFile("GSP")
        DeleteFile(vDataDir)
        CreateGALRINOR(vDataDir, bSaveVars)

        ' A call with all arguments null flushes the cached profile writes, so the temp file is
        ' complete on disk before the rename.
        rc = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, vbNullString)
        DeleteFile(f.FileName)
        Rename(vDataDir, f.FileName)
        CursorReset(False)
        Exit Sub
PROC_ERR:
        ' Error 53 resumes with the next statement instead of ending the save. Errors of 32000 and
        ' above are not shown.
        If Err.Number <> 0 And Err.Number < 32000 Then
            Select Case Err.Number
                Case 53 : Resume Next
                Case Else
                safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, My.Application.Info.Title, , , Enum_msgType.ErrorMsg)
            End Select
        End If
        CursorReset(False)
        Exit Sub
    End Sub
    Private Sub IsViewDifferent()
        ' compare the view created to the existing Crystal definition
        '********************************************************
        '
        '   Name: IsViewDifferent
        '
        ' Purpose:  This routine compares columns
        '           defined in the RTO to what might be
        '           produced by the current execution of
        '           View.
        '
        ' This routine assumes that the Crystal Report object
        ' (crxReport) has already been assigned a RPT
        ' name to be loaded (see PCReportLoad, for instance).
        '
        ' The routine compares data column definitions
        ' in the RPT to actual data columns formed during
        ' execution of the View.  It verifies the report database
        ' or shows a warning if it detects an inconsistency.
        '
        '********************************************************
        Dim ro As CRAXDRT.DatabaseFieldDefinition

        Dim clColumn As SEQUELcolumn
        Dim i As Integer
        Dim myCROColl As New StringCollection
        Dim mySQLColl As New StringCollection

        Call WherePush("frmCrystal1_IsViewDifferent")

        On Error GoTo IsDiff_Err

        '*****  >> Nothing is defined for IsViewDifferent,
        '      >> just quit
        If ascobject.viewName = "SQLEXEC" Then
            Call WherePop()
            Exit Sub
        End If

        Call SetWhat("create collection of CRO field names")
        'Develop Crystal Report database field definitions
        i = 1
        ' Both collections are keyed by 1-based position as a string, so the comparison below is
        ' by column position, not by name.
        For Each ro In crxReport.Database.Tables.Item(1).Fields
            myCROColl.Add(ro.DatabaseFieldName, CStr(i))
            i = i + 1
        Next

        Call SetWhat("create collection of SEQUEL field names")
        'Develop SEQUEL database field definitions
        i = 1
        For Each clColumn In ascobject.ReportColumns
            ' Derived columns are skipped here as in CreateDBF, so the counts compare against the
            ' fields actually written to the data file.
            If clColumn.ColumnIOAttribute <> SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                mySQLColl.Add(DBColName(clColumn), CStr(i))
                i = i + 1
            End If
        Next

        Call SetWhat("check for different numbers of columns")
        ' With no SQL columns the count check is skipped and the order loop below runs zero times,
        ' so nothing is verified or reported.
        If myCROColl.Count <> mySQLColl.Count And mySQLColl.Count > 0 Then
            ' When appTaskVisible is set, the report database is re-verified against the data file
            ' instead of warning the user.
            If appTaskVisible Then
                LogCROFields(myCROColl, mySQLColl)
                Call SetWhat("verify CRO db because something changed: CRO cols: " & CType(myCROColl.Count, String) & " SQL cols: " & CType(mySQLColl.Count, String))
                crxReport.Database.Verify()
            Else
                DisplayErrMsg(20000, "WARNING: the database generated by the view has changed since the report was saved. The report contains unpredictable results.", ERR_TITLE, True, ascobject.ObjectSystem)
            End If
        Else
            Call SetWhat("check that columns are in the same order")
            Dim colCount As Integer = mySQLColl.Count
            For i = 1 To colCount
                If mySQLColl.Item(CType(i, String)) <> myCROColl.Item(CType(i, String)) Then
                    If appTaskVisible Then
                        LogCROFields(myCROColl, mySQLColl)
                        Call SetWhat("verify CRO db because something changed")
                        crxReport.Database.Verify()
                        Exit For            ' we only need to do this once.
                    Else
                        DisplayErrMsg(20000, "WARNING: the database generated by the view has changed since the report was saved. The report contains unpredictable results.", ERR_TITLE, True, ascobject.ObjectSystem)
                        Exit For
                    End If
                End If
            Next
        End If

        '*****  >> Remove object definitions
        ro = Nothing

        '*****  >> Remove object definitions
        clColumn = Nothing

        '***** >> Remove collections
        myCROColl = Nothing
        mySQLColl = Nothing
        Call WherePop()
        Exit Sub

IsDiff_Err:

        '*****   ERROR HANDLER
        ' Remove object definitions
        ro = Nothing

        '*****  >> Remove object definitions
        clColumn = Nothing

        '***** >> Remove collections
        myCROColl = Nothing
        mySQLColl = Nothing

        CursorReset()
        DisplayErrMsg(Err.Number, Err.Description, ERR_TITLE, True, ascobject.ObjectSystem)
        Call WherePop()
    End Sub

    Private Sub LogCROFields(ByVal crxCols As StringCollection, ByVal sqlCols As StringCollection)
        '   This sub may help locating differences between
        '   columns in the data set and the Crystal DEF
        Dim c As Object

        For Each c In crxCols
            Call DebugPrint("LogCROFields - CRO " & CType(c, String))
        Next

        For Each c In sqlCols
            Call DebugPrint("LogCROFields - SQL " & CType(c, String))
        Next

    End Sub


    ''' <summary>
    ''' Loads the report, pushes variable values into matching formula fields and binds the report
    ''' to the viewer. Inside a dashboard it also schedules tmrShowMe to show the form.
    ''' </summary>
    Public Sub PCReportDisplay()
        ' view the Crystal Report on the PC
        '********************************************************
        '*
        '*   Name: PCReportDisplay
        '*
        '*   Type: small Sub procedure
        '*
        '*  Usage: PCReportDisplay
        '*
        '* Output: Crystal processing
        '*
        '********************************************************

        runReportStartTime = DateAndTime.Timer
        Call WherePush("frmCrystal1_PCReportDisplay")

        Try

            SetTitle()
            PCReportLoad()
            If mbLoadPrintPCFailed Then
                Call WherePop()
                Exit Sub
            End If
            Call SetWhat("assign crxReport to CRViewer")

            With crViewer

                'set formula fields to variable values
                For Each thisVar As SEQUELvariable In ascobject.SEQUELvariables
                    Try
                        ' Formula fields are matched to variables by name, ignoring case. The
                        ' inner Try keeps one failing field from stopping the others.
                        For Each ffd As CRAXDRT.FormulaFieldDefinition In crxReport.FormulaFields
                            Try
                                If StrComp(thisVar.VariableName, ffd.FormulaFieldName, CompareMethod.Text) = 0 Then
                                    ' The value is written as a formula string literal: single
                                    ' quotes for *SEQUEL syntax against a database other than
                                    ' *LOCALSYS, and double quotes otherwise; a quote of that
                                    ' kind in the value is doubled, so the value stays one string.
                                    If ascobject.Syntax = "*SEQUEL" And ascobject.DataBase <> "*LOCALSYS" Then
                                        ffd.Text = "'" & z_FixQuotes(thisVar.VariableValue) & "'"
                                    Else
                                        ffd.Text = """" & Replace(thisVar.VariableValue, """", """""") & """"
                                    End If
                                End If
                            Catch ex As Exception
                                DebugPrint("Unable to set Formula Field (" & ffd.Name & ") value to " & thisVar.VariableValue)
                            End Try
                        Next
                    Catch ex As Exception
                        DebugPrint("Unable to set Formula Fields to Variable values")
                    End Try
                Next

                .ReportSource = crxReport
                .DisplayBackgroundEdge = True
                .DisplayBorder = True
                .DisplayGroupTree = True
                .DisplayTabs = True
                .DisplayToolbar = True

                .EnableAnimationCtrl = False
                .EnableCloseButton = False
                .EnableDrillDown = True
                .EnableExportButton = True
                .EnableHelpButton = True
                .EnableNavigationControls = True
                .EnablePopupMenu = True
                .EnablePrintButton = True
                .EnableProgressControl = True
                .EnableRefreshButton = True
                .EnableSearchControl = True
                .EnableSearchExpertButton = False
                .EnableSelectExpertButton = False
                .EnableStopButton = False

                'Turn off the group tree
                .DisplayGroupTree = False

                ' Formula fields are updated before ViewReport so the first render already uses
                ' the variable values.
                .ViewReport()
                .Zoom(1)

            End With
            'load the settings from the GALRINOR file
            If Len(galrinorFileName) > 0 Then
                GALRINORFileLoad()
            End If

            If inDashboard Then
                'set where the object will be embedded in the GALRINOR file
                If Len(galrinorFileName) = 0 Then
                    tmpDashboard.addObject(Me, Me.Handle.ToInt32, "")
                End If

                'store display instructions so that form can be minimized
                tmrShowMe.Tag = "Data" & VPTobjN 'store section to read in from GALRINOR file
                ' An interval of 1 makes tmrShowMe fire on the next pass of the message loop. The
                ' Tag carries the GALRINOR section name, for example "Data3" for VPTobjN "3".
                tmrShowMe.Interval = 1
                tmrShowMe.Enabled = True

            End If

            CursorReset()

            DebugPrint("Client Report loaded and ready to display")

            Call WherePop()
        Catch ex As Exception
            CursorReset()
            DebugPrint("Error in PCReportDisplay")
            DebugPrint(ex.Message)
            DisplayErrMsg(9999, ex.Message, "Error in PCReportDisplay")
            Call WherePop()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the report and exports it without prompting to sFile, in the format chosen by sType or
    ''' by the file extension. The form is then closed whether the export succeeded or failed.
    ''' Returns True only on success.
    ''' </summary>
    Public Function PCReportExport(ByVal sFile As String, ByVal sType As String) As Boolean
        ' export this report to disk
        '********************************************************
        '*
        '*   Name: PCReportExport
        '*
        '*   Type: Function
        '*
        '*  Usage: PCReportExport(sFile,
        '*                        sType)
        '*
        '* Inputs: sFile .. String
        '*   sType .. String
        '* Output: Crystal processing
        '*
        ' This routine synchronized with PCReportDisplay
        '********************************************************
        Dim sPath As String = ""
        Dim sHTMLFlag As String = ""
        Dim sEXCELFlag As String = ""
        Dim sTemp As String = ""

        Call WherePush("frmCrystal1_PCReportExport")
        On Error GoTo PCReportExport_ERR

        runReportStartTime = DateAndTime.Timer

        '*****  >> What version of HTML are we going to use?
        'The flags are simply REG_SZ items in the registry telling us the type of file to create
        'If nothing is found, a default value is chosen, either HTML 4.0, or Excel 97
        sHTMLFlag = "4"
        sEXCELFlag = "8"
        ' Registry values override the defaults: anything other than "4" selects HTML 3.2, and
        ' anything other than "8" selects data-only Excel.
        sHTMLFlag = CStr(If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & ascobject.ObjectSystem, "CRExportHTML", sHTMLFlag), sHTMLFlag))
        sEXCELFlag = CStr(If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\" & ascobject.ObjectSystem, "CRExportXLS", sEXCELFlag), sEXCELFlag))

        '*****  >> Make sure the directory is valid for this file
        'Modify "/" to "\" for generality.
        sFile = Replace(sFile, "/", "\") & ""

        'No "\" means you don't have a path.  Create a directory.
        If InStr(1, sFile, "\") = 0 Then
            ' A bare file name is placed under a ViewPoint folder in the temp directory, so
            ' out.pdf becomes %TEMP%\ViewPoint\out.pdf.
            sPath = My.Computer.FileSystem.SpecialDirectories.Temp
            sFile = My.Computer.FileSystem.CombinePath(sPath, "ViewPoint\" & sFile)
        End If

        '*****  >> Create the report (equivalent of View)
        'Basically, this begins the process so that records are available.
        'Keep this in mind; the datafile containing common data to display
        'is stored in ascObject.ReportDataFile
        With ascobject
            PCReportLoad()
            If mbLoadPrintPCFailed Then
                Call WherePop()
                Return False
            End If
        End With


        '*****  >> Set the report DESTINATION file (on hard drive)
        'We basically save this report to a specific destination, either
        'the temp directory on the PC or somewhere specified by the
        'caller.  Note that HTML can be a multi-file process.
        With crxReport.ExportOptions
            Call SetWhat("set .DestinationType = crEDTDiskFile")
            .DestinationType = CRAXDRT.CRExportDestinationType.crEDTDiskFile

            Call SetWhat("set .DiskFileName = " & sFile)
            .DiskFileName = sFile
        End With

        With crxReport.ExportOptions
            .UseReportDateFormat = True

            .UseReportNumberFormat = True

            ' With no sType the extension decides. For example, C:\r\sales.xls gives "*xls", which
            ' matches "*XLS" after UCase. A name without a dot leaves sType empty and falls to
            ' text.
            If Len(sType) = 0 Then
                'Get the file type from the file name, as Excel, HTML, etc.
                'only if the caller did not specify it.
                sTemp = StripOffPath(sFile)
                If InStrRev(sTemp, ".", , CompareMethod.Binary) > 0 Then
                    sType = "*" & Mid(sTemp, InStrRev(sTemp, ".", , CompareMethod.Binary) + 1)
                End If
            End If

            '*****  >> Get the report Format STYLE from the type
            '
            'HTML is a series of files.
            'TXT is plain text.
            'RTF is very similar to Word documents.
            'XLS (or Excel) is what you expect.
            'PDF is a very high quality display format.
            'RPT is a Crystal Report file.

            '*****  >> Assign the format type
            Select Case UCase(sType)
                Case "*TXT"
                    Call SetWhat("set ExportOptions.FormatType = crEFTText")
                    .FormatType = CRAXDRT.CRExportFormatType.crEFTText
                Case "*RTF"
                    Call SetWhat("set ExportOptions.FormatType = crEFTExactRichText")
                    .FormatType = CRAXDRT.CRExportFormatType.crEFTExactRichText
                Case "*HTML"
                    Select Case sHTMLFlag
                        Case "4"
                            Call SetWhat("set ExportOptions.FormatType = crEFTHTML40")
                            .FormatType = CRAXDRT.CRExportFormatType.crEFTHTML40
                        Case Else
                            Call SetWhat("set ExportOptions.FormatType = crEFTHTML32Standard")
                            .FormatType = CRAXDRT.CRExportFormatType.crEFTHTML32Standard
                    End Select

                    ' HTML page navigation option is not supported with all export styles.
                    .HTMLEnableSeparatedPages = False
                    Call SetWhat("ExportOptions.HTMLFileName = " & sFile)
                    .HTMLFileName = sFile
                    .HTMLHasPageNavigator = False

                    'HTML pages are actually a set of files, all related.
                    sPath = StripOffFileName(sFile)
                    Call SetWhat("set ExportOptions.DiskFileName = " & sPath)
                    ' For HTML the disk file name is replaced by its folder because the export
                    ' writes several related files there.
                    .DiskFileName = sPath


                Case "*PDF"
                    Call SetWhat("set ExportOptions.FormatType = crEFTPortableDocFormat")
                    .FormatType = CRAXDRT.CRExportFormatType.crEFTPortableDocFormat
                    .PDFExportAllPages = True
                Case "*XLS"
                    Select Case sEXCELFlag
                        Case "8"
                            Call SetWhat("set ExportOptions.FormatType = crEFTExcel97")
                            .FormatType = CRAXDRT.CRExportFormatType.crEFTExcel97
                            .ExcelShowGridlines = True
                        Case Else
                            Call SetWhat("set ExportOptions.FormatType = crEFTExcelDataOnly")
                            .FormatType = CRAXDRT.CRExportFormatType.crEFTExcelDataOnly
                            .ExcelShowGridlines = True
                    End Select
                    .ExcelUseWorksheetFunctions = True
                Case "*RPT"
                    Call SetWhat("set ExportOptions.FormatType = crEFTCrystalReport")
                    .FormatType = CRAXDRT.CRExportFormatType.crEFTCrystalReport
                ' Unrecognized types are exported as plain text rather than rejected.
                Case Else
                    Call SetWhat("set ExportOptions.FormatType = crEFTText")
                    .FormatType = CRAXDRT.CRExportFormatType.crEFTText
            End Select

        End With

        '1st param skips the export prompt.

        Call SetWhat("crxReport.Export as type " & UCase(sType) & " to " & sFile)

        ' this has replaced the OCX Viewer which has to stay open and does not allow for multi-tasking during exports
        crxReport.Export(False)

        Call DebugPrint("crxReport.Export as type " & UCase(sType) & " to " & sFile & " complete")
        '
        '*****  >> Done
        'NOTE: WE ONLY ALLOW ONE EXPORT PER CALL.

        Call WherePop()
        CursorReset()

        ' Run time is the query time plus the seconds since runReportStartTime, rounded by CInt.
        ' For example, 3 + 2.6 gives 6.
        ascobject.ObjectRunTime_First = CInt(ascobject.QueryTime + (DateAndTime.Timer - runReportStartTime))
        ascobject.ObjectRunTime_Finish = ascobject.ObjectRunTime_First
        Call ShowProcessing(False)
        Me.Close()
        Return True

PCReportExport_ERR:

        Call ShowProcessing(False)

        CursorReset()
        If Len(Err.Description) > 0 Then
            sTemp = Err.Description
        Else
            sTemp = "Failed to export report"
        End If
        DisplayErrMsg(Err.Number, sTemp, ERR_TITLE, True, ascobject.ObjectSystem)

        Call WherePop()
        Me.Close()
        Return False
    End Function

    ''' <summary>
    ''' Loads the view data into the local dBase file, opens the report definition against it and
    ''' makes sure it uses the dBase driver. On any failure the form is closed and
    ''' mbLoadPrintPCFailed is left True, and every caller checks that flag before touching
    ''' crxReport.
    ''' </summary>
    Private Sub PCReportLoad(Optional ByVal sFileName As String = Nothing)

        ' main design point is to create the RPTDATA file so Crystal can
        ' create a file to work with
        Dim CRO_DBname As String = ""
        '*****  >> Initialize error check
        'Set default to FALSE, to let it work when it encounters no print
        'PC errors.
        mbLoadPrintPCFailed = False

        Call WherePush("frmCrystal1_PCReportLoad")
        Try

            ' Set before the request is sent so that a completion arriving during the request
            ' cannot be overwritten, which would leave the wait loop below running.
            bLoadingClientData = True
            sCopyFile = Nothing
            Dim dbDefFileName As String = ""

            With ascobject

                '*****  >> Load the data
                'The RequestComplete event builds the RPTDATA file
                'with the CreateDBF routine.

                .MaxRecords = 0     'let first record through and max can serve as no data      
                Call SetWhat("load CR data for object " & .ObjectID & " to " & .ReportDataFile)

                Dim tempDateA As Date
                tempDateA = Now

                ' RequestComplete clears bLoadingClientData on every return code. This loop only
                ' exits through that event, and DoEvents is what lets the event be delivered while
                ' this method waits.
                .LoadClientReportdata(1)
                Do
                    Sleep(1)
                    Application.DoEvents()
                Loop While bLoadingClientData = True

                Dim timeDiff As TimeSpan = Now.Subtract(tempDateA)
                DebugPrint("frmCrystal1_PCReportLoad: time to load data " & String.Format("{0:00}:{1:00}:{2:00}", Int(timeDiff.TotalHours), Int(timeDiff.TotalMinutes) Mod 60, Int(timeDiff.TotalSeconds) Mod 60))

                ' A zero-length data file means nothing was written. The raised error lands in the
                ' Catch below, which reports it, sets mbLoadPrintPCFailed and closes the form.
                If CInt(FileLen(.ReportDataFile)) = 0 Then
                    Err.Raise(1001, , "No view data was returned from the System i.")
                End If

                '*****  >> Crystal Report definition doesn't exist
                If Not gbFromDesign Then
                    Call SetWhat("load CR DEF for object " & .ObjectID & " to " & .ReportDefFile)
                    .LoadClientReportDef()
                End If

                '*****  >> Maybe we have a specific RPT (Crystal Definition) name
                'If we have a file to test, we need to create a temp file so
                'the original def doesn't get saved.

                'Create a crystal version of a GALRINOR file name...RPT file name
                If Len(sFileName) > 0 Then
                    Call SetWhat("create new rpt file name: " & sFileName)
                    dbDefFileName = StripOffFileName(.ReportDefFile) & StripOffFileExt(sFileName) & ".tmp"
                    DeleteFile(dbDefFileName)
                    Call SetWhat("copy the CR DEF to " & dbDefFileName)
                    FileCopy(.ReportDefFile, dbDefFileName)
                    sCopyFile = dbDefFileName
                Else
                    dbDefFileName = .ReportDefFile        ' use this definition
                End If

                'This is it...assign the RPT or Crystal Definition
                crxReport = Nothing
                Call SetWhat("set crxReport to CR DEF " & dbDefFileName)

                crxReport = crxApplication.OpenReport(dbDefFileName, CRAXDRT.CROpenReportMethod.crOpenReportByTempCopy)
                ' Discards data saved inside the report so it is rendered from the freshly written
                ' data file rather than from stored results.
                crxReport.DiscardSavedData()

                Call SetWhat("set data in ascObject " & .ObjectID & " " & .ReportDataFile & " to crxReport table")

                'set the location to the path to the data file
                Try
                    ' A failure to relocate the table is ignored, and the driver check and column
                    ' comparison below still run.
                    crxReport.Database.Tables(1).Location = .ReportDataFile
                Catch ex As Exception
                End Try

                '*****  >> WHAT database driver is assigned to the Crystal Report?
                CRO_DBname = crxReport.Database.Tables.Item(1).DllName
                Call SetWhat("verify database driver used in ascObject " & ascobject.ObjectID & " Current dll is: " & CRO_DBname)
                ' Reports saved with another database driver are converted to the dBase driver,
                ' saved over dbDefFileName and reopened, so the converted definition is the one
                ' that gets bound.
                If UCase(CRO_DBname) <> "CRDB_P2BXBSE.DLL" Then
                    crxReport.Database.ConvertDatabaseDriver("crdb_p2bxbse.dll", True)
                    DeleteFile(dbDefFileName)     'Delete the existing definition
                    crxReport.DiscardSavedData()
                    Call SetWhat("crxReport.SaveAs to " & dbDefFileName)

                    crxReport.SaveAs(dbDefFileName, CRAXDRT.CRReportFileFormat.cr80FileFormat)     'Save it with the driver for DBF files
                    Call SetWhat("set crxReport to CR DEF " & dbDefFileName)
                    crxReport = crxApplication.OpenReport(dbDefFileName, CRAXDRT.CROpenReportMethod.crOpenReportByTempCopy)
                End If

                '*****  >> Check to see if the columns match
                Call IsViewDifferent()


            End With

            ' set the value for the PC printer setting
            SetPCPrinter("Default")

            CursorReset()
            Call WherePop()
        Catch Ex As Exception
            CursorReset()
            DisplayErrMsg(0, Ex.Message, ERR_TITLE, True, ascobject.ObjectSystem)
            Call WherePop()
            mbLoadPrintPCFailed = True
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the report and prints it, optionally letting the user pick a printer first. The form
    ''' closes afterwards on every path, including a cancelled printer dialog.
    ''' </summary>
    Public Sub PCReportPrint(ByVal bPromptUser As Boolean)
        ' print report on PC
        '********************************************************
        '*
        '*   Name: PCReportPrint
        '*
        '*   Type: Sub Procedure
        '*
        '*  Usage: PCReportPrint(bPromptUser)
        '*
        ' Purpose: optionally set up pc for print, print
        ' report
        '*
        '* Inputs: bPromptUser    ..(boolean, True/False)
        '* Output: Crystal processing
        '*
        '********************************************************

        Call WherePush("frmCrystal1_PCReportPrint")
        On Error GoTo PCReportPrint_ERR

        'Get the report.
        PCReportLoad()
        If mbLoadPrintPCFailed Then
            Call WherePop()
            Return
        End If

        Call SetWhat("crxReport.PrintOut")

        If bPromptUser Then
            Dim sPrinterName As String = ""
            Dim prtSett As Printing.PrinterSettings
            With PrintDialog1
                .PrinterSettings = prtSett
                .AllowCurrentPage = False
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                Select Case .ShowDialog
                    Case DialogResult.OK
                        sPrinterName = .PrinterSettings.PrinterName
                    Case DialogResult.Cancel, DialogResult.Abort 'if the printer setup is canceled...
                        Call WherePop()
                        CursorReset()
                        ' there can be no check for failure since Ok and Cancel do not provide failure
                        Me.Close()
                        Exit Sub
                    ' Any dialog result other than OK, Cancel or Abort prints to the default
                    ' printer.
                    Case Else
                        sPrinterName = "Default"
                End Select
            End With 
            SetPCPrinter(sPrinterName)
        End If

        ' False suppresses Crystal's own print prompt, since the printer has already been chosen
        ' here.
        crxReport.PrintOut(False)
        Call WherePop()
        CursorReset()
        Me.Close()
        Exit Sub

PCReportPrint_ERR:
        CursorReset()
        DisplayErrMsg(Err.Number, Err.Description, ERR_TITLE, True, ascobject.ObjectSystem)

        Call WherePop()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds a three-line column heading, padding with leading blank lines so headings line up at
    ''' the bottom. A single part "Qty" gives CRLF CRLF "Qty", and two parts get one leading CRLF.
    ''' Blank second and third parts are skipped rather than kept as empty lines.
    ''' </summary>
    Private Function PCReportHeading(ByVal sqlCol As SEQUELcolumn) As String
        ' here, we create the heading to be displayed

        Dim sHeading As String = ""
        Dim sLine As String = ""
        Dim ilines As Short = 1

        sHeading = sqlCol.ColumnHeading1
        sLine = Trim(sqlCol.ColumnHeading2)
        If Len(sLine) > 0 Then
            sHeading = sHeading & vbCrLf & sLine
            ilines = CType(ilines + 1, Short)
        End If
        sLine = Trim(sqlCol.ColumnHeading3)
        If Len(sLine) > 0 Then
            sHeading = sHeading & vbCrLf & sLine
            ilines = CType(ilines + 1, Short)
        End If
        ' The display name is used only when every heading part is blank, and it is then padded as
        ' a single line.
        If Len(Trim(sHeading)) = 0 Then         'Use display name instead
            sHeading = sqlCol.ColumnDisplayName
        End If

        If ilines = 1 Then sHeading = vbCrLf & vbCrLf & sHeading
        If ilines = 2 Then sHeading = vbCrLf & sHeading
        PCReportHeading = sHeading
    End Function


    ''' <summary>
    ''' Prints through the viewer rather than crxReport.PrintOut, and only when a printer is
    ''' installed.
    ''' </summary>
    Private Sub PrintReport()
        If PrinterIsInstalled(True) Then
            crViewer.PrintReport()
        End If
    End Sub


    Private Sub SetTitle()
        Dim stitle As String = ""
        Dim sobjid As String = ""

        stitle = ascobject.ObjectText
        sobjid = String.Format("{0}/{1}", ascobject.ObjectLibrary, ascobject.objectName)
        ' An empty library and name produce "/", which is treated as having no object identity.
        If Len(stitle) = 0 Then
            If sobjid = "/" Then
                stitle = "Untitled Client Report"
            Else
                stitle = String.Format("{0} - Client Report", sobjid)
            End If
        End If

        Text = stitle

    End Sub


    '*****************************************************************************
    '*
    '*  Name: SetPCPrinter
    '*
    '*  Usage: set selected or Crystal report default printer to current PC printer setting
    '*
    '*****************************************************************************
    Private Sub SetPCPrinter(Optional ByVal sPrinter As String = "Default")
        Dim thisPrinter As String = ""
        Dim tempDriver As String = ""
        Dim tempOutput As String = ""
        Dim reportLandscape As Boolean
        Dim CRpOrient, CRpSize, CRpSource As Long   'these 3 code need to be saved in case of changes
        Dim objprtSet As New Printing.PrinterSettings          'this code is to covert portrait to landscape

        ' Selects sPrinter, or the PC default for "Default". A printer configured in
        ' ParseParameters.gsPCPrinter wins over both. Nothing changes when the result is empty or
        ' equals the report's current printer.
        Call WherePush("frmCrystal1_SetPCPrinter")

        ' Orientation, size and source are captured before SelectPrinter because selecting a
        ' printer can replace them, and they are written back afterwards.
        With crxReport                      'display the orignal print valves.
            CRpOrient = .PaperOrientation
            CRpSize = .PaperSize
            CRpSource = .PaperSource
            Call SetWhat("display original printer: " & .PrinterName & _
                         ", Orientation: " & CRpOrient & _
                         ", Source: " & CRpSource & _
                         ", Size: " & CRpSize)
        End With
      
        If sPrinter = "Default" Then        'if there is no selected printer, use the default printer 
            Try                         'in case no printer is found, 
                sPrinter = objprtSet.PrinterName  'catch the erro and use the orignal pirnter setting.
            Catch ex As Exception
                sPrinter = ""
            Finally
                objprtSet = Nothing
            End Try
        End If

        'if a printer setting is in the .ini file then use the specified printer over all else
        If Not String.IsNullOrEmpty(ParseParameters.gsPCPrinter) Then sPrinter = ParseParameters.gsPCPrinter

        If Not String.IsNullOrEmpty(sPrinter) Then
            If sPrinter <> crxReport.PrinterName Then 'if it is the same printer, do nothing
                'save for binding process
                Dim query As New SelectQuery("Win32_Printer")
                Dim searcher As New ManagementObjectSearcher(query)
                Try   'locate the printer's name, driver and port and set that as the printer.
                    Call SetWhat("attempting to set printer to: " & sPrinter)
                    Dim printer As ManagementObject
                    For Each printer In searcher.Get
                        ' Matching is by substring, so the first WMI printer whose name contains
                        ' sPrinter is chosen. For example, "Laser" matches "Office Laser 2".
                        If printer("Name").ToString.Contains(sPrinter) Then
                            thisPrinter = printer("Name").ToString
                            tempDriver = printer("DriverName").ToString
                            tempOutput = printer("PortName").ToString
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    DebugPrint("frmCrystal1_SetToDftPrinter find default error: " & ex.Message)
                    Call WherePop()
                    Exit Sub
                Finally
                    query = Nothing
                    searcher = Nothing
                End Try

                'test for landscape here or else the print might capture the landscape print setting.
                Try
                    Call SetWhat("test report for missing landscape setting")
                    ' A text object starting to the right of its section's width is taken to mean
                    ' the report needs landscape.
                    For Each sct As CRAXDRT.Section In crxReport.Sections
                        For Each objt As Object In sct.ReportObjects 'The portion of text is oute of portrait length.
                            If TypeOf (objt) Is CRAXDRT.TextObject Then
                                If objt.Left > sct.Width Then
                                    reportLandscape = True
                                    Exit For
                                End If
                            End If
                        Next
                        If reportLandscape Then Exit For
                    Next
                Catch ex As Exception
                    DebugPrint("frmCrystal1_SetPCPrinter change landscape error: " & ex.Message)
                End Try

                Try
                    Call SetWhat("set printer to " & thisPrinter)
                    With crxReport
                        ' When no printer matched, the report keeps its printer, but orientation,
                        ' size and source are still reapplied.
                        If thisPrinter.Length > 0 Then
                            .SelectPrinter(tempDriver, thisPrinter, tempOutput) 'select a printer.
                        Else
                            DebugPrint("Requested printer " & sPrinter & " not found on pc.")
                        End If

                        If reportLandscape Then
                            Call SetWhat("set orientation to landscape")
                            .PaperOrientation = CRAXDRT.CRPaperOrientation.crLandscape
                        Else
                            Call SetWhat("set orientation to " & CRpOrient)

                            .PaperOrientation = CRpOrient
                        End If
                        .PaperSize = CRpSize
                        .PaperSource = CRpSource
                        Call SetWhat("display default printer: " & thisPrinter & _
                              ", Orientation: " & .PaperOrientation & _
                              ", Source: " & .PaperSource & _
                              ", Size: " & .PaperSize)
                    End With
                Catch ex As Exception
                    DebugPrint("frmCrystal1_SetPCPrinter printer settings error: " & ex.Message)
                End Try

            End If
        End If
        Call WherePop()
    End Sub

    ''' <summary>
    ''' Shows the object attributes dialog. When a window handle is given, the dialog is owned by
    ''' that handle instead of by this form.
    ''' </summary>
    Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)
        CursorWait()
        Dim attr As New frmObjAtr
        attr.atrViewObj = ascobject
        attr.mbExplorerAttributes = False
        Select Case ascobject.ObjectType
            Case SEQUELobject.ObjectTypeEnum.HostReport
                attr.showtabs = 4
            Case SEQUELobject.ObjectTypeEnum.ClientReport
                attr.showtabs = 4
            Case SEQUELobject.ObjectTypeEnum.ClientTable, _
                     SEQUELobject.ObjectTypeEnum.Dashboard
                attr.showtabs = 2
            Case SEQUELobject.ObjectTypeEnum.Unknown
                attr.showtabs = 0 'no general tab
            Case Else
                attr.showtabs = 1
        End Select
        If tmpCOMhWnd = 0 Then
            attr.ShowDialog(Me)
        Else
            attr.ShowDialog(New WindowWrapper(CType(tmpCOMhWnd, IntPtr)))
            If tmpCOMhWnd <> 0 Then
                Call SendMessage(tmpCOMhWnd, WM_NCACTIVATE, -1, 0)
            End If
        End If

        Me.BringToFront() 'doesn't work
        Me.BringToFront() '<<<YES I know for some reason you must call it twice
        attr.Dispose()
        attr = Nothing
    End Sub

    ''' <summary>
    ''' Applies the window placement, then the toolbar and border flags from the object's Data
    ''' section. Only "N" turns a flag off; a missing key or any other value keeps the current
    ''' setting.
    ''' </summary>
    Public Sub GALRINORFileLoad()

        WindowLoad()   'set this windows location and size.

        'find the show flags for the title border and toolbar
        Dim retLen As Integer
        Dim tempVal As String = ""
        ' A size of 2 leaves room for one character plus the terminating null, so only the first
        ' character of the value is read.
        tempVal = Space(2)
        retLen = GetPrivateProfileString("Data" & VPTobjN, "ShowToolbar", "", tempVal, 2, galrinorFileName)
        If retLen > 0 Then
            tempVal = UCase(Strings.Left(tempVal, retLen))
            If tempVal = "N" Then ToolbarShown = False   'decide if we are showing the toolbar not shown

        End If

        tempVal = Space(2)
        retLen = GetPrivateProfileString("Data" & VPTobjN, "ShowBorder", "", tempVal, 2, galrinorFileName)
        If retLen > 0 Then
            tempVal = UCase(Strings.Left(tempVal, retLen))
            If tempVal = "N" Then BorderShown = False
        End If

    End Sub

    ''' <summary>
    ''' Reads the Location from ParseParameters.galrinorFile and returns False when there is none. When
    ''' galrinorFileName has a Dashboard Location, the form is registered with tmpDashboard and
    ''' inDashboard is set; otherwise the form is only placed.
    ''' </summary>
    Private Function WindowLoad() As Boolean
        Dim retLen As Integer
        Dim tempLoc As String
        tempLoc = Space(30)

        'Find the saved location of object window
        retLen = GetPrivateProfileString("Data" & VPTobjN, "Location", "", tempLoc, 30, ParseParameters.galrinorFile)
        If retLen = 0 Then         'no saved location, quit this task
            Return False
        Else
            loc = tempLoc.Substring(0, retLen) 'save the location here
            Try

                'set the window location to the fixed location on screen
                tempLoc = Space(30)
                retLen = GetPrivateProfileString("Dashboard", "Location", "", tempLoc, 30, galrinorFileName)

                If retLen < 1 Then      'no location then set at location 
                    SetWindowLoc(Me, loc, "n/a")
                Else
                    'get to where to add this object to the list 
                    ' find the show order of this object on the screen
                    'and add this object to the screen
                    Dim ShowOrder, LoadOrder As Short

                    tempLoc = Space(30)
                    retLen = GetPrivateProfileString("Data" & VPTobjN, "Order", "", tempLoc, 30, ParseParameters.galrinorFile)
                    ' A missing Order or LoadOrder leaves the value at 0.
                    If retLen > 0 Then ShowOrder = CShort(Val(Strings.Left(tempLoc, retLen)))

                    ' tempLoc is not reset here, but only the first retLen characters are read, so
                    ' the earlier Order value does not leak in.
                    retLen = GetPrivateProfileString("Data" & VPTobjN, "LoadOrder", "", tempLoc, 30, ParseParameters.galrinorFile)
                    If retLen > 0 Then LoadOrder = CShort(Val(Strings.Left(tempLoc, retLen)))

                    tmpDashboard.addObject(Me, Me.Handle.ToInt32, "Data" & VPTobjN, ShowOrder, LoadOrder)
                    inDashboard = True   'set this report as in windows
                    tmpDashboard.SetWindowLoc(CInt(Me.Handle), loc)
                End If

                Return True

            Catch ex As Exception
                Dim temp As String = "frmCrystal1_WindowLoad Error: " & ex.ToString
                DebugPrint(temp)
                Return False
            End Try


        End If

    End Function


    ''' <summary>
    ''' Handles completion of a LoadClientReportdata request. RequestDataReturned writes the data
    ''' file header through CreateDBF, and failures are shown to the user. bLoadingClientData is
    ''' cleared on every path, which ends the wait loop in PCReportLoad.
    ''' </summary>
    Private Sub ascObject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles ascobject.RequestComplete

        Dim temp As String = "frmCrystal1: ascObject_RequestComplete:  [RCode=" & CType(ReturnCode, String) & "] {RData=" & returnData & "} (EventTarget=" & EventTarget & ")"
        DebugPrint(temp)
        CursorReset(False)
        Select Case ReturnCode
            Case RequestReturnCodes.Normal
                'OK
            Case RequestReturnCodes.NoRecordsAvailable
                '-----------------------
                ' Create the dBase file and data
                Call CreateDBF(ascobject)
            Case Else
                ' A 10-character returnData is treated as a message id, and its first character is
                ' dropped before the lookup.
                If Len(returnData) = 10 Then
                    ' its a message number, translate it to a message.
                    ShowErrorMessage(ascobject.SEQUELconnection.GetExitMsg(Mid(returnData, 2), ""), ascobject.SEQUELconnection.SystemName, Me, False)
                Else
                    ShowErrorMessage(returnData, ascobject.ObjectSystem, Me, False)
                End If
        End Select
        bLoadingClientData = False

    End Sub

    Private Sub frmCrystal1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmCrystal1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' This prevents that terrible flashing of the form before settling into place 
        FormActivate()
    End Sub

    ''' <summary>
    ''' Static locals in an instance method are kept per form instance, so this initialization runs
    ''' once for each form.
    ''' </summary>
    Private Sub FormActivate()
        '*****  >> This prevents that terrible flickering and resizing 
        'during initialization of a form as it moves to its rightful place

        Static bInitialized As Boolean

        If Not bInitialized Then
            '*****  >> Resize the form to settings in registry (not version 1 compatiblie
            'unless very same size as version 1, which had no size).
            If Len(galrinorFileName) = 0 Then LoadFormDisplaySettings(Me)

            '*****  >> Don't run again...
            bInitialized = True
            If inDashboard Then
                tmpDashboard.updateDashboardSize(False)
            End If
        End If
    End Sub

    Private Sub frmCrystal1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' cannot prevent the startup logo screen without forcing it closed
        If startupFormLoaded Then frmStart.Close()
    End Sub

    ''' <summary>
    ''' Because this declares Close in the class, every Me.Close inside the form calls it, so the
    ''' startup form is closed too.
    ''' </summary>
    Private Sub Close()
        'a separate routine to ensure start form has closed
        MyBase.Close()
        '
        If startupFormLoaded Then frmStart.Close()
    End Sub

    ''' <summary>
    ''' Must run before the report is displayed, because PCReportDisplay and FormActivate read
    ''' galrinorFileName and WindowLoad reads VPTobjN. Errors here are ignored.
    ''' </summary>
    Friend Sub loadForm()

        On Error Resume Next
        Me.WindowState = FormWindowState.Normal
        galrinorFileName = ascobject.VPTfile
        VPTobjN = ascobject.VPTobjectIndex
        isLoaded = True

    End Sub

    Private Sub frmCrystal1_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Call SaveFormDisplaySettings(Me, False)

        '*****  >> Experiment to see if clean up will help with
        'REPROCESSING ERROR.

        'Don't know if this code actually helps.
        If Not crxApplication Is Nothing Then
            ' Waits for at most seven polls of 250 ms, about 1.75 seconds, for Crystal to report
            ' it can close. Closing continues either way.
            For i = 0 To 6
                If crxApplication.CanClose Then Exit For
                Threading.Thread.Sleep(250)
            Next
        End If
        If Not crxReport Is Nothing Then
            For i = 0 To 6
                If crxReport.Application.CanClose Then Exit For
                Threading.Thread.Sleep(250)
            Next
        End If
        Try
            'Release crystal objects from memory
            crxReport = Nothing     'Releases data file
            crxApplication = Nothing
            crViewer.Dispose()
            ' Collecting right after dropping the references lets the runtime release the Crystal
            ' COM objects now rather than at some later collection.
            GC.Collect()
        Catch ex As Exception
            DebugPrint(String.Format("frmCrystal1_FormClosing error: {0}", ex.Message))
        End Try
        'have to wait a while for application to exit since Crystal Reports.
        Threading.Thread.Sleep(250)


        ' Crystal's temp files are removed from the temp folder; a file that cannot be deleted,
        ' for example one still in use, is skipped.
        For Each tempfile As String In System.IO.Directory.GetFiles(System.IO.Path.GetTempPath, "~cxd{*}.tmp")
            Try
                System.IO.File.Delete(tempfile)
            Catch

            End Try
        Next

        If inDashboard Then
            ' Only a close by the user removes the object from the dashboard.
            If eventArgs.CloseReason = CloseReason.UserClosing Then tmpDashboard.removeObject(Me, 0)
        End If

        'restore eventArgs.Cancel
        eventArgs.Cancel = Cancel

    End Sub

    Private Sub frmCrystal1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '=========================================================
        '
        '   Name: frmCrystal1_FormClosed
        '
        '   Type: Event Procedure
        '
        ' Purpose: delete the data and definition files and
        '          release the object when the form is closed.
        '
        '=========================================================

        Try
            Call WherePush("frmCrystal1_FormClosed")

            '*****  >> Delete data and definitions when application is used
            ' directly. When running inside TOD (from the Sequel designer),
            ' the data/def files should stay until we close the designer.
            '
            If Not gbFromDesign Then
                Call SetWhat("delete CR data " & ascobject.ReportDataFile)

                DeleteFile(ascobject.ReportDataFile)
                Application.DoEvents()

                Call SetWhat("delete CR DEF  " & ascobject.ReportDefFile)

                DeleteFile(ascobject.ReportDefFile)
                Application.DoEvents()

                ' sCopyFile is set only when PCReportLoad made a temporary copy of the definition.
                If Len(sCopyFile) > 0 Then
                    Call SetWhat("delete CR DEF  " & sCopyFile)
                    DeleteFile(sCopyFile)
                    Application.DoEvents()
                End If
            End If

            'Remove the object from the collection
            ActiveConnections.Item(ascobject.ObjectSystem).SEQUELobjects.Remove(ascobject.ObjectID)

            ascobject = Nothing

            Call WherePop()
            isLoaded = False

        Catch ex As Exception
            Dim temp As String = "frmCrystal1_FormClosed error: " & ex.Message
            DebugPrint(temp)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form and toggles TopMost to bring it to the front without leaving it topmost. The
    ''' timer keeps firing until the form is visible.
    ''' </summary>
    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
        On Error Resume Next
        Me.Visible = True
        Me.TopMost = True
        Me.TopMost = False
        If Me.Visible Then
            tmrShowMe.Enabled = False
            If tmpDashboard.isLoaded Then
                tmpDashboard.updateDashboardSize(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the message from the current WherePush location and the last SetWhat step. With
    ''' bShowJobLog the text goes to the job log for sSystem instead of a message box.
    ''' </summary>
    Private Sub DisplayErrMsg(ByVal sErrNumber As Integer, _
                              ByVal sErrDesc As String, _
                              Optional ByVal sTitle As String = Nothing, _
                              Optional ByVal bShowJobLog As Boolean = False, _
                              Optional ByVal sSystem As String = Nothing)
        Dim sMsg As String = ""

        sMsg = "An error occurred in " & WhereNow()

        If Len(sWhat) > 0 Then
            sMsg = sMsg & vbCrLf & "trying to " & sWhat
            ' sWhat is cleared so a stale step does not appear in a later message.
            sWhat = Nothing
        End If
        sMsg = sMsg & "." & vbCrLf & vbCrLf
        If (sErrNumber = -2147206429) Or (sErrDesc = "Invalid TLV record.") Then
            sMsg = sMsg & "It appears that you are trying to open a client report that has been saved by someone with a newer version of ViewPoint."
            sMsg = sMsg & vbCrLf & "You need to update ViewPoint to the current version before you can open this report"
        Else
            sMsg = sMsg & "VB Error: " & CStr(sErrNumber) & " " & sErrDesc
        End If

        CursorReset()
        If Not bShowJobLog Then
            If Len(sTitle) > 0 Then
                safeMsgBox(sMsg, MsgBoxStyle.Critical, sTitle, , , Enum_msgType.WarningMsg)
            Else
                safeMsgBox(sMsg, MsgBoxStyle.Critical, , , , Enum_msgType.WarningMsg)
            End If
        Else
            ShowJobLogMessage(sMsg, sSystem)
        End If
    End Sub

    Private Sub miCreateShortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCreateShortcut.Click
        FileSaveWDef()
    End Sub

    Private Sub miProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miProperties.Click
        showAttributes()

    End Sub
    Private Sub miExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExit.Click
        Me.Close()
    End Sub
    Private Sub miPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPrint.Click
        PrintReport()
    End Sub

    ''' <summary>
    ''' The static flag blocks a second export while Crystal's export dialog is open. Only the call
    ''' that set the flag clears it in Finally, so a rejected second click does not reset it.
    ''' </summary>
    Private Sub miExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExport.Click
        Static bExportInProgress As Boolean
        Dim collapseCRDialog As Boolean

        Try


            If bExportInProgress = False Then
                bExportInProgress = True
                collapseCRDialog = True
                crxReport.Export()
            Else
                safeMsgBox("An export is already in progress, please finish it before exporting it again.", MsgBoxStyle.Information, , , , Enum_msgType.StatusMsg)
            End If
        Catch ex As Exception
            safeMsgBox(String.Format("An error occurred while trying to export report: {0}", ex.Message), MsgBoxStyle.Critical, , , , Enum_msgType.ErrorMsg)
        Finally
            If collapseCRDialog Then bExportInProgress = False
        End Try

    End Sub

    ''' <summary>
    ''' The static flag makes the run time get recorded and the processing indicator get hidden only
    ''' on the first download event for this form.
    ''' </summary>
    Private Sub crViewer_DownloadFinished(ByVal sender As Object, ByVal e As AxCrystalActiveXReportViewerLib11_5._ICRViewerEvents_DownloadFinishedEvent) Handles crViewer.DownloadFinished
        Static crViewerDownloadFinished As Boolean
        If crViewerDownloadFinished = False Then
            crViewerDownloadFinished = True
            ascobject.ObjectRunTime_First = CInt(ascobject.QueryTime + (DateAndTime.Timer - runReportStartTime))
            ascobject.ObjectRunTime_Finish = ascobject.ObjectRunTime_First
            ShowProcessing(False)
            If Not inDashboard Then
                ' bring the report window to the front
                Me.TopMost = True
                Me.TopMost = False
            End If
        End If
    End Sub

    Private Sub crViewer_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles crViewer.HelpButtonClicked
        ShowHelp(3583)
    End Sub



    ''' <summary>
    ''' F1 is handled here and not passed on. The form's help keyword is used when the active
    ''' control has none.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Call F1 help for the control in focus at the time.
            Dim strKeyWord As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            ' Check to see if the Control loose HelpKeyword then search for parent's.
            If (strKeyWord Is Nothing) OrElse (strKeyWord.Trim.Length = 0) Then
                strKeyWord = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(strKeyWord)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public ReadOnly Property hWnd() As Integer
        Get
            Return Me.Handle.ToInt32
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Return Me.Text
        End Get
    End Property

    Private Sub miContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miContents.Click
        ShowHelp(1)
    End Sub

    Public Property BorderShown() As Boolean
        Get
            BorderShown = mvarBorderShown
        End Get
        Set(ByVal Value As Boolean)
            mvarBorderShown = Value
        End Set
    End Property


    ''' <summary>
    ''' The "toolbar" is the menu strip. The setter goes through Invoke, so the window handle must
    ''' already exist, and the change runs on the UI thread.
    ''' </summary>
    Public Property ToolbarShown() As Boolean
        Get
            Return MenuStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.Invoke(New ShowHideToolbarDelegate(AddressOf ShowHideToolbar), value)
        End Set
    End Property

    Private Delegate Sub ShowHideToolbarDelegate(ByVal visible As Boolean)
    Private Sub ShowHideToolbar(ByVal visible As Boolean)
        Try
            MenuStrip1.Visible = visible
            Me.Refresh()
        Catch ex As Exception
            DebugPrint("Error in ShowHideToolbar")
            DebugPrint(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Inside a dashboard, open menus are closed once the mouse leaves the client area. The timer
    ''' runs only while a menu is active.
    ''' </summary>
    Private WithEvents MenuTimer As New Windows.Forms.Timer()
    Private Sub MainMenu1_MenuActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuActivate
        If inDashboard Then MenuTimer.Enabled = True
    End Sub

    Private Sub MainMenu1_MenuDeactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuDeactivate
        If inDashboard Then MenuTimer.Enabled = False
    End Sub

    Private Sub MenuTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTimer.Tick
        Try
            If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
                For Each item As ToolStripMenuItem In MenuStrip1.Items
                    item.HideDropDown()
                Next
            End If
        Catch ex As Exception
            ' Any error stops the timer instead of repeating on every tick.
            MenuTimer.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs once. When the form is hosted by sequelDashboard, it is moved off screen and its menu
    ''' hidden before being embedded, so it is not seen at its own position.
    ''' </summary>
    Private Sub frmCrystal1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Static bShownFix As Boolean = False
        If Not bShownFix Then
            bShownFix = True
            If sequelDashboard IsNot Nothing Then
                Me.Left = -9999
                ToolbarShown = False
                sequelDashboard.EmbedDisplayedSequelObject(Me, ascobject.DashboardHostControlHandle, saveVarsInGALRINOR)
            End If
        End If
    End Sub

End Class
