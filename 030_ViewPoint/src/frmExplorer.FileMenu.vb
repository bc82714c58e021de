' Keeps the explorer form's file and edit menu items in step with the selected tab, the connection
' mode and the selected object. UpdateFileMenu works out an object type. In host mode it reads the
' type from the selected list row's second column. In repository mode it derives the type from the
' file extension through getObjectTypeFromExtension. Without a selection it falls back to the
' caller's sObjType. It sets the fixed items through UpdateMenuItem and gates Import on the active
' connection and on a version check of the ShowCase import library, then hands the type to
' updateFileMenuForObject and updateFileDesignMenus. The third tab returns early and never reaches
' those two calls.
#Region "Imports"
Imports ADODB
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports SEQUEL.Data
Imports SEQUEL.Data.DBE
Imports SEQUEL.Data.Objects
Imports SEQUEL.Common.Images
#End Region

Partial Friend Class frmExplorer
  Inherits System.Windows.Forms.Form

#Region "Global Variables and Constants"

#End Region

#Region "Public Subs"
  ''' <summary>
  ''' sObjType is only a fallback: a selected row in the current list always takes precedence over
  ''' it.
  ''' </summary>
  Public Sub UpdateFileMenu(Optional ByVal sObjType As String = "")

    Dim sObjTypeMenu As String = ""

    Dim bShowSQL As Boolean = (txtView.Text <> "" AndAlso Not txtView.Text.Contains("*")) And (cboLibrary.Text <> "" AndAlso Not cboLibrary.Text.Contains("*"))

      ' Index 0 works on lvwObjects or lvwObjectsRepo, index 1 on lvwRecent or lvwRecentRepo, and
      ' index 2 returns early. Any other index matches no case and drops straight to the shortcut
      ' and object menu updates with an empty type.
      Select Case tabExplorer.SelectedIndex
        Case 0

          If modDesignCommon.ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then
            If Me.lvwObjects.SelectedItems.Count > 0 Then
              ' Only the first selected row counts, so a multi-selection is typed by its first
              ' item.
              sObjTypeMenu = Me.lvwObjects.SelectedItems(0).SubItems(1).Text
            ElseIf sObjType.Length > 0 Then
              sObjTypeMenu = sObjType
            End If

          'Actions

            UpdateMenuItem("miCut", True, True)
            UpdateMenuItem("miDelete", True, True)
            UpdateMenuItem("miCopy", True, True)

            ' Paste is offered only while the first cut/copy entry names a library; Len gives 0
            ' for a Nothing string, so an unset entry also disables it.
            If Len(CutCopyFromList(0).objLib) > 0 Then
              UpdateMenuItem("miPaste", True, True)
            Else
              UpdateMenuItem("miPaste", False, True)
            End If

            UpdateMenuItem("miRename", True, True)
            UpdateMenuItem("miProperties", True, True)

            'Import

            If Not ActiveConnection Is Nothing Then
              ' Import is gated on the tree's system node naming the active connection's system,
              ' compared without regard to case, so browsing another system leaves it off even
              ' with a connection open.
              If String.Compare(SystemNode.Text, ActiveConnection.SystemName, True) = 0 Then
                UpdateMenuItem("miImport", ActiveConnection.DftAllowDesign, True)
                If ActiveConnection.DftAllowDesign Then

                  Dim bShowImportShowCase As Boolean = False

                  Try
                    DebugPrint("Check for ShowCase.Import.dll.")

                    ' GetVersionInfo throws if the library is not in the startup folder; the empty
                    ' Catch absorbs that and the flag stays False.
                    Dim ChkFileversion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.StartupPath & "\SEQUEL.ShowCase.Import.dll")
                    DebugPrint("SEQUEL.ShowCase.Import.dll version = " & ChkFileversion.ProductVersion)

                    ' Host mode compares the application's major, build and the low 16 bits of its
                    ' revision against the file's major, build and private parts. For example, app
                    ' 5.0.1234.7 against library 5.0.1234.9 fails here (7 against 9), while the
                    ' repository branch, which skips the revision, accepts the same pair.
                    If My.Application.Info.Version.Major = ChkFileversion.FileMajorPart And My.Application.Info.Version.Build = ChkFileversion.FileBuildPart And My.Application.Info.Version.MinorRevision = ChkFileversion.FilePrivatePart Then
                      DebugPrint("ViewPoint version matches ShowCase.Import.dll version. Show Import ShowCase Objects menu option.")
                      bShowImportShowCase = True
                    Else
                      DebugPrint($"ViewPoint version {My.Application.Info.Version.ToString} doesn't match ShowCase.Import.dll version {ChkFileversion.FileVersion} - don't show Import ShowCase Objects menu option")
                    End If
                  Catch ex As Exception

                  Finally
                    ' Running in Finally means the ShowCase item is set on every path, including
                    ' when the version lookup throws.
                    UpdateMenuItem("miImportShowCaseObjects", True, bShowImportShowCase)
                  End Try

                  ' The three query import items each get the same test and receive False whenever
                  ' the connection's default authority check is *ADS.
                  UpdateMenuItem("miImportQRYDFN", ActiveConnection.DftAuthChk <> "*ADS", True)
                  UpdateMenuItem("miImportQMQRY", ActiveConnection.DftAuthChk <> "*ADS", True)
                  UpdateMenuItem("miImportQMFORM", ActiveConnection.DftAuthChk <> "*ADS", True)
                End If
              Else
                UpdateMenuItem("miImport", False, True)
              End If
            Else
              UpdateMenuItem("miImport", False, True)
            End If

            'View'
            UpdateMenuItem("miViewList", True, True)
            UpdateMenuItem("miViewDetails", True, True)
            UpdateMenuItem("miRefresh", True, True)

          Else ' -- repositoryMode

            If Me.lvwObjectsRepo.SelectedItems.Count > 0 Then
              ' Repository rows are typed by the extension of their file name rather than by a
              ' column value.
              sObjTypeMenu = getObjectTypeFromExtension(lvwObjectsRepo.SelectedItems(0).Text)
            ElseIf sObjType.Length > 0 Then
              sObjTypeMenu = sObjType
            End If

            'Actions
            editToolStripMenuItem.Visible = False
            ' Among the editing actions, only delete can be enabled in repository mode; cut, copy,
            ' paste and rename are passed False here and below.
            UpdateMenuItem("miCut", False, True)
            ' For repository, windowsfile means file system so disable delete
            If sObjTypeMenu = "WINDOWSFILE" Then
              UpdateMenuItem("miDelete", False, True)
            Else
              UpdateMenuItem("miDelete", True, True)
            End If

            UpdateMenuItem("miCopy", False, True)
            UpdateMenuItem("miPaste", False, True)
            UpdateMenuItem("miRename", False, True)

            'New'
            UpdateMenuItem("miCreateShortcut", True, False)

            'View'
            UpdateMenuItem("miViewList", True, True)
            UpdateMenuItem("miViewDetails", True, True)
            UpdateMenuItem("miImport", True, True)
            If Not ActiveConnection Is Nothing Then
              If String.Compare(SystemNode.Text, ActiveConnection.SystemName, True) = 0 Then
                UpdateMenuItem("miImport", ActiveConnection.DftAllowDesign, True)
                If ActiveConnection.DftAllowDesign Then

                  Dim bShowImportShowCase As Boolean = False

                  Try

                    DebugPrint("Check for ShowCase.Import.dll.")

                    Dim ChkFileversion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.StartupPath & "\SEQUEL.ShowCase.Import.dll")
                    DebugPrint("SEQUEL.ShowCase.Import.dll version = " & ChkFileversion.ProductVersion)

                    ' Unlike host mode, only major and build must match here; the revision is not
                    ' compared.
                    If My.Application.Info.Version.Major = ChkFileversion.FileMajorPart And My.Application.Info.Version.Build = ChkFileversion.FileBuildPart Then
                      DebugPrint("ViewPoint version matches ShowCase.Import.dll version. Show Import ShowCase Objects menu option.")
                      bShowImportShowCase = True
                    Else
                      DebugPrint($"ViewPoint version {My.Application.Info.Version.ToString} doesn't match ShowCase.Import.dll version {ChkFileversion.FileVersion} - don't show Import ShowCase Objects menu option")
                    End If
                  Catch ex As Exception

                  Finally
                    UpdateMenuItem("miImportShowCaseObjects", True, bShowImportShowCase)
                  End Try

                  UpdateMenuItem("miImportQRYDFN", ActiveConnection.DftAuthChk <> "*ADS", True)
                  UpdateMenuItem("miImportQMQRY", ActiveConnection.DftAuthChk <> "*ADS", True)
                  UpdateMenuItem("miImportQMFORM", ActiveConnection.DftAuthChk <> "*ADS", True)
                End If
              Else
                UpdateMenuItem("miImport", False, True)
              End If
            Else
              UpdateMenuItem("miImport", False, True)
            End If
          End If

        Case 1
          If modDesignCommon.ActiveConnections.Mode = SEQUELconnections.enum_mode.host Then

            If Me.lvwRecent.SelectedItems.Count > 0 Then
              sObjTypeMenu = Me.lvwRecent.SelectedItems(0).SubItems(1).Text
            ElseIf sObjType.Length > 0 Then
              sObjTypeMenu = sObjType
            End If

            ' The recent list in host mode leaves only properties, the view items and refresh
            ' enabled; every editing action and Import is passed False.
            UpdateMenuItem("miCut", False, True)
            UpdateMenuItem("miDelete", False, True)
            UpdateMenuItem("miCopy", False, True)
            UpdateMenuItem("miPaste", False, True)
            UpdateMenuItem("miRename", False, True)

            UpdateMenuItem("miProperties", True, True)
            UpdateMenuItem("miImport", False, True)

            'View'
            UpdateMenuItem("miViewList", True, True)
            UpdateMenuItem("miViewDetails", True, True)
            UpdateMenuItem("miRefresh", True, True)
          Else ' -- repositoryMode repo mode

            ' Same split as the object tab: repository rows are typed by extension, host rows by
            ' their second column.
            If Me.lvwRecentRepo.SelectedItems.Count > 0 Then
              sObjTypeMenu = getObjectTypeFromExtension(lvwRecentRepo.SelectedItems(0).Text)
            ElseIf sObjType.Length > 0 Then
              sObjTypeMenu = sObjType
            End If

            UpdateMenuItem("miCut", False, True)
            UpdateMenuItem("miDelete", False, True)
            UpdateMenuItem("miCopy", False, True)
            UpdateMenuItem("miPaste", False, True)
            UpdateMenuItem("miRename", False, True)
            UpdateMenuItem("miProperties", True, True)
            UpdateMenuItem("miImport", False, True)
            'View'
            UpdateMenuItem("miViewList", True, True)
            UpdateMenuItem("miViewDetails", True, True)
            UpdateMenuItem("miRefresh", True, True)
          End If
        Case 2
          ' Hide run script options for now
          UpdateMenuItem("miRunScriptNow", False, False)
          UpdateMenuItem("miRunScriptBatch", False, False)

          UpdateMenuItem("miSaveResultsAs", False, True)

          UpdateMenuItem("miEmailRecipient", False, True)
          UpdateMenuItem("miPrint", False, True)

          UpdateMenuItem("miCut", False, True)
          UpdateMenuItem("miDelete", False, True)
          UpdateMenuItem("miCopy", False, True)
          UpdateMenuItem("miPaste", False, True)

          UpdateMenuItem("miCreateShortcut", True, False)

          UpdateMenuItem("miDelete", False, True)
          UpdateMenuItem("miRename", False, True)
          UpdateMenuItem("miProperties", False, True)
          UpdateMenuItem("miImport", False, True)

          UpdateMenuItem("miViewList", True, False)
          UpdateMenuItem("miViewDetails", True, False)
          UpdateMenuItem("miRefresh", False, True)

          ' Returning here skips the shortcut setting and the object and design menu updates
          ' below, so those menus keep whatever state an earlier call left.
          Exit Sub
      End Select

      ' Runs after either branch of tabs 0 and 1, so these arguments for the shortcut item are the
      ' ones that stand.
      UpdateMenuItem("miCreateShortcut", False, True)

      ' The type passed on is empty when nothing is selected and no sObjType was given; object
      ' items are updated before the design menus.
      Call updateFileMenuForObject(sObjTypeMenu)
      Call updateFileDesignMenus(sObjTypeMenu)
  End Sub
