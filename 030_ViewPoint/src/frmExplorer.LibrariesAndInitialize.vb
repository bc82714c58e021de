Imports System.ComponentModel
Imports System.IO
Imports SEQUEL.Data
Imports SEQUEL.Data.drilldown
Imports SEQUEL.Data.SEQUELconnections
Imports SEQUEL.TemplateWizard
Imports SEQUEL.WizardFramework.Forms
Imports SEQUEL.Common.Utilities

Partial Friend Class frmExplorer
  Inherits System.Windows.Forms.Form

  Sub getExtendedObjectInfo(ByRef tmpItem As ListViewItem, ByRef lib_Renamed As String,
                            ByRef obj As String,
                            Optional ByRef getNonvisible As Boolean = False, Optional ByRef showHourglass As Boolean = False,
                            Optional ByRef forceGet As Boolean = False)

    'Description: This function gets the extended information of the object contained in the item.
    'Variables: tmpItem = the item containing an object
    ' lib_Renamed = library of the object
    ' obj = name of the object
    ' getNonvisible = true if getting information for non-visible fields
    ' showHourglass = true if cursor is to be a Wait cursor
    ' forceGet = true if doing get regardless of setting of object info level

    Dim objDesc As SEQUELconnection.OS400ObjDesc
    Dim objectDetail As SEQUELconnection.ObjectDetail
    Dim displayedInfo As Boolean
    Dim ctmpOwner As String = ""
    Dim ctmpObjAttribute As String = ""
    Dim ctmpCreated As String = ""
    Dim ctmpSaved As String = ""
    Dim ctmpRestored As String = ""
    Dim ctmpObjSize As String = ""
    Dim ctmpUsed As String = ""
    Dim ctmpTimesUsed As String = ""
    Dim ctmpCrtFrm As String = ""

    If ExtendedObjectInfoLevel = 0 Then Exit Sub
    ' From here on a failing statement is skipped and the rest still runs, so the columns keep
    ' whatever values were reached.
    On Error Resume Next

    ' The detail level is one below the setting, e.g. setting 3 gives detail 2, which fills
    ' creator, save, restore and system but blanks size and usage; setting 4 fills everything.
    objectDetail = ExtendedObjectInfoLevel - 1
    ' first check if need to do anything...
    ' if showing Size and the size is blank then do it
    If ExtendedObjectInfoLevel > 3 Then
      ' A single space is the placeholder for a column not fetched yet; only columns shown at the
      ' current level are checked, and owner is checked at every level.
      If tmpItem.SubItems(3).Text = " " Then
        displayedInfo = True
      End If
    End If
    If ExtendedObjectInfoLevel > 2 Then
      If tmpItem.SubItems(5).Text = " " Then
        displayedInfo = True
      End If
    End If
    If tmpItem.SubItems(4).Text = " " Then
      displayedInfo = True
    End If
    ' forceGet fetches even when every visible column is already filled.
    If Not displayedInfo And Not forceGet Then
      Exit Sub
    End If

    If showHourglass Then CursorWait()

    objDesc = ActiveConnection.GetObjectDescription(lib_Renamed, obj, "*USRSPC",
                                                    ExtendedObjectInfoLevel - 1)

    ctmpOwner = objDesc.Owner
    ctmpCreated = objDesc.CrtDateTime

    If objectDetail >= 2 Then
      ctmpCrtFrm = objDesc.Creator
      ctmpSaved = objDesc.SaveDateTime
      ctmpRestored = objDesc.RestoreDateTime
      ctmpObjAttribute = objDesc.CreatorSystem
    Else
      ' Unfetched columns get the single-space placeholder so a later call at a higher level knows
      ' to fetch them.
      ctmpCrtFrm = " "
      ctmpSaved = " "
      ctmpRestored = " "
      ctmpObjAttribute = " "
    End If

    If objectDetail >= 3 Then
      ' Size is multiplier times unit, e.g. 4 × 4096 = 16384.
      ctmpObjSize = objDesc.ObjSizeMult * objDesc.ObjSizeUnit
      ctmpUsed = objDesc.LastUsedDate
      ctmpTimesUsed = objDesc.DaysUsed
    Else
      ctmpObjSize = " "
      ctmpUsed = " "
      ctmpTimesUsed = " "
    End If

    tmpItem.SubItems(3).Text = ctmpObjSize
    tmpItem.SubItems(4).Text = ctmpOwner
    tmpItem.SubItems(5).Text = ctmpCrtFrm
    ' The shown date columns are converted, while the raw values go to hidden columns 12 to 17 for
    ' sorting.
    tmpItem.SubItems(6).Text = ConvertAS400Date(ctmpCreated)
    tmpItem.SubItems(7).Text = ConvertAS400Date(ctmpSaved)
    tmpItem.SubItems(8).Text = ConvertAS400Date(ctmpRestored)
    tmpItem.SubItems(9).Text = ConvertAS400Date(ctmpUsed)
    tmpItem.SubItems(10).Text = ctmpTimesUsed
    tmpItem.SubItems(11).Text = ctmpObjAttribute
    ' set those hidden fields values for use in sorting...
    tmpItem.SubItems(12).Text = ctmpCreated
    tmpItem.SubItems(13).Text = ctmpSaved
    tmpItem.SubItems(14).Text = ctmpRestored
    tmpItem.SubItems(15).Text = ctmpUsed
    ' Left-pads to ten digits so a text sort orders numerically, e.g. "512" becomes "0000000512";
    ' Strings.Right keeps only the last ten characters of longer values.
    tmpItem.SubItems(16).Text = Strings.Right("0000000000" & ctmpObjSize, 10)
    tmpItem.SubItems(17).Text = Strings.Right("0000000000" & ctmpTimesUsed, 10)

    Exit Sub

