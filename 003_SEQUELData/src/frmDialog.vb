' The form code lets a user pick a library or schema and an object in it, optionally with a member
' and a format, and checks those choices against the connected system. CheckLibrary classifies the
' typed location, LoadLibraries fills the list from a registry list, the user's favorites table or
' a server request, and checkSelectedObjects copies list selections into the file name box.
' checkMember and checkFormat query again only when the library, file or member/format text
' differs from what they cached in form-level fields at their last run. loadFormats starts a
' format request and, unless called asynchronously, pumps messages until GettingFormatsFlag is
' cleared.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmDialog
    Inherits System.Windows.Forms.Form

    Public WithEvents chkView1 As CheckBox
    Public WithEvents chkView0 As CheckBox

    ''' <summary>
    ''' Connection used by every existence check, command, format and library request here; declared
    ''' WithEvents so its events can be handled by this form.
    ''' </summary>
    Public WithEvents tmpConnection As SEQUELconnection

    ''' <summary>
    ''' Validates the format box for the current library and file, skipping entirely when the box is
    ''' hidden, disabled or empty. A new check runs only when library, file or format text differs,
    ''' ignoring case, from chkFmt_lib, chkFmt_file and chkFmt_format; otherwise the cached formatOK
    ''' is reused.
    ''' </summary>
    Private Sub checkFormat()
        Dim currDirectory As String
        Dim currName As String
        Dim currFormat As String
        Dim i As Short
        Dim exists As Boolean

        If cboFormat.Visible And cboFormat.Enabled And cboFormat.Text <> "" Then
            currDirectory = txtSaveIn.Text
            currName = txtFileName.Text
            currFormat = cboFormat.Text

            If StrComp(currDirectory, chkFmt_lib, CompareMethod.Text) <> 0 _
                    Or StrComp(currName, chkFmt_file, CompareMethod.Text) <> 0 _
                    Or StrComp(currFormat, chkFmt_format, CompareMethod.Text) <> 0 Then

                ' Reloads the format list, waiting for the reply by default, so the search below
                ' sees this file's formats.
                Call LoadFormats()

                For i = 0 To cboFormat.Items.Count - 1
                    If StrComp(currFormat, GetItemString(cboFormat, i), CompareMethod.Text) = 0 Then
                        exists = True
                        Exit For
                    End If
                Next

                If exists Then
                    formatOK = True
                Else
                    ' An unknown format falls back to the first listed one, e.g. typed "ABC"
                    ' against a list of "FMT1","FMT2" becomes "FMT1" with formatOK True; an empty
                    ' list blanks the box instead.
                    If cboFormat.Items.Count > 0 Then
                        cboFormat.Text = GetItemString(cboFormat, 0)
                        formatOK = True
                    Else
                        cboFormat.Text = ""
                        formatOK = False
                    End If
                End If

                ' The cache keeps the format as typed, not its replacement, so after a fallback
                ' the next call sees different text and checks again.
                chkFmt_file = currName
                chkFmt_lib = currDirectory
                chkFmt_format = currFormat
            Else
                ' Inputs unchanged since the last check: a previous failure blanks the box again
                ' without querying.
                If Not formatOK Then
                    cboFormat.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the typed location equals an entry's text (case-sensitive), that entry is selected and
    ''' UpdateSelectedItem takes over with Refresh hidden. Otherwise the text is classified as a
    ''' pattern, a library or neither, setting objListType and whether the folder picture and
    ''' Refresh button show.
    ''' </summary>
    Private Sub CheckLibrary()
        Dim item As Object

        ' Check to see if the library or directory is already in 
        ' the combo box, in which case, select it.
        Dim found As Boolean
        For Each item In icboSaveIn.Items
            If item.Text = txtSaveIn.Text Then
                icboSaveIn.SelectedItem = item
                found = True
                Exit For
            End If
        Next

        If found Then
            Call SetDefault(cmdRefresh, False)
            picFolder.Visible = False
            Me.cmdRefresh.Visible = False

            Call UpdateSelectedItem()
        Else
            ' skipTextChanged is True only while this programmatic assignment runs.
            skipTextChanged = True
            icboSaveIn.Text = txtSaveIn.Text
            skipTextChanged = False

            ' Set items to closedFolder
            Call clearListItems()

            lvwSaveIn.SelectedItems.Clear()
            ' No listed entry matches the typed text, so any entry showing an open folder goes
            ' back to a closed one.
            For Each item In icboSaveIn.Items
                If item.Imageindex = enum_imageKey.openFolder Then
                    item.Imageindex = enum_imageKey.closedFolder
                End If
            Next

            ' Both are cleared because the typed location is none of the listed ones;
            ' LoadLibraries sets OpenLibl again when it loads a list.
            OpenLibl = Nothing
            OpenLibrary = Nothing

            ' Text with an asterisk is a generic pattern: objListType 0 and Refresh shown, with
            ' picFolder's visibility left as it was.
            If InStr(txtSaveIn.Text, "*") > 0 Then
                objListType = 0
                picFolder.BringToFront()
                txtSaveIn.BringToFront()
                Me.cmdRefresh.Visible = True
                Call SetDefault(cmdRefresh, True)
            Else

                ' Check to see if the entry is a library (return false on Unix)
                If isLibrary((txtSaveIn.Text)) Then

                    ' A confirmed library gets objListType 2 plus both the folder picture and
                    ' Refresh.
                    objListType = 2
                    picFolder.Visible = True
                    picFolder.BringToFront()
                    txtSaveIn.BringToFront()
                    Me.cmdRefresh.Visible = True
                    Call SetDefault(cmdRefresh, True)
                Else
                    objListType = 0
                    Call SetDefault(cmdRefresh, False)
                    picFolder.Visible = False
                    Me.cmdRefresh.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Query types *QRYDFN, *QMQRY and *QMFORM have no members, so no check runs for them.
    ''' </summary>
    Private Sub checkMember()
        Dim currLibrary As String
        Dim currName As String
        Dim currMember As String

        If objType = "*QRYDFN" Or objType = "*QMQRY" Or objType = "*QMFORM" Then Exit Sub

        If cboMember.Visible And cboMember.Enabled And cboMember.Text <> "" Then
            currLibrary = txtSaveIn.Text
            currName = txtFileName.Text
            currMember = cboMember.Text

            ' Same caching as checkFormat but keyed on chkMbr_lib, chkMbr_file and chkMbr_member;
            ' a missing member clears the member list and sets memberOK False.
            If StrComp(currLibrary, chkMbr_lib, CompareMethod.Text) <> 0 _
                    Or StrComp(currName, chkMbr_file, CompareMethod.Text) <> 0 _
                    Or StrComp(currMember, chkMbr_member, CompareMethod.Text) <> 0 Then

                Dim file_Renamed As String
                Dim [lib] As String

                file_Renamed = currName
                [lib] = currLibrary

                If ObjectExists(tmpConnection, file_Renamed, [lib], "*FILE", currMember, False) Then
                    memberOK = True
                Else

                    cboMember.Items.Clear()
                    memberOK = False
                End If

                chkMbr_file = currName
                chkMbr_lib = currLibrary
                chkMbr_member = currMember
            Else
                If Not memberOK Then
                    cboMember.Items.Clear()
                End If
            End If
        End If
    End Sub

    '=========================================================
    ' Name:           checkObjExists
    ' Inputs:         objName, objType, objMbr
    ' Outputs:        Boolean
    ' Calls:          objectExists()
    ' Description:
    '           Checks to see whether an object exists
    '=========================================================
    Private Function checkObjExists(ByVal objName As String, ByVal objType As String, ByVal objMbr As String, Optional ByRef showWarning As Boolean = True) As Boolean

        ' Up to three checks run in order: the on-screen list, the server and the format. An
        ' exception in any step is logged and the next step still runs, so a thrown step leaves
        ' the result False unless a later step sets it.
        Dim i As Short
        Dim validMbrName As Boolean
        Dim validFormat As Boolean

        Try
            ' For databases not starting with "*", other than *USRSPC objects, the list alone
            ' decides: the name must match an item text plus six spaces, the padding LoadLibraries
            ' adds, and the function returns at once.
            If Not (Microsoft.VisualBasic.Left(objDatabase, 1) = "*") And objType <> "*USRSPC" Then
                If lvwSaveIn.FindItemWithText(objName & Space(6), False, 0, False) Is Nothing Then
                    MsgBox(String.Format("{0} is not in the list of objects.", objName), MsgBoxStyle.Exclamation, objDatabase & " Object Browser")
                Else
                    checkObjExists = True
                End If
                Exit Function
            End If
        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_checkObjExists error 1: {0}", ex.Message), True)
        End Try

        Try
            VPConnector.DebugPrint(String.Format("frmDialog_checkObjExists: {0}/{1}", objLib, objName), True)

            If Not mvarDialog.memberMustExist Then
                ' For autoopen only, don't check the member name if not specified
                objMbr = "*FIRST"
            End If
            ' validMbrName, passed to ObjectExists, chooses between the member-not-found and
            ' object-not-found messages below.
            If ObjectExists(tmpConnection, objName, objLib, objType, objMbr, validMbrName) Then
                checkObjExists = True
            Else
                If showWarning Then
                    If validMbrName Then
                        MsgBox(String.Format("Object member {0} in file {1}/{2} not found.", objMbr, objName, objLib), MsgBoxStyle.Exclamation, "System i Object Browser")
                    Else
                        MsgBox(String.Format("Object {0} in library {1} not found.", objName, objLib), MsgBoxStyle.Exclamation, "System i Object Browser")
                    End If
                End If
                Exit Function
            End If
        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_checkObjExists error 2: {0}", ex.Message), True)
        End Try

        Try
            ' Runs only when the dialog demands a valid format, ckFormat is set and a format is
            ' typed; the list is reloaded first.
            If mvarDialog.formatMustExist Then
                If ckFormat And Len(cboFormat.Text) <> 0 Then
                    Call LoadFormats()
                    ' The loop counts from 1, so each item is read at index i - 1.
                    For i = 1 To cboFormat.Items.Count
                        If StrComp(cboFormat.Text, GetItemString(cboFormat, i - 1), CompareMethod.Text) = 0 Then
                            validFormat = True
                            Exit For
                        End If
                    Next
                    ' Only a failed format match turns a found object back to False; skipping this
                    ' step leaves the True from the server check.
                    If Not validFormat Then
                        checkObjExists = False
                        If showWarning Then
                            If Len(mvarDialog.msgInvalidFormat) = 0 Then
                                MsgBox("Invalid file type", MsgBoxStyle.Exclamation, "System i Object Browser")
                            Else
                                MsgBox(mvarDialog.msgInvalidFormat, MsgBoxStyle.Exclamation, "System i Object Browser")
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_checkObjExists error 3: {0}", ex.Message), True)
        End Try

    End Function


    ''' <summary>
    ''' Collects trimmed texts of selected items whose ImageIndex is above 3 or -1; selecting any
    ''' item with index 0 to 3 leaves the boxes untouched. One object fills the file name and
    ''' description and rechecks member and format; several are joined with ";" and member and
    ''' format are blanked and disabled.
    ''' </summary>
    Private Sub checkSelectedObjects()
        Dim objQty As Short
        Dim selectedObjects() As String
        Dim item As ListViewItem
        Dim singleName As String
        Dim flagFound As Boolean
        Dim currObjects As Object
        Dim i As Short
        Dim j As Short
        Dim descrip As String

        For Each item In lvwSaveIn.SelectedItems
            If item.ImageIndex > 3 Or item.ImageIndex = -1 Then
                ReDim Preserve selectedObjects(objQty)
                selectedObjects(objQty) = Trim(item.Text)
                ' Only the last selected item's third-column text survives, and it is used only
                ' when exactly one object is selected.
                descrip = item.SubItems(2).Text
                objQty = objQty + 1
            Else
                ' One of the selected items is a folder or a member
                Exit Sub
            End If
        Next

        Select Case objQty
            Case 0
                ' Do nothing - file name is already blank or reflects a discontinuous selection
            Case 1
                singleName = selectedObjects(0)

                cboMember.Enabled = True
                cboFormat.Enabled = True
                txtFileName.Text = Trim(singleName)

                If Not keepDescription Then
                    txtDescription.Text = descrip
                End If

                Call checkMember()
                Call checkFormat()
            Case Else
                ' Names already in the box keep their order, compared case-sensitively, and new
                ' selections are appended: box "B;A" with A, B, C selected gives "B;A" then
                ' "B;A;C".
                currObjects = Split(txtFileName.Text, ";")

                If IsArray(currObjects) Then
                    For i = 0 To UBound(currObjects)
                        flagFound = False
                        For j = 0 To UBound(selectedObjects)
                            If StrComp(currObjects(i), selectedObjects(j), CompareMethod.Binary) = 0 Then
                                selectedObjects(j) = ""
                                flagFound = True
                                If singleName <> "" Then singleName = singleName & ";"
                                singleName = singleName & currObjects(i)
                            End If
                        Next
                    Next
                End If

                ' Entries matched above were blanked, so only newly selected names are added here.
                For j = 0 To UBound(selectedObjects)
                    If selectedObjects(j) <> "" Then
                        If singleName <> "" Then singleName = singleName & ";"
                        singleName = singleName & Trim(selectedObjects(j))
                    End If
                Next

                cboMember.Text = ""
                cboFormat.Text = ""
                cboMember.Enabled = False
                cboFormat.Enabled = False

                txtFileName.Text = singleName
        End Select
    End Sub

    Public WriteOnly Property dlgMode() As SEQUELdialog.enum_dspMode
        Set(ByVal Value As SEQUELdialog.enum_dspMode)
            ' Only stored; nothing here reads formMode.
            formMode = Value
        End Set
    End Property

    Public WriteOnly Property tmpDialog() As SEQUELdialog
        Set(ByVal Value As SEQUELdialog)
            ' Assigning the dialog settings immediately runs LoadForm with them.
            mvarDialog = Value
            Call LoadForm()
        End Set
    End Property


    ' This procedure returns the CustomLibl for a given system from the registry.
    Private Function GetCustomLibl(ByRef SystemName As String) As String
        ' Reads CustomLibl under the current user's subkey for this system name, read-only; CStr
        ' turns a missing value into an empty string. LoadLibraries splits the result on commas.
        Dim output As String = ""
        Dim subKey As Microsoft.Win32.RegistryKey
        subKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, False)
        output = CStr(subKey.GetValue("CustomLibl"))
        Return Trim(output)
    End Function


    Private Function isLibrary(ByRef libName As String) As Boolean
        Dim randomLibrary As String

        ' For databases not starting with "*" every name counts as a library without contacting
        ' the server.
        If Microsoft.VisualBasic.Left(objDatabase, 1) <> "*" Then
            isLibrary = True
        ElseIf libName Like "*[()']*" Then
            ' A name with these characters cannot be a library and is never put into the command
            isLibrary = False
        Else
            ' E.g. "MYLIB" gives "CHKOBJ OBJ(MYLIB) OBJTYPE(*LIB)"; a return code of 0 means the
            ' library exists.
            randomLibrary = String.Format("CHKOBJ OBJ({0}) OBJTYPE(*LIB)", libName)

            Call SetCursorWait(Me)
            If tmpConnection.RunAS400Command(randomLibrary, False) = 0 Then
                ' Object is a library
                isLibrary = True
            Else
                isLibrary = False
            End If
        End If
        ' The cursor is reset on every path, including those that never set it to wait.
        Call SetCursorDefault(Me)
    End Function


    Private Function loadFormats(Optional ByRef asyncCall As Boolean = False) As Boolean

        Dim currentFormat As String
        Dim currDirectory As String
        Dim currName As String

        ' Query object types have no formats, so they report success without a request.
        If objType = "*QRYDFN" Or objType = "*QMQRY" Or objType = "*QMFORM" Then
            loadFormats = True
            Exit Function
        End If

        currDirectory = txtSaveIn.Text
        currName = txtFileName.Text

        ' A request is sent only when library or file differ from fileLoad_lib and fileLoad_file,
        ' ignoring case, or the list is empty; otherwise the function returns the default False.
        If StrComp(fileLoad_lib, currDirectory, CompareMethod.Text) <> 0 _
            Or StrComp(fileLoad_file, currName, CompareMethod.Text) <> 0 _
            Or cboFormat.Items.Count = 0 Then

            ' The typed format text is kept across clearing the items.
            currentFormat = cboFormat.Text
            cboFormat.Items.Clear()
            cboFormat.Text = currentFormat

            Call SetCursorWait(Me)

            GettingFormatsFlag = True

            ' The library sent is the combo's text, while the cache below records txtSaveIn.Text.
            tmpConnection.GetFileFormats(icboSaveIn.Text, txtFileName.Text, bogushandle)

            fileLoad_lib = txtSaveIn.Text
            fileLoad_file = txtFileName.Text

            loadFormats = True
            '-- If this is an async call then the rest of the code does not need to wait for the event "GotFileFormat"
            '-- but if this is a sync call then wait for the event "GotFileFormat" to be fired
            If Not asyncCall Then
                ' DoEvents lets queued events be processed; the call returns only once
                ' GettingFormatsFlag is False.
                Do While GettingFormatsFlag = True
                    Call Sleep(1) 'dummy statement to give code time to check condition below
                    System.Windows.Forms.Application.DoEvents()
                Loop
            End If
        End If
    End Function

    ''' <summary>
    ''' The list name picks the source: "*CUSTOM" reads the registry, "*FAVORITES" reads the user's
    ''' favorites, anything else asks the server. Listed names carry six trailing spaces and image
    ''' 0, and the one equal to preLib is selected.
    ''' </summary>
    Private Sub LoadLibraries(ByRef LibraryListName As String)
        Dim i As Integer
        Dim libs As Object
        Dim Command As String
        Dim item As Object

        ' Test for *CUSTOM library list
        Try
            clearListItems()
            lvwSaveIn.SelectedItems.Clear()
            preList = LibraryListName

            ' Only the first 7 characters are compared, so "*CUSTOMX" also takes this branch.
            If Microsoft.VisualBasic.Left(LibraryListName & Space(7), 7) = "*CUSTOM" Then

                Dim response As String
                Dim CustomLibl As String
                response = GetCustomLibl(tmpConnection.SystemName)
                CustomLibl = response

                ' Empty pieces are skipped, so "A,,B" lists A and B.
                libs = Split(CustomLibl, ",")

                For i = 0 To UBound(libs)
                    If libs(i).length > 0 Then
                        item = lvwSaveIn.Items.Add(libs(i) & Space(6), 0)
                        ' Selection is cleared before each item, so only the last item equal to
                        ' preLib ends up selected.
                        lvwSaveIn.SelectedItems.Clear()
                        If StrComp(preLib, libs(i), CompareMethod.Text) = 0 Then
                            item.Selected = True
                        Else
                            item.Selected = False
                        End If
                    End If
                Next

            ElseIf Microsoft.VisualBasic.Left(LibraryListName & Space(10), 10) = "*FAVORITES" Then
                If getUserFavorites Then
                    ' A user with no favorites rows leaves the array empty, UBound is -1, and
                    ' nothing is listed. The list was cleared above, so no library counts as
                    ' listed yet.
                    currLib = ""
                    For i = 0 To UBound(userFavorites)
                        ' Rows come sorted by library, so comparing with the previous library
                        ' lists each once: rows (A,F1), (A,F2), (B,F3) list A and B.
                        If StrComp(currLib, userFavorites(i).favLibrary, CompareMethod.Text) <> 0 Then
                            item = lvwSaveIn.Items.Add(userFavorites(i).favLibrary & Space(6), 0)
                            item.Selected = False
                            currLib = userFavorites(i).favLibrary
                            lvwSaveIn.SelectedItems.Clear()
                            If StrComp(preLib, currLib, CompareMethod.Text) = 0 Then
                                item.Selected = True
                            Else
                                item.Selected = False
                            End If
                        End If
                    Next
                Else
                    Call SetCursorDefault(Me)

                    '-- If this the condition where the user has not gone to the ViewPoint options
                    '-- page then no favorite file will be setup for that user, don't display
                    '-- the 'favorite files not set up' message every time.
                    If Not FavoritesWarningShown Then
                        FavoritesWarningShown = True
                        MsgBox(String.Format("Favorite files are not set up for {0}.{1}Use ViewPoint Options to set up your Favorites list.", tmpConnection.UserID, vbCrLf), MsgBoxStyle.OkOnly, "No Favorites")
                    End If
                End If
            Else
                Call SetCursorWait(Me)
                ' Databases starting with "*" get their library list from GetLibraries; others
                ' send a schema request built from the pattern.
                If Microsoft.VisualBasic.Left(objDatabase, 1) = "*" Then
                    ' Access the physical file to get the list of libraries
                    CheckRunningProcesses()
                    tmpConnection.GetLibraries(LibraryListName, bogushandle)

                Else

                    Dim preparedLibrary As String
                    ' Protect against use of asterisk in command if user enters random text instead of using GET button
                    preparedLibrary = Replace(LibraryListName, "*", "%")
                    ' A pattern starting with a wildcard becomes "%" alone, e.g. "*ALL" becomes
                    ' "%ALL" then "%"; "AB*" becomes "AB%".
                    If Microsoft.VisualBasic.Left(preparedLibrary, 1) = "%" Then
                        preparedLibrary = "%"
                    End If

                    ' The same pattern as a request still being answered is not sent again.
                    ' The reply's end clears currLib, so a later load of it asks again.
                    If preparedLibrary = currLib Then
                        Exit Sub
                    End If

                    currLib = preparedLibrary

                    ' Access CWBOBJ API for UDB
                    Command = "SCHEMAS   " & Space(11) & Microsoft.VisualBasic.Left(objDatabase & Space(18), 18) & currLib & Space(192)

                    ' Must be running as a result of an API callback or event handling
                    ' Invoke a check to process running messages, run again for consequent calls
                    CheckRunningProcesses()
                    ' The request is fixed-width: "SCHEMAS" padded to 10, 11 blanks, the database
                    ' name padded or cut to 18, the pattern, then 192 blanks.
                    tmpConnection.GetSchemas(Command, bogushandle, False, False)
                End If
            End If

            OpenLibrary = Nothing
            ' Reached after every source, including missing favorites, but not after an exception
            ' or the repeated-pattern exit.
            OpenLibl = LibraryListName

        Catch ex As Exception
            VPConnector.DebugPrint(String.Format("frmDialog_LoadLibraries error: {0}", ex.Message), True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' When blnUserfavoritesLoaded is set it exits at once with the default False. Otherwise it
    ''' reads the user's rows from VPTFAVFILE in the product library, sorted by library then file,
    ''' one array entry per row, returning False when the table is absent or any step throws.
    ''' </summary>
    Private Function getUserFavorites() As Boolean

        Dim sqlString As String
        Dim rsADO As Ado.Recordset
        Dim user As String
        Dim product As String
        Dim cnt As Integer

        '-- If the user favorites have already been loaded, then don't load them again
        If blnUserfavoritesLoaded Then
            Exit Function
        End If

        Try

            ' Reset to an empty array so UBound is -1 when no rows come back.
            userFavorites = New typFavorite() {}

            Call SetCursorWait(Me)

            product = tmpConnection.SEQUELproductLibrary
            If Not ObjectExists(tmpConnection, "VPTFAVFILE", product, "*FILE", "", False) Then
                getUserFavorites = False
            Else
                user = tmpConnection.UserID
                sqlString = String.Format("SELECT * FROM {0}.VPTFAVFILE ", product)
                ' Quotes in the user ID are doubled inside the literal, so AB'C is sent as
                ' 'AB''C'.
                sqlString = sqlString & String.Format("where USRPRF = '{0}' order by FILELB, FILENM", Replace(tmpConnection.UserID, "'", "''"))

                rsADO = tmpConnection.ADOConnection2.Execute(sqlString)

                Do While Not rsADO.EOF

                    ReDim Preserve userFavorites(cnt)

                    userFavorites(cnt).favLibrary = rsADO.Fields("FILELB").ToString()
                    userFavorites(cnt).favFile = rsADO.Fields("FILENM").ToString()

                    rsADO.MoveNext()
                    cnt = cnt + 1

                Loop

                rsADO.Close()

                getUserFavorites = True
                Call SetCursorDefault(Me)
            End If

        Catch Exc As Exception
            getUserFavorites = False
            VPConnector.DebugPrint(String.Format("frmDialog_getUserFavorites error: {0}", Exc.Message), True)
            Exit Function

        Finally
            ' Runs on every exit, including the missing-table branch, which never resets the
            ' cursor itself.
            Call SetCursorDefault(Me)
        End Try

    End Function

End Class