#End Region

#Region "Private Functions"
  ''' <summary>
  ''' Maps a repository file name to an object type using the text after the last dot, ignoring
  ''' case. A name with no dot, a trailing dot or an unknown extension gives WINDOWSFILE. For
  ''' example, "Sales.Q1.galrinorReport" gives SQLRPTC and "readme" gives WINDOWSFILE.
  ''' </summary>
  Private Function getObjectTypeFromExtension(ByVal f As String) As String

    Dim ext As String = ""
    Dim sRet As String = "WINDOWSFILE"

    ' A Nothing name throws here, since Contains is called on it.
    If f.Contains(".") Then
      ' LastIndexOf makes only the final segment count, so "Q1.vptscript" is typed as SQLSCRIPT.
      ext = f.Substring(f.LastIndexOf(".") + 1)
    End If

    Select Case ext.ToLower
      ' Both "vptview" and the shorter "galrinor" map to SQLVIEW.
      Case "vptview", "galrinor" : sRet = "SQLVIEW"
      ' The suffixes follow no single pattern: vpttableh gives SQLTBLV while vptreporth gives
      ' SQLRPT, and vpttablec gives SQLTBLC while plain vptreport gives SQLRPTC.
      Case "vpttableh" : sRet = "SQLTBLV"
      Case "vptreport" : sRet = "SQLRPTC"
      Case "vpttablec" : sRet = "SQLTBLC"
      Case "vptreporth" : sRet = "SQLRPT"
      Case "vptscript" : sRet = "SQLSCRIPT"
      Case "vptscriptv" : sRet = "SQLSCRV"
      Case "vptdash" : sRet = "SQLDASH"
      Case "vptapp" : sRet = "SQLAPP"
    End Select

    Return sRet
  End Function
#End Region

End Class
