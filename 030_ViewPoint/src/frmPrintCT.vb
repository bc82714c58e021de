' Shows, prints or exports a client table. The table data is downloaded to a local dBase file, the
' DCube control is loaded with a saved layout over that file, and the result is displayed,
' printed, or saved as a cube, Excel or HTML file. PCTableDisplay, PCTablePrint and PCTableExport
' all begin with PCTableLoad, which waits in a DoEvents loop until the RequestComplete handler
' clears bLoadingClientData. LoadForm must run before any of them, because it creates the helpers
' and reads the GALRINOR file name and object index that later calls use. The form is also the
' data source for the frmGrapher windows kept in GraphList, and it writes and reads its window,
' graph and variable settings as sections of a GALRINOR profile file, optionally as part of a
' dashboard.
Option Explicit On

Imports System.IO
Imports SEQUEL.Data
Imports SEQUEL.Data.modCommon
Imports SEQUEL.TemplateWizard
Imports System.ComponentModel

Partial Public Class frmPrintCT
    Implements IGraphDataSource

    ''' <summary>
    ''' When set, PCTableDisplay embeds the form in this dashboard, and the form is not shown on its
    ''' own or added to tmpDashboard.
    ''' </summary>
    Public sequelDashboard As SequelDashboard
    ''' <summary>
    ''' Backing value for BorderShown. It is only stored and written as ShowBorder by
    ''' CreateGALRINOR; GALRINORFileLoad clears it when the file says "N".
    ''' </summary>
    Private mvarBorderShown As Boolean = True
    ''' <summary>
    ''' The object whose client table is shown. Its RequestComplete event ends the wait in
    ''' PCTableLoad. FormClosed removes it from its connection's object collection and then sets it
    ''' to Nothing.
    ''' </summary>
    Public WithEvents ascobject As SEQUEL.Data.SEQUELobject
    ''' <summary>
    ''' Value-range color rules rebuilt by CreateDataMarkers. The FetchAttributes handler applies
    ''' them to cells, and the .vpc export writes them back after the table data.
    ''' </summary>
    Private m_dataMarkers As DataMarkers
    ''' <summary>
    ''' Created in LoadForm and bound to DCube. It reads the cube definition, connects and refreshes
    ''' the data, and expands or collapses the cube.
    ''' </summary>
    Private m_helper As DCubeHelperMethods
    ''' <summary>
    ''' Clipboard exporter, bound to DCube in LoadForm.
    ''' </summary>
    Private CubeExports As DCubeExports
    ''' <summary>
    ''' Set just before the client table request and cleared by ascobject_RequestComplete.
    ''' PCTableLoad yields with DoEvents until it turns False.
    ''' </summary>
    Private bLoadingClientData As Boolean
    ''' <summary>
    ''' Mirrors the 32-byte dBase file header so that FileGet can read it in one call. The fields
    ''' are a version byte, the last-update year, month and day, a 32-bit record count, two 16-bit
    ''' fields and 20 bytes of padding (1+1+1+1+4+2+2+20 = 32).
    ''' </summary>
    Private Structure fldHeaderRecord
        Public ver As Byte
        Public yy As Byte
        Public mm As Byte
        Public dd As Byte
        Public recs As Integer
        Public offset As Short
        Public rLen As Short
        <VBFixedString(20),  _
         System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, _
                SizeConst:=20)>  Public dummy() As Char
    End Structure
    ''' <summary>
    ''' Trailer appended to a .vpc export, after the saved cube, the copied table data and the
    ''' marker string. Each pair of fields gives a 1-based file position and a byte count.
    ''' </summary>
    Private Structure VPCdef
        Public CubeStart As Integer
        Public CubeSize As Integer
        Public DBStart As Integer
        Public DBSize As Integer
        Public DMStart As Integer
        Public dmSize As Integer
    End Structure
    ''' <summary>
    ''' Deleted in FormClosed when not empty and when gbFromDesign is False.
    ''' </summary>
    Private sCopyFile As String = ""
    ''' <summary>
    ''' Set by PCTableLoad when loading fails. Each public entry point checks it right after the
    ''' load and stops early if it is set.
    ''' </summary>
    Private mbLoadPrintCTFailed As Boolean

    ''' <summary>
    ''' Set from ReturnData on a normal RequestComplete. ViewJobLog uses the text after its first
    ''' character as a job number.
    ''' </summary>
    Private OpenDataPathID As String = "" 'used to hold the path of the cube data file

    ''' <summary>
    ''' GALRINORFileLoad sets it to True when GALRINOR objects are being printed and the data view
    ''' is not hidden.
    ''' </summary>
    Public PrintThisView As Boolean 'Boolean to determine whether to print or view the form
    '***** GALRINOR file vars *****
    Private VPTobjGph As String = "" '"_n" where n = galrinor view object number
    ''' <summary>
    ''' Graphs fed by this form. Entries 0 to GraphCnt-1 are in use, and AddToGraphList and
    ''' DeleteAGraph keep them packed from slot 0. An upper bound of 10 gives eleven slots.
    ''' </summary>
    Private GraphList(10) As frmGrapher
    Public GraphCnt As Short 'keep track of how many active graphs exist on form at any time
    Public GraphColumn As Short 'present column we are currently graphing
    Public GraphColumnCnt As Short 'number of graphs in column
    ''' <summary>
    ''' When True the form stays invisible. GALRINORFileLoad sets it from the Hidden key, or from a
    ''' PC_FILE function option when no Hidden key exists.
    ''' </summary>
    Public HideDataView As Boolean
    ''' <summary>
    ''' Backing field of HideDataViewInDashboard. When it is set, the view stays in the dashboard,
    ''' WindowLoad parks it off-screen, and CreateGALRINOR writes Hidden=Y with
    ''' HiddenDataViewPosition as the location.
    ''' </summary>
    Public mvarHideDataViewInDashboard As Boolean
    ''' <summary>
    ''' Real saved location of a view hidden in a dashboard. WindowLoad keeps it here so that a
    ''' later CreateGALRINOR writes this position and not the off-screen one.
    ''' </summary>
    Public HiddenDataViewPosition As String = ""
    Private Const ERR_TITLE As String = "Client Table Viewer"

    ''' <summary>
    ''' True from LoadForm until FormClosed finishes.
    ''' </summary>
    Public isLoaded As Boolean
    ''' <summary>
    ''' True when the form belongs to tmpDashboard. It changes how windows are placed and shown, how
    ''' closing works, and whether PCTableSize resizes the form.
    ''' </summary>
    Public inDashboard As Boolean
    Public tmpDashboard As cDashboard
    ''' <summary>
    ''' Set by GALRINORFileLoad when the dashboard is loaded and the file has a Variables section
    ''' for this object. It is passed on to EmbedDisplayedSequelObject.
    ''' </summary>
    Public saveVarsInGALRINOR As Boolean

    ''' <summary>
    ''' True while GALRINOR objects are being printed. It keeps graphs and this form from being
    ''' shown and silences UpdateStatus.
    ''' </summary>
    Public PrintVPTobjects As Boolean
    ''' <summary>
    ''' Profile file read by GALRINORFileLoad and GraphFileLoadNew, taken from ascobject.VPTfile in
    ''' LoadForm. When it is empty, PCTableDisplay skips the GALRINOR load.
    ''' </summary>
    Private galrinorFileName As String = ""
    ''' <summary>
    ''' Object index appended to section names, as in "Data" &amp; VPTobjN. It is empty for an
    ''' unnumbered object.
    ''' </summary>
    Private VPTobjN As String = ""

    ' implementation of ViewPoint 5 OLD common form IGraphDataSource
    Private showTableStartTime As Single
    ''' <summary>
    ''' Called by graphs through IGraphDataSource. It closes the form once no graph remains.
    ''' </summary>
    Public Sub CheckLoadedGraphs() Implements IGraphDataSource.CheckLoadedGraphs
        If GraphCnt = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub CollapseAll()
        m_helper.CollapseCube()
    End Sub

    ''' <summary>
    ''' Parses "|"-terminated records of five comma-separated fields into a new m_dataMarkers. Field
    ''' 0 is passed as text, fields 1 and 2 as doubles, and fields 3 and 4 as integers. Empty input
    ''' leaves the collection empty but still replaces it.
    ''' </summary>
    Private Sub CreateDataMarkers(ByVal sMarkers As String)
        Dim sCrit1() As String
        Dim sCrit() As String
        Dim i As Short
        m_dataMarkers = New DataMarkers
        If Len(sMarkers) > 0 Then
            sCrit1 = Split(sMarkers, "|")
            ' The loop stops one short of the last split piece, which is the empty text after the
            ' closing "|". For example, "Sales,0,100,255,0|" splits into two pieces with UBound 1,
            ' so only piece 0 is parsed.
            For i = 0 To UBound(sCrit1) - 1
                sCrit = Split(sCrit1(i), ",")
                m_dataMarkers.Add(CInt(sCrit(4)), CInt(sCrit(3)), CDbl(sCrit(1)), CDbl(sCrit(2)), sCrit(0), "")
            Next
        End If
    End Sub

    'this code assumes a GSP file is the target file...
    'file should already have its headers and title information written to it
    Public Sub CreateGALRINOR(ByRef strFile As String, ByRef saveVars As Boolean, Optional ByRef objectNumber As Short = 0, Optional ByVal loc As String = "")
        Dim galrinorGraphName As String = ""
        Dim tmpLoc As String = ""
        Dim cnt As Short
        Dim tmpNum As String = ""

        ' With objectNumber 0, tmpNum stays empty, so the sections are plain "Data", "Function"
        ' and "Variables" and the graphs are "GraphC1" and so on. With 3 they become "Data3" and
        ' "GraphC1_3", the same names that LoadForm's VPTobjGph produces for reading.
        If objectNumber > 0 Then
            tmpNum = Trim(objectNumber)
        End If

        'writes all information necessary to create the view in the galrinor file
        modViewPoint.WritePrivateProfileString("Data" & tmpNum, "View", Me.ascobject.ObjectSystem & "/" & Me.ascobject.ObjectLibrary & "/" & Me.ascobject.ObjectName, strFile)

        ' In repository mode the object's repository file is also recorded, so the view can be
        ' found again.
        If modDesignCommon.ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "RepositoryFile", CStr(Me.ascobject.RepositoryFileGalrinor), strFile)
        End If

        ' A maximized window is stored as "0,0,0,0". Otherwise a passed loc is used, or the
        ' current bounds each multiplied by 15, so a Left of 100 is written as 1500.
        If Me.WindowState = FormWindowState.Maximized Then
            tmpLoc = "0,0,0,0"
        Else
            If loc = "" Then
                tmpLoc = 15 * Left & "," & 15 * Top & "," & 15 * Width & "," & 15 * Height
            Else
                tmpLoc = loc
            End If
        End If

        ' A view hidden in a dashboard sits off-screen, so its stored real position replaces
        ' whatever was worked out above.
        If Me.mvarHideDataViewInDashboard Then
            tmpLoc = Me.HiddenDataViewPosition
        End If

        modViewPoint.WritePrivateProfileString("Data" & tmpNum, "Location", tmpLoc, strFile)
        'SAVE INFORMATION ON DASHBOARD
        If inDashboard Then
            tmpDashboard.saveWindowOrder(Me.Handle.ToInt32, "Data" & tmpNum, strFile, True)
        End If
        ' Hidden is "N" only for a visible form that is not hidden in a dashboard.
        ' GALRINORFileLoad reads it back to decide visibility.
        If Me.Visible And Not Me.mvarHideDataViewInDashboard Then
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "Hidden", "N", strFile)
        Else
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "Hidden", "Y", strFile)
        End If

        If ToolbarShown Then
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "ShowToolbar", "Y", strFile)
        Else
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "ShowToolbar", "N", strFile)
        End If

        If BorderShown Then
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "ShowBorder", "Y", strFile)
        Else
            modViewPoint.WritePrivateProfileString("Data" & tmpNum, "ShowBorder", "N", strFile)
        End If

        ' The function option is written as VIEW. GALRINORFileLoad hides a view only when this
        ' option reads PC_FILE.
        modViewPoint.WritePrivateProfileString("Function" & tmpNum, "Option", "VIEW", strFile)

        Dim tmpOpt As String = ""
        ' Maps msgLevel to QuietMode: 0 becomes "N", 1 and 2 are written as themselves, and any
        ' other value becomes "Y".
        Select Case msgLevel
            Case 0
                tmpOpt = "N"
            Case 1
                tmpOpt = "1"
            Case 2
                tmpOpt = "2"
            Case Else
                tmpOpt = "Y"
        End Select
        modViewPoint.WritePrivateProfileString("Function" & tmpNum, "QuietMode", tmpOpt, strFile)

        'save graphs to GALRINOR file
        Dim GraphPtr As Short
        Dim tmpG As frmGrapher
        ' Each graph is renamed from its list slot plus one, so the names stay consecutive from
        ' GraphC1 even after deletions. GraphFileLoadNew needs this, because it stops at the first
        ' missing number.
        For GraphPtr = 0 To GraphCnt - 1
            tmpG = GraphList(GraphPtr)
            ' GraphFile and GraphName are switched before DrawMode is set to gphSaveGraph, so the
            ' save goes to this file under the new section name.
            tmpG.Graph1.GraphFile = strFile 'switch the graph to the new file

            galrinorGraphName = "GraphC" & GraphPtr + 1 'change name to next one
            If Len(tmpNum) > 0 Then
                galrinorGraphName = galrinorGraphName & "_" & tmpNum
            End If

            tmpG.Graph1.GraphName = galrinorGraphName 'change graph name to new file format
            tmpG.Graph1.DrawMode = GraphsLib.DrawModeConstants.gphSaveGraph
            ' Overlay points 1 to NumPoints are joined with "~", so the values 5, 7 and 9 are
            ' written as "5~7~9".
            If tmpG.Graph1.OverlayGraph > 0 Then
                tmpLoc = ""
                For cnt = 1 To tmpG.Graph1.NumPoints
                    If Len(tmpLoc) > 0 Then tmpLoc = tmpLoc & "~"
                    tmpLoc = tmpLoc & tmpG.Graph1.OverlayData(cnt)
                Next cnt
                modViewPoint.WritePrivateProfileString(galrinorGraphName, "OverlayData", tmpLoc, strFile)
            End If
            tmpLoc = tmpG.Graph1.ExtraData
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "ExtraData", tmpLoc, strFile)

            ' CInt(True) is -1 in VB, so Abs gives 1 for a checked series-by-row item and 0
            ' otherwise. GraphFileLoadNew switches to column order only when it reads "0".
            tmpLoc = Math.Abs(CInt(tmpG.miSeriesRow.Checked))
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "RowOrder", tmpLoc, strFile)

            ' Follows this form's window state. When the form is maximized, the graph location is
            ' "0,0,0,0"; otherwise it is the graph's own bounds times 15.
            If Me.WindowState = FormWindowState.Maximized Then
                tmpLoc = "0,0,0,0"
            Else
                tmpLoc = 15 * tmpG.Left & "," & 15 * tmpG.Top & "," & 15 * tmpG.Width & "," & 15 * tmpG.Height
            End If

            modViewPoint.WritePrivateProfileString(galrinorGraphName, "Location", tmpLoc, strFile)

            'SAVE INFORMATION ON DASHBOARD
            If inDashboard Then
                tmpDashboard.saveWindowOrder(tmpG.hWnd, galrinorGraphName, strFile, True)
            End If

            ' GraphFileLoadNew parses this value as four "|"-separated numbers: start row, start
            ' column, end row and end column.
            tmpLoc = tmpG.DataSourceRangeString
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "Selection", tmpLoc, strFile)
            If tmpG.useSavedLegends Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "UseSavedLegends", tmpLoc, strFile)

            If tmpG.useSavedLabels Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "UseSavedLabels", tmpLoc, strFile)

            If tmpG.useSavedTitle Then
                tmpLoc = "Y"
            Else
                tmpLoc = "N"
            End If
            modViewPoint.WritePrivateProfileString(galrinorGraphName, "UseSavedTitle", tmpLoc, strFile)

            'write labels with legends
            If tmpG.PieLabelWithLegend And tmpG.Graph1.GraphType = GraphsLib.GraphTypeConstants.gphPie3D Then
                ' The key is written only as "Y" and only for a 3D pie, so GraphFileLoadNew treats
                ' a missing key as False.
                tmpLoc = "Y"
                modViewPoint.WritePrivateProfileString(galrinorGraphName, "PieLabelWithLegend", tmpLoc, strFile)
            End If

        Next

        'save variables to GALRINOR file
        Dim sseqvar As SEQUELvariable
        Dim sValue As String = ""
        If saveVars Then
            ' Each variable goes under "Variables" plus the object number, keyed by its name
            ' without the first character.
            For Each sseqvar In Me.ascobject.SEQUELvariables
                sValue = sseqvar.VariableValue
                ' Values whose first character is a double or single quote are wrapped in another
                ' pair of double quotes. Appending a space lets Left take a first character even
                ' from an empty value.
                If Strings.Left(sValue & " ", 1) = """" Or Strings.Left(sValue & " ", 1) = "'" Then
                    sValue = """" & sValue & """"
                End If

                modViewPoint.WritePrivateProfileString("Variables" & tmpNum, Mid(sseqvar.VariableName, 2), sValue, strFile)
            Next
        End If

    End Sub

    Private Sub EditCopy()
        ' Copies the cube selection as tab-separated text. The second argument decides whether
        ' headings are included.
        CubeExports.ExportToClipboard(vbTab, False)
    End Sub

    Private Sub EditCopyWithHeadings()
        CubeExports.ExportToClipboard(vbTab, True)
    End Sub

    Private Sub ExpandAll()
        m_helper.ExpandCube()
    End Sub

    ''' <summary>
    ''' Asks whether to keep variable values and lets the user pick a .galrinor path. It then writes
    ''' the layout into a temp GSP file through CreateGALRINOR and moves that file onto the chosen
    ''' path.
    ''' </summary>
    Private Sub FileSaveWDef()
        Dim vFileDlg As SaveFileDialog
        Dim LocalName As String = ""
        Dim tempFile As String = ""
        Dim i, PathPtr, rc As Short
        Dim V_Includevars As Boolean
        Dim filePath As String = ""

        On Error GoTo prtFileSaveErr

        If ascobject.SEQUELvariables.count > 0 Then
            ' Cancel returns without saving, and Yes or No decide whether variables are written.
            ' Any other answer leaves them out. When there are no variables, no question is asked.
            rc = safeMsgBox("Do you want to save the variable values with the definition?", vbOKCancel Or vbAbortRetryIgnore Or vbQuestion, "Save Windows Definitions", Nothing, Nothing, enum_msgType.StatusMsg)
            Select Case rc
                Case vbCancel
                    Exit Sub
                Case vbYes
                    V_Includevars = True
                Case vbNo
                    V_Includevars = False
            End Select
        End If

        vFileDlg = New SaveFileDialog
        With vFileDlg
            .RestoreDirectory = True
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .Filter = "ViewPoint file (*.galrinor)|*.GALRINOR"
            .FileName = ascobject.ObjectName

            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            LocalName = .FileName
        End With
        modViewPoint.CursorWait()

        '*****assemble the reformat layout******
        ' Create filename

        'the following code compresses the path string by removing the leading path string
        ' so that LocalName only has the last part of the filepath; filePath has the front part
        PathPtr = 1
        ' This finds the last backslash. For "C:\a\b.galrinor", PathPtr ends at 6, giving filePath
        ' "C:\a\" and LocalName "b.galrinor".
        Do
            i = InStr(Mid(LocalName, PathPtr), "\")
            PathPtr = PathPtr + i
        Loop While i <> 0
        filePath = Strings.Left(LocalName, PathPtr - 1)
        LocalName = LocalName.Substring(PathPtr - 1)

        'save the layout to the temporary file
        tempFile = modCommon.CreateTempFile("GSP")
        CreateGALRINOR(tempFile, V_Includevars)
        ' In the Windows profile API, a call with null section, key and value flushes cached
        ' writes. The flush happens before the move, which replaces any existing file at filePath
        ' & LocalName.
        i = modViewPoint.WritePrivateProfileString(vbNullString, vbNullString, vbNullString, vbNullString)
        '*****end of assembly of layout******

        'move the temporary file to the location the user chose
        My.Computer.FileSystem.MoveFile(tempFile, filePath & LocalName, True)
        modViewPoint.CursorReset(False)
        Exit Sub

prtFileSaveErr:
        ' Errors numbered 32000 and above show nothing. Error 53, the VB file-not-found code,
        ' resumes at the next statement instead of showing a message.
        If Err.Number <> 0 And Err.Number < 32000 Then
            Select Case Err.Number
                Case 53
                    Resume Next
            End Select
            safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, enum_msgType.ErrorMsg)
        End If
        modViewPoint.CursorReset(False)
    End Sub

    ''' <summary>
    ''' Recreates this object's saved graphs from the GALRINOR file. It reads sections GraphC1,
    ''' GraphC2 and so on (with VPTobjGph) until one has no Selection key. For each, it selects that
    ''' range in the cube, builds a frmGrapher from it and applies the saved options. It returns the
    ''' number of sections read; a graph that fails is reported and skipped.
    ''' </summary>
    Private Function GraphFileLoadNew() As Short
        ' Load the graph file and display the graph
        Dim GraphLoc As Short
        Dim temp As String = ""
        Dim GData As DataRangeStruct
        Dim GraphCol1, GraphColN, SelX, SelY, l, PtrS, PtrC As Short
        Dim k As Integer
        Dim tempFile As String = ""
        Dim processor As String = ""
        Dim Extension As String = ""
        Dim LocalName As String = ""
        Dim tmpG As frmGrapher
        Dim ExportExists As Short
        Dim tmpOrder As Short
        Dim tmpLoc As String = ""

        On Error GoTo err_GraphFileLoadNew
        ' While tmrShowMe is still pending, it sleeps briefly and processes queued messages before
        ' reading the file.
        If tmrShowMe.Enabled Then
            modCommon.Sleep(1)
            Application.DoEvents()
        End If

        ' A file name ending in ".GSP" (upper case) is read in place. Any other file is copied to
        ' a temp GSP file, which is deleted when all graphs are read.
        If Strings.Right(galrinorFileName, 4) = ".GSP" Then
            tempFile = galrinorFileName
        Else

            'take file and move it to temp directory
            tempFile = modCommon.CreateTempFile("GSP")
            FileCopy(galrinorFileName, tempFile)
        End If

        GraphLoc = 1

        'keep taking information until no more GraphC'(GraphLoc)' exist in the file
        temp = Space(50)
        ' GetPrivateProfileString returns the number of characters copied, so l = 0 means the
        ' section or key is missing, and that ends the loop. A value is cut to 49 characters by
        ' the 50-character buffer.
        l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "Selection", "", temp, 50, tempFile)

        Do While l > 0
            ExportExists = 0 'this var tells listbox whether a save occured or not

            LocalName = ""
            ' When saveFileList has fewer slots than there are graphs, it grows by one and the
            ' previous entry is carried forward. An image target (.BMP, .JPG, .WMF, .PNG) stays in
            ' both slots; any other target moves and leaves the old slot empty. For example,
            ' entries "a.xls" and "b.bmp" at GraphLoc 2 give a third slot "b.bmp" and keep slot 1.
            If safeUbound(saveFileList) > 0 Then
                If UBound(saveFileList) < GraphLoc Then
                    ReDim Preserve saveFileList(GraphLoc)
                    ' Padding with four spaces keeps Right(…, 4) meaningful for names shorter than
                    ' four characters.
                    Extension = UCase(Strings.Right("    " & saveFileList(GraphLoc - 1), 4))
                    If Extension = ".BMP" OrElse Extension = ".JPG" OrElse Extension = ".WMF" OrElse Extension = ".PNG" Then
                        saveFileList(GraphLoc) = saveFileList(GraphLoc - 1)
                    Else
                        saveFileList(GraphLoc) = saveFileList(GraphLoc - 1)
                        saveFileList(GraphLoc - 1) = ""
                    End If
                End If
                ' 2 marks a graph that has an export target. 1 is set when printing GALRINOR objects
                ' and overrides it. Any nonzero value keeps the graph from being shown below.
                If (GraphLoc - 1) <= UBound(saveFileList) Then ExportExists = 2 'save option to the listbox is on
            End If

            If PrintVPTobjects Then ExportExists = 1 'cludge - only show objects on GALRINOR print out

            ' Selection is "startRow|startCol|endRow|endCol". For "3|1|10|4" this gives k=3,
            ' GraphCol1=1, SelX=10 and PtrS=4. The start row and column are used as read. An end
            ' row outside 1..RowCount-1, or an end column outside 0..ColCount-1, is replaced by
            ' the last valid index.
            temp = Strings.Left(temp, l)
            l = InStr(temp, "|")           'find  row data
            k = CInt(Mid(temp, 1, l - 1))
            PtrC = l + 1
            l = InStr(Mid(temp, PtrC), "|")  'find starting column
            GraphCol1 = CShort(Mid(temp, PtrC, l - 1))
            SelY = k
            GraphColN = GraphCol1
            PtrC = PtrC + l
            l = InStr(Mid(temp, PtrC), "|") 'find ending row
            SelX = CShort(Mid(temp, PtrC, l - 1))
            If SelX < 1 Or SelX > DCube.RowCount - 1 Then SelX = DCube.RowCount - 1
            PtrC = PtrC + l

            PtrS = CShort(Mid(temp, PtrC)) 'find ending column
            If PtrS < 0 Or PtrS > DCube.ColCount - 1 Then PtrS = DCube.ColCount - 1
            ' Setting the cube selection makes GetSelectedDataRange return this range for the new
            ' graph.
            With DCube
                .SelStartRow = SelY
                .SelEndRow = SelX
                .SelStartCol = GraphColN
                .SelEndCol = PtrS
            End With

            tmpG = New frmGrapher
            tmpG.Graph1.BorderStyle = 0
            Me.AddToGraphList(tmpG)

            GData = Me.GetSelectedDataRange
            tmpG.DataSource = Me
            tmpG.DataSourceRange = GData
            ' GetGraphData resets the cube selection to 0 after reading the values.
            tmpG.GraphData = GetGraphData(GData)

            ' ADD GRAPH TO DASHBOARD LIST
            temp = Space(30)
            ' A graph joins the dashboard only when the file has a [Dashboard] Location key. The
            ' graph's own Order key gives its place there.
            l = modViewPoint.GetPrivateProfileString("Dashboard", "Location", "", temp, 30, tempFile)
            If l > 0 Then
                temp = Space(5)
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "Order", "", temp, 5, tempFile)
                tmpOrder = CShort(Strings.Left(temp, l))
                tmpDashboard.addObject(tmpG, tmpG.Handle.ToInt32, "GraphC" & CStr(GraphLoc) & VPTobjGph, tmpOrder, 0)
                tmpG.inDashboard = True
                tmpG.tmpDashboard = tmpDashboard
            End If


            'get graph location
            temp = Space(50)
            l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "Location", "", temp, 50, tempFile)

            tmpLoc = Strings.Left(temp, l)
            ' Dashboard graphs are placed by the dashboard; other graphs are placed by
            ' SetWindowLoc with the "CTG" tag.
            If tmpG.inDashboard Then
                tmpDashboard.SetWindowLoc(tmpG.Handle, tmpLoc)
            Else
                modViewPoint.SetWindowLoc(tmpG, tmpLoc, "CTG")
            End If
            With tmpG.Graph1
                .GraphName = "GraphC" & CStr(GraphLoc) & VPTobjGph
                .GraphFile = tempFile 'switches graphname to new name
                ' The graph is shown only when nothing is exported or printed from it and the
                ' delayed dashboard show is not pending.
                If ExportExists = 0 AndAlso Not tmrShowMe.Enabled Then
                    tmpG.showGraph()
                    tmpG.Graph1.MousePointer = GraphsLib.MousePointerConstants.graphArrow
                End If
                ' Set after GraphFile and GraphName, so the properties come from this graph's own
                ' section. This is the reading side of gphSaveGraph in CreateGALRINOR.
                .DrawMode = GraphsLib.DrawModeConstants.gphReadProperties
                .RandomData = 0

                'see if we should use the legend's saved information
                processor = Space(2)
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "UseSavedTitle", "", processor, 2, tempFile)
                If StrComp(Strings.Left(processor, 1), "Y", vbTextCompare) = 0 Then
                    tmpG.useSavedTitle = True
                End If

                'see if we should use the pie's saved information
                processor = Space(2)
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "PieLabelWithLegend", "", processor, 2, tempFile)
                If StrComp(Strings.Left(processor, 1), "Y", vbTextCompare) = 0 Then
                    tmpG.PieLabelWithLegend = True
                Else
                    tmpG.PieLabelWithLegend = False
                End If

                'see if we should show pie as exploded
                processor = Space(2)
                ' Only the first character of ExtraData is read, and "1" marks the pie as
                ' exploded.
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "ExtraData", "", processor, 2, tempFile)
                If StrComp(Strings.Left(processor, 1), "1", vbTextCompare) = 0 Then
                    tmpG.PieExploded = True
                End If

                'see if we should use the legends value
                processor = Space(2)
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "UseSavedLegends", "", processor, 2, tempFile)
                DebugPrint("frmViewer_GraphFileLoad: UseSavedLegends=" & Strings.Left(processor, 1))
                If StrComp(Strings.Left(processor, 1), "Y", vbTextCompare) = 0 Then
                    tmpG.useSavedLegends = True
                End If

                'see if we should use the labels value
                processor = Space(2)
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "UseSavedLabels", "", processor, 2, tempFile)
                DebugPrint("frmViewer_GraphFileLoad: UseSavedLabels=" & Strings.Left(processor, 1))
                If StrComp(Strings.Left(processor, 1), "Y", vbTextCompare) = 0 Then
                    tmpG.useSavedLabels = True
                End If

                temp = "  "
                ' RowOrder defaults to "1", so only a stored "0" switches the series to column
                ' order.
                l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "RowOrder", "1", temp, 2, tempFile)

                If Strings.Left(temp, 1) = "0" Then
                    tmpG.SeriesOrder = frmGrapher.SeriesOrderEnum.Column
                End If
                tmpG.CreateGalrinorGraph(ExportExists, LocalName)
            End With
' The error handler resumes here, so a graph that fails still advances GraphLoc to the next
' section number.
NextGraph:
            GraphLoc = GraphLoc + 1
            temp = Space(50)
            l = modViewPoint.GetPrivateProfileString("GraphC" & CStr(GraphLoc) & VPTobjGph, "Selection", "", temp, 50, tempFile)
        Loop

        ' Only the temp copy is deleted; a .GSP file read in place is left as it is.
        If tempFile <> galrinorFileName Then modDesignCommon.DeleteFile(tempFile)
        Return GraphLoc - 1

err_GraphFileLoadNew:
        ' The message reports k as the row and GraphCol1 + 1 as the column, both from the
        ' Selection being parsed when the error occurred.
        Dim message As String = "Graph #" & CStr(GraphLoc) & " cannot be displayed. Row " & CStr(k) & ", column " & CStr(GraphCol1 + 1) & " does not exist."
        If Err.Number <> 0 Then
            message = message & vbCrLf & "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
        End If

        modCommon.safeMsgBox(message, vbExclamation, My.Application.Info.Title, Nothing, Nothing, enum_msgType.ErrorMsg)
        Resume NextGraph
    End Function

    ''' <summary>
    ''' Builds the cube. It parses data markers from the cube definition read by m_helper, loads the
    ''' layout from a fixed temp .cub file, and connects DCube to the downloaded dBase table. It
    ''' then checks the table's fields against the current view and refreshes the data.
    ''' </summary>
    Public Sub LayoutLoad()
        Dim sCubedefFILE As String
        Dim vCubeDefinition As String
        Dim i As Short
        sCubedefFILE = ascobject.TableDefFile
        vCubeDefinition = m_helper.ReadCubeDef(ascobject)

        ' The layout is loaded from this temp path, not from TableDefFile, and the file is deleted
        ' after loading.
        sCubedefFILE = GetTempDir() + "SavedCubeLayoutX.cub"

        SetWhat("create data markers")
        CreateDataMarkers(vCubeDefinition)

        With DCube
            ' Automatic refresh is held off while the layout and connection change, and is turned
            ' back on after RefreshCubeData.
            .AutoDataRefresh = False
            SetWhat("load cube def to cube")
            .Load(sCubedefFILE)
            ' "DynamiCube" is the caption left when the layout sets none. It becomes TableText, or
            ' system/library/name when TableText is empty.
            If .HeaderCaption = "DynamiCube" Then
                If Len(ascobject.TableText) > 0 Then
                    .HeaderCaption = ascobject.TableText
                Else
                    .HeaderCaption = ascobject.ObjectSystem + "/" + ascobject.ObjectLibrary + "/" + ascobject.ObjectName
                End If
            End If

            .DCConnect = m_helper.GetDCubeConnect(ascobject.TableDataFile, False)
            ' The table name is the data file name without its path or extension, so
            ' "C:\tmp\ABC.dbf" gives "SELECT * FROM ABC".
            .DCRecordSource = "SELECT * FROM " & z_GetTable(ascobject.TableDataFile)

            i = 1
            UpdateStatus(i, "Verifying client table integrity...")
            SetWhat("verify client table fields exist in view")
            m_helper.UpdateCubeWithCurrentView(ascobject)

            i = 1
            UpdateStatus(i, "Processing client table data...")
            Dim success As Boolean = m_helper.RefreshCubeData(ascobject)


            .AutoDataRefresh = True
            i = 1
            UpdateStatus(i, "Client table data loaded. " & NumberDBaseRecords(ascobject.TableDataFile) & " records retrieved.")

        End With
        modDesignCommon.DeleteFile(sCubedefFILE)
        WherePop()
    End Sub

    ''' <summary>
    ''' Returns the record count from a dBase file header. It returns 0 when the file is empty or
    ''' cannot be read.
    ''' </summary>
    Private Function NumberDBaseRecords(ByVal fname As String) As Integer
        'dBase and Foxpro tables files have a header record at the beginning of the file.  This record holds the
        'number of records, which in this function we will grab and return.

        Dim fileNumber As Integer
        Dim headerRecord As fldHeaderRecord
        Dim GetIt As ValueType
        Dim tmpString As String

        Try
            fileNumber = FreeFile()
            FileOpen(fileNumber, fname, OpenMode.Binary)
            If LOF(fileNumber) > 0 Then 'If the xBase file is empty, there are no records so all tests fail
                'Simply retrieve from disk the first record (the header) and store it globally
                GetIt = headerRecord
                ' The structure is boxed as a ValueType so that the FileGet overload for value
                ' types fills it from byte 1. DirectCast then unboxes the filled copy.
                FileGet(fileNumber, GetIt, 1)
                headerRecord = DirectCast(GetIt, fldHeaderRecord)
                NumberDBaseRecords = headerRecord.recs
                tmpString = "NumberDBaseRecords=" & headerRecord.recs & " dBase version=" & headerRecord.ver & " " & fname
                DebugPrint(tmpString)
            End If
        Catch exc As Exception
            NumberDBaseRecords = 0
            tmpString = "frmPrintCT_NumberDBaseRecords error: " & exc.Message.ToString
            DebugPrint(tmpString)
        End Try
        ' Closing is attempted separately and its errors are ignored, so a file that never opened
        ' raises nothing here.
        Try
            FileClose(fileNumber)
        Catch exc As Exception
        End Try
    End Function

    ''' <summary>
    ''' Shows a DCube property sheet and repaints the cube when it returns.
    ''' </summary>
    Public Sub PageSetup()
        With DCube
            .PropSheet(32)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Loads the client table data to the PC as a dBase file (RequestComplete ends the wait, and
    ''' makes an empty file when no records came), then the cube layout over it through LayoutLoad,
    ''' which also pops the WherePush made here. A failure is shown, sets mbLoadPrintCTFailed and
    ''' closes the form. The callers pass no file name; the data always goes to TableDataFile.
    ''' </summary>
    Private Sub PCTableLoad(ByVal sFileName As String)
        ' Reset at the start so that a failure from an earlier call does not stop this one.
        mbLoadPrintCTFailed = False
        WherePush("frmPrintCT_PCTableLoad")
        Try
            With ascobject
                SetWhat("load CT data for object " & .ObjectID & " to " & .TableDataFile)
                bLoadingClientData = True
                .LoadClientTabledata(1)
                ' DoEvents lets the RequestComplete event run. Without it, bLoadingClientData
                ' would stay True and the loop would not end.
                Do
                    modCommon.Sleep(1)
                    Application.DoEvents()
                Loop While bLoadingClientData
                ' An empty data file raises error 1001 "No view data…". The Catch below handles it
                ' like any other failure.
                If CInt(FileLen(.TableDataFile)) = 0 Then
                    Err.Raise(1001, , "No view data was returned from the System i.")
                End If
            End With
            LayoutLoad()
        Catch ex As Exception
            modViewPoint.CursorReset(True)
            DisplayErrMsg(0, ex.Message, ERR_TITLE, True, ascobject.ObjectSystem)
            WherePop()
            mbLoadPrintCTFailed = True
            ' This Close ends the form even when a public entry point made the call. That caller
            ' then sees mbLoadPrintCTFailed and returns.
            Me.Close()
        End Try
    End Sub

    '{------------------------------------------------------------------}
    '{ Procedure: PCTableDisplay                                        }
    '{                                                                  }
    '{ Purpose:   Displays a PC table to the user.                      }
    '{------------------------------------------------------------------}
    Public Sub PCTableDisplay()
        showTableStartTime = DateAndTime.Timer
        WherePush("frmPrintCT_PCTableDisplay")

        On Error GoTo ViewerErr

        modDesignCommon.ShowProcessing(True, 0, Me.Handle)

        SetTitle()

        ' On failure, PCTableLoad has already reported the error and closed the form. Only the
        ' trace entry and the processing indicator are left to undo here.
        PCTableLoad(Nothing)
        If mbLoadPrintCTFailed Then
            WherePop()
            modDesignCommon.ShowProcessing(False, 0, 0)
            Exit Sub
        End If

        ' GALRINOR settings are applied only after the table has loaded, because the saved graphs
        ' take their ranges from the loaded cube.
        If Len(galrinorFileName) > 0 Then
            GALRINORFileLoad()
        End If

        ' *****************
        ' Show the report
        modViewPoint.CursorReset(True)
        modDesignCommon.ShowProcessing(False, 0, 0)
        ' Embedding in sequelDashboard takes precedence. A GALRINOR dashboard shows the form later
        ' through tmrShowMe.
        If sequelDashboard IsNot Nothing Then
            sequelDashboard.EmbedDisplayedSequelObject(Me, Me.ascobject.DashboardHostControlHandle, saveVarsInGALRINOR, "", 0, 0)
        Else
            If inDashboard Then
                tmpDashboard.addObject(Me, Me.Handle.ToInt32, "", 0, 0)
                ' The timer's tag holds this view's section name, such as "Data2".
                tmrShowMe.Tag = "Data" & VPTobjN
                tmrShowMe.Enabled = True
            Else
                ' Turning TopMost on and then off brings the window to the front without keeping
                ' it above other windows.
                Me.TopMost = True
                Me.TopMost = False
            End If
        End If
        WherePop()
        Exit Sub

ViewerErr:
        modViewPoint.CursorReset(True)
        modDesignCommon.ShowProcessing(False, 0, 0)
        DisplayErrMsg(Err.Number, Err.Description, ERR_TITLE, True, ascobject.ObjectSystem)
        WherePop()
    End Sub

    Private Sub PCTableDrill()
        Dim dFilter As String
        Dim sStr, sFilter As String
        Dim DrillCT As frmDrillCT
        Dim tmpDCtDT As New DCubeDrillThrough

        modViewPoint.CursorWait()

        ' Get the DCubeDrillThrough object for the selected grid cell
        dFilter = tmpDCtDT.DataFilter(DCube)
        ' The filter describes the current cube selection. Double-click and the context menu both
        ' narrow the selection to the single hit cell before drilling.
        sFilter = Trim(dFilter)
        If Len(sFilter) > 0 Then
            ' For example, "SELECT * FROM ABC" with the filter "REGION='E'" becomes "SELECT * FROM
            ' ABC WHERE REGION='E'". An empty filter keeps the plain record source.
            sStr = DCube.DCRecordSource + " WHERE " + sFilter
        Else
            sStr = DCube.DCRecordSource
        End If

        ' The drill form is loaded and shown first, and then receives the object and the query to
        ' run against TableDataFile.
        DrillCT = New frmDrillCT
        DrillCT.loadForm()
        DrillCT.Show()
        DrillCT.tmpViewObj = Me.ascobject

        DrillCT.Populate(sStr, ascobject.TableDataFile)
        sStr = "PCTableDrill: " & sStr
        DebugPrint(sStr)
        modViewPoint.CursorReset(True)
    End Sub

    '{------------------------------------------------------------------}
    '{ Procedure: PCTableExport                                         }
    '{                                                                  }
    '{ Purpose:   Exports a PC table to a cube file or xls file.        }
    '{------------------------------------------------------------------}
    Public Sub PCTableExport(ByVal sFile As String, ByVal sType As String)
        ' Loads the table and exports it by type. When the object's action is e-mail, it also
        ' mails the file through SendTo.exe. The form then closes; errors are reported and also
        ' close it.
        Dim sStr As String = ""
        Dim sTo As String = ""
        Dim sCmdLine As String = ""
        Dim lTmp As Integer
        Dim ff As Integer

        WherePush("frmPrintCT_PCTableExport")

        On Error GoTo Export_error

        modDesignCommon.ShowProcessing(True, 0, Me.Handle)

        PCTableLoad(Nothing)
        If mbLoadPrintCTFailed Then
            WherePop()
            Exit Sub
        End If

        ' With no type given, the file extension becomes the type, so "C:\out\sales.XLS" gives
        ' "*XLS". Any type other than "*XLS" and "*HTML" exports a cube file.
        If Len(sType) = 0 Then
            sStr = StripOffPath(sFile)
            If InStrRev(sStr, ".") > 0 Then
                sType = String.Format("*{0}", Mid(sStr, InStrRev(sStr, ".") + 1))
            End If
        End If

        Select Case sType
            Case "*XLS"
                PCTableExportLocal("X", sFile)
            Case "*HTML"
                PCTableExportLocal("H", sFile)
            Case Else
                PCTableExportLocal("C", sFile)
        End Select

        With ascobject
            'If email is set "open..." then display the results of the query in a report after closing the report
            If .ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASEmail Then
                ' The command line holds -to (spaces removed, only when an address is set), then
                ' -subject, -files and -body, each in quotes. SafeCmdText keeps embedded quotes
                ' from ending an argument early.
                sTo = .EmailAddress
                If sTo = vbNullString Then
                    sCmdLine = String.Format("-subject ""{0}"" -files ""{1}"" ", SafeCmdText(Trim(.EmailSubject)), sFile)
                Else
                    sCmdLine = String.Format("-to {0} -subject ""{1}"" -files ""{2}"" ", Replace(SafeCmdText(Trim(sTo)), " ", ""), SafeCmdText(Trim(.EmailSubject)), sFile)
                End If
                sFile = String.Format("{0}\sendto.txt", My.Application.Info.DirectoryPath)

                ' Up to 2000 characters of sendto.txt are read into a buffer filled with spaces.
                ' Text before the first null character is appended after EmailMessage; when there
                ' is no null, only EmailMessage forms the body.
                ff = FileSystem.FreeFile()
                FileOpen(ff, sFile, OpenMode.Binary, OpenAccess.Read)
                sCmdLine = String.Format("{0}-body """, sCmdLine)
                sTo = Space(2000)
                FileGet(ff, sTo)
                FileClose(ff)
                lTmp = InStr(1, sTo, ControlChars.NullChar) - 1
                If lTmp > -1 Then
                    sCmdLine = String.Format("{0}{1}{2}", sCmdLine, SafeCmdText(.EmailMessage), SafeCmdText(RTrim(Strings.Left(sTo, lTmp))))
                Else
                    sCmdLine = String.Format("{0}{1}", sCmdLine, SafeCmdText(.EmailMessage))
                End If
                sCmdLine += """ "
                ' SendTo.exe is started from the application folder with this form's window as
                ' parent.
                lTmp = modViewPoint.ShellExecute(Me.Handle.ToInt32, "", My.Application.Info.DirectoryPath & "\SendTo.exe", sCmdLine, "", 0)
            End If
        End With

        WherePop()

        modViewPoint.CursorReset(True)
        modDesignCommon.ShowProcessing(False, 0, 0)
        Me.Close()
        Exit Sub

Export_error:
        modDesignCommon.ShowProcessing(False, 0, 0)
        modViewPoint.CursorReset(True)

        If Len(Err.Description) > 0 Then
            sStr = Err.Description
        Else
            sStr = "Failed to export table"
        End If

        DisplayErrMsg(Err.Number, sStr, ERR_TITLE, True, ascobject.ObjectSystem)
        WherePop()
        Me.Close()
    End Sub

    ' Keeps a value from closing the quoted argument it is placed in
    Private Function SafeCmdText(ByVal value As String) As String
        ' For example, He said "hi" becomes He said 'hi'.
        Return Replace(value, """", "'")
    End Function

    ''' <summary>
    ''' Exports the loaded cube to ascobject.PCFileName. Type "X" or PCFileTypeStr "*XLS" gives
    ''' Excel, "H" or "*HTML" gives HTML, and anything else gives a .vpc file. When no file name is
    ''' passed, PromptPCsave supplies one; an empty name exports nothing.
    ''' </summary>
    Private Sub PCTableExportLocal(Optional ByVal sType As String = Nothing, Optional ByVal sPCFilename As String = Nothing)
        Dim FF1, FF2 As Integer
        Dim VPC As VPCdef
        Dim bBuffer() As Byte
        Dim sDataMarker As String = ""

        On Error GoTo Export_error
        WherePush("frmPrintCT_PCTableExportLocal")

        ' Save that last export type
        Select Case sType
            Case "C"
                modRegistry.SaveLastSaveAsType("SaveAsTypeCTblPC", "Client table (*.vpc)")
            Case "X"
                modRegistry.SaveLastSaveAsType("SaveAsTypeCTblPC", "EXCEL (*.xls)")
            Case "H"
                modRegistry.SaveLastSaveAsType("SaveAsTypeCTblPC", "HTML (*.html)")
        End Select

        If Len(sPCFilename) = 0 Then
            PromptPCsave(ascobject, Nothing) ' Call PCTablePromptPCsave to get the filename
        Else
            ascobject.PCFileName = sPCFilename ' Accept the passed filename
        End If

        If Len(ascobject.PCFileName) > 0 Then
            CursorWait()
            If ascobject.PCFileTypeStr = "*XLS" Or sType = "X" Then
                SetWhat("export to Excel file: " & ascobject.PCFileName)
                DCube.ExportToExcel(ascobject.PCFileName, True, True, True, True)
            ElseIf ascobject.PCFileTypeStr = "*HTML" Or sType = "H" Then
                SetWhat("export to HTML file: " & ascobject.PCFileName)
                DCube.ExportToHTML(ascobject.PCFileName, True, True, True, True)
            Else
                SetWhat("export to client table cube: " & ascobject.PCFileName)
                ' A .vpc holds the saved cube from byte 1, then the dBase table, then the marker
                ' string, then the VPCdef trailer. For example, a 5000-byte cube and a 2000-byte
                ' table give CubeStart 1, CubeSize 5000, DBStart 5001, DBSize 2000 and DMStart
                ' 7002.
                DCube.Save(ascobject.PCFileName, DynamiCubeLib.SaveOptions.SAVE_FULL)
                FF2 = FreeFile()
                FileOpen(FF2, ascobject.PCFileName, OpenMode.Binary)
                VPC.CubeStart = 1
                VPC.CubeSize = FileSystem.LOF(FF2)
                FF1 = FreeFile()
                FileOpen(FF1, ascobject.TableDataFile, OpenMode.Binary)
                VPC.DBStart = VPC.CubeSize + 1
                VPC.DBSize = FileSystem.LOF(FF1)
                ReDim bBuffer(VPC.DBSize - 1)
                FileGet(FF1, bBuffer, , False)
                ' Now copy the table data after the cube
                FileSystem.Seek(FF2, VPC.DBStart)
                FileSystem.FilePut(FF2, bBuffer, , False)
                ' *** add data markers ***
                Dim dMarker As DataMarker
                sDataMarker = vbNullString
                ' Each marker is written as name,low,high,back color,fore color followed by "|",
                ' the same layout CreateDataMarkers splits.
                For Each dMarker In m_dataMarkers
                    sDataMarker = sDataMarker & dMarker.dataFieldName _
                    & "," & dMarker.LowValue _
                    & "," & dMarker.HighValue _
                    & "," & dMarker.BackColor _
                    & "," & dMarker.ForeColor & "|"
                Next

                VPC.DMStart = VPC.DBStart + VPC.DBSize + 1
                VPC.dmSize = Len(sDataMarker)
                FileSystem.Seek(FF2, VPC.DMStart)
                FileSystem.FilePut(FF2, sDataMarker, , False)

                ' *** end of addition ***
                FileSystem.Seek(FF2, FileSystem.LOF(FF2))
                ' The trailer goes at the current end of the file, and its six Integers take 24
                ' bytes.
                FileSystem.FilePut(FF2, VPC, FileSystem.LOF(FF2) + 1)
                FileClose(FF2)
                FileClose(FF1)
            End If
        End If

' The normal path also falls into this label, so the trace entry is popped and the cursor reset on
' both success and failure.
Export_error:
        WherePop()
        CursorReset(True)
    End Sub

    Public Sub PCTablePrint(ByVal bPromptUser As Boolean)
        ' bPromptUser determines if the printer setup dialog should be shown to the user
        WherePush("frmPrintCT_PCTablePrint")

        On Error GoTo Errhandler

        If Not modCommon.PrinterIsInstalled(True) Then
            Exit Sub
        End If

        PCTableLoad(Nothing)
        If mbLoadPrintCTFailed Then
            WherePop()
            Exit Sub
        End If

        With Me.DCube
            ' "P" and "L" from PrintDlg choose portrait or landscape; any other value keeps the
            ' printer default. The table is always scaled to fit the page.
            Select Case PrintDlg.gsOrientation
                Case "P"
                    .PrinterOrientation = DynamiCubeLib.PrtOrientation.PORTRAIT
                Case "L"
                    .PrinterOrientation = DynamiCubeLib.PrtOrientation.LANDSCAPE
                Case Else
                    .PrinterOrientation = DynamiCubeLib.PrtOrientation.ORIENT_DEFAULT
            End Select
            .PrinterSizeToFit = True
        End With

        ' bPromptUser decides whether the print dialog appears, and the form closes once printing
        ' returns.
        DCube.Print(bPromptUser, 1, -1)
        WherePop()
        CursorReset(True)
        Me.Close()
        Exit Sub

Errhandler:
        CursorReset(True)
        DisplayErrMsg(Err.Number, Err.Description, ERR_TITLE, True, ascobject.ObjectSystem)
        WherePop()
        Me.Close()
    End Sub

    Private Sub PrintTable()
        If modCommon.PrinterIsInstalled(True) Then
            DCube.Print(True, 1, -1)
        End If
    End Sub

    Private Sub PrintPreview()
        If modCommon.PrinterIsInstalled(True) Then
            DCube.PrintPreview()
        End If
    End Sub

    ''' <summary>
    ''' The title is ObjectText. Without it, the title is "LIB/NAME - Client Table", or "Untitled
    ''' Client Table" when library and name are both empty, which leaves just "/".
    ''' </summary>
    Private Sub SetTitle()
        Dim tmpTitle As String = ""
        Dim sTmpViewName As String = ""

        tmpTitle = ascobject.ObjectText
        sTmpViewName = ascobject.ObjectLibrary + "/" + ascobject.ObjectName
        If Len(tmpTitle) = 0 Then
            If sTmpViewName = "/" Then
                tmpTitle = "Untitled Client Table"
            Else
                tmpTitle = sTmpViewName & " - Client Table"
            End If
        End If

        Me.Text = tmpTitle
    End Sub

    ''' <summary>
    ''' Shows the attributes dialog modally, with showtabs chosen from the object type. The owner is
    ''' this form, or the window handle passed in, wrapped in WindowWrapper. The dialog is disposed
    ''' after use.
    ''' </summary>
    Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)
        CursorWait()
        Dim j As frmObjAtr
        j = New frmObjAtr
        With j
            .atrViewObj = Me.ascobject
            .mbExplorerAttributes = False
            Select Case ascobject.ObjectType
                Case 5 ' DDCT
                    .showtabs = 4
                Case 2 ' Report Writer
                    .showtabs = 4
                Case 4, 7 ' cube file
                    .showtabs = 2
                Case 3 ' joblog
                    .showtabs = 0
                Case Else
                    .showtabs = 1
            End Select
            If tmpCOMhWnd = 0 Then
                .ShowDialog(Me)
            Else
                .ShowDialog(New WindowWrapper(tmpCOMhWnd))
                If tmpCOMhWnd Then
                    ' WM_NCACTIVATE with a wParam of -1 (true) redraws the caller's title bar
                    ' as active after the modal dialog closes.
                    modViewPoint.SendMessage(tmpCOMhWnd, WM_NCACTIVATE, -1, 0&)
                End If
            End If
            Me.BringToFront()

        End With
        j.Dispose()
    End Sub


    Private Sub ViewJobLog()
        ' The job log opens only when the text after the first character of OpenDataPathID is
        ' numeric; for example, "X123" passes "123".
        If IsNumeric(Mid(OpenDataPathID, 2)) Then
            With frmJobLog
                .ShowJoblog(ascobject.ObjectSystem, Mid(OpenDataPathID, 2), Enum_LogType.FullLog, False, Me, "", False)
            End With
        End If
    End Sub

    Private Sub ViewSessionJoblog()
        With frmJobLog
            .ShowJoblog(ascobject.ObjectSystem, "", Enum_LogType.FullLog, False, Me, "", False)
        End With
    End Sub

    '{------------------------------------------------------------------}
    '{ Procedure: GALRINORFileLoad                                       }
    '{                                                                  }
    '{ Purpose:   Loads form attributes from the GALRINOR file.             }
    '{------------------------------------------------------------------}
    Public Sub GALRINORFileLoad()
        ' Applies this object's GALRINOR settings in order: title, toolbar and border, saved
        ' graphs, hidden state, a pending export from saveFileList, e-mail and dashboard
        ' variables, and finally window placement through WindowLoad.
        Dim ViewOption As String = ""
        Dim GraphLoc, tmpNumGph As Short
        Dim Bring2Top As Boolean

        ' runningGALRINOR stays True only while an export from saveFileList is still pending.
        runningGALRINOR = True
        ViewOption = Space(128)

        'see if title has been passed in 
        GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "Title", "", ViewOption, 128, galrinorFileName)
        ' The returned length trims the space-filled buffer down to the stored title.
        If GraphLoc > 0 Then Me.Text = Strings.Left(ViewOption, GraphLoc)

        'see if we should show toolbar
        ViewOption = Space(2)
        GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "ShowToolbar", "", ViewOption, 2, galrinorFileName)
        If GraphLoc > 0 Then
            ViewOption = UCase(Strings.Left(ViewOption, GraphLoc))
            If ViewOption = "N" Then Me.ToolbarShown = False
        End If

        'see if we should show border
        ViewOption = Space(2)
        GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "ShowBorder", "", ViewOption, 2, galrinorFileName)
        If GraphLoc > 0 Then
            ViewOption = UCase(Strings.Left(ViewOption, GraphLoc))
            If ViewOption = "N" Then Me.BorderShown = False
        End If


        'Do graph file loads
        'See if we should open a graph AFTER client table
        ViewOption = Space(10)
        ' Graphs are loaded only when GraphC1 has a Selection key; otherwise tmpNumGph stays 0.
        GraphLoc = modViewPoint.GetPrivateProfileString("GraphC1" & VPTobjGph, "Selection", "", ViewOption, 10, galrinorFileName)
        If GraphLoc > 0 Then Bring2Top = True
        If Bring2Top Then tmpNumGph = GraphFileLoadNew()

        If Not Me.HideDataView Then
            'see if this viewer should be hidden
            ViewOption = Space(10)
            GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "Hidden", "", ViewOption, 10, galrinorFileName)
            ' "Y" with a dashboard keeps the view in the dashboard but off-screen, while "Y"
            ' without a dashboard hides it outright. With no Hidden key at all, a PC_FILE function
            ' option hides the view.
            If GraphLoc > 0 Then
                If UCase(Strings.Left(ViewOption, 1)) = "Y" Then
                    ViewOption = Space(30)
                    GraphLoc = modViewPoint.GetPrivateProfileString("Dashboard", "Location", "", ViewOption, 30, galrinorFileName)
                    If GraphLoc > 0 Then
                        Me.HideDataView = False
                        Me.mvarHideDataViewInDashboard = True
                        inDashboard = True
                    Else
                        Me.HideDataView = True
                    End If
                End If
            Else
                'grab the view function in order to determine whether we need to hide/not show this view in the dashboard
                ViewOption = Space(32)
                GraphLoc = modViewPoint.GetPrivateProfileString("Function" & VPTobjN, "Option", "", ViewOption, 32, galrinorFileName)
                ViewOption = Trim(Strings.Left(ViewOption, GraphLoc))
                If StrComp(ViewOption, "PC_FILE", vbTextCompare) = 0 Then
                    Me.HideDataView = True
                End If
            End If
        End If

        ' Hidden views and GALRINOR printouts stay invisible. Dashboard views are not shown here;
        ' tmrShowMe shows them later.
        If Me.HideDataView Then
            Me.Visible = False
        ElseIf PrintVPTobjects Then
            Me.Visible = False
        ElseIf Not inDashboard Then
            Me.Visible = True
            Me.TopMost = True
            Me.TopMost = False
        End If

        'export object to file listed in override parm file if present
        Dim ascobj As SEQUEL.Data.SEQUELobject
        ' Entries after the graph entries in saveFileList belong to this view. With 2 graphs and
        ' three entries (UBound 2), entry 2 is exported. When no entry is left for the view,
        ' runningGALRINOR is cleared.
        If safeUbound(saveFileList) > 0 Then
            If tmpNumGph < UBound(saveFileList) + 1 Then
                ascobj = CreateSEQUELobject(Me.ascobject.ObjectSystem, Me.ascobject.ObjectLibrary, Me.ascobject.ObjectName, Me.ascobject, "", "", "")
                ascobj.PCFileName = saveFileList(tmpNumGph)
                If Len(ascobj.PCFileName) > 0 Then
                    setObjPCFileTypeStr(saveFileList(tmpNumGph), ascobj)
                    PCsaveSEQUELobject(ascobj, True, Nothing)
                    ' Yields to events until the export object's PCFileName is empty, which is
                    ' taken to mean the save has finished.
                    While Len(ascobj.PCFileName) > 0
                        modCommon.Sleep(1)
                        Application.DoEvents()
                    End While
                End If
            Else
                runningGALRINOR = False
            End If
        Else
            runningGALRINOR = False
        End If
        If Not Me.HideDataView And PrintVPTobjects Then
            PrintThisView = True
        End If

        ' send object via an e-mail message if set to do SO on a PC from a command line.
        If Len(Me.ascobject.EmailAddress) > 0 Then
            doEsendMail(ascobject, False)
        End If
        If inDashboard Then
            If tmpDashboard.isLoaded Then
                ViewOption = Space(256)
                ' A null key asks the profile API for the section's key names, so any returned
                ' text means the section has variables.
                GraphLoc = modViewPoint.GetPrivateProfileString("Variables" & VPTobjN, vbNullString, "", ViewOption, 256, galrinorFileName)
                If GraphLoc > 0 Then
                    Me.saveVarsInGALRINOR = True
                End If
            End If
        End If
        WindowLoad()
    End Sub

    Private Sub UpdateStatus(ByRef Pane As Short, ByRef StatusText As String)
        'This procedure is only called to provide info to the operator when running in Viewer mode.
        'messages go nowhere when running in the silent mode
        If Not PrintThisView And Not PrintVPTobjects And GraphColumn = 0 Then
            ' Text appears only in interactive viewing: not printing this view, not printing
            ' GALRINOR objects, and GraphColumn is 0.
            Me.StatusLabel1.Text = StatusText
        End If
    End Sub

    ''' <summary>
    ''' Places the form from its saved Location once per form instance, because the Static flag is
    ''' per instance and is set only after a Location was found. It returns True in that case, and
    ''' False when there is no Location or an error occurs, so a later call tries again.
    ''' </summary>
    Private Function WindowLoad() As Boolean
        Dim tmpStr As String = ""
        Dim GraphLoc As Integer
        Static init As Boolean

        If init Then
            Return True
        End If

        On Error GoTo err_Init
        'retrieve window location
        tmpStr = Space(30)
        ' Location is read from ParseParameters.galrinorFile, while the dashboard key below comes from
        ' galrinorFileName.
        GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "Location", "", tmpStr, 30, ParseParameters.galrinorFile)
        If (GraphLoc) Then
            Dim loc As String = Strings.Left(tmpStr, GraphLoc)
            ' The real position is kept for CreateGALRINOR, and the window is parked off-screen at
            ' -1000,-1000.
            If Me.mvarHideDataViewInDashboard Then
                Me.HiddenDataViewPosition = loc
                loc = "-1000,-1000,0,0"
            End If
            tmpStr = Space(30)
            GraphLoc = modViewPoint.GetPrivateProfileString("Dashboard", "Location", "", tmpStr, 30, galrinorFileName)
            Dim tmpOrder As Short
            Dim tmpLoadOrder As Short
            ' Without a [Dashboard] Location, the form is placed directly. With one, Order and
            ' LoadOrder (0 when absent) register the form with the dashboard, which then places
            ' it.
            If GraphLoc = 0 Then
                modViewPoint.SetWindowLoc(Me, loc, "n/a")
            Else
                tmpStr = Space(30)
                GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "Order", "", tmpStr, 30, ParseParameters.galrinorFile)
                If GraphLoc > 0 Then
                    tmpOrder = Val(Strings.Left(tmpStr, GraphLoc))
                End If

                GraphLoc = modViewPoint.GetPrivateProfileString("Data" & VPTobjN, "LoadOrder", "", tmpStr, 30, ParseParameters.galrinorFile)
                If GraphLoc > 0 Then
                    tmpLoadOrder = Val(Strings.Left(tmpStr, GraphLoc))
                End If
                tmpDashboard.addObject(Me, Me.Handle.ToInt32, "Data" & VPTobjN, tmpOrder, tmpLoadOrder)
                Me.inDashboard = True
                tmpDashboard.SetWindowLoc(Me.Handle, loc)
            End If

            init = True
            Return True
        End If
err_Init:
    End Function
    ''' <summary>
    ''' Returns the folder part with its trailing backslash, so "C:\a\b.txt" gives "C:\a\". A name
    ''' without a backslash is returned unchanged.
    ''' </summary>
    Public Function z_GetPath(ByVal sFile As String) As String
        Dim i As Short

        i = InStrRev(sFile, "\")
        If i > 0 Then
            sFile = Strings.Left(sFile, i)
        End If
        z_GetPath = sFile
    End Function

    '//////////////////////////////////////////////////////////////////
    'z_GetTable() returns just the table name
    Public Function z_GetTable(ByVal sFile As String) As String
        Dim i As Short

        ' Get rid of the path.
        i = InStrRev(sFile, "\")
        If i > 0 Then
            sFile = Mid(sFile, i + 1)
        End If

        ' Get rid of the ext.
        i = InStr(sFile, ".")
        ' The name is cut at its first dot, so "b.c.dbf" gives "b".
        If i > 0 Then
            sFile = Strings.Left(sFile, i - 1)
        End If

        z_GetTable = sFile
    End Function

    '****************************************************************
    '* Events
    '****************************************************************


    Private Sub ascobject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles ascobject.RequestComplete
        DebugPrint("frmPrintCT: ascObject_RequestComplete: " & " " & ("[RCode=" & ReturnCode & "]") & " " & ("{RData=" & ReturnData & "} ") & "(EventTarget=" & EventTarget & ")")

        modViewPoint.CursorReset(False)

        ' Normal stores ReturnData as the open data path, and NoRecordsAvailable creates an empty
        ' dBase file. Any other code shows an error; a 10-character ReturnData is looked up as an
        ' exit message from its text after the first character.
        Select Case ReturnCode
            Case RequestReturnCodes.Normal
                OpenDataPathID = ReturnData
            Case RequestReturnCodes.NoRecordsAvailable
                m_helper.CreateDBF(ascobject)
            Case Else
                If Len(ReturnData) = 10 Then
                    Dim message As String = ascobject.SEQUELconnection.GetExitMsg(Mid(ReturnData, 2), "")
                    ShowErrorMessage(message, ascobject.SEQUELconnection.SystemName, Me, False)
                Else
                    ShowErrorMessage(ReturnData, ascobject.ObjectSystem, Me, False)
                End If
        End Select

        ' Cleared in every case, so the wait in PCTableLoad ends even after an error.
        bLoadingClientData = False
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell selects just that cell and drills into its records. Clicks
    ''' elsewhere do nothing.
    ''' </summary>
    Private Sub DCube_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DCube.DblClick
        Dim hitRcd As DynamiCubeLib.HitRecord
        hitRcd = DCube.CalcHit()

        If hitRcd.Area = enum_DataArea.DATA_AREA Then
            With DCube
                .SelStartCol = hitRcd.Column
                .SelEndCol = hitRcd.Column
                .SelStartRow = hitRcd.Row
                .SelEndRow = hitRcd.Row
                PCTableDrill()
            End With
        End If
    End Sub

    Private Sub DCube_Error(ByVal eventSender As System.Object, ByVal eventArgs As AxDynamiCubeLib.IDCubeEvents_ErrorEvent) Handles DCube.Error
        Dim iErrNumb As Short
        Dim sError As String = ""
        iErrNumb = eventArgs.number
        If iErrNumb = 1017 Then ' Selection would result in all rows being invisible
            MsgBox("Cannot filter out all items, try filtering all but one.", MsgBoxStyle.Information, My.Application.Info.AssemblyName)
            ' Setting cancelDisplay stops the control from showing its own error text after this
            ' message.
            eventArgs.cancelDisplay.Value = True
            Exit Sub
        End If

        sError = "DCube_Error: Error Number = " & eventArgs.number
        sError = sError & vbCrLf & "Description = " & eventArgs.description.Value
        sError = sError & vbCrLf & "Scode = " & eventArgs.scode
        sError = sError & vbCrLf & "Source = " & eventArgs.source

        DebugPrint(sError)
        ' Other errors are only traced. Their display is suppressed only while no record source is
        ' set.
        If DCube.DCRecordSource Is Nothing Then
            eventArgs.cancelDisplay.Value = True
        End If
    End Sub

    ''' <summary>
    ''' Colors each data cell from the markers. The absolute value of DataFieldIndex minus 1 is
    ''' taken as the visible data field index. Each marker on that field whose low-to-high range
    ''' includes the value sets both colors, so a later match overrides an earlier one. All errors
    ''' are skipped.
    ''' </summary>
    Private Sub DCube_FetchAttributes1(ByVal sender As Object, ByVal e As AxDynamiCubeLib.IDCubeEvents_FetchAttributesEvent) Handles DCube.FetchAttributes
        Dim dataFld As DynamiCubeLib.Field
        Dim dMarker As DataMarker

        On Error Resume Next
        dataFld = GetDataFieldByPosition(System.Math.Abs(e.cellAttrib.DataFieldIndex) - 1)

        For Each dMarker In m_dataMarkers
            If dMarker.dataFieldName = dataFld.Name Then
                If e.cellAttrib.Value >= dMarker.LowValue And _
                    e.cellAttrib.Value <= dMarker.HighValue Then
                    e.cellAttrib.BackColor = dMarker.BackColor
                    e.cellAttrib.ForeColor = dMarker.ForeColor
                End If
            End If
        Next dMarker

        dataFld = Nothing
        dMarker = Nothing
    End Sub

    ''' <summary>
    ''' Maps an index among visible data fields to the field itself. offsetArray becomes a running
    ''' count of hidden fields by position, and a visible field matches when the index plus that
    ''' count equals its position. For example, positions 0 visible, 1 hidden and 2 visible give
    ''' counts 0, 1, 1; index 1 gives 1+1 = 2, the field at position 2. Returns Nothing when no
    ''' field matches.
    ''' </summary>
    Private Function GetDataFieldByPosition(ByVal iDataPosition As Long) As DynamiCubeLib.Field
        Dim fld As DynamiCubeLib.Field
        Dim j, offsetArray() As Long
        Dim total As Long

        ReDim offsetArray(DCube.DataFields.Count - 1)

        For j = 0 To DCube.DataFields.Count - 1
            fld = DCube.DataFields.Item(j)
            If Not fld.Visible Then
                offsetArray(fld.Position) = 1
            Else
                offsetArray(fld.Position) = 0
            End If
            fld = Nothing
        Next j

        total = 0
        For j = 0 To UBound(offsetArray)
            total = total + offsetArray(j)
            offsetArray(j) = total
        Next j

        For j = 0 To DCube.DataFields.Count - 1
            fld = DCube.DataFields.Item(j)

            If fld.Visible AndAlso (System.Math.Abs(iDataPosition) + offsetArray(System.Math.Abs(fld.Position))) = fld.Position Then
                Return DCube.DataFields.Item(j)
            End If
            fld = Nothing
        Next j
        Return Nothing
    End Function

    Private Sub DCube_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxDynamiCubeLib.IDCubeEvents_MouseDownEvent) Handles DCube.MouseDownEvent
        Dim hitRcd As DynamiCubeLib.HitRecord
        ' Only button 2, the right button, opens the menu. A hit on a data cell selects that cell
        ' and shows Drill; a hit anywhere else hides Drill. The menu opens at the mouse point.
        If eventArgs.button = 2 Then
            hitRcd = DCube.CalcHit()
            If hitRcd.Area = enum_DataArea.DATA_AREA Then
                With DCube
                    .SelStartCol = hitRcd.Column
                    .SelEndCol = hitRcd.Column
                    .SelStartRow = hitRcd.Row
                    .SelEndRow = hitRcd.Row
                    Me.miDrill.Visible = True
                End With
            Else
                miDrill.Visible = False
            End If
            Me.miContext.Show(DCube, eventArgs.x, eventArgs.y)
        End If
    End Sub

    '{------------------------------------------------------------------}
    '{ Procedure: LoadForm                                    }
    '{                                                                  }
    '{ Purpose:   Initialize variables before displaying form.          }
    '{------------------------------------------------------------------}
    Public Sub LoadForm()
        ' Must run before any load: it reads the GALRINOR file name and object index and creates
        ' the export and helper objects that the other methods use. Errors are skipped.
        On Error Resume Next
        galrinorFileName = ascobject.VPTfile
        VPTobjN = ascobject.VPTobjectIndex

        ' VPTobjGph becomes "_n" only for a numbered object, matching the graph section names
        ' CreateGALRINOR writes.
        If Len(VPTobjN) > 0 Then
            VPTobjGph = "_" & VPTobjN
        End If

        CubeExports = New DCubeExports
        CubeExports.Init(DCube)
        m_helper = New DCubeHelperMethods
        m_helper.Init(DCube)

        isLoaded = True

        Me.Icon = My.Resources.clientTable
    End Sub

    Private Sub frmPrintCT_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' In a dashboard, a user close outside design mode closes the dashboard and returns at once.
    ''' Otherwise every listed graph is closed, last first. The loop ends only as DeleteAGraph
    ''' lowers GraphCnt. A user close also removes the form from the dashboard.
    ''' </summary>
    Private Sub frmPrintCT_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        On Error Resume Next
        'This code cleans up graph memory in case the user does not close all the graphs

        Do While Me.inDashboard
            If UnloadMode = CloseReason.UserClosing Then
                If tmpDashboard.inDesignMode Then
                    Exit Do
                Else
                    ' if user clicked X, only exit this dashboard object. On the next one exit will loop back to dashboard
                    tmpDashboard.Close()
                    Cancel = True
                    Exit Sub
                End If
            Else
                Exit Do
            End If
        Loop

        Do While GraphCnt > 0
            GraphList(GraphCnt - 1).Close()
        Loop

        If inDashboard Then
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                tmpDashboard.removeObject(Me, 0)
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Unless gbFromDesign is set, deletes the downloaded table and definition files. It then
    ''' removes the object from its connection and detaches any graphs still in the list.
    ''' </summary>
    Private Sub frmPrintCT_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        WherePush("frmPrintCT_Form_Unload")

        On Error Resume Next
        If Not gbFromDesign Then
            SetWhat("kill cube data " & ascobject.TableDataFile)
            modDesignCommon.DeleteFile(ascobject.TableDataFile)
            System.Windows.Forms.Application.DoEvents()
            SetWhat("kill cube DEF  " & ascobject.TableDefFile)
            modDesignCommon.DeleteFile(ascobject.TableDefFile)
            System.Windows.Forms.Application.DoEvents()
            If Len(sCopyFile) > 0 Then
                SetWhat("kill cube DEF  " & sCopyFile)
                modDesignCommon.DeleteFile(sCopyFile)
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        Dim i As Short
        ActiveConnections.Item(ascobject.ObjectSystem).SEQUELobjects.Remove(ascobject.ObjectID)
        ascobject = Nothing

        If GraphCnt > 0 Then
            For i = 0 To GraphCnt - 1
                GraphList(i).DataSource = Nothing
            Next
        End If

        WherePop()

        isLoaded = False
    End Sub

    ''' <summary>
    ''' Retries on each tick until the form is really visible. It then stops the timer and lets a
    ''' loaded dashboard recompute its size.
    ''' </summary>
    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
        ' show the form after a delay to keep from hanging
        On Error Resume Next
        Me.Visible = True
        Me.TopMost = True
        Me.TopMost = False

        If Me.Visible Then
            tmrShowMe.Enabled = False
            If tmpDashboard.isLoaded Then tmpDashboard.updateDashboardSize(False)
        End If
    End Sub

    ''' <summary>
    ''' Finds the graph, shifts later entries down one slot and clears the freed slot. For example,
    ''' A, B, C with GraphCnt 3, after deleting B, become A, C with slot 2 set to Nothing and
    ''' GraphCnt 2.
    ''' </summary>
    Public Sub DeleteAGraph(ByRef gph As frmGrapher) Implements IGraphDataSource.DeleteAGraph
        ' Remove the graph from the GraphList and resort the GraphList accordingly

        Dim i As Short

        While GraphList(i) IsNot gph
            i += 1 ' Just find out where it is on the list
        End While

        While i < GraphCnt - 1
            GraphList(i) = GraphList(i + 1)
            i += 1
        End While

        GraphList(i) = Nothing
        GraphCnt -= 1
    End Sub

    ''' <summary>
    ''' Builds the message from the current trace location and sWhat, then empties sWhat so it is
    ''' not reused. A newer-version error gets its own explanation; any other error gets its number
    ''' and description.
    ''' </summary>
    Private Sub DisplayErrMsg(ByVal sErrNumber As Integer, _
                              ByVal sErrDesc As String, _
                              Optional ByVal sTitle As String = Nothing, _
                              Optional ByVal bShowJobLog As Boolean = False, _
                              Optional ByVal sSystem As String = Nothing)
        Dim sStr As String = ""

        sStr = "An error occurred in " & WhereNow()
        If Len(sWhat) > 0 Then
            sStr = sStr & vbCrLf & "trying to " & sWhat
            sWhat = vbNullString
        End If
        sStr = sStr & "." & vbCrLf & vbCrLf

        ' Trap the error raised when opening a client table saved by a newer version
        If sErrNumber = -2147206429 Or sErrDesc = "Invalid TLV record." Then
            sStr = sStr & "It appears that you are trying to open a client table that has been saved by someone with a newer version of ViewPoint."
            sStr = sStr & vbCrLf & "You need to update ViewPoint to the current version before you can open this report"
        Else
            sStr = sStr & "VB Error: " & sErrNumber & " " & sErrDesc
        End If
        CursorReset(True)
        ' Error 1001 with text starting "No view data" shows only a short "No records returned"
        ' notice.
        If sErrNumber = 1001 AndAlso Strings.Left(sErrDesc, 12) = "No view data" Then
            safeMsgBox("No records returned", MsgBoxStyle.OkOnly, sTitle, Nothing, Nothing, enum_msgType.StatusMsg)
        Else
            ' With bShowJobLog, the text goes to ShowJobLogMessage for sSystem. Otherwise it
            ' appears in a critical message box, with an empty title when sTitle is empty.
            If Not bShowJobLog Then
                If Len(sTitle) > 0 Then
                    safeMsgBox(sStr, MsgBoxStyle.Critical, sTitle, Nothing, Nothing, enum_msgType.WarningMsg)
                Else
                    safeMsgBox(sStr, MsgBoxStyle.Critical, "", Nothing, Nothing, enum_msgType.WarningMsg)
                End If
            Else
                ShowJobLogMessage(sStr, sSystem, Nothing, Nothing)
            End If
        End If
    End Sub

    '{------------------------------------------------------------------}
    '{ Procedure: PCTableSize                                        }
    '{                                                                  }
    '{ Purpose:   Resizes the form according to the number of columns   }
    '{            and rows.                                             }
    '{------------------------------------------------------------------}
    Private Sub PCTableSize()
        ' Fits the form to the cube's rows and columns, unless the form is in a dashboard, where
        ' its size is left alone.
        Dim iWidth As Integer
        Dim i As Short
        Dim iRowFieldWidth As Integer
        Dim iColFieldWidth As Integer
        Dim fFontHeight As Single

        If Me.inDashboard Then
            Exit Sub
        End If

        With DCube
            ' Add up widths of row fields
            iRowFieldWidth = 0
            For i = 0 To .RowFields.Count - 1
                iWidth = .RowFields.Item(i).Width
                iRowFieldWidth = iRowFieldWidth + iWidth
            Next i

            ' Add up widths of column fields
            iColFieldWidth = 0
            For i = 0 To .ColCount - 1
                iColFieldWidth = iColFieldWidth + .ColWidth(i)
            Next i
        End With

        ' Size the grid to just hold all the fields
        iWidth = iRowFieldWidth + iColFieldWidth + SystemInformation.VerticalScrollBarWidth
        ' Width is the row field widths plus the column widths plus the scroll bar, plus twice the
        ' frame width less 1. It is capped at 75% of the primary screen width.
        iWidth = iWidth + 2 * (Me.Width - ClientSize.Width) - 1 ' wider by twice the border width
        If iWidth > (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 0.75) Then
            iWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 0.75
        End If
        Me.Width = iWidth

        ' Deal with annoying scroll bars on table when not needed
        fFontHeight = UpgradeSupport.TextHeight(DCube, "W") * 1.3 ' Pad the text height to deal with classic theme vs Vista and because light text takes up a little more space in cube
        ' Size the grid to just show the full length of all the fields
        ' We'll go ahead and line up to the bottom of the window
        iWidth = (2 + DCube.GetMaxColDepth + DCube.RowCount) * fFontHeight + SystemInformation.HorizontalScrollBarHeight

        ' Add this increment to account for generated table footer

        iWidth = iWidth + (Me.Height - DCube.Height) + 4

        ' Don't let the window overlap the bottom of the desktop
        If iWidth > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 0.75 Then
            iWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 0.75
        End If
        ' Height is (2 + maximum column depth + row count) × text height × 1.3, plus the scroll
        ' bar, the space outside the grid and 4, capped at 75% of the screen height. For example,
        ' a text height of 10, depth 2 and 20 rows give 24 × 13 = 312 before the extras.
        Me.Height = iWidth
    End Sub

    ''' <summary>
    ''' Exports the table to a .vpc file in the temp folder, named after the object in lower case.
    ''' It then mails that file through SendTo.exe, using the connection's e-mail address and the
    ''' whole of sendto.txt as the body.
    ''' </summary>
    Private Sub SendTo()
        Dim sCmdLine As String = ""
        Dim sTo As String = ""
        Dim sFile As String = ""
        Dim DataFile As String = ""

        On Error GoTo Sendto_Err

        modDesignCommon.ShowProcessing(True, 0, Me.Handle)

        ' Create file name
        DataFile = GetShortPath(GetTempDir()) & LCase(ascobject.ObjectName) & ".vpc"
        PCTableExportLocal("C", DataFile)
        ascobject.SEQUELconnection.GetEmail(sTo)

        If sTo = vbNullString Then
            sCmdLine = " -subject """ & SafeCmdText(Trim(ascobject.ObjectText)) & """ -files """ & DataFile & """ "
        Else
            sCmdLine = "-to " & Replace(SafeCmdText(Trim(sTo)), " ", "") & " -subject """ & SafeCmdText(Trim(ascobject.ObjectText)) & """ -files """ & DataFile & """ "
        End If
        sFile = My.Application.Info.DirectoryPath & "\sendto.txt"

        sCmdLine &= "-body """
        sTo = My.Computer.FileSystem.ReadAllText(sFile)
        sCmdLine &= SafeCmdText(sTo)
        sCmdLine &= """ "
        modViewPoint.ShellExecute(Me.Handle.ToInt32, "", My.Application.Info.DirectoryPath & "\SendTo.exe", sCmdLine, "", 0)
        modDesignCommon.ShowProcessing(False, 0, 0)
        Exit Sub

Sendto_Err:
        modDesignCommon.ShowProcessing(False, 0, 0)

        MsgBox("ViewPoint was unable to send the file.", MsgBoxStyle.Exclamation, "ViewPoint")

    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        ' With no type and no file, PromptPCsave supplies the name, and PCFileTypeStr decides the
        ' format.
        PCTableExportLocal()

    End Sub

    Private Sub mnuExportHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTML.Click
        PCTableExportLocal("H")

    End Sub

    Private Sub mnuExportXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportXLS.Click
        PCTableExportLocal("X")

    End Sub

    Private Sub mnuShortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShortcut.Click
        FileSaveWDef()

    End Sub

    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
        PageSetup()

    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        PrintPreview()

    End Sub

    Private Sub mnuPrintPreview1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview1.Click
        PrintPreview()

    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintTable()

    End Sub

    Private Sub mnuPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint1.Click
        PrintTable()

    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        ShowHelp(12007)
    End Sub

    Private Sub miCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopy.Click
        EditCopy()
    End Sub

    Private Sub miCopyHeadings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopyHeadings.Click
        EditCopyWithHeadings()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' This menu copy includes headings, while miCopy copies values only.
        EditCopyWithHeadings()
    End Sub

    Private Sub mnuCreateGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateGraph.Click
        GraphNew()
    End Sub

    Private Sub miCreateGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCreateGraph.Click
        GraphNew()
    End Sub

    Private Sub miViewJoblog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewJoblog.Click
        ViewJobLog()
    End Sub

    Private Sub miSessionJoblog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSessionJoblog.Click
        ViewSessionJoblog()
    End Sub

    Private Sub miSendTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSendTo.Click
        SendTo()
    End Sub

    Private Sub miExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExpand.Click
        ExpandAll()
    End Sub

    Private Sub miCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCollapse.Click
        CollapseAll()
    End Sub

    Private Sub miDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDrill.Click
        PCTableDrill()
    End Sub

    Private Sub frmPrintCT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If startupFormLoaded Then frmStart.Close()
    End Sub

    ''' <summary>
    ''' Shadows Close so that this class's Close calls also close frmStart while it is still loaded.
    ''' </summary>
    Private Shadows Sub Close()
        MyBase.Close()
        If startupFormLoaded Then frmStart.Close()
    End Sub

#Region "IGraphDataSource"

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

    ''' <summary>
    ''' Graphs the current cube selection, or the whole cube when only one cell is selected. It
    ''' registers the graph with the dashboard only in design mode. Errors are traced and not shown.
    ''' </summary>
    Private Sub GraphNew()
        Dim GData As DataRangeStruct
        Dim Graph As frmGrapher

        Try
            Graph = New frmGrapher
            Graph.Graph1.BorderStyle = 0
            Me.AddToGraphList(Graph)
            ' Identify selected region for graphing.
            GData = GetSelectedDataRange()

            Graph.DataSource = Me
            Graph.DataSourceRange = GData
            Graph.GraphData = GetGraphData(GData)
            Graph.CreateNewGraph()

            If inDashboard Then
                Graph.inDashboard = True
                Graph.tmpDashboard = tmpDashboard
                If tmpDashboard.inDesignMode Then
                    tmpDashboard.addObject(Graph, Graph.Handle.ToInt32, "", 0, 0)
                End If
            End If

            ' While tmrShowMe is still pending, the new graph is left hidden.
            If Not tmrShowMe.Enabled Then
                Graph.showGraph()
                Graph.Graph1.MousePointer = GraphsLib.MousePointerConstants.graphArrow
            End If

            If inDashboard Then tmpDashboard.updateDashboardSize(False)

        Catch ex As Exception
            DebugPrint("frmPrintCT_Graph error: " & Err.Number.ToString & " " & Err.Description)
        End Try
    End Sub

    Private Sub AddToGraphList(ByRef gph As frmGrapher)
        ' GraphList has slots 0 to 10.
        GraphList(GraphCnt) = gph
        GraphCnt += 1
    End Sub

    ''' <summary>
    ''' Returns a 2 × (columns + 1) × (rows + 1) array. Layer 0 holds plot-ready values, with
    ''' headings in column 0 and row 0; layer 1 holds the raw cube text. For example, rows 2..4 and
    ''' columns 1..2 put the cell at row 3, column 2 into index (x, 2, 2). The cube selection is
    ''' reset afterwards.
    ''' </summary>
    Public Function GetGraphData(ByVal Range As SEQUEL.Data.modCommon.DataRangeStruct) As String(,,) Implements IGraphDataSource.GetGraphData
        ' This function extracts the data for graphing from the calling window
        Dim GraphData(1, Range.ColEnd - Range.ColStart + 1, Range.RowEnd - Range.RowStart + 1) As String
        Dim sDollarSign As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim strYield As String = ""
        Dim CurrCol As Integer = 0
        Dim CurrRow As Integer = 0
        Dim TmpMaxRowDepth As Integer
        Dim TmpMaxColDepth As Integer
        Dim MultipleDataFields As Boolean

        With DCube
            ' Get currency symbol - $ if can't find
            sDollarSign = "     "
            ' GetLocaleInfo returns a count that includes the terminating null, so i - 1
            ' characters are kept. On failure the symbol is "$".
            i = modViewPoint.GetLocaleInfo(modViewPoint.GetUserDefaultLCID, LOCALE_SCURRENCY, sDollarSign, 5)
            If i > 0 Then
                sDollarSign = Strings.Left(sDollarSign, i - 1)
            Else
                sDollarSign = "$"
            End If

            ' Capture the data values.
            Dim dataVal As String = ""

            For i = Range.RowStart To Range.RowEnd
                CurrRow = CurrRow + 1
                CurrCol = 0
                For j = Range.ColStart To Range.ColEnd
                    CurrCol = CurrCol + 1
                    dataVal = .DataValue(i, j)

                    'Terminology:
                    'GraphData(0, x, y) - "Y" value to be plotted on vertical; value that does not contain characters other that integers, periods, hyphens...
                    'GraphData(1, x, y) - actual cube data, value that is contained in the cube

                    ' Trim the CR and DR off of the cube data to align with the graph data.
                    strYield = If(Replace(dataVal, sDollarSign, ""), "")
                    ' The currency symbol and "DR" are removed and "CR" becomes "-". For example,
                    ' "$1,234.50CR" becomes "1,234.50-" in layer 0, while layer 1 keeps the
                    ' original text.
                    strYield = If(Replace(strYield, "DR", ""), "")
                    strYield = If(Replace(strYield, "CR", "-"), "")

                    ' Fixes issues with data with large values.
                    GraphData(0, CurrCol, CurrRow) = String.Format(strYield, "###############################.###############################")
                    GraphData(1, CurrCol, CurrRow) = dataVal
                Next j
            Next i

            'clear the cube's data area
            .SelStartCol = 0
            .SelEndCol = 0
            .SelStartRow = 0
            .SelEndRow = 0
        End With

        With DCube
            ' Find maximum row depth.
            DebugPrint("frmGrapher: Find maximum row depth.")
            i = 0
            ' Rows are walked with GetNextRow rather than one by one, keeping the deepest row
            ' level for the row headings.
            While i < .RowCount
                If .GetRowDepth(i) > TmpMaxRowDepth Then TmpMaxRowDepth = .GetRowDepth(i)
                i = .GetNextRow(i)
            End While
            DebugPrint("frmGrapher: max row depth=" & TmpMaxRowDepth.ToString)

            ' Find maximum column depth.
            DebugPrint("frmGrapher: Find maximum column depth.")
            TmpMaxColDepth = 0
            i = 0
            While i < .ColCount - 1
                If TmpMaxColDepth < .GetColDepth(i) Then TmpMaxColDepth = .GetColDepth(i)
                i = .GetNextCol(i)
            End While
            DebugPrint("frmGrapher: max col depth=" & TmpMaxColDepth.ToString)

            ' Find out if multiple data flds are used
            DebugPrint("frmGrapher: Find out if multiple data fields used.")
            i = 0
            For i = 0 To .DataFields.Count - 1
                If .DataFields.Item(i).Visible Then i = i + 1
            Next i
            MultipleDataFields = (i > 1)
            DebugPrint("frmGrapher: mult data flds=" & MultipleDataFields.ToString)
        End With

        'Set the row headings for the first column of GraphData.
        'i keeps track of columns of GraphData.1(i, j).
        'j keeps track of rows of GraphData.
        CurrRow = 0
        For i = Range.RowStart To Range.RowEnd
            CurrRow = CurrRow + 1
            GraphData(0, 0, CurrRow) = GetCubeRowHeading(i, TmpMaxRowDepth)
        Next i

        'Set the col headings for the first row of GraphData.
        If Range.ColEnd > Range.ColStart Then
            ' The corner cell takes the column field captions when more than one column is
            ' selected, and the row field captions otherwise.
            GraphData(0, 0, 0) = GetColCaption()
        Else
            GraphData(0, 0, 0) = GetRowCaption()
        End If

        CurrCol = 0
        For j = Range.ColStart To Range.ColEnd
            CurrCol = CurrCol + 1
            ' Each column heading joins its levels down to the deepest column depth found above.
            GraphData(0, CurrCol, 0) = GetCubeColHeading(TmpMaxColDepth, j, MultipleDataFields)
        Next j

        Return GraphData
    End Function

    ''' <summary>
    ''' Returns "Total " when the heading lookup throws.
    ''' </summary>
    Private Function GetCubeRowHeading(ByVal i As Short, ByVal j As Integer) As String
        Try
            GetCubeRowHeading = Trim(DCube.RowHeading(i, j).caption)
        Catch ex As Exception
            GetCubeRowHeading = "Total "
        End Try
    End Function

    'Retrieve the column heading within the cube.  Note that iCol will be same for all flds; iTempMaxColDepth should be max for all flds
    Private Function GetCubeColHeading(ByVal iTempMaxColDepth As Integer, ByVal iCol As Integer, ByVal bMultiDatas As Boolean) As String
        ' Joins heading captions for levels 1 to the maximum depth with ", ", then trims and drops
        ' the final comma. With one data field, "East" and "Q1" give "East, Q1". With several,
        ' levels at or below the column's depth add only a space. An empty result falls back to
        ' the level-1 heading.
        Dim i As Integer, TempCubeColHdg As String, sTempColHdgs As String
        On Error Resume Next
        With DCube
            For i = 1 To iTempMaxColDepth
                If bMultiDatas Then 'only add commas if there are multiple data fields
                    If i < .GetColDepth(iCol) Then
                        sTempColHdgs = sTempColHdgs & .ColHeading(iCol, i).caption & ", "
                    Else
                        sTempColHdgs = sTempColHdgs & " "
                    End If
                Else 'do not put commas in column if just 1 data field
                    If i <= .GetColDepth(iCol) Then
                        sTempColHdgs = sTempColHdgs & (.ColHeading(iCol, i).caption & ", ")
                        If sTempColHdgs Is Nothing Then sTempColHdgs = sTempColHdgs & (.ColHeading(iCol, i) & ", ")
                    End If
                End If
            Next i
        End With
        sTempColHdgs = Trim(CompressWhiteSpace(sTempColHdgs))
        If Len(sTempColHdgs) > 0 Then
            TempCubeColHdg = Strings.Left(sTempColHdgs, Len(sTempColHdgs) - 1)
        Else
            TempCubeColHdg = DCube.ColHeading(iCol, 1).caption
        End If
        Return TempCubeColHdg
    End Function

    ''' <summary>
    ''' Joins the column field captions the same way: "Region, Year, " is trimmed to "Region, Year,"
    ''' and loses its last comma, giving "Region, Year".
    ''' </summary>
    Private Function GetColCaption() As String
        Dim i As Integer
        Dim sTempColCap As String
        With DCube
            For i = 0 To .ColFields.Count - 1
                sTempColCap = sTempColCap & Trim(.ColFields.Item(i).Caption) & ", "
            Next i
        End With
        sTempColCap = Trim(CompressWhiteSpace(sTempColCap))
        If Len(sTempColCap) > 0 Then
            Return Strings.Left(sTempColCap, Len(sTempColCap) - 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same joining as GetColCaption, applied to the row field captions.
    ''' </summary>
    Private Function GetRowCaption() As String
        Dim i As Integer
        Dim TempRowcapt As String
        Dim sTempRowCap As String
        With DCube
            For i = 0 To .RowFields.Count - 1
                TempRowcapt = Trim(.RowFields.Item(i).Caption) & ", "
                sTempRowCap = sTempRowCap & TempRowcapt
            Next i
        End With
        sTempRowCap = Trim(CompressWhiteSpace(sTempRowCap))
        If Len(sTempRowCap) > 0 Then
            Return Strings.Left(sTempRowCap, Len(sTempRowCap) - 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Normalizes the cube selection so each start is at or below its end. A single selected cell
    ''' means the whole cube, from 0 up to ColCount-2 and RowCount-2. An empty range shows a
    ''' message, closes the form and returns a default range.
    ''' </summary>
    Private Function GetSelectedDataRange() As DataRangeStruct
        Dim TmpR As DataRangeStruct
        Dim cr As Short
        Dim ch As Short
        Dim cl As Short
        Dim rw As Short
        Dim numSeries As Short
        Dim numPoints As Short
        Dim tmpV As DataRangeStruct

        DebugPrint("frmGraphCT: Identify selected region for graphing.")

        With DCube
            If .SelEndCol >= .SelStartCol Then
                ch = CShort(.SelEndCol)
                cl = CShort(.SelStartCol)
            Else
                ch = CShort(.SelStartCol)
                cl = CShort(.SelEndCol)
            End If

            If .SelEndRow >= .SelStartRow Then
                cr = CShort(.SelEndRow)
                rw = CShort(.SelStartRow)
            Else
                cr = CShort(.SelStartRow)
                rw = CShort(.SelEndRow)
            End If

            'if there is no selection, check to see if any rows/cols are available
            If cl = ch And rw = cr Then
                DebugPrint("frmGrapher: No selection, graph entire cube.")
                ' The same start and end in both directions are treated as no selection.
                cl = 0
                ch = CShort(.ColCount - 2)
                rw = 0
                cr = CShort(.RowCount - 2)
            End If

        End With

        numPoints = cr - rw + 1
        numSeries = ch - cl + 1

        Dim TotalCells As Short = numPoints * numSeries

        ' For example, rows 3..5 and columns 1..2 give 3 × 2 = 6 cells.
        If TotalCells < 1 Then
            Dim tmpMsg As String = "You must select the rows and columns to be" & vbCr & "graphed before choosing the graph option."
            modCommon.safeMsgBox(tmpMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, enum_msgType.ErrorMsg)
            Me.Close()
        Else
            tmpV.RowStart = rw
            tmpV.ColStart = cl
            tmpV.RowEnd = cr
            tmpV.ColEnd = ch
            TmpR = tmpV
        End If
        Return TmpR

    End Function

    Public Property IsVisible() As Boolean Implements IGraphDataSource.IsVisible
        Get
            Return Me.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.Visible = Value
        End Set
    End Property

    Public Property HideDataViewInDashboard() As Boolean Implements IGraphDataSource.HideDataViewInDashboard
        Get
            Return mvarHideDataViewInDashboard
        End Get
        Set(ByVal Value As Boolean)
            mvarHideDataViewInDashboard = Value
        End Set
    End Property

    Public ReadOnly Property SEQUELobject() As SEQUEL.Data.SEQUELobject Implements IGraphDataSource.SEQUELobject
        Get
            Return ascobject
        End Get
    End Property

    Public Sub FillAdditionalOptions() Implements IGraphDataSource.FillAdditionalOptions

    End Sub

    Public Sub regroupData(Optional ByRef passRecordValues As Boolean = False, Optional ByRef gph As frmGrapher = Nothing) Implements IGraphDataSource.regroupData

    End Sub

    Public Sub runOption(ByRef optNum As Short, Optional ByRef gph As frmGrapher = Nothing) Implements IGraphDataSource.runOption

    End Sub

    Public Sub drill(ByRef frm As frmGrapher, ByRef intSelRow As Integer) Implements IGraphDataSource.drill

    End Sub

#End Region

    Private Delegate Sub ShowHideToolbarDelegate(ByVal visible As Boolean)

    Public Property BorderShown() As Boolean
        Get
            Return mvarBorderShown
        End Get
        Set(ByVal value As Boolean)
            mvarBorderShown = value
        End Set
    End Property
    Public Property ToolbarShown() As Boolean
        Get
            Return MenuStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Invoke runs ShowHideToolbar on the form's UI thread, so the setter also works from
            ' other threads once the window handle exists.
            Me.Invoke(New ShowHideToolbarDelegate(AddressOf ShowHideToolbar), value)
        End Set
    End Property
    ''' <summary>
    ''' The toolbar and the menu bar are shown or hidden together, and ToolbarShown reports the menu
    ''' bar's state.
    ''' </summary>
    Private Sub ShowHideToolbar(ByVal visible As Boolean)
        Try
            ToolStrip1.Visible = visible
            MenuStrip1.Visible = visible
            Me.Refresh()
        Catch ex As Exception
            DebugPrint("Error in ShowHideToolbar")
            DebugPrint(ex.Message)
        End Try
    End Sub

    ' CODE TO ALLOW MOUSE MEMU TO WORK ON ROLLOVER
    Private WithEvents MenuTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' In a dashboard, the timer runs only while the menu bar is active.
    ''' </summary>
    Private Sub MainMenu1_MenuActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuActivate
        If Me.inDashboard Then MenuTimer.Enabled = True
    End Sub

    Private Sub MainMenu1_MenuDeactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuDeactivate
        If Me.inDashboard Then MenuTimer.Enabled = False
    End Sub

    Private Sub MenuTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTimer.Tick
        Try
            ' On each tick, open drop-downs are closed when the mouse is outside the form's client
            ' area. Any error stops the timer.
            If Not Me.ClientRectangle.Contains(Me.PointToClient(MousePosition)) Then
                For Each tmpP As ToolStripMenuItem In MenuStrip1.Items
                    tmpP.HideDropDown()
                Next
            End If
        Catch ex As Exception
            MenuTimer.Enabled = False
        End Try
    End Sub
End Class