GetLibrariesError:
    DebugPrint($"frmExplorer_getExtendedObjectInfo failed for object {lib_Renamed}/{obj} {Err().Number} {Err().Description}")
  End Sub

  Function GetLastObjectFilter(ByRef SystemName As String) As String

    'Description:  Maintains the last object type selection made by the user for a system.

    Dim lastObjectType As String = ""

    Try

      ' If the key is missing, OpenSubKey returns Nothing and GetValue throws; the catch then
      ' leaves the result empty.
      Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
        lastObjectType = key.GetValue("LastObjectFilter")
      End Using

    Catch ex As Exception
      Dim sMsg As String = "frmExplorer_GetLastObjectFilter error: " & ex.ToString
      DebugPrint(sMsg)
    End Try

    Return lastObjectType

  End Function

  Private Function GetLibraries() As Boolean

    'Description: This function retrieves all the libraries on the AS400
    ' and assigns them to the tree view. The retrieval process does not complete
    ' until the gotLibraries function is called. When gotLibraries is called,
    ' then the library list is populated and all the objects in this library
    ' is also loaded.

    On Error Resume Next

    ' The tree is disabled and NoCloseFlag set while loading; with Resume Next the two resets
    ' below still run if the inner load fails.
    NoCloseFlag = True

    tvwAS400.Enabled = False

    CursorWait()

    GetLibraries = GetLibrariesInner()

    CursorReset(False)

    tvwAS400.Enabled = True
    NoCloseFlag = False

  End Function

  Private Function GetLibrariesInner() As Boolean

    'Description: This function retrieves all the libraries on the AS400
    ' and assigns them to the tree view. The retrieval process does not complete
    ' until the gotLibraries function is called. When gotLibraries is called,
    ' then the library list is populated and all the objects in this library
    ' is also loaded.

    Dim AS400 As String
    Dim sLib As String
    Dim I As Short
    Dim vLib As Object
    Dim nodTmp As TreeNode
    Dim nodTmp2 As TreeNode = Nothing
    Dim isLibActive As Boolean
    Dim blnGetLibsReturn As Boolean
    Dim mr As MsgBoxResult
    Dim bEmptyLibl As Boolean
    Dim sCustomLibl As String

    On Error Resume Next

    blnGetLibsReturn = True

    ' expand the system node if it isn't already expanded
    If Not SystemNode.IsExpanded Then
      SystemNode.Expand()
    End If

    AS400 = SystemNode.Text
    ' The connection's default library is used once; clearing the tag stops later calls from
    ' overriding the user's choice.
    If SystemNode.Tag = "DefaultFromLibrary" Then
      cboLibrary.Text = ActiveConnection.DftFromLib
      SystemNode.Tag = ""
    End If

    sLib = cboLibrary.Text

    ' The choice is saved before the connection is checked, so it is kept even if the load fails.
    SaveLastLibrary(AS400, sLib)

    Select Case sLib
      Case "*LIBL", "*USRLIBL", "*ALLUSR", "*ALL"
        SystemNode.Tag = sLib
        sOpenLibrary = Nothing
      Case Is = "*CUSTOM"
        GoTo MyCustomLibLoader
      ' In Visual Basic an empty string equals Nothing, so an empty library box falls through to
      ' the custom list just like "*CUSTOM".
      Case Nothing
