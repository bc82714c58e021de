' Saves a Crystal report back to the host, either as a client report in a library or through a
' repository. SaveCrystalReport2 loads the .rpt next to the given file and reads the marker in its
' report comments with ExtractReportSaveInfo. It then rebuilds the view and its SETVAR values and,
' for repository reports, logs on and finds the named repository, before passing a SEQUELobject to
' SaveCrystalReport. SaveCrystalReport finds the Crystal window, picks a save action and creates
' the report; for repository saves it also writes a small INI file and copies it to the IFS once
' ValidateGalrinorPath has built the folders. Module-level SystemName, LibraryName, viewName,
' galrinorFile and CrystalHwnd carry state between these calls, and clearTempFiles separately
' prunes the ViewPoint temp folder.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports SEQUEL.Data

Partial Public Module ParseParameters
    '* declare variables for parameters

    Private Sub SaveCrystalReport2(ByVal GalrinorFileName As String)
        ' This match is case-sensitive, so "Sales.GALRINOR" stays unchanged and Load then fails into
        ' the Catch below.
        Dim rptFileName As String = GalrinorFileName.Replace(".galrinor", ".rpt")
        Dim rptObj As New ReportDocument
        Dim rptUserSpace As String = ""
        Dim rptRepoName As String = ""
        Dim rptRepoPath As String = ""
        Dim rptRepoFilename As String = ""
        Dim rptVariables As String = ""

        ' The connection is switched to host mode and given the command line with every "/g:"
        ' removed before the report is loaded, so the objects created below use these settings.
        ActiveConnections.Mode = SEQUELconnections.enum_mode.host
        appCommandLine = appCommandLine.Replace("/g:", "")
        ActiveConnections.CommandLine = appCommandLine


        Try
            ' A missing or unreadable .rpt throws here and lands in the Catch at the end, which
            ' shows the error text.
            rptObj.Load(rptFileName)

            ' The Boolean result is ignored; when the marker is absent or malformed, rptUserSpace
            ' stays empty and the check below rejects the report.
            ExtractReportSaveInfo(rptObj.SummaryInfo.ReportComments, rptUserSpace, rptRepoName, rptRepoPath, rptRepoFilename, rptVariables)

            If rptUserSpace.Length = 0 Then
                MessageBox.Show("This add-in is only valid for reports created in ViewPoint.", "ViewPoint")
                Exit Sub
            End If

            ' Fills the module-level SystemName, LibraryName and viewName from the saved user
            ' space string; both save paths below build their SEQUELobject from these three
            ' values.
            ParseViewName(Nothing, rptUserSpace, SystemName, LibraryName, viewName, "", "", 0, Nothing, True)
            ' ExtractSetvars runs only when the saved variables contain a /SETVAR( entry, and it
            ' receives the string with one trailing space added.
            If rptVariables.Contains("/SETVAR(") Then
                rptVariables = rptVariables & " "
                ExtractSetvars(rptVariables)
            End If


            ' A two-field marker leaves rptRepoName empty, so the report is saved to a library and
            ' the save dialog lets the user choose the action.
            If rptRepoName = "" Then
                Dim tmpObj As SEQUELobject = CreateSEQUELobject(SystemName, LibraryName, viewName, Nothing, "", "", "")
                ' Runs after ExtractSetvars so the new object's variables can take the values
                ' parsed from the report comment.
                SetvarVariableValues(tmpObj.SEQUELvariables)

                SaveCrystalReport(tmpObj, True)

            Else
                ' Both a cancelled login and an empty AuthToken end the save silently, without a
                ' message.
                If ActiveConnections.SwsServer.ShowLogin(Nothing) = False Then
                    'user clicked cancel
                    Exit Sub
                End If

                If ActiveConnections.SwsServer.AuthToken = "" Then
                    'user clicked cancel
                    Exit Sub
                End If

                Dim tmpRepo As cSwsRepository = Nothing
                Dim repos As List(Of cSwsRepository) = ActiveConnections.SwsServer.Repositories

                ' Takes the first repository whose name matches. If its 400 login is refused, the
                ' loop also stops with tmpRepo still Nothing, so that case shows the "not found"
                ' message too.
                For Each repo As cSwsRepository In repos
                    If repo.name = rptRepoName Then
                        If repo.Show400login(Nothing) = False Then
                            Exit For
                        Else
                            tmpRepo = repo
                            Exit For
                        End If
                    End If
                Next
                If tmpRepo Is Nothing Then
                    MessageBox.Show("Repository " & rptRepoName & " not found.")
                    Exit Sub
                End If


                Dim tmpObj As SEQUELobject = CreateSEQUELobject(SystemName, LibraryName, viewName, Nothing, rptRepoName, rptRepoPath, rptRepoFilename)
                SetvarVariableValues(tmpObj.SEQUELvariables)


                ' RepoOnlyMode skips the save-type dialog and goes straight to the repository
                ' dialog, prefilled with the saved path and file name.
                SaveCrystalReport(tmpObj, True, True)

            End If

        Catch ex As Exception
            MessageBox.Show("An error occurred in ViewPoint while saving the report." & vbCrLf & ex.Message, "ViewPoint")
            DebugPrint("Error in SaveCrystalReport2")
        End Try
    End Sub

    Private Function ExtractReportSaveInfo(ByVal comment As String, ByRef rptUserSpace As String, ByRef rptRepoName As String, ByRef rptRepoPath As String, ByRef rptRepoFilename As String, ByRef rptVariables As String) As Boolean
        Dim subString As String = ""
        ' Captures everything between the literal "<*Do Not Remove (" and ")*>". For example,
        ' "<*Do Not Remove (A|B)*>" yields "A|B", which splits into two fields.
        Dim pattern As String = "<\*Do Not Remove \((.+)\)\*>"
        Dim delimString() As String

        Try
            ' A Nothing comment makes Regex.Match throw, and this returns False. A comment with no
            ' marker does not throw; it gives an empty group value instead.
            subString = Text.RegularExpressions.Regex.Match(comment, pattern).Groups(1).Value
        Catch ex As Exception
            Return False
        End Try

        ' An empty string splits into one element, which falls to Case Else. A pipe inside the
        ' variables text raises the count and also makes the comment invalid.
        delimString = subString.Split("|")

        Select Case delimString.Length
            Case 2 'no repository information
                rptUserSpace = delimString(0)
                rptVariables = delimString(1)
                Return True
            Case 5 'includes repository information
                rptUserSpace = delimString(0)
                rptRepoName = delimString(1)
                rptRepoPath = delimString(2)
                rptRepoFilename = delimString(3)
                rptVariables = delimString(4)
                Return True
            Case Else 'Invalid comment
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Shares one final create step between the save-as and repository paths. UserspaceSave creates
    ''' and exits within its own case. Only the repository path sets newRepoPath, which triggers
    ''' writing the small INI file afterwards.
    ''' </summary>
    Private Sub SaveCrystalReport(ByVal tmpObj As SEQUELobject, ByVal ShowSaveAs As Boolean, Optional ByVal RepoOnlyMode As Boolean = False)
        Dim newViewName = ""
        Dim newViewLib As String = ""
        Dim newViewText As String = ""
        Dim newRepoPath As String = ""
        Dim rptExists As Boolean


        Try
            ' This is derived from the module-level galrinorFile, not the report's own path, and the
            ' match ignores case. For example, "C:\r\Sales.GALRINOR" becomes "C:\r\Sales.rpt".
            tmpObj.ReportDefFile = Replace(galrinorFile, ".galrinor", ".rpt", , , CompareMethod.Text)
            ' Reset before enumerating so that a Crystal window left over from an earlier call is
            ' never reused. When no Crystal window is found, dialogs are parented to handle 0.
            CrystalHwnd = 0
            EnumWindows(AddressOf EnumFuncFindCrystal, &O0)

            Dim isReplace As Boolean = False
            Dim Comp As Integer = 0

            ShowProcessing(isReplace, Comp, 0)

            rptExists = False
            ' Only an object that is already a client report can be saved in place; otherwise the
            ' Save option is disabled and Save As is preselected.
            If tmpObj.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then rptExists = True

            Dim saveAction As String = ""

            If RepoOnlyMode Then
                saveAction = "Repository"
            Else
                Dim dlg As New dlgSaveCrystalReport
                If rptExists Then
                    dlg.radSave.Enabled = True
                    dlg.radSave.Checked = True
                Else
                    dlg.radSave.Enabled = False
                    dlg.radSaveAs.Checked = True
                End If
                dlg.StartPosition = FormStartPosition.CenterScreen
                dlg.ParentHandle = CrystalHwnd
                If dlg.ShowDialog(New WindowWrapper(CrystalHwnd)) <> DialogResult.OK Then
                    Exit Sub
                Else
                    ' Comparing True against each radio button's Checked value picks the first
                    ' checked option, in the order Save, Save As, Repository.
                    isReplace = True
                    If isReplace = dlg.radSave.Checked Then
                        saveAction = "UserspaceSave"
                    ElseIf isReplace = dlg.radSaveAs.Checked Then
                        saveAction = "UserspaceSaveAs"
                    ElseIf isReplace = dlg.radSaveRepo.Checked Then
                        saveAction = "Repository"
                    End If
                End If
            End If

            Select Case saveAction
                Case ("UserspaceSave")
                    ' Saves over the current library and name, then exits whether or not it
                    ' succeeded, so neither the shared create step nor the INI copy runs for this
                    ' action.
                    If tmpObj.CreateReport(tmpObj.ObjectLibrary, tmpObj.ObjectName) Then
                        safeMsgBox("Report " & tmpObj.ObjectName & " saved in library " & tmpObj.ObjectLibrary, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                        tmpObj.ReportName = tmpObj.ObjectName
                        tmpObj.ReportLibrary = tmpObj.ObjectLibrary
                        SaveRecent(tmpObj, 1, True)
                    Else
                        ShowJobLogMessage("There was a problem and the report was not saved.", tmpObj.SEQUELconnection.SystemName, Nothing, Nothing)
                    End If

                    Exit Sub

                Case ("UserspaceSaveAs")
                    Dim newDlg As SEQUELdialog = tmpObj.SEQUELconnection.SEQUELdialog
                    With newDlg
                        .flags = &HC44
                        .objType = "*USRSPC"
                        .objSubtype = "*"
                        .objDatabase = "*SEQUEL"
                        .CancelError = True
                        .DialogTitle = "Save SEQUEL Client Report"
                        .objLibrary = tmpObj.ObjectLibrary
                        .objName = tmpObj.ObjectName
                        .objDescription = tmpObj.ObjectText
                        .NameLabel = "Report name:"

                        Try
                            .ShowSave(CrystalHwnd)

                            ' An empty name after the dialog ends the save. A cancel throws
                            ' because CancelError is True, and the Catch below also exits.
                            If Len(.objName) = 0 Then
                                Exit Sub
                            End If
                            newViewName = .objName
                            newViewLib = .objLibrary
                            newViewText = .objDescription
                            newViewText = .objDescription
                            tmpObj.ReportLibrary = .objLibrary
                            tmpObj.ReportName = .objName
                            tmpObj.ObjectText = .objDescription
                            tmpObj.ReportText = .objDescription

                        Catch ex As Exception 'user cancelled the save as dialog
                            DebugPrint("SaveCrystalReport - user cancelled save as dialog")
                            Exit Sub
                        End Try
                    End With
                Case ("Repository")
                    Dim newDlg As SEQUELdialogIFS = tmpObj.SEQUELconnection.SEQUELdialogIFS
                    With newDlg
                        .CancelError = True
                        .flags = CType(10, SEQUELdialogIFS.IFSdlgFlags)
                        .RepositoryOnly = True
                        ' In repo-only mode, FilePath is prefilled as directory plus "/" plus file
                        ' name, so it has the same form as newRepoPath built after the dialog. The
                        ' comparison below can therefore detect an unchanged location.
                        If RepoOnlyMode Then
                            .RepositoryLibrary = tmpObj.ObjectLibrary
                            .FilePath = tmpObj.RepositoryFilePath & "/" & tmpObj.RepositoryFileName
                            .FileName = tmpObj.RepositoryFileName
                        Else
                            .RepositoryLibrary = tmpObj.SEQUELconnection.DftRepositoryLib
                            If tmpObj.SEQUELconnection.SwsRepository Is Nothing Then
                                .FilePath = "/" & tmpObj.SEQUELconnection.SEQUELproductLibrary & "/swi/repository"
                            Else
                                .FilePath = tmpObj.SEQUELconnection.SwsRepository.path
                            End If

                            ' A new repository save defaults to the view name with the .vptreport
                            ' extension, in the connected repository's path, or else under the
                            ' product library's swi/repository folder.
                            .FileName = tmpObj.viewName & ".vptreport"
                        End If
                        .CallingFormHwnd = CrystalHwnd
                        .DialogTitle = "Save to Repository"
                        .OKbuttonText = "Save"
                        .filter = "ShowCase files (*.vptreport)|*.vptreport"
                        Dim origFilePath As String = .FilePath
                        Dim OrigFileLib As String = .RepositoryLibrary
                        Try
                            .ShowSave(0, True)
                        Catch ex As Exception 'user cancelled
                            Exit Sub
                        End Try

                        newRepoPath = .FilePath & "/" & .FileName
                        newViewText = .FileDescription
                        newViewText = .FileDescription
                        newViewLib = .RepositoryLibrary

                        If tmpObj.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
                            ' The comparison ignores case. A changed path or a changed library
                            ' means a new report, so a fresh host name is generated instead of
                            ' reusing ObjectName.
                            If String.Compare(origFilePath, newRepoPath, True) <> 0 Or String.Compare(OrigFileLib, newViewLib, True) <> 0 Then
                                rptExists = False
                            Else
                                rptExists = True
                            End If
                        End If


                        If RepoOnlyMode Then
                            If rptExists = True Then
                                newViewName = tmpObj.ObjectName
                            Else
                                newViewName = tmpObj.SEQUELconnection.CreateUniqueName(.FileName, newViewLib, SEQUELobject.ObjectTypeEnum.HostReport)
                            End If
                        Else
                            ' Outside repo-only mode, a unique host name is always generated from
                            ' the chosen file name and library, even for an existing client
                            ' report.
                            newViewName = tmpObj.SEQUELconnection.CreateUniqueName(.FileName, newViewLib, SEQUELobject.ObjectTypeEnum.HostReport)
                        End If

                        tmpObj.ReportLibrary = newViewLib
                        tmpObj.ReportName = newViewName
                        tmpObj.ObjectText = newViewText
                        tmpObj.ReportText = newViewText
                        tmpObj.RepositoryFileName = .FileName
                        tmpObj.RepositoryFilePath = .FilePath
                    End With
            End Select


            'safe to create report now

            Try
                ' An object that is not yet a client report is first designed as one, so
                ' CreateReport has a client report definition to save.
                If tmpObj.ObjectType <> SEQUELobject.ObjectTypeEnum.ClientReport Then
                    tmpObj.DesignNewClientReport()
                End If
                tmpObj.ObjectText = newViewText
                ' A failed create exits before the repository INI file is written, so the
                ' repository never points at a report that was not saved.
                If tmpObj.CreateReport(newViewLib, newViewName) Then

                    safeMsgBox("Report " & newViewName & " saved in library " & newViewLib, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                    tmpObj.ReportName = newViewName
                    tmpObj.ReportLibrary = newViewLib
                    SaveRecent(tmpObj, 1, True)
                Else
                    ShowJobLogMessage("There was a problem and the report was not saved.", tmpObj.SEQUELconnection.SystemName, Nothing, Nothing)
                    Exit Sub
                End If
            Catch ex As Exception
                ShowJobLogMessage("There was a problem and the report was not saved.", tmpObj.SEQUELconnection.SystemName, Nothing, Nothing)
                Exit Sub
            End Try

            ' newRepoPath is set only by the Repository case, so library saves end here.
            If newRepoPath.Length > 0 Then
                'save galrinor file
                'create temp ini file
                Dim tempFile As String = System.IO.Path.GetTempFileName()

                'create galrinor file
                Try
                    ' The INI points at the report through the object's system, library and name
                    ' as they stand after CreateReport, joined with "/".
                    WritePrivateProfileString("Data", "View", tmpObj.ObjectSystem & "/" & tmpObj.ObjectLibrary & "/" & tmpObj.ObjectName, tempFile)
                    WritePrivateProfileString("Function", "Option", "VIEW", tempFile)
                    WritePrivateProfileString("Function", "QuietMode", "N", tempFile)
                    WritePrivateProfileString("Function", "Logging", "N", tempFile)

                    ' Calling WritePrivateProfileString with all three values null flushes the
                    ' cached INI data to disk before the file is copied.
                    WritePrivateProfileString(vbNullString, vbNullString, vbNullString, tempFile)

                    ' The folders must exist before the copy; ValidateGalrinorPath logs and
                    ' swallows its own errors, so a failure there surfaces as a failed copy.
                    ValidateGalrinorPath(tmpObj.SEQUELconnection, newRepoPath)

                    tmpObj.SEQUELconnection.CopyPCfileToIFS(tempFile, newRepoPath)
                    ' The temp file is deleted after the copy, or when any step fails.
                    System.IO.File.Delete(tempFile)
                Catch ex As Exception
                    System.IO.File.Delete(tempFile)

                    DebugPrint("Error in SaveCrystalReport.")
                    DebugPrint(ex.Message)
                    ShowJobLogMessage("There was a problem and the report was not saved to the repository.", tmpObj.SEQUELconnection.SystemName, Nothing, Nothing)
                End Try
            End If

        Catch ex As Exception
            ShowJobLogMessage("There was a problem and the report was not saved.", tmpObj.SEQUELconnection.SystemName, Nothing, Nothing)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' EnumWindows callback. It returns 1 on every path, so enumeration never stops early and
    ''' CrystalHwnd ends as the last matching top-level window. Errors reading a caption are
    ''' ignored.
    ''' </summary>
    Private Function EnumFuncFindCrystal(ByVal hwnd As Integer, ByVal lpData As Integer) As Integer
        Dim lngResult As Integer = 1
        Try
            Dim caption As String = getCaption(hwnd)

            ' The match is a prefix match that ignores case, so a title such as "Crystal Reports -
            ' Sales.rpt" matches.
            If caption.StartsWith("Crystal Reports", System.StringComparison.CurrentCultureIgnoreCase) Or caption.StartsWith("SAP Crystal Reports", System.StringComparison.CurrentCultureIgnoreCase) = True Then
                CrystalHwnd = hwnd
                Return lngResult
            End If

        Catch ex As Exception
        End Try
        Return lngResult
    End Function

    Private Function getCaption(ByVal hwnd As Integer) As String
        Dim strResult As String = Strings.Space(255)
        ' GetWindowText returns the number of characters copied into the 255-character buffer; the
        ' padding is trimmed to that count, and longer titles come back cut short.
        Dim lngLen As Integer = GetWindowText(hwnd, strResult, 255)
        strResult = strResult.Substring(0, lngLen)
        Return strResult
    End Function

    Public Sub clearTempFiles()
        'temp files created by ViewPoint in C:\Users\userid\AppData\Local\Temp\viewpoint
        'temp files created by Crystal in C:\Users\userid\AppData\Local\Temp

        Dim TempPath As String = System.IO.Path.GetTempPath & "ViewPoint\"
        Dim diTemp As New DirectoryInfo(TempPath)
        ' GetFiles throws if the ViewPoint temp folder does not exist, so a missing folder
        ' means there is nothing to clean.
        If Not diTemp.Exists Then Exit Sub
        ' Only files directly in the ViewPoint folder are considered; subfolders are left alone.
        Dim fiAllTempFiles() As FileInfo = diTemp.GetFiles("*.*", SearchOption.TopDirectoryOnly)

        Dim fiTempFile As FileInfo
        Dim FileOK As Boolean = False

        For Each fiTempFile In fiAllTempFiles
            'file is ok to delete unless crystal is running
            FileOK = True
            Try
                ' The process check repeats for every file. While crw32 runs, .dbf, .rpt and
                ' .galrinor files are kept; other types are still eligible.
                If isCrystalRunning() Then
                    If fiTempFile.Name.EndsWith(".dbf", StringComparison.OrdinalIgnoreCase) Then
                        FileOK = False
                    ElseIf fiTempFile.Name.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase) Then
                        FileOK = False
                    ElseIf fiTempFile.Name.EndsWith(".galrinor", StringComparison.OrdinalIgnoreCase) Then
                        FileOK = False
                    End If

                End If

                ' Any file created less than an hour ago is kept whatever its type; for example,
                ' one created 59 minutes ago survives.
                If (Now - fiTempFile.CreationTime).TotalHours < 1 Then FileOK = False

                ' A file that fails to delete is skipped by the empty Catch, and the loop moves on
                ' to the next file.
                If FileOK Then fiTempFile.Delete()
            Catch ex As Exception

            End Try

        Next
    End Sub

    Private Function isCrystalRunning() As Boolean
        Dim p() As Process
        p = Process.GetProcessesByName("crw32")
        Dim i As Integer = 0
        ' Returns True on the first pass, so the result is True exactly when at least one crw32
        ' process exists.
        For i = 0 To p.Length - 1
            Return True
        Next
        Return False
    End Function

    Private Sub ValidateGalrinorPath(ByRef SQcon As SEQUELconnection, newGalrinorFile As String)
        'Validate that the directory structure to save the GALRINOR files in the repository exists.
        'If not, create the folder.
        Dim boolCloudReport As Boolean = False


        Try
            ' Any "/" marks the path as an IFS path on the host; otherwise it is treated as a
            ' local Windows path.
            If newGalrinorFile.Contains("/") Then boolCloudReport = True

            If boolCloudReport Then
                Dim newDir As String = "/"
                Dim parts() As String = Split(newGalrinorFile, "/")
                ' The loop skips the empty part before the leading slash and the final file name.
                ' For example, "/a/b/x.vptreport" splits into four parts, and the loop creates
                ' "/a/" and then "/a/b/".
                For i = 1 To parts.Length - 2
                    newDir = newDir & parts(i) & "/"
                    ' Single quotes are doubled to stay inside the CL string literal. A result of
                    ' 0 is treated as a newly created folder, and only such folders are given to
                    ' the current user with old authorities revoked.
                    If SQcon.RunAS400Command("CRTDIR DIR('" & newDir.Replace("'", "''") & "')", False) = 0 Then
                        DebugPrint("New IFS folder created: " & newDir)
                        SQcon.RunAS400Command("CHGOWN OBJ('" & newDir.Replace("'", "''") & "') NEWOWN(" & SQcon.UserID & ") RVKOLDAUT(*YES)", False)
                    End If
                Next
            Else
                ' InStrRev's 1-based position used as a length keeps the trailing backslash, so
                ' "C:\r\x.galrinor" gives "C:\r\". A path with no backslash gives an empty string, and
                ' CreateDirectory throws into the Catch.
                If System.IO.Directory.Exists(newGalrinorFile.Substring(0, InStrRev(newGalrinorFile, "\"))) Then
                Else
                    System.IO.Directory.CreateDirectory(newGalrinorFile.Substring(0, InStrRev(newGalrinorFile, "\")))
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the caller still attempts the copy.
            DebugPrint("Error in ValidateGalrinorPath.")
            DebugPrint(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The delegate matches a procedure that takes a parameter string and a window handle and
    ''' returns the option-file flag, the drill object, the dashboard flag and a dashboard through
    ''' ByRef arguments.
    ''' </summary>
    Public Delegate Sub ParseParmsDelegate(ByVal ParmString As String, ByRef OptFile As Boolean, ByRef drillObj As SEQUELobject, ByRef dashboardObj As Boolean, ByVal COMFormHwnd As Integer, ByRef tmpDashboard As cDashboard)

End Module
