' Runs cut, copy, delete and query-import operations on the *USRSPC objects in
' modViewPoint.CutCopyFromList, sending host commands through PasteConnection and keeping the
' Explorer object list in step. The load handler picks a caption and progress animation from
' FormFunction, and the first Activated event dispatches to the matching routine. Cut/copy and
' import advance one object at a time in an event-driven loop. Each GetAS400objects lookup on the
' target is answered through GotAS400object events, and the empty-name event that ends each answer
' decides whether to paste, prompt or move on. CurObjNumber is the shared cursor into the list;
' for cut, copy and delete, entry 0 supplies the source library and objects start at entry 1.
Option Strict Off
Option Explicit On
Imports WinProgressDialog
Imports SEQUEL.Data
Friend Class frmExplorerCutCopyPaste
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Its GotAS400object events drive the per-object loop; the handler is detached and the
    ''' reference released when the form closes.
    ''' </summary>
    Public WithEvents PasteConnection As SEQUELconnection
    ''' <summary>
    ''' Shared cursor into CutCopyFromList, read by DoPaste, AddObjName, RemoveObjName and the
    ''' progress update; Load sets it to 0 so the first CheckNextObject moves it to 1.
    ''' </summary>
    Private CurObjNumber As Short
    ''' <summary>
    ''' Target name for the current object: the typed (upper-cased) rename when FormFunction is 2,
    ''' otherwise the source name.
    ''' </summary>
    Private CopyToName As String
    ''' <summary>
    ''' Selects the operation: 0 cut/copy to another library, 1 delete, 2 copy within the same
    ''' library with renaming, 3 import query objects; Load may change 0 to 2.
    ''' </summary>
    Public FormFunction As Short
    ''' <summary>
    ''' Set when any import fails, so the end of the import run reports that some objects were not
    ''' converted.
    ''' </summary>
    Private bigerrFlag As Boolean
    ''' <summary>
    ''' Only affects QRYDFN imports, where it requests a VIEW target with no report instead of a
    ''' REPORT target.
    ''' </summary>
    Public viewOnly As Boolean
    Private ActionDescription As String
    ''' <summary>
    ''' Late-bound so its methods are called without compile-time checks; Load creates it under On
    ''' Error Resume Next, so it can stay Nothing, and every use checks for that first.
    ''' </summary>
    Private progDialog As Object
    ''' <summary>
    ''' Rename rows for FormFunction 2: index 0 holds the designer controls used as layout
    ''' templates, and LoadObjectRenameList fills one row per object from index 1.
    ''' </summary>
    Private txtCopyNew(1) As TextBox
    Private lblCopyNew(1) As Label
    Private lblSpacingNew(1) As Label


    ''' <summary>
    ''' Adds a list entry named CopyToName for the copy just made in the same library, copying the
    ''' icon and the subtype and text columns from the source entry found by name.
    ''' </summary>
    Public Sub AddObjName()
        Dim objName As String
        Dim lvwOldItem As System.Windows.Forms.ListViewItem
        Dim lvwNewItem As System.Windows.Forms.ListViewItem

        objName = modViewPoint.CutCopyFromList(CurObjNumber).objName

        ' Only the first item whose text equals the source name is copied; every branch inside
        ' exits the sub after that.
        For Each lvwOldItem In frmExplorer.lvwObjects.Items
            If lvwOldItem.Text = objName Then

                lvwNewItem = frmExplorer.lvwObjects.Items.Add(CopyToName)
                With lvwNewItem
                    .ImageIndex = lvwOldItem.ImageIndex
                    .SubItems.Add(lvwOldItem.SubItems(1).Text)
                    .SubItems.Add(lvwOldItem.SubItems(2).Text)
                    ' Fifteen blank columns follow the two copied ones, giving subitems 1 to 17,
                    ' the same layout UpdateExplorer builds with its 3-to-17 loop.
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")
                    .SubItems.Add(" ")

                    .Selected = True

                    frmExplorer.Refresh()

                    .EnsureVisible()

                    ' With extended info switched off (level zero or below) the entry keeps only
                    ' the copied columns.
                    If frmExplorer.ExtendedObjectInfoLevel <= 0 Then Exit Sub

                    'call ViewPoint Explorer to fill in missing data - library and object name.
                    With frmExplorer
                        .getExtendedObjectInfo(lvwNewItem, CutCopyToLibrary, CutCopyFromList(CurObjNumber).objName, False, False, False)
                        Exit Sub
                    End With
                End With
            End If
        Next lvwOldItem
    End Sub

    ''' <summary>
    ''' Advances to the next object for cut/copy or same-library copy and starts its lookup; when
    ''' the cursor passes the list bound the form closes, which ends the loop.
    ''' </summary>
    Public Sub CheckNextObject()
        CurObjNumber = CurObjNumber + 1
        ' With UBound 3, calls advance the cursor 1, 2, 3 and the fourth call (cursor 4) closes
        ' the form.
        If CurObjNumber <= UBound(modViewPoint.CutCopyFromList) Then
            ActionDescription = modViewPoint.CutCopyFromList(CurObjNumber).objName

            If FormFunction = 2 Then
                CopyToName = UCase(txtCopyNew(CurObjNumber).Text)
                ActionDescription = ActionDescription & " To " & CopyToName
            Else
                'The copy/move is to a different library.  The object may exist with the same name or not, it doesn't matter.
                'Therefore, the requested object name is the same as the original object name.
                CopyToName = modViewPoint.CutCopyFromList(CurObjNumber).objName
                ' Example: object Q1 going from library A to B gives "Q1 From library 'A' to
                ' library 'B'"; for FormFunction 2 it reads "Q1 To Q2".
                ActionDescription = ActionDescription & " From library '" & modViewPoint.CutCopyFromList(0).objLib & "' to library '" & modViewPoint.CutCopyToLibrary & "'"
            End If

            ' A True result means the user cancelled in the progress dialog, so no further lookup
            ' is started.
            If updateProgressDialog() Then
                MessageBox.Show("user cancelled")
                Me.Close()
                Return
            End If

            ' Asks whether CopyToName already exists in the target library; the answer arrives as
            ' GotAS400object events handled in InnerGotAS400object, which calls back here when it
            ' is done with this object.
            PasteConnection.GetAS400objects(modViewPoint.CutCopyToLibrary, CopyToName, "*USRSPC", "SQL*", Me.Handle.ToInt32)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A cut into the source library is refused and the form closes; a copy instead compacts the
    ''' layout and builds the rename rows, leaving the work to cmdOK_Click.
    ''' </summary>
    Public Sub CopyToSameLibrary()
        Dim Dummy1, Dummy2 As Object
        Dim prompt As String
        Dim style As MsgBoxStyle
        Dim title As String

        If CutFlag Then
            Me.Hide()

            ' UBound of 1 means the list holds a single object after entry 0, so the singular
            ' wording is used.
            If UBound(modViewPoint.CutCopyFromList) = 1 Then
                prompt = "You can't move this object to the same library!"
                style = MsgBoxStyle.Exclamation
                title = ""
                Dummy1 = Nothing
                Dummy2 = Nothing
                modCommon.safeMsgBox(prompt, style, title, Dummy1, Dummy2, modCommon.Enum_msgType.ErrorMsg)
            Else
                title = "You can't move these objects to the same library!"
                style = MsgBoxStyle.Exclamation
                prompt = ""
                Dummy1 = Nothing
                Dummy2 = Nothing
                modCommon.safeMsgBox(title, style, prompt, Dummy1, Dummy2, modCommon.Enum_msgType.ErrorMsg)
            End If
            CursorReset(False)
            Close()
        Else
            picWindow.Top = 0
            'save the distance between the logo frame and cmd buttons
            cmdCancel.Tag = 15 * cmdCancel.Top
            cmdCancel.Top = picWindow.Top + picWindow.Height + 60
            cmdOK.Top = cmdCancel.Top
            lblCopyInstr.Top = cmdCancel.Top
            ' The client area must reach 4 pixels below the OK button, and the border and caption
            ' size (form height minus client height) is added back to get the outer height.
            Me.Height = (cmdOK.Top + cmdOK.Height + 4) + Me.Height - Me.ClientRectangle.Height

            CursorReset(False)

            LoadObjectRenameList()
            Me.AcceptButton = cmdOK
        End If
    End Sub

    ''' <summary>
    ''' Deletes every listed object from the source library in turn, removing each successful
    ''' deletion from the Explorer list; a failure is reported from the job log and the loop goes
    ''' on.
    ''' </summary>
    Public Sub DeleteObjects()

        Dim strCmdLine As String

        For CurObjNumber = 1 To UBound(modViewPoint.CutCopyFromList)
            ActionDescription = "Deleting " & modViewPoint.CutCopyFromList(CurObjNumber).objName
            ActionDescription = ActionDescription & " from library " & modViewPoint.CutCopyFromList(0).objLib

            If updateProgressDialog() Then
                MessageBox.Show("user cancelled")
                Me.Close()
                Return
            End If

            strCmdLine = DLTCMD(PasteConnection, modViewPoint.CutCopyFromList(0).objLib, modViewPoint.CutCopyFromList(CurObjNumber).objName)

            ' RunAS400Command is treated as returning True on failure here and in every other call
            ' in this form.
            If PasteConnection.RunAS400Command(strCmdLine) Then
                'failed to delete
                strCmdLine = "Failed to delete object " & modViewPoint.CutCopyFromList(CurObjNumber).objName
                modViewPoint.ShowJobLogMessage(strCmdLine, PasteConnection.SystemName)
            Else
                'remove from explorer list
                RemoveObjName()
            End If
            ' Lets the UI repaint and the progress dialog respond between host commands.
            Application.DoEvents()
        Next CurObjNumber

        Close()
    End Sub

    ''' <summary>
    ''' Moves or duplicates the current object into CutCopyToLibrary once the name conflict (if any)
    ''' has been settled; a cut into QTEMP is done as a duplicate followed by deleting the original.
    ''' </summary>
    Public Sub DoPaste()
        Dim strCmdLine As String
        Dim objName As String
        Dim objLib As String
        Dim newLib As String
        Dim cProb As String

        objName = modViewPoint.CutCopyFromList(CurObjNumber).objName
        objLib = modViewPoint.CutCopyFromList(0).objLib
        newLib = modViewPoint.CutCopyToLibrary

        If modViewPoint.CutFlag And modViewPoint.CutCopyToLibrary <> "QTEMP" Then
            ' A string comparison against a fixed version string chooses between MOVOBJ and
            ' MOVSQOBJ for the move command.
            If PasteConnection.SEQUELVersion < "11.02.150413" Then
                strCmdLine = "MOVOBJ OBJ(" & objLib & "/" & objName & ") OBJTYPE(*USRSPC) TOLIB(" & newLib & ")"
            Else
                strCmdLine = "MOVSQOBJ OBJ(" & objLib & "/" & objName & ") OBJTYPE(*USRSPC) TOLIB(" & newLib & ")"
            End If

            If PasteConnection.RunAS400Command(strCmdLine) Then
                'failed to move
                cProb = "Failed to move object " & modViewPoint.CutCopyFromList(CurObjNumber).objName
                modViewPoint.ShowJobLogMessage(cProb, PasteConnection.SystemName)
            Else
                'remove from explorer list
                RemoveObjName()
            End If
        Else
            ' Also reached for a cut whose target is QTEMP, so the object is copied first and the
            ' original deleted below.
            strCmdLine = CRTDUPCMD(PasteConnection, objLib, objName, newLib, CopyToName)
            If PasteConnection.RunAS400Command(strCmdLine) Then
                cProb = "Failed to copy object " & modViewPoint.CutCopyFromList(CurObjNumber).objName
                modViewPoint.ShowJobLogMessage(cProb, PasteConnection.SystemName)
                ' Leaving here on a failed copy keeps the QTEMP branch below from deleting the
                ' original.
                Exit Sub
            ElseIf FormFunction = 2 Then
                AddObjName()
            End If
        End If

        ' Completes a cut into QTEMP by deleting the source user space now that the copy exists.
        If modViewPoint.CutFlag And modViewPoint.CutCopyToLibrary = "QTEMP" Then
            strCmdLine = "DLTUSRSPC USRSPC(" & modViewPoint.CutCopyFromList(0).objLib & "/" & modViewPoint.CutCopyFromList(CurObjNumber).objName & ")"
            If PasteConnection.RunAS400Command(strCmdLine) Then
                'failed to move
                cProb = "Failed to delete object " & modViewPoint.CutCopyFromList(CurObjNumber).objName
                modViewPoint.ShowJobLogMessage(cProb, PasteConnection.SystemName)
            Else
                'remove from explorer list
                RemoveObjName()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts one query object per call into a *USRSPC in CutCopyToLibrary with CVTQRY; it is
    ''' re-entered either directly, after a skip or failure, or from InnerGotAS400object when the
    ''' lookup started after a success ends.
    ''' </summary>
    Private Sub importNextObject()
        On Error GoTo err_import
        Dim rc As Boolean
        ' Static, so the first call in the run starts at entry 0 and later calls advance by one;
        ' unlike the cut/copy path, import reads each entry's own library, including entry 0.
        Static firstObject As Boolean
        Dim objName As String
        Dim objLib As String
        Dim objType As String
        Dim newObjName As String
        Dim newLib As String

        newLib = modViewPoint.CutCopyToLibrary
        If firstObject Then
            CurObjNumber = CurObjNumber + 1
        Else
            CurObjNumber = 0
            firstObject = True
        End If

        ' With UBound 2, entries 0, 1 and 2 are converted and the call that reaches 3 finishes the
        ' run.
        If CurObjNumber > UBound(modViewPoint.CutCopyFromList) Then
            CursorReset(True)

            frmExplorer.CheckExtendedObjectInfo(False, False)

            If bigerrFlag Then
                ShowJobLogMessage("There was a problem and some objects were not converted.", PasteConnection.SystemName, , Me)
            End If

            Me.Close()
            Exit Sub 'stop processing this code now
        End If

        'get the next object to convert - must be DBQ, DFU, QMFORM or QMQRY

        rc = False

        objName = modViewPoint.CutCopyFromList(CurObjNumber).objName
        objLib = modViewPoint.CutCopyFromList(CurObjNumber).objLib
        objType = modViewPoint.CutCopyFromList(CurObjNumber).objType

        newObjName = objName
        Dim newFilePath As String

        Dim skipObject As Boolean

        ' In repository mode the target name comes from CreateUniqueName instead of the source name,
        ' and the file path comes from the IFS dialog.
        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
            newObjName = PasteConnection.CreateUniqueName(objName, newLib, 1)
            newFilePath = PasteConnection.SEQUELdialogIFS.FilePath & "/" & PasteConnection.SEQUELdialogIFS.FileName
        End If
        ActionDescription = "Importing object " & objName
        ActionDescription = ActionDescription & "From library '" & objLib & "' to library '" & newLib & "'"


        If updateProgressDialog() Then
            MessageBox.Show("user cancelled")
            CursorReset(True)
            Me.Close()
            Return
        End If

        'does the object already exist in the destination
        If ObjectExists(PasteConnection, newObjName, newLib, "*USRSPC", "", False) Then
            Dim response As MsgBoxResult
            Dim prompt As String
            Dim style As MsgBoxStyle

            prompt = "This library already contains an object named " & newObjName & "." & vbCrLf & vbCrLf & _
                    "Would you like to replace the existing object " & vbCrLf & _
                    "in library " & newLib & " with the object imported from " & objLib & "?"
            style = MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question
            response = modCommon.safeMsgBox(prompt, style, , , , modCommon.Enum_msgType.WarningMsg)
            If response = MsgBoxResult.No Or response = MsgBoxResult.Cancel Then
                'Skip loading
                skipObject = True
            End If
        End If

        'preserve Explorer
        Application.DoEvents()

        If skipObject = False Then
            Dim strCache As String
            'Must be DBQ, DFU, QMFORM or QMQRY
            strCache = "CVTQRY QRY(" & objLib & "/" & objName & ") "
            strCache = strCache & "QRYTYPE(*" & objType & ") "
            strCache = strCache & "SERVER(" & PasteConnection.SEQUELdialog.objMember & ") "
            strCache = strCache & "SYNTAX(" & PasteConnection.SEQUELdialog.objFormat & ") "
            ' A type not listed here gets neither a VIEW nor a REPORT clause.
            Select Case objType
                Case "QRYDFN"
                    If viewOnly Then
                        strCache = strCache & "VIEW(" & newLib & "/" & newObjName & ") "
                        strCache = strCache & "REPORT(*NONE) "
                    Else
                        strCache = strCache & "REPORT(" & newLib & "/" & newObjName & ") "
                    End If
                Case "QMQRY"
                    strCache = strCache & "VIEW(" & newLib & "/" & newObjName & ") "
                    strCache = strCache & "REPORT(*NONE) "
                Case "QMFORM"
                    strCache = strCache & "REPORT(" & newLib & "/" & newObjName & ") "
            End Select
            strCache = strCache & "REPLACE(*YES)"

            'preserve Explorer
            Application.DoEvents()

            CursorWait()

            ' Success is judged in two steps: the command must not report failure, and the target
            ' user space must then exist.
            If PasteConnection.RunAS400Command(strCache) Then
                'failed
                rc = True
                'OK, it failed, but didn't create a USRSPC object, so return the failure
            ElseIf ObjectExists(PasteConnection, newObjName, newLib, "*USRSPC", "", False) Then
                DebugPrint(objType & " Object " & objName & "/" & objLib & " converted successfully")


                'success.  has it already been converted?
                PasteConnection.GetAS400objects(newLib, newObjName, "*USRSPC", "SQL*", Me.Handle.ToInt32)

                If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository Then
                    Dim galrinorFilePath As String
                    ' An empty path from CreateGALRINOR is counted as a failure; otherwise the
                    ' local file is copied to the IFS path from the dialog and then deleted.
                    galrinorFilePath = ActiveConnections.CreateGALRINOR(PasteConnection.SystemName, newObjName, newLib, newFilePath)
                    If galrinorFilePath <> String.Empty Then

                        'copy to IFS
                        PasteConnection.CopyPCfileToIFS(galrinorFilePath, newFilePath)

                        System.IO.File.Delete(galrinorFilePath)

                        modCommon.Sleep(250)
                    Else
                        rc = True
                    End If
                End If
            Else
                rc = True
            End If

            'preserve Explorer
            Application.DoEvents()
        End If

        ' After a successful conversion, control returns to the caller and the next object is
        ' started by the lookup's closing event.
        If rc = False And skipObject = False Then Exit Sub 'go do the next one

        If rc = True Then bigerrFlag = True
        DebugPrint(objType & " Object " & objName & "/" & objLib & " FAILED to convert")
        ' A skipped or failed object does not trigger a lookup, so the next object is started here
        ' by recursion.
        importNextObject()
        Exit Sub