MyCustomLibLoader:
        sLib = "*CUSTOM"
        SystemNode.Tag = "*CUSTOM"
    End Select

    CheckActiveConnection()

    If ActiveConnection Is Nothing Then
      SystemNode.Collapse()
      Return False
    End If

    For Each nodTmp In SystemNode.Nodes
      If nodTmp.ImageIndex = 6 Then
        nodTmp.Text = "Connected to " & AS400
        Exit For
      End If
      Exit For
    Next

    ' if it's a wildcard library...
    If InStr(sLib, "*") > 0 Then

      ' if the wildcard is different than last time
      ' then do a retrieval of the library list
      If sLib <> LastLibraryName Then

        ' first clear out the previous list in the tree view
        ClearLibraries(AS400)

      End If

    Else

      ' if the library name exists, then select it
      ' and display it but do not expand it
      isLibActive = False
      For Each nodTmp2 In SystemNode.Nodes
        If StrComp(nodTmp2.Text, sLib, CompareMethod.Text) = 0 Then
          isLibActive = True
          Exit For
        End If
      Next
      ' After a For Each that runs to the end, nodTmp2 still holds the last node visited, so it is
      ' cleared here unless a match was found.
      If Not isLibActive Then nodTmp2 = Nothing

      ' display the library name in the combo box
      SetcboLibrary(sLib)

      If nodTmp2 Is Nothing Then
        sOpenLibrary = sLib
        LibraryNode = Nothing
      Else
        ' found it now expand it
        tvwAS400.SelectedNode = nodTmp2
        LibraryNode = nodTmp2
        openLibrary()
        ' A library already in the tree is opened directly, and LastLibraryName is left unchanged
        ' on this path.
        Return blnGetLibsReturn

      End If

    End If

    ' if the library list is *CUSTOM
    If sLib = "*CUSTOM" Then

      sCustomLibl = modRegistry.GetCustomLibl(ActiveConnection.SystemName)
      ' if the custom library list is empty, display
      ' a message to the user and give them the option
      ' to edit the list
      If sCustomLibl = "" Then

        mr = safeMsgBox("There are no libraries in the custom library list. Would you like to edit the list?",
                        vbOKCancel + vbAbortRetryIgnore + vbQuestion, "Custom Library List", Nothing, Nothing,
                        Enum_msgType.WarningMsg)

        ' if they want to edit the list, then call the
        ' edit procedure
        If mr <> MsgBoxResult.No And mr <> MsgBoxResult.Cancel Then
          EditCustomLibraryList()
          ' if a list is now defined, then call me again
          If modRegistry.GetCustomLibl(ActiveConnection.SystemName) <> "" Then
            ' Marks that the nested GetLibraries call already loaded the edited list, so the
            ' placeholder below is not added.
            bEmptyLibl = True
            GetLibraries()
          End If
        End If

        ' The list is still empty, so fall back to the last library name and put back the
        ' collapsed "Connecting to" placeholder so the node can be expanded again.
        If Not bEmptyLibl Then
          sLib = LastLibraryName
          nodTmp = SystemNode.Nodes.Add("Connecting to " & ActiveConnection.SystemName)
          nodTmp.Name = ActiveConnection.SystemName & "Connect"
          nodTmp.ImageIndex = 6
          nodTmp.SelectedImageIndex = nodTmp.ImageIndex
          nodTmp.Parent.Collapse()
          nodTmp.Parent.Tag = ""
        End If

      Else

        ' libraryList is one-based with slot 0 unused, e.g. "A, B" gives libraryList(1) = "A" and
        ' libraryList(2) = "B"; Trim drops the spaces after commas.
        vLib = Split(sCustomLibl, ",")
        ReDim libraryList(UBound(vLib) + 1)
        For I = 0 To UBound(vLib)
          libraryList(I + 1) = Trim(vLib(I))
        Next I

        gotLibraries()

      End If

      ' if reloading the same library, then just
      ' reset the current list (gets rid of the
      ' highlighted library folder) and exit
    ElseIf sLib = LastLibraryName Then

      ' Reloading the same library only clears the object list and turns arrowed library icons
      ' (icoopenfolder) back to the plain icon (icoclosedfolder).
      lvwObjects.Items.Clear()

      ' reset the library icon (removing the arrow)
      For Each nodTmp In tvwAS400.Nodes
        If nodTmp.ImageIndex = imgIcons.icoopenfolder Then
          nodTmp.ImageIndex = imgIcons.icoclosedfolder
        End If
      Next

      ' load a new library list
    Else


      UpdateStatus("Retrieving Library List for " & AS400)

      ReDim libraryList(0)
      GettingLibraries = True

      ' Cleared so that openLibrary below runs only if the asynchronous load sets LibraryNode
      ' again.
      LibraryNode = Nothing
      If SystemNode.Nodes.Count = 0 Then

        ' add the system node to the Library Explorer
        nodTmp = SystemNode.Nodes.Add("Getting Libraries")
        ' start the animated icon
        nodTmp.ImageIndex = 6

      End If

      ActiveConnection.GetLibraries(sLib, MyHandle)

      ' Waits for the asynchronous reply with 60 passed as the limit; a timeout makes the result
      ' False but the rest still runs.
      If Not WaitForEvent(GettingLibrariesTimeout, 60) Then
        blnGetLibsReturn = False
      End If

      If LibraryNode IsNot Nothing Then
        openLibrary()
      End If

    End If
    ' update the LastLibraryName so we can use it
    ' later
    LastLibraryName = sLib
    ' The load counts as failed if the system node has no children or its first child still shows
    ' the animated placeholder icon (6).
    If Not SystemNode.Nodes.Count > 0 Then
      blnGetLibsReturn = False
    ElseIf SystemNode.Nodes(0).ImageIndex = 6 Then
      blnGetLibsReturn = False
    End If

    Return blnGetLibsReturn

  End Function

  ''' <summary>
  ''' The system node key is "@" plus the name, matching LoadConfiguredSystems. Without a connection
  ''' the node is only collapsed and its children are kept.
  ''' </summary>
  Sub ClearLibraries(ByRef SystemName As String)

    'Description: clears the library list of an inactive system

    Dim tmpNode As TreeNode

    tmpNode = tvwAS400.Nodes("@" & SystemName)
    If ActiveConnection Is Nothing Then
      tmpNode.Collapse()
      Exit Sub
    End If

    lvwObjects.Items.Clear()
    tmpNode.Nodes.Clear()

  End Sub

  Sub InitializeForm()

    'MODULE:    frmExplorer
    'NAME:      InitializeForm
    'Description: Loads all the information necessary for the form

    Dim tmp As String

    Try

      ReDim CutCopyFromList(0)

      tmp = "frmExplorer_InitializeForm"
      DebugPrint(tmp)

      System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

      tabExplorer.SelectedIndex = 0

      initializeListViewColumns()

      InitializeFormFonts()

      'Set initial values for controls
      UpdateStatus("Ready...")

      lblFile.Text = "Name:"
      lblType.Text = "Type:"
      txtView.Visible = True
      cboType.Visible = True

      AddlvwNewItems()
      cboType.SelectedIndex = 0
      LoadConfiguredSystems()
      CheckMapTemplate()

      ' Host mode shows the library explorer; any other mode shows the repository panels instead.
      If ActiveConnections.Mode = enum_mode.host Then
        pnlRepo.Visible = False
        splitRepo.Visible = False
        pnlExplorer.Dock = DockStyle.Top
        splitExplorer.Dock = DockStyle.Fill
        pnlRecentRepo.Visible = False
        pnlRecent.Dock = DockStyle.Fill
      Else
        pnlExplorer.Visible = False
        splitExplorer.Visible = False
        pnlRepo.Dock = DockStyle.Top
        splitRepo.Dock = DockStyle.Fill
        tabExplorer.TabPages(0).Text = "Repository"

        lblCurRepoSelLabel.Visible = True
        lblCurRepoSelLabel.Location = New Point(1, 14)
        pnlRepo.Controls.Add(lblCurRepoSelLabel)
        'put the starting of next control after current control
        Dim lblRepoSelLabelwidth As SizeF = lblCurRepoSelLabel.Size
        lblRepoSelection.Visible = True
        ' Starts the selection label one pixel to the right of its caption label.
        lblRepoSelection.Location = New Point(CInt(lblRepoSelLabelwidth.Width + 1), 14)
        lblRepoSelection.Size = New Size(2, 18)
        lblRepoSelection.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlRepo.Controls.Add(lblRepoSelection)
        'Reversed so that combo shows at the end
        Dim cboRepoTypewidth = cboRepoType.Size.Width
        Dim lblRepoTypeLabelwidth = lblRepoType.Size.Width
        Dim pnlRepoWidth As SizeF = pnlRepo.Size

        pnlRepo.Controls.Add(cboRepoType)
        pnlRepo.Controls.Add(lblRepoType)
        cboRepoType.Visible = True
        ' Right-aligns the combo with a 2-pixel margin and puts its label 2 pixels before it, e.g.
        ' panel 300, combo 120 and label 60 give x = 178 and x = 116.
        cboRepoType.Location = New Point(CInt(pnlRepoWidth.Width - (cboRepoTypewidth + 2)), 10)
        cboRepoType.SelectedIndex = 0
        cboRepoType.Anchor = AnchorStyles.Right
        lblRepoType.Visible = True
        lblRepoType.Location = New Point(CInt(pnlRepoWidth.Width - (cboRepoTypewidth + lblRepoTypeLabelwidth + 4)), 14)
        lblRepoType.Anchor = AnchorStyles.Right

        pnlRecent.Visible = False
        pnlRecentRepo.Dock = DockStyle.Fill

      End If

      UpdateFileMenu("")

      DisableToolbarOptions()

    Catch ex As Exception
      tmp = "Error in frmExplorer.InitializeForm"
      DebugPrint(tmp)
      tmp = ex.Message
      DebugPrint(tmp)
    End Try

  End Sub

  ''' <summary>
  ''' Everything is disabled first, then updateFileMenuForObject sets states for the selected
  ''' object's type; with no selection all stay disabled. The type comes from column 1 in host mode
  ''' and from the file extension otherwise.
  ''' </summary>
  Sub DisableToolbarOptions()

    'Description:  turns off submenu toolbar options if nothing is selected

    Dim sObj As String = ""

    ' sets all toolbar menu options of submenu items to be disabled

    UpdateMenuItem(tsOpen, False, True)
    UpdateMenuItem(tsDisplay, False, True)
    UpdateMenuItem(tsSaveAs, False, True)
    UpdateMenuItem(tsEmail, False, True)
    UpdateMenuItem(tsPrint, False, True)
    UpdateMenuItem(miOpen, False, True)
    UpdateMenuItem(miOpenUnderlying, False, True)
    UpdateMenuItem(miDisplay, False, True)
    UpdateMenuItem(miDisplayInExcel, False, True)
    UpdateMenuItem(miDisplayInPDF, False, True)
    UpdateMenuItem(miRunScriptNow, False, True)
    UpdateMenuItem(miRunScriptBatch, False, True)
    UpdateMenuItem(miSaveResultsAs, False, True)
    UpdateMenuItem(miEmailRecipient, False, True)
    UpdateMenuItem(miPrint, False, True)

    If ActiveConnections.Mode = enum_mode.host Then
      If lvwObjects.SelectedItems.Count <= 0 Then
        Exit Sub
      Else
        sObj = lvwObjects.SelectedItems(0).SubItems(1).Text
      End If
    Else
      If lvwObjectsRepo.SelectedItems.Count <= 0 Then
        Exit Sub
      Else
        sObj = getObjectTypeFromExtension(lvwObjectsRepo.SelectedItems(0).Text)
      End If
    End If

    updateFileMenuForObject(sObj)

  End Sub

  ''' <summary>
  ''' Works like DisableToolbarOptions but starts from enabled, so with no selection everything
  ''' stays enabled.
  ''' </summary>
  Sub EnableToolbarOptions()

    'Description:  turns on submenu toolbar options if nothing is selected

    Dim sObj As String = ""

    ' sets all toolbar menu options of submenu items to be enabled

    UpdateMenuItem(tsOpen, True, True)
    UpdateMenuItem(tsDisplay, True, True)
    UpdateMenuItem(tsSaveAs, True, True)
    UpdateMenuItem(tsEmail, True, True)
    UpdateMenuItem(tsPrint, True, True)
    UpdateMenuItem(miOpen, True, True)
    UpdateMenuItem(miOpenUnderlying, True, True)
    UpdateMenuItem(miDisplay, True, True)
    UpdateMenuItem(miDisplayInExcel, True, True)
    UpdateMenuItem(miDisplayInPDF, True, True)
    UpdateMenuItem(miRunScriptNow, True, True)
    UpdateMenuItem(miRunScriptBatch, True, True)
    UpdateMenuItem(miSaveResultsAs, True, True)
    UpdateMenuItem(miEmailRecipient, True, True)
    UpdateMenuItem(miPrint, True, True)

    If ActiveConnections.Mode = enum_mode.host Then
      If lvwObjects.SelectedItems.Count <= 0 Then
        Exit Sub
      Else
        ' get object type description if the selected object is a file or
        ' get type portion if another type
        sObj = lvwObjects.SelectedItems(0).SubItems(1).Text
      End If
    Else
      If lvwObjectsRepo.SelectedItems.Count <= 0 Then
        Exit Sub
      Else
        sObj = getObjectTypeFromExtension(lvwObjectsRepo.SelectedItems(0).Text)
      End If
    End If


    updateFileMenuForObject(sObj)

  End Sub

  ''' <summary>
  ''' Copies the face, size, bold and italic of the ExplorerFont list font to the whole form;
  ''' underline and strikeout are not carried over.
  ''' </summary>
  Sub InitializeFormFonts()

    Dim newFont As Font
    Dim fs As FontStyle

    loadFont("ExplorerFont", lvwObjects)

    newFont = Font
    fs = 0

    If lvwObjects.Font.Bold Then
      fs = FontStyle.Bold
    End If

    If lvwObjects.Font.Italic Then
      fs = fs Or FontStyle.Italic
    End If

    newFont = New System.Drawing.Font(lvwObjects.Font.Name,
                                      lvwObjects.Font.SizeInPoints, fs)

    ChangeFormFont(newFont)

  End Sub

  Sub LoadConfiguredSystems(Optional slib As String = Nothing)

    'Description: loads system nodes in the tree view form from the registry

    'Return values: None

    On Error GoTo LoadConfiguredSystemsError

    Dim curSysName As String = ""
    Dim sysLibl As String

    Dim nodTmp As TreeNode = Nothing
    Dim I As Short
    Dim J As Short
    Dim sDefGroup As String
    Dim sLastLib As String

    If ActiveConnection IsNot Nothing Then
      curSysName = ActiveConnection.SystemName
    End If

    ' A failed registry read is ignored and leaves no default system.
    On Error Resume Next
    sDefGroup = modRegistry.GetDefaultSystem()
    sLastLib = String.Format("frmExplorer_LoadConfiguredSystems: default system from registry {0}", sDefGroup)
    DebugPrint(sLastLib)
    On Error GoTo 0

    existingSystems.Clear()
    cboRecentHost.Items.Clear()

    J = UBound(ActiveConnections.ConfiguredSystems) + 1
    If J < 1 Then
      sLastLib = String.Format("No host systems have been configured. Use Client Access {0}to configure a connection, then try ViewPoint again.",
                               vbCr)
      safeMsgBox(sLastLib, vbCritical, "ViewPoint", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End
    End If
    For I = 0 To J - 1
      sLastLib = ActiveConnections.ConfiguredSystems(I).ToString
      existingSystems.Add(sLastLib)
      cboRecentHost.Items.Add(sLastLib)
    Next I

    For I = 0 To existingSystems.Count - 1
      sLastLib = existingSystems(I).ToString
      ' Keyed "@" plus the name; ClearLibraries looks nodes up by this key.
      nodTmp = tvwAS400.Nodes.Add("@" & sLastLib, sLastLib)
      sysLibl = String.Format("frmExplorer_LoadConfiguredSystems: adding system {0}", sLastLib)
      DebugPrint(sysLibl)
      ' Selects the default system or the connected one; if both match different nodes, the later
      ' one in the list stays selected.
      If (StrComp(sLastLib, sDefGroup, CompareMethod.Text) = 0) Or
        (StrComp(sLastLib, curSysName, CompareMethod.Text) = 0) Then
        sysLibl = String.Format("frmExplorer_LoadConfiguredSystems: found default system {0}", sLastLib)
        DebugPrint(sysLibl)
        tvwAS400.SelectedNode = nodTmp
      End If
      ' Tag holds the last library, falling back to the last library list when none was saved.
      nodTmp.Tag = GetLastLibrary(sLastLib)
      If Len(nodTmp.Tag) = 0 Then
        nodTmp.Tag = GetLastLibl(sLastLib)
      End If
      If Not IsSystemActive(sLastLib) Then
        nodTmp.ImageIndex = imgIcons.icoas400disabled
      Else
        nodTmp.ImageIndex = imgIcons.icoas400enabled
      End If
      nodTmp.SelectedImageIndex = nodTmp.ImageIndex
      ' Each system gets an animated "Connecting to" child so it shows an expand button before any
      ' load.
      nodTmp = tvwAS400.Nodes.Find(("@" & sLastLib), True)(0).Nodes.Add(String.Format("Connecting to {0}", sLastLib))
      nodTmp.Name = sLastLib & "Connect"
      nodTmp.ImageIndex = 6
      nodTmp.SelectedImageIndex = nodTmp.ImageIndex
    Next I

    selExistingSystem = existingSystems.IndexOf(sDefGroup)
    cboRecentHost.SelectedIndex = selExistingSystem
    ' An unknown default system falls back to the first entry.
    If (selExistingSystem = -1) And (existingSystems.Count > 0) Then
      selExistingSystem = 0
      cboRecentHost.SelectedIndex = 0
    End If

    ' With a single system in host mode it connects at once; nodTmp is that system's placeholder
    ' child, so its Parent is the system node.
    If (existingSystems.Count = 1) And (ActiveConnections.Mode = enum_mode.host) Then
      CloseSplashScreen()
      ActiveConnection = ConnectTo400(existingSystems(0))
      ' Val turns an empty or non-numeric stored filter into 0.
      cboType.SelectedIndex = Val(GetLastObjectFilter(existingSystems(0)))
      sLastLib = nodTmp.Parent.Tag
      SetcboLibrary(sLastLib)
      nodTmp.Parent.Tag = sLastLib

    Else
      ' Errors are ignored here, so a missing filter or selection leaves the defaults in place.
      On Error Resume Next
      cboType.SelectedIndex = Val(GetLastObjectFilter(existingSystems(selExistingSystem)))
      If tvwAS400.SelectedNode IsNot Nothing Then
        sLastLib = tvwAS400.SelectedNode.Tag
        SetcboLibrary(sLastLib)

        tvwAS400.SelectedNode.Tag = sLastLib
      End If
    End If
    Exit Sub

LoadConfiguredSystemsError:
    sLastLib = String.Format("frmExplorer_LoadConfiguredSystems error: {0} {1}", Err().Number, Err().Description)
    DebugPrint(sLastLib)

  End Sub

End Class
