' Handles the object-list side of the library/object dialog: it fills the object list for a
' library, loads members for a chosen file, checks and commits the user's selection, and decodes
' the caller's option flags. LoadObjects picks one of three sources: the user's favorites, a
' generic object request, or a table catalog request. It may first build filterArray through
' LoadSourceFilesArray. Member loading is asynchronous: a request is sent and the code spins on
' GettingMembersFlag while pumping events. ObjectSelected copies the chosen values into mvarDialog
' and closes the form. parseFlags must run before the list is used, since it sets the show-only,
' member and format switches the other methods read.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Library that the current cboMember contents were loaded for, so loadMembers can skip a
    ''' reload when neither library nor file has changed.
    ''' </summary>
    Private bo As String
    ''' <summary>
    ''' File that the current cboMember contents were loaded for; paired with bo.
    ''' </summary>
    Private bp As String

    ''' <summary>
    ''' Returns True right away for query and form object types, which have no members. Returns True
    ''' after a reload. On a cache hit, when the library and file match bo and bp and the list is
    ''' not empty, the result is never assigned and so is False.
    ''' </summary>
    Private Function loadMembers() As Boolean
        Dim Buffer As String

        If objType = "*QRYDFN" Or objType = "*QMQRY" Or objType = "*QMFORM" Then
            loadMembers = True
            Exit Function
        End If

        Try

            ' Reload only if the library or file text differs from the last load
            ' (case-insensitive) or the list is empty.
            If StrComp(bo, txtSaveIn.Text, CompareMethod.Text) <> 0 Or StrComp(bp, txtFileName.Text, CompareMethod.Text) <> 0 Or cboMember.Items.Count = 0 Then

                ' Clearing Items also clears the edit text, so the typed member name is saved and
                ' put back.
                Buffer = cboMember.Text
                cboMember.Items.Clear()
                cboMember.Text = Buffer
                Call SetCursorWait(Me)

                ' The two special values always head the list, so a file with one real member
                ' gives a count of 3.
                cboMember.Items.Add("*FIRST")
                cboMember.Items.Add("*LAST")
                GettingMembersFlag = True

                ' The request only starts the load; bo and bp are recorded right after sending it,
                ' before the members arrive.
                tmpConnection.GetFileMembers(txtSaveIn.Text, txtFileName.Text, bogushandle)
                bo = txtSaveIn.Text
                bp = txtFileName.Text
                loadMembers = True

                ' Waits until GettingMembersFlag is cleared. DoEvents keeps the form handling
                ' events meanwhile, and Sleep(1) stops the loop from using a full CPU.
                Do While GettingMembersFlag
                    Sleep(1)
                    System.Windows.Forms.Application.DoEvents()
                Loop
                Call SetCursorDefault(Me)
            End If
        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_loadMembers error: {0}", ex.Message), True)
            ' Clears the flag so no later wait loop on it spins forever after a failure.
            GettingMembersFlag = False
            Call SetCursorDefault(Me)
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless objListType is 2. The wait cursor set here is reset by loadFavoriteFiles
    ''' on the favorites path.
    ''' </summary>
    Private Sub LoadObjects(ByRef LibraryName As String, Optional ByRef objName As String = "")
        Dim Constraint As String = ""
        Dim temp As String = ""
        Dim SQLBuffer As String = ""


        Try

            If objListType <> 2 Then Exit Sub

            clearListItems()

            lvwSaveIn.SelectedItems.Clear()

            preLib = LibraryName

            ' "*" asks for all subtypes; the stored objSubtype is used only in open mode when the
            ' physical-file checkbox is hidden.
            If formMode = SEQUELdialog.enum_dspMode.dlgSave Then
                SQLBuffer = "*"
            Else
                If chkPhysical.Visible = True Then
                    SQLBuffer = "*"
                Else
                    SQLBuffer = objSubtype
                End If
            End If

            Call SetCursorWait(Me)

            ' An explicit objName wins. Otherwise the file-name box is used as a filter only when
            ' it holds a "*" wildcard.
            If Len(objName) > 0 Then
                Constraint = objName
            ElseIf InStr(txtFileName.Text, "*") <> 0 Then
                Constraint = txtFileName.Text
            End If

            If Len(Constraint) = 0 Then
                dataFiltered = False
            Else
                dataFiltered = True
            End If

            ' Builds filterArray only when one of the show-only modes is active.
            If showSourceFilesOnly = True Or showDataFilesOnly = True Or showOptionFilesOnly = True Then
                Call LoadSourceFilesArray(LibraryName, Constraint)
            End If

            tm = 0

            If StrComp(preList, "*FAVORITES", CompareMethod.Text) = 0 Then
                Call loadFavoriteFiles(LibraryName)
            ElseIf Strings.Left(objDatabase, 1) = "*" Or objType <> "*DBF" Then
                CheckRunningProcesses()
                tmpConnection.GetAS400objects(LibraryName, Constraint, objType, SQLBuffer, bogushandle)
            Else
                ' Builds fixed-width fields with "*" turned into the SQL wildcard "%". For
                ' example, library "MYLIB*" becomes "MYLIB%" padded to 64 characters, then the
                ' padded name filter, then 64 blanks, 192 in all.
                Constraint = Strings.Left(Replace(LibraryName, "*", "%") & Space(64), 64) & Strings.Left(Replace(Constraint, "*", "%") & Space(64), 64) & Space(64)
                ' Adds a 10-character "TABLES" tag, 11 blanks and the database padded to 18, so
                ' the request is 231 characters long.
                temp = "TABLES    " & Space(11) & Strings.Left(objDatabase & Space(18), 18) & Constraint
                CheckRunningProcesses()
                tmpConnection.GetTables(temp, bogushandle, False)
            End If

            ' OpenLibrary is updated only when the library combo has a selection.
            If Not icboSaveIn.SelectedItem Is Nothing Then
                OpenLibrary = LibraryName
            End If

        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_LoadObjects error: {0}", ex.Message), True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds only those favorites recorded for this library that still exist as *FILE objects, using
    ''' image index 9. Always resets the cursor, even when no favorites load or an error stops the
    ''' loop.
    ''' </summary>
    Private Sub loadFavoriteFiles(ByRef library As String)
        Dim ix As Integer
        Dim obd As SEQUELconnection.OS400ObjDesc
        Dim listItem As ListViewItem
        Dim skipFile As Boolean

        If getUserFavorites() Then
            Try
                For ix = 0 To UBound(userFavorites)
                    If StrComp(library, userFavorites(ix).favLibrary, CompareMethod.Text) = 0 Then
                        skipFile = False
                        If ObjectExists(tmpConnection, userFavorites(ix).favFile, library, "*FILE", "", False) Then

                            obd = tmpConnection.GetObjectDescription(library, userFavorites(ix).favFile, "*FILE", SEQUELconnection.ObjectDetail.objd0200)

                            ' When the physical-file option is shown and unchecked, logical files
                            ' (attribute starting "LF") are left out.
                            If chkPhysical.Visible = True Then
                                If chkPhysical.CheckState = CheckState.Unchecked Then
                                    If StrComp(Strings.Left(obd.Attribute & "  ", 2), "LF", CompareMethod.Text) = 0 Or StrComp(Strings.Left(obd.Attribute & "  ", 2), "VIEW", CompareMethod.Text) = 0 Then
                                        skipFile = True
                                    End If
                                End If
                            End If

                            If Not skipFile Then

                                listItem = lvwSaveIn.Items.Add(Trim(obd.Name & "      "), 9)
                                listItem.SubItems.Add(obd.Attribute)
                                listItem.SubItems.Add(obd.Text)
                                listItem.Selected = False

                            End If

                        End If

                    End If
                Next ix

            Catch ex As Exception
                VPConnector.DebugPrint(String.Format("frmDialog_loadFavoriteFiles error: {0}", ex.Message), True)
            End Try
        End If
        Call SetCursorDefault(Me)
    End Sub

    ''' <summary>
    ''' Fills filterArray from the system catalog with the names of option files, source files or
    ''' data files in slib, using nameMask as an optional LIKE pattern. Matches only when slib is
    ''' already uppercase, because the catalog column is uppercased before comparing.
    ''' </summary>
    Private Sub LoadSourceFilesArray(ByVal slib As String, ByVal nameMask As String)
        Dim sqlStatement As String
        Dim objectRecords As Data.Ado.Recordset
        Dim iterations As Integer

        Try

            ' Single quotes are doubled so the value stays inside the SQL string literal.
            slib = Replace(slib, "'", "''")

            If showOptionFilesOnly Then
                sqlStatement = String.Format("select distinct DBIFIL from QSYS.QADBIATR where UPPER(DBILB2) = '{0}' ", slib)
                sqlStatement &= "and dbifmt = 'OCRCD'"
                ' "*" wildcards become "%" for LIKE, and quotes are doubled as for the library.
                If Not String.IsNullOrEmpty(nameMask) Then
                    nameMask = Replace(Replace(nameMask, "*", "%"), "'", "''")
                    sqlStatement &= String.Format(" and DBIFIL like '{0}'", nameMask)
                End If

            Else

                sqlStatement = String.Format("select DBXFIL from QSYS.QADBXFIL where UPPER(DBXLIB) = '{0}' ", slib)
                ' Source-only takes precedence when both the source and data flags are set.
                If showSourceFilesOnly Then
                    sqlStatement &= "and DBXTYP = 'S'"
                ElseIf showDataFilesOnly Then
                    sqlStatement &= "and DBXTYP = 'D'"
                End If
                If Len(nameMask) > 0 Then
                    nameMask = Replace(Replace(nameMask, "*", "%"), "'", "''")
                    sqlStatement &= " and DBXFIL like '" & nameMask & "'"
                End If
            End If

            objectRecords = mvarDialog.dlgConnection.ADOConnection2.Execute(sqlStatement)

            Do While Not objectRecords.EOF
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
                ' Names go in from index 1 on, and index 0 is never written. With no rows the
                ' array is left untouched.
                iterations += 1
                ReDim Preserve filterArray(iterations)
                filterArray(iterations) = objectRecords.Fields(0)
                objectRecords.MoveNext()
            Loop

        Catch ex As Exception
            VPConnector.DebugPrint("frmDialog_LoadSourceFilesArray error: " & ex.Message.ToString, True)
        Finally
            ' objectRecords stays Nothing if Execute throws, so it is closed only when it was
            ' assigned.
            If objectRecords IsNot Nothing Then objectRecords.Close()
            objectRecords = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Validates the selection, asks any replace or authority questions, and copies the results
    ''' into mvarDialog before closing. Any Exit Sub leaves the dialog open with selectedObject
    ''' unchanged.
    ''' </summary>
    Private Sub ObjectSelected()
        Dim ix, lastCt As Short
        Dim response As MsgBoxResult
        Dim entries As Object
        Dim filespec, msgText, msgTitle, objType2 As String

        ' Database files are checked for existence under the *FILE type.
        If objType = "*DBF" Then objType2 = "*FILE" Else objType2 = objType

        If objectIsReadOnly = True Then
            ' The read-only block applies only while the name and library still equal the values
            ' the dialog opened with; another name passes.
            If StrComp(mvarDialog.objName, txtFileName.Text, CompareMethod.Text) = 0 And StrComp(mvarDialog.objLibrary, txtSaveIn.Text, CompareMethod.Text) = 0 Then
                msgText = "This object is read-only." & ControlChars.CrLf & "(" & objLib & "/" & txtFileName.Text & ")"
                response = safeMsgBox(msgText, MsgBoxStyle.Exclamation, Me.Text, Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                Exit Sub
            End If
        End If

        If needToCheckObject() Then
            If lvwSaveIn.MultiSelect = False Then
                If checkObjExists(txtFileName.Text, objType2, cboMember.Text, True) = False Then
                    Exit Sub
                End If
            Else
                ' In multi-select mode txtFileName holds names joined by ";", and each one must
                ' exist, checked against the *FIRST member.
                entries = Split(txtFileName.Text, ";")
                lastCt = CShort(UBound(entries))
                For ix = 0 To lastCt
                    If checkObjExists(entries(ix), objType2, "*FIRST", True) = False Then
                        Exit Sub
                    End If
                Next ix
            End If
        ElseIf WarnIfExists = True Then
            ' The replace warning is only given in save mode, and only when the target already
            ' exists.
            If formMode = SEQUELdialog.enum_dspMode.dlgSave Then
                If checkObjExists(txtFileName.Text, objType2, cboMember.Text, False) = True Then
                    msgText = txtFileName.Text & " already exists in library " & objLib & "." & ControlChars.Cr & "Are you sure you want to replace it?"
                    response = safeMsgBox(msgText, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2, Me.Text, Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                    If response = MsgBoxResult.No Or response = MsgBoxResult.Cancel Then Exit Sub
                    ' A second confirmation is needed when an authority other than *SAME was
                    ' picked for an existing object.
                    If StrComp(cboPublicAut.Text, "*SAME", CompareMethod.Text) <> 0 Then
                        msgText = "ViewPoint is unable to change the *PUBLIC authority of an existing object." & ControlChars.CrLf & "Do you want to continue?"
                        msgTitle = ""
                        response = safeMsgBox(msgText, MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2, msgTitle, Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                        If response = MsgBoxResult.No Or response = MsgBoxResult.Cancel Then Exit Sub
                    End If
                Else
                    ' For a new object, *SAME is swapped for *LIBCRTAUT.
                    If StrComp(cboPublicAut.Text, "*SAME", CompareMethod.Text) = 0 Then cboPublicAut.Text = "*LIBCRTAUT"
                End If
            End If
        End If

        ' Member loading waits again here in case a load started elsewhere is still running.
        If ckMember = True And objType = "*DBF" Then
            Call loadMembers()
            Do While GettingMembersFlag
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop

            If Len(cboMember.Text) = 0 Then
                ' A count above 3 means at least two real members besides *FIRST and *LAST, so the
                ' user must choose. Otherwise *FIRST (index 0) is taken.
                If cboMember.Items.Count > 3 Then
                    Call MsgBox("A member name is required.", MsgBoxStyle.Information, "Missing member")
                    cboMember.Focus()
                    System.Windows.Forms.SendKeys.Send("{F4}")
                    Exit Sub
                Else
                    cboMember.SelectedIndex = 0
                End If
            End If
        End If

        If ckFormat = True Then
            Call loadFormats((False))
            If Len(cboFormat.Text) = 0 Then
                ' A format is demanded only when more than one is listed; otherwise an empty
                ' format is accepted.
                If cboFormat.Items.Count > 1 Then
                    MsgBox("A format name is required.", MsgBoxStyle.Information, "Missing format")
                    cboFormat.Focus()
                    System.Windows.Forms.SendKeys.Send("{F4}")
                    Exit Sub
                End If
            End If
        End If

        selectedObject = True

        mvarDialog.objName = txtFileName.Text
        ' A library containing "*" is returned as an empty string.
        If InStr(txtSaveIn.Text, "*") = 0 Then
            mvarDialog.objLibrary = txtSaveIn.Text
        Else
            mvarDialog.objLibrary = ""
        End If
        mvarDialog.objFormat = cboFormat.Text
        mvarDialog.objMember = cboMember.Text
        mvarDialog.objDescription = txtDescription.Text
        If cboSystem.Visible = True Then
            mvarDialog.objSystem = cboSystem.Text
        Else
            mvarDialog.objSystem = tmpConnection.SystemName
        End If
        ' *SAME is reported to the caller as *ALL.
        If StrComp(cboPublicAut.Text, "*SAME", CompareMethod.Text) = 0 Then
            mvarDialog.objPublicAuthority = "*ALL"
        Else
            mvarDialog.objPublicAuthority = cboPublicAut.Text
        End If

        ' Records the index of the first checked option button, if the options are shown.
        If optOption.Item(0).Visible Then
            For ix = 0 To optOption.UBound
                If optOption.Item(ix).Checked = True Then
                    mvarDialog.OptionSelected = ix
                    Exit For
                End If
            Next ix
        End If
        ' From here on, errors are ignored so that the form still closes. filespec starts as
        ' Nothing, so Len gives 0 and no leading ";" is added.
        On Error Resume Next

        If objType = "*USRSPC" Then
            If lvwSaveIn.MultiSelect = False Then
                filespec = getsubtype(txtFileName.Text)
            Else
                entries = Split(txtFileName.Text, ";")

                For ix = 0 To UBound(entries)
                    If Len(filespec) > 0 Then
                        filespec = filespec & ";"
                    End If
                    filespec = filespec & getsubtype(UCase(entries(ix)))
                Next ix
            End If
            mvarDialog.objSubtype = filespec
        End If

        Me.Close()
    End Sub


    ''' <summary>
    ''' Decodes mvarDialog.flags by testing each flag from largest to smallest and subtracting it
    ''' when present. This works only if each value exceeds the sum of all values tested after it.
    ''' Example: a remainder of 768 at the literal checks sets ckFormat (512), then ckMember (256).
    ''' </summary>
    Public Sub parseFlags()
        Dim lvm As Integer
        Dim objDetailTop As Short = 1
        Dim exact As Boolean

        Dim sizer As Drawing.Rectangle

        lvm = mvarDialog.flags

        If lvm >= SEQUELdialog.dlgFlags.dlgIncludeScriptViews Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgIncludeScriptViews
            includeScriptViews = True
            ' The version check compares strings, so the result follows character order rather
            ' than numeric order.
            If tmpConnection.SEQUELVersion < "10.26.000000" Then includeScriptViews = False
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgReadOnly Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgReadOnly
            objectIsReadOnly = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowSystem Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowSystem
            lblSystem.Visible = True
            loadConfiguredSystems(tmpConnection.SystemName)
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgShowFavorites Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowFavorites
            If tmpConnection.SEQUELVersion <= "08.03.000232" Then
                showFavorites = False
            Else
                showFavorites = True
            End If
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgPersistData Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgPersistData
            saveData = True
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgShowDataFilesOnly Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowDataFilesOnly
            showDataFilesOnly = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowSourceFilesOnly Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowSourceFilesOnly
            showSourceFilesOnly = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowPubAuthority Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowPubAuthority
            objDetailTop = objDetailTop + 1
            lblPublicAut.Visible = True
            cboPublicAut.Visible = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowDescription Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowDescription
            objDetailTop = objDetailTop + 1
            lblDescription.Visible = True
            txtDescription.Visible = True
        End If
        If lvm >= 512 Then
            lvm = lvm - 512
            ckFormat = True
        End If
        If lvm >= 256 Then
            lvm = lvm - 256
            ckMember = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgMultiSelect Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgMultiSelect
            lvwSaveIn.MultiSelect = True
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgWarnIfExists Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgWarnIfExists
            WarnIfExists = True
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgNoLibraryChange Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgNoLibraryChange
            NoLibraryChange = True
            ' Locking the library also disables the up-level button, so the user cannot leave the
            ' library that way either.
            icboSaveIn.Enabled = False
            cmdUpLevel.Enabled = False
        End If

        If lvm >= SEQUELdialog.dlgFlags.dlgShowPhysicalOption Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowPhysicalOption
            chkPhysical.Visible = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowPhysicalFilesOnly Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowPhysicalFilesOnly
            chkPhysical.CheckState = CheckState.Unchecked
        End If
        ' Centering is deferred until all flags are read. A zero CallingFormHwnd centers on the
        ' screen rather than on the parent.
        If lvm >= SEQUELdialog.dlgFlags.dlgCenterDialog Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgCenterDialog
            exact = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowFormat Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowFormat
            objDetailTop = objDetailTop + 1
            lblFormat.Visible = True
            cboFormat.Visible = True
        End If
        If lvm >= SEQUELdialog.dlgFlags.dlgShowMember Then
            lvm = lvm - SEQUELdialog.dlgFlags.dlgShowMember
            objDetailTop = objDetailTop + 1
            lblMember.Visible = True
            cboMember.Visible = True
        End If

        If objDetailTop < 2 Then objDetailTop = 2

        If exact Then
            If mvarDialog.CallingFormHwnd = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.StartPosition = FormStartPosition.CenterParent
            End If

        End If

        ' Runs last so the layout reflects every control made visible above.
        sizeControls()
    End Sub
End Class