' Any runtime error during the import ends the whole run with a generic message.
err_import:
        CursorReset(True)
        ShowJobLogMessage("There was a problem and some objects were not converted.", PasteConnection.SystemName, , Me)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one label/textbox row per object inside picCopy, each prefilled with the current
    ''' name, growing the panel and enabling the scroll bar when rows overflow it.
    ''' </summary>
    Public Sub LoadObjectRenameList()
        Dim idx As Short

        ' The arrays are resized to one more than the list bound; entry 0 is then pointed at the
        ' designer controls.
        ReDim lblCopyNew(UBound(CutCopyFromList) + 1)
        ReDim lblSpacingNew(UBound(CutCopyFromList) + 1)
        ReDim txtCopyNew(UBound(CutCopyFromList) + 1)

        lblCopyNew(0) = _lblCopy_0
        lblSpacingNew(0) = _lblSpacing_0
        txtCopyNew(0) = _txtCopy_0

        For CurObjNumber = 1 To UBound(modViewPoint.CutCopyFromList)
            ' Rows are spaced by the template's top plus twice its height; with Top 8 and Height
            ' 13 the rows sit at 8, 42, 76 and so on.
            idx = _lblCopy_0.Top + (CurObjNumber - 1) * (_lblCopy_0.Top + _lblCopy_0.Height * 2)

            If idx + _lblCopy_0.Height * 2 > picCopy.Height Then
                picCopy.Height = idx + _lblCopy_0.Height * 2
                scrCopy.Visible = True
                ' The expression simplifies to Maximum + 1, so each row that extends the panel
                ' adds one scroll step.
                scrCopy.Maximum = scrCopy.Maximum - scrCopy.LargeChange + 1 + 1 + scrCopy.LargeChange - 1
            End If

            txtCopyNew(CurObjNumber) = New TextBox
            txtCopyNew(CurObjNumber).Height = 20
            txtCopyNew(CurObjNumber).Width = txtCopyNew(0).Width
            txtCopyNew(CurObjNumber).Top = idx - 4
            txtCopyNew(CurObjNumber).Left = txtCopyNew(0).Left

            lblCopyNew(CurObjNumber) = New Label
            lblCopyNew(CurObjNumber).Top = idx
            lblCopyNew(CurObjNumber).Left = lblCopyNew(0).Left
            lblCopyNew(CurObjNumber).AutoSize = True

            lblSpacingNew(CurObjNumber) = New Label
            lblSpacingNew(CurObjNumber).Width = lblSpacingNew(0).Width
            lblSpacingNew(CurObjNumber).Top = idx
            lblSpacingNew(CurObjNumber).Left = lblSpacingNew(0).Left
            lblSpacingNew(CurObjNumber).Text = lblSpacingNew(0).Text


            picCopy.Controls.Add(lblSpacingNew(CurObjNumber))
            picCopy.Controls.Add(txtCopyNew(CurObjNumber))
            picCopy.Controls.Add(lblCopyNew(CurObjNumber))
            txtCopyNew(CurObjNumber).Visible = True
            lblCopyNew(CurObjNumber).Visible = True
            lblSpacingNew(CurObjNumber).Visible = True

            lblCopyNew(CurObjNumber).BringToFront()

            lblCopyNew(CurObjNumber).Text = CutCopyFromList(CurObjNumber).objName
            txtCopyNew(CurObjNumber).Text = CutCopyFromList(CurObjNumber).objName

            ' Upper-cases typed characters in every created rename box.
            AddHandler txtCopyNew(CurObjNumber).KeyPress, AddressOf Me.txtCopy_KeyPress

        Next CurObjNumber

        txtCopyNew(1).Focus()

        ' Here the expression simplifies to Maximum - 1, applied only when the scrollable range
        ' (Maximum - LargeChange + 1) is above 1.
        If scrCopy.Maximum - scrCopy.LargeChange + 1 > 1 Then
            scrCopy.Maximum = scrCopy.Maximum - scrCopy.LargeChange + 1 - 1 + scrCopy.LargeChange - 1
        End If
    End Sub

    ''' <summary>
    ''' Removes an object from whichever Explorer view is active, using the current object's name
    ''' when none is passed.
    ''' </summary>
    Public Sub RemoveObjName(Optional ByRef objName As String = "")
        Dim lvwOldItem As System.Windows.Forms.ListViewItem

        If Len(objName) = 0 Then
            objName = modViewPoint.CutCopyFromList(CurObjNumber).objName
        End If

        With frmExplorer
            ' Tab 0 is the object list, where only the first item with a matching name is removed;
            ' tab 1 is the recent-objects list, removed by name, source library and system.
            If .tabExplorer.SelectedIndex = 0 Then
                'part of object list
                For Each lvwOldItem In .lvwObjects.Items
                    If lvwOldItem.Text = objName Then
                        .lvwObjects.Items.RemoveAt(lvwOldItem.Index)
                        .Refresh()
                        Exit Sub
                    End If
                Next lvwOldItem
            ElseIf .tabExplorer.SelectedIndex = 1 Then
                'part of recent objects list
                RemoveRecent(objName, modViewPoint.CutCopyFromList(0).objLib, PasteConnection.SystemName)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Adds or refreshes the Explorer entry for an object in objLib, but only while Explorer is
    ''' loaded and showing that library (compared without case).
    ''' </summary>
    Private Sub UpdateExplorer(ByRef objLib As String, ByRef objName As String, ByRef objSubtype As String, ByRef objText As String)
        Dim inList As Boolean
        Dim lvwNewItem As System.Windows.Forms.ListViewItem
        Dim j As Short

        inList = False
        lvwNewItem = Nothing

        If frmExplorer.isLoaded = True Then
            'see if old list has this item
            If StrComp(frmExplorer.LibraryNode.Text, objLib, CompareMethod.Text) = 0 Then
                frmExplorer.txtExplorerMessage.Visible = False
                For Each lvwNewItem In frmExplorer.lvwObjects.Items
                    If StrComp(lvwNewItem.Text, objName, CompareMethod.Text) = 0 Then
                        inList = True
                        Exit For
                    End If
                Next lvwNewItem

                'if already in the list, the existing item is updated - SHOULD always be in case where we are adding objects
                If Not inList Then
                    ' A new entry is named from the current list object rather than from the
                    ' objName argument.
                    lvwNewItem = frmExplorer.lvwObjects.Items.Add(modViewPoint.CutCopyFromList(CurObjNumber).objName)
                End If

                If Not (lvwNewItem Is Nothing) Then
                    With lvwNewItem
                        Select Case objSubtype
                            Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
                                .ImageIndex = frmExplorer.imgIcons.icosequelview
                            Case "SQLTBLV", "SQLTBLVP"
                                .ImageIndex = frmExplorer.imgIcons.icosequeltable
                            Case "SQLTBLC", "SQLTBLCP"
                                .ImageIndex = frmExplorer.imgIcons.icosequelpctable
                            Case "SQLRPT"
                                .ImageIndex = frmExplorer.imgIcons.icosequelreport
                            Case "SQLRPTC"
                                .ImageIndex = frmExplorer.imgIcons.icosequelpcreport
                            Case "SQLSCRIPT", "SQLSCRIPTP", "SQLSCRV", "SQLSCRVP"
                                .ImageIndex = frmExplorer.imgIcons.icosequelscript
                            Case "SQLAPP"
                                .ImageIndex = frmExplorer.imgIcons.icoSEQUELapp
                            Case "SQLDASH"
                                .ImageIndex = frmExplorer.imgIcons.icosequeldashboard
                            ' Unrecognised subtypes fall back to the view icon.
                            Case Else
                                .ImageIndex = frmExplorer.imgIcons.icosequelview
                        End Select

                        ' A count of 1 means the item carries only its text, so subtype, text and
                        ' 15 blank columns are appended; otherwise the existing columns 1 to 17
                        ' are overwritten.
                        If .SubItems.Count = 1 Then
                            .SubItems.Add(objSubtype)
                            .SubItems.Add(objText)

                            For j = 3 To 17
                                .SubItems.Add(" ")

                            Next j
                        Else
                            .SubItems(1).Text = objSubtype
                            .SubItems(2).Text = objText
                            .SubItems(3).Text = " "
                            .SubItems(4).Text = " "
                            .SubItems(5).Text = " "
                            .SubItems(6).Text = " "
                            .SubItems(7).Text = " "
                            .SubItems(8).Text = " "
                            .SubItems(9).Text = " "
                            .SubItems(10).Text = " "
                            .SubItems(11).Text = " "
                            .SubItems(12).Text = " "
                            .SubItems(13).Text = " "
                            .SubItems(14).Text = " "
                            .SubItems(15).Text = " "
                            .SubItems(16).Text = " "
                            .SubItems(17).Text = " "
                        End If

                    End With

                End If
            End If
        End If


    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks every rename before any host command runs, so one bad name stops the whole batch
    ''' rather than leaving it half done.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim Dummy1, Dummy2 As Object
        Dim prompt As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim i As Short

        'Go...
        '//Check for name conflict between object and new name BEFORE moving any objects.
        For i = 1 To UBound(modViewPoint.CutCopyFromList)
            ' The comparison is case-sensitive against the original name, and the box starts out
            ' holding that name, so an untouched row is rejected.
            If modViewPoint.CutCopyFromList(i).objName = txtCopyNew(i).Text Then
                prompt = "You must rename this object to copy it."
                style = MsgBoxStyle.Information
                title = ""
                Dummy1 = Nothing
                Dummy2 = Nothing
                modCommon.safeMsgBox(prompt, style, title, Dummy1, Dummy2, modCommon.Enum_msgType.ErrorMsg)
                txtCopyNew(i).Focus()
                Exit Sub
            ElseIf Trim(txtCopyNew(i).Text) = "" Then
                title = "Name cannot be blank."
                style = MsgBoxStyle.Information
                prompt = ""
                Dummy1 = Nothing
                Dummy2 = Nothing
                modCommon.safeMsgBox(title, style, prompt, Dummy1, Dummy2, modCommon.Enum_msgType.ErrorMsg)
                txtCopyNew(i).Focus()
                Exit Sub
            End If
        Next i

        ' Starting from 0 lets CheckNextObject move to the first object; the progress dialog is
        ' shown only here for FormFunction 2, because Load skips it in that mode.
        CurObjNumber = 0 'Set up for first object
        If progDialog IsNot Nothing Then
            progDialog.Show(Me.Handle.ToInt32, Me.Text, "", UBound(modViewPoint.CutCopyFromList))
        End If
        CheckNextObject()

    End Sub


    ''' <summary>
    ''' The static flag makes the dispatch run on the first activation only, so refocusing the form
    ''' does not restart an operation.
    ''' </summary>
    Private Sub frmExplorerCutCopyPaste_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Static bFirstTime As Boolean

        ' For FormFunction 2 the wait cursor is set only on the first activation, since the user
        ' is left typing names after that.
        If FormFunction <> 2 Or bFirstTime = False Then CursorWait()

        If bFirstTime = False Then
            bFirstTime = True
            Select Case FormFunction
                Case 0 'It's a cut or copy - all in one
                    CheckNextObject()
                Case 1
                    DeleteObjects()
                Case 2 'It's a Copy to the same library

                    CopyToSameLibrary()
                Case 3
                    importNextObject()
            End Select

        End If

    End Sub


    ''' <summary>
    ''' Errors are ignored throughout, so a failed ProgressDialog creation leaves progDialog as
    ''' Nothing and the operation runs without one.
    ''' </summary>
    Private Sub frmExplorerCutCopyPaste_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        progDialog = New ProgressDialog

        CurObjNumber = 0

        'Position a window on the screen OR move all the valid libraries into ListBox.
        If FormFunction = 0 Then
            ' A cut or copy whose target is the source library becomes FormFunction 2; a cut is
            ' also hidden so that only the refusal message appears.
            If modViewPoint.CutCopyFromList(0).objLib = modViewPoint.CutCopyToLibrary Then
                If CutFlag Then Me.Visible = False
                FormFunction = 2

            End If
        End If
        Select Case FormFunction
            Case 0
                If CutFlag Then
                    Me.Text = "Moving..."

                    If progDialog IsNot Nothing Then
                        progDialog.SetupDialog(Me.Text, "", ProgressDialog.StandardProgressAnimations.animMoveFile)
                    End If
                Else
                    Me.Text = "Copying..."

                    If progDialog IsNot Nothing Then
                        progDialog.SetupDialog(Me.Text, "", ProgressDialog.StandardProgressAnimations.animCopyFile)
                    End If

                End If
            Case 1
                Me.Text = "Deleting..."

                If progDialog IsNot Nothing Then
                    progDialog.SetupDialog(Me.Text, "", ProgressDialog.StandardProgressAnimations.animDeleteFile)
                End If
            Case 2 'Added this option for copy to same library.  Don't like having make it 100% transparent.
                Me.Opacity = 100
                Me.Text = "Copy to Same Library..."

                If progDialog IsNot Nothing Then
                    progDialog.SetupDialog(Me.Text, "", ProgressDialog.StandardProgressAnimations.animCopyFile)
                End If
            Case 3
                Me.Text = "Import QUERY objects..."
                If progDialog IsNot Nothing Then
                    progDialog.SetupDialog(Me.Text, "", ProgressDialog.StandardProgressAnimations.animCopyFile)
                End If
        End Select

        'Make sure that no objects or recent objects or selected
        Dim lvwOldItem As System.Windows.Forms.ListViewItem

        ' Clears selection and focus from every Explorer item, so AddObjName's Selected = True
        ' marks only the new copies.
        For Each lvwOldItem In frmExplorer.lvwObjects.Items
            lvwOldItem.Selected = False
            If lvwOldItem.Focused Then
                lvwOldItem.Focused = False
            End If
        Next lvwOldItem

        'Clear caption at top bar of Explorer window.  No good message for this case.
        frmExplorer.txtView.Text = ""

        If FormFunction <> 2 Then
            If progDialog IsNot Nothing Then
                ' The progress maximum is the list bound, matching the CurObjNumber values passed
                ' in updateProgressDialog.
                progDialog.Show(Me.Handle.ToInt32, Me.Text, "", UBound(modViewPoint.CutCopyFromList))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Detaches the event handler before dropping the connection, so no lookup reply reaches a
    ''' closed form.
    ''' </summary>
    Private Sub frmExplorerCutCopyPaste_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If PasteConnection IsNot Nothing Then
            RemoveHandler PasteConnection.GotAS400object, AddressOf PasteConnection_GotAS400object
        End If

        CursorReset(False)

        PasteConnection = Nothing

        MyBase.Dispose()
    End Sub

    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectSubtype As String, ByRef ObjectText As String)
    ''' <summary>
    ''' Events raised off the UI thread are forwarded through Invoke, since the handler touches
    ''' controls; ObjectType and EventTarget are not forwarded.
    ''' </summary>
    Private Sub PasteConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles PasteConnection.GotAS400object

        If Me.InvokeRequired Then
            Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), library, objectName, ObjectSubtype, ObjectText)
        Else
            InnerGotAS400object(library, objectName, ObjectSubtype, ObjectText)
        End If

    End Sub

    ''' <summary>
    ''' Handles each lookup reply: a non-empty name is one matching object, and an empty name ends
    ''' the reply and triggers the action for the current object.
    ''' </summary>
    Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectSubtype As String, ByRef ObjectText As String)
        ' Static so it remembers across events that the target name was found, until the
        ' empty-name event reads it and resets it at SkipObject.
        Static newObj As Boolean
        Dim pasted As Boolean

        If FormFunction = 3 Then
            'UPLOAD - MULTIPLE files
            If Len(objectName) > 0 Then
                UpdateExplorer(library, objectName, ObjectSubtype, ObjectText)
            Else
                importNextObject()
            End If
            Exit Sub
        End If

        Dim response As MsgBoxResult

        If objectName <> "" Then
            newObj = True
        Else
            If newObj Then

                Dim prompt As String
                Dim style As MsgBoxStyle
                prompt = "This library already contains an object named " & CopyToName & "." & vbCrLf & vbCrLf & _
                         "Would you like to replace the existing object " & vbCrLf & _
                         "in library " & CutCopyToLibrary & " with the object from " & CutCopyFromList(0).objLib & "?"
                style = MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question
                response = modCommon.safeMsgBox(prompt, style, , , , modCommon.Enum_msgType.WarningMsg)
                ' Any answer other than No or Cancel is treated as Yes.
                If Not response = MsgBoxResult.No And Not response = MsgBoxResult.Cancel Then response = MsgBoxResult.Yes
                Select Case response
                    Case MsgBoxResult.No
                        GoTo SkipObject
                    Case MsgBoxResult.Cancel
                        ' Setting the cursor past the bound makes the CheckNextObject call below
                        ' close the form, ending the whole batch.
                        CurObjNumber = UBound(CutCopyFromList) + 1
                        GoTo SkipObject
                    Case MsgBoxResult.Yes
                        Dim cmd As String

                        ' The existing target is deleted first, so the paste does not collide with
                        ' it; if that deletion fails the object is skipped.
                        cmd = DLTCMD(PasteConnection, CutCopyToLibrary, CopyToName)

                        If PasteConnection.RunAS400Command(cmd) Then
                            'failed to delete
                            cmd = "Failed to delete object " & CopyToName
                            modViewPoint.ShowJobLogMessage(cmd, PasteConnection.SystemName)
                            GoTo SkipObject
                        Else
                            'remove from explorer list (modified for use on QTEMP only when USRSPC directly dragged to different QTEMP)
                            If CutFlag Then RemoveObjName(CopyToName)
                            DoPaste()
                            pasted = True
                        End If
                End Select
            Else

                DoPaste()
                pasted = True

            End If
SkipObject:
            'This code also gets executed if the "skip" button is pressed....
            newObj = False

            ' Explorer is only updated for pasting into another library; same-library copies are
            ' listed by AddObjName inside DoPaste.
            If CutCopyToLibrary <> CutCopyFromList(0).objLib Then
                If pasted Then
                    UpdateExplorer(CutCopyToLibrary, CutCopyFromList(CurObjNumber).objName, CutCopyFromList(CurObjNumber).objType, CutCopyFromList(CurObjNumber).objText)
                End If
            End If

            CheckNextObject()
        End If

        With frmExplorer
            ' Runs after every reply event, including the import ones that exit above.
            .CheckExtendedObjectInfo(False, False) 'bring up object description
        End With

    End Sub

    ''' <summary>
    ''' Scrolls the rows so that row value + 1 sits where the template row was; with rows at 8 and
    ''' 42, value 1 sets picCopy.Top to -34.
    ''' </summary>
    Private Sub scrCopy_Change(ByVal newScrollValue As Integer)
        picCopy.Top = -lblCopyNew(newScrollValue + 1).Top + lblCopyNew(0).Top
    End Sub

    Private Sub scrCopy_Scroll_Renamed(ByVal newScrollValue As Integer)
        picCopy.Top = -lblCopyNew(newScrollValue + 1).Top + lblCopyNew(0).Top
    End Sub

    Private Sub txtCopy_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        With eventArgs
            ' Typed characters are upper-cased as they arrive, and the null character is swallowed.
            Dim KeyAscii As Short = Asc(.KeyChar)
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
            .KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' ThumbTrack and EndScroll both reposition the panel, so it follows the thumb while it is
    ''' being dragged and settles when the drag ends.
    ''' </summary>
    Private Sub scrCopy_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles scrCopy.Scroll
        With eventArgs
            Select Case .Type
                Case System.Windows.Forms.ScrollEventType.ThumbTrack
                    scrCopy_Scroll_Renamed(.NewValue)
                Case System.Windows.Forms.ScrollEventType.EndScroll
                    scrCopy_Change(.NewValue)

            End Select
        End With
    End Sub

    Private Sub frmExplorerCutCopyPaste_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If progDialog IsNot Nothing Then
            progDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' True means cancel: it passes on the dialog's UpdateProgress result, and without a dialog the
    ''' run can never be cancelled.
    ''' </summary>
    Private Function updateProgressDialog() As Boolean
        If progDialog IsNot Nothing Then
            If progDialog.UpdateProgress(CurObjNumber, ActionDescription) Then
                updateProgressDialog = True
            Else
                updateProgressDialog = False
            End If
        Else
            updateProgressDialog = False
        End If
    End Function

End Class
