' Lists libraries, files, formats and members from a connection object in a library and file
' picker dialog, and keeps the dialog's layout and view mode between sessions. The connection
' raises callbacks that may come from another thread. Each callback is filtered by its EventTarget
' and passed through Me.Invoke to an Inner* handler, which fills lvwSaveIn, cboFormat or
' cboMember; an empty name marks the end of a listing and restores the cursor and the loading
' flags. SetLoadingObjects and ResetLoadingObjects lock and unlock the selectors while a library
' list fills, and getExtendedObjectInfo then adds description columns once per fill. sizeControls
' stacks the optional rows upward from the bottom of the form, and the settings routines store its
' size and view under the current user registry key. listViewSorter sorts the list by the clicked
' column.
#Region "Imports statements"

Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports SEQUEL.Connection
Imports SEQUEL.Common.Utilities

#End Region

Partial Friend Class frmDialog
	Inherits System.Windows.Forms.Form


#Region "Class Definitions"



#Region "Enums"

	''' <summary>
	''' Image indexes shared by the list view and the image combo; lvwSaveIn_DoubleClick branches on
	''' an item's ImageIndex, so library items must use closedFolder and library-list items
	''' LibraryList.
	''' </summary>
	Private Enum enum_imageKey
		closedFolder = 0&
		openFolder = 1&
		AS400 = 2&
		LibraryList = 3&
		View = 4&
		Table = 5&
		Report = 6&
		Script = 7&
		ClientReport = 8&
		DataTable = 9&
		Application = 10&
		ScriptView = 13&
	End Enum

#End Region

	Private Structure typFavorite
		Dim favLibrary As String
		Dim favFile As String
	End Structure

#End Region


#Region "Delegate Functions"

	''' <summary>
	''' Each delegate mirrors an Inner* handler's parameter list, because Me.Invoke passes its
	''' Object array to the target by position and count.
	''' </summary>
	Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)

	Private Delegate Sub GotFileFormatDelegate(ByRef Format_Renamed As String)

	Private Delegate Sub GotFileMemberDelegate(ByRef member As String)

	Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)

#End Region

#Region "Events"

    ''' <summary>
    ''' Only callbacks whose EventTarget equals bogushandle belong to this dialog; all others return
    ''' at once. Invoke is synchronous, so the connection's thread waits until the format has been
    ''' added.
    ''' </summary>
    Private Sub tmpConnection_GotFileFormat(ByRef Format_Renamed As String, ByRef EventTarget As Integer) Handles tmpConnection.GotFileFormat
        If EventTarget <> bogushandle Then Return
            If Me.InvokeRequired = True Then
                Me.Invoke(New GotFileFormatDelegate(AddressOf InnerGotFileFormat), New Object() {Format_Renamed})
            Else
                InnerGotFileFormat(Format_Renamed)
            End If
    End Sub

	''' <summary>
	''' A null or empty format ends the listing: the cursor is restored and GettingFormatsFlag
	''' cleared so waiting code can go on. Each real format gets six trailing spaces, as members and
	''' libraries do.
	''' </summary>
	Private Sub InnerGotFileFormat(ByRef FileFormat As String)

		If String.IsNullOrEmpty(FileFormat) Then
			SetCursorDefault(Me)
			GettingFormatsFlag = False
		Else
			cboFormat.Items.Add(FileFormat & "      ")
		End If

	End Sub

	''' <summary>
	''' Only the member name is forwarded to the UI thread; library, file and member text are
	''' dropped.
	''' </summary>
	Private Sub tmpConnection_GotFileMember(ByRef library As String, ByRef file As String, ByRef member As String, ByRef MemberText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotFileMember
        If EventTarget <> bogushandle Then Return
            If Me.InvokeRequired Then
                Me.Invoke(New GotFileMemberDelegate(AddressOf InnerGotFileMember), New Object() {member})
            Else
                InnerGotFileMember(member)
            End If
    End Sub

	Private Sub InnerGotFileMember(ByRef member As String)

		If String.IsNullOrEmpty(member) Then
			SetCursorDefault(Me)
			GettingMembersFlag = False
		Else
			cboMember.Items.Add(member & "      ")
		End If

	End Sub

	''' <summary>
	''' EventTarget is forwarded as well, and InnerGotLibrary checks it again before doing anything.
	''' </summary>
	Private Sub tmpConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles tmpConnection.GotLibrary
        If EventTarget = bogushandle Then
            If Me.InvokeRequired Then
                Me.Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), New Object() {LibraryName, EventTarget})
            Else
                InnerGotLibrary(LibraryName, EventTarget)
            End If
        End If
	End Sub

	''' <summary>
	''' Each non-empty name adds a closed-folder item whose column 1 reads "Library"; an empty name
	''' ends the list. For example, with preLib "QGPL" and the names "MYLIB", "qgpl", "" arriving,
	''' qgpl ends up as the only selected item, the loading state is reset and descriptions are
	''' fetched.
	''' </summary>
	Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)

		DebugPrint("frmDialog_InnerGotLibrary: " & LibraryName & " " & CStr(EventTarget), True)

        If EventTarget <> bogushandle Then Return

        DebugPrint($"   InnerGotLibrary before SetLoadingObjects: {LibraryName} {EventTarget}", True)
        ' Runs for every library received, keeping the selectors disabled while the list fills;
        ' repeated calls only set the same values again.
        SetLoadingObjects()

        If Len(LibraryName) > 0 Then
            Dim listitem As ListViewItem

            ' The closedFolder image is what makes a double click open this item as a library.
            listitem = lvwSaveIn.Items.Add(LibraryName & "      ", enum_imageKey.closedFolder)
            listitem.SubItems.Add("Library")

            ' Selection is cleared when the library matching preLib (case-insensitive) is added,
            ' so at most that one library ends up selected.
            If StrComp(preLib, LibraryName, 1) = 0 Then
                lvwSaveIn.SelectedItems.Clear()
                listitem.Selected = True
            Else
                listitem.Selected = False
            End If

        Else

            DebugPrint($"   InnerGotLibrary before ResetLoadingObjects: {LibraryName} {EventTarget}", True)
            ResetLoadingObjects()
            ' The request is answered, so LoadLibraries sends the same pattern again next time.
            currLib = ""

            If lvwSaveIn.Items.Count > 0 Then
                preLib = "" 'make sure "books" can be added to list.
                DebugPrint($"   InnerGotLibrary before getExtendedObjectInfo: {LibraryName} {EventTarget}", True)
                ' gotExtendedObjectInfo lets this run once per list fill; clearListItems resets
                ' it.
                getExtendedObjectInfo()
            Else
                ' No library came back, so objListType is set to 2 and LoadObjects is asked again
                ' with an empty library and object name.
                objListType = 2
                DebugPrint($"   InnerGotLibrary before LoadObjects: {LibraryName} {EventTarget}", True)
				LoadObjects("", "")
            End If

            SetCursorDefault(Me)
        End If

    End Sub

	''' <summary>
	''' Fills the descriptive columns of the current library list. gotExtendedObjectInfo is set
	''' before the work starts, so after an error it stays True and nothing is retried until
	''' clearListItems. Any runtime error jumps to the handler, which restores the cursor and logs
	''' the library that was being processed.
	''' </summary>
	Private Sub getExtendedObjectInfo()

		On Error GoTo getExtendedObjectInfoErrorHandler
		Dim objListItem As ListViewItem

		Dim objDesc As SEQUELconnection.OS400ObjDesc
		Dim ObjType As String


        If gotExtendedObjectInfo Then Return

        SetCursorWait(Me)

        gotExtendedObjectInfo = True

        Select Case objListType

            Case enum_listType.LibraryList

            Case enum_listType.libList
                For Each objListItem In lvwSaveIn.Items
                    ' The three checks run in order, so an item with any count below three ends
                    ' with exactly three and SubItems(1) and (2) can be written.
                    If objListItem.SubItems.Count = 0 Then
                        objListItem.SubItems.Add("")
                    End If
                    If objListItem.SubItems.Count = 1 Then
                        objListItem.SubItems.Add("")
                    End If
                    If objListItem.SubItems.Count = 2 Then
                        objListItem.SubItems.Add("")
                    End If
                    ' Compare mode 1 is a text comparison, so "qtemp" matches as well.
                    If StrComp(Trim(objListItem.Text), "QTEMP", 1) = 0 Then
                        objDesc.Text = "Temporary Objects"
                        objListItem.SubItems.Item(2).Text = objDesc.Text
                    Else
                        objDesc.Text = tmpConnection.DatabaseInfo(objDatabase, SEQUELconnection.DBinfoEnum.DB_schemaTerm)
                        objListItem.SubItems.Item(1).Text = objDesc.Text
                        ' Only a database name that starts with "*" gets a per-library description
                        ' from GetObjectDescription in column 2; any other name leaves that column
                        ' empty.
                        If Strings.Left(objDatabase, 1) = "*" Then
                            objDesc = tmpConnection.GetObjectDescription(Trim(objListItem.Text), Trim(objListItem.Text), "*LIB", SEQUELconnection.ObjectDetail.objd0200)
                            objListItem.SubItems.Item(2).Text = objDesc.Text
                        Else
                            objListItem.SubItems.Item(2).Text = ""
                        End If
                    End If
                Next

            Case enum_listType.libObjs
                ObjType = "*FILE"
        End Select

        SetCursorDefault(Me)
        Exit Sub

getExtendedObjectInfoErrorHandler:
		SetCursorDefault(Me)
        DebugPrint($"frmDialog_getExtendedObjectInfo: Unable to GetObjectDescription for library {Trim(objListItem.Text)}{vbNewLine}{Err().Number} {Err().Description}", True)
	End Sub

	''' <summary>
	''' Only edits made while the box has focus change keepDescription, so text set by code does not
	''' mark the description as kept; clearing the box by hand sets it back to False.
	''' </summary>
	Private Sub txtDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDescription.TextChanged


		If Me.ActiveControl Is txtDescription Then

			If Len(txtDescription.Text) > 0 Then
				keepDescription = True
			Else
				keepDescription = False
			End If
		End If

	End Sub

	''' <summary>
	''' In save mode, or when the name has no ";" and the database is "*SEQUEL", the text is
	''' reformatted with key code 0 and the member and format boxes are enabled. Formatting errors
	''' are ignored so typing is never interrupted.
	''' </summary>
	Private Sub txtFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFileName.TextChanged

		If formMode = SEQUELdialog.enum_dspMode.dlgSave Or (Not InStr(txtFileName.Text, ";") > 0 And objDatabase = "*SEQUEL") Then
			Try
				FormatObjectName(txtFileName, 0)
			Catch ex As Exception

			End Try
			cboMember.Enabled = True
			cboFormat.Enabled = True
		End If

		ToolTip1.SetToolTip(txtFileName, txtFileName.Text)
	End Sub

	Private Sub txtFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Try
            ' A name that already holds ";" or a typed ";" (code 59) skips formatting. The
            ' possibly changed code is written back to the event, and 0 marks the key handled so
            ' it is discarded.
            If Not InStr(txtFileName.Text, ";") > 0 And Not KeyAscii = 59 Then FormatObjectName(txtFileName, KeyAscii)
            eventArgs.KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                eventArgs.Handled = True
            End If
        Catch ex As Exception

        End Try

	End Sub

	Private Sub txtSaveIn_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSaveIn.TextChanged

        Try

            ' Text set before dialogSetupComplete is True, or set by txtSaveIn_KeyPress while it
            ' formats, returns here without running CheckLibrary or updating objLib.
            If Not dialogSetupComplete Then Return

            ' CheckLibrary runs only for user typing; programmatic changes just copy the text into
            ' objLib.
            If Me.ActiveControl Is txtSaveIn Then

                CheckLibrary()

            End If


            objLib = txtSaveIn.Text
        Catch ex As Exception

        End Try

	End Sub

	''' <summary>
	''' Enter is swallowed and moves focus to the file name. Other keys are formatted while
	''' dialogSetupComplete is False, so any TextChanged raised meanwhile returns early.
	''' </summary>
	Private Sub txtSaveIn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSaveIn.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Select Case KeyAscii
			Case System.Windows.Forms.Keys.Return
				KeyAscii = 0
				txtFileName.Focus()

			Case Else
				dialogSetupComplete = False
				FormatObjectName(txtSaveIn, KeyAscii)
				dialogSetupComplete = True
		End Select

		' Typing a library by hand leaves the favorites list, so preList falls back to "*LIBL".
		If StrComp(preList, "*FAVORITES", 1) = 0 Then
			preList = "*LIBL"
		End If


		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Leaving the library box makes OK the default button again, so Enter in later fields confirms
	''' the dialog.
	''' </summary>
	Private Sub txtSaveIn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSaveIn.Leave

		VB6.SetDefault(cmdOK, True)

	End Sub

#End Region

#Region "Methods"

	''' <summary>
	''' Undoes SetLoadingObjects; icboSaveIn is re-enabled only if txtSaveIn is enabled, so a locked
	''' library box keeps the combo locked too.
	''' </summary>
	Private Sub ResetLoadingObjects()
		Dim opt As System.Windows.Forms.RadioButton

		loadingObjects = False
		icboSaveIn.Enabled = txtSaveIn.Enabled
		cboSystem.Enabled = True
		For Each opt In optOption
			opt.Enabled = True
		Next
	End Sub

	Private Sub SetLoadingObjects()
		Dim opt As System.Windows.Forms.RadioButton

		loadingObjects = True
		icboSaveIn.Enabled = False
		cboSystem.Enabled = False
		For Each opt In optOption
			opt.Enabled = False
		Next
	End Sub

	''' <summary>
	''' Doubles every single quote by copying the text up to and including each quote, then adding
	''' one more. For "it's": InStr gives 3, tmpString becomes "it''", sText becomes "s", and the
	''' result is "it''s".
	''' </summary>
	Private Function z_FixQuotes(ByVal sText As String) As String
		Dim tmpString As String

		tmpString = vbNullString
		Do While InStr(sText, "'", CompareMethod.Binary) > 0
			tmpString = tmpString & Strings.Left(sText, InStr(sText, "'", CompareMethod.Binary)) & "'"
			sText = Strings.Right(sText, Len(sText) - InStr(sText, "'", CompareMethod.Binary))
		Loop

		Return tmpString & sText
	End Function

	''' <summary>
	''' Stores width and height in twips plus a view code (2 list, 3 details) as "w,h,v".
	''' saveFormModifier is taken off the height so the growth added by sizeControls is not saved.
	''' Any other view leaves the third field empty.
	''' </summary>
	Private Sub SaveFormDisplaySettings()
		Dim displaymode As String
		Const SubKey As String = "SOFTWARE\SEQUEL ViewPoint\General"

		Select Case lvwSaveIn.View
			Case View.List
				displaymode = "2"

			Case View.Details
				displaymode = "3"

		End Select

		' Even if everything below fails, we don't really care.
		Dim Val As String = Str(VB6.PixelsToTwipsX(Width)) & "," & Str(VB6.PixelsToTwipsY(Height - saveFormModifier)) & "," & displaymode
		Try
			' If the key does not exist, OpenSubKey returns Nothing and SetValue throws; the catch
			' only logs it.
			Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(SubKey, True)  'This should already exist.
				Key.SetValue("Opendialog", Val)
			End Using
		Catch ex As Exception
			DebugPrint("frmDialog_SaveFormDisplaySettings failed: " & ex.ToString, True)
		End Try

	End Sub

	''' <summary>
	''' Reads the "w,h,v" value written by SaveFormDisplaySettings; registry value names are
	''' case-insensitive, so "OpenDialog" finds "Opendialog". A missing value gives an empty string
	''' and changes nothing. A missing key throws and is only logged. The last column is stretched
	''' in every case.
	''' </summary>
	Public Sub LoadFormDisplaySettings()

        Dim strAryVal As Object
        Dim lvwView As String

        'set to zero; set to size difference (if any) after resize completed.
        saveFormModifier = 0

		Const SubKey As String = "SOFTWARE\SEQUEL ViewPoint\General"

		Try
			Dim FromReg As String
			Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(SubKey, False)

				FromReg = CStr(Key.GetValue("OpenDialog"))
			End Using

			If Not String.IsNullOrEmpty(FromReg) Then

				strAryVal = Split(FromReg, ",")
				' Exactly three fields are required; any other count leaves the size and view as
				' they are.
				If UBound(strAryVal) = 2 Then
					Dim frmWidth As Integer = VB6.TwipsToPixelsX(CDbl(strAryVal(0)))
					Dim frmHeight As Integer = VB6.TwipsToPixelsY(CDbl(strAryVal(1)))

					' A stored size as high or as wide as the primary screen, or more, is replaced
					' by 530 x 353 pixels.
					If frmHeight >= System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height OrElse Not frmWidth < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then
						frmHeight = 353
						frmWidth = 530
					End If

					Me.Width = frmWidth
					Me.Height = frmHeight

                    lvwView = strAryVal(2)

                    Select Case lvwView
                        Case "2"
                            lvwSaveIn.View = View.List
                            chkView0.Checked = True
                            chkView1.Checked = False

                        Case "3"
                            lvwSaveIn.View = View.Details
                            chkView0.Checked = False
                            chkView1.Checked = True
                    End Select
                End If
            End If
        Catch ex As Exception
            DebugPrint($"frmDialog_LoadFormDisplaySettings error: {ex.Message}", True)
        End Try

		StretchLastListViewColumn(lvwSaveIn, 2)
	End Sub

	''' <summary>
	''' Resetting gotExtendedObjectInfo lets the next list fill fetch its descriptions again.
	''' </summary>
	Private Sub clearListItems()

		lvwSaveIn.SelectedItems.Clear()
		lvwSaveIn.Items.Clear()
		gotExtendedObjectInfo = False

	End Sub


	''' <summary>
	''' Returns column 1 of the item whose trimmed text matches objName without regard to case. If
	''' none matches, objects are loaded and the UI is pumped until gettingSubtypesFlag is cleared,
	''' then the lookup runs once more. The static cc stops that second call from loading again, so
	''' a name still missing returns Nothing.
	''' </summary>
	Private Function getsubtype(ByVal objName As String) As String

		Dim objItem As ListViewItem
		Dim foundit As Boolean
		Static cc As Boolean

		DebugPrint("frmDialog_GetSubType", True)

        For Each objItem In lvwSaveIn.Items
            If StrComp(Trim(objItem.Text), objName, 1) = 0 Then
                getsubtype = objItem.SubItems.Item(1).Text
                foundit = True
                Exit For
            End If
        Next objItem

        If Not foundit And Not cc Then
            gettingSubtypesFlag = True
            objListType = 2
			LoadObjects(objLib, objName)
			Do Until Not gettingSubtypesFlag
                Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            Loop

            cc = True
            getsubtype = getsubtype(objName)
            cc = False
        End If
    End Function

    ''' <summary>
    ''' The combo is filled and shown only when there is more than one configured system (UBound
    ''' above 0). For systems "A" and "B" with dftSystem "b", index 1 is selected; a single system
    ''' hides both the combo and its label.
    ''' </summary>
    Private Sub loadConfiguredSystems(Optional ByRef dftSystem As String = "")

        Dim i As Short, SysListItem As String

        If UBound(Connections.ConfiguredSystems) > 0 Then
            cboSystem.Items.Clear()
            For i = 0 To UBound(Connections.ConfiguredSystems)
                SysListItem = Connections.ConfiguredSystems(i)
                cboSystem.Items.Add(SysListItem)
                If StrComp(dftSystem, SysListItem, vbTextCompare) = 0 Then
                    cboSystem.SelectedIndex = i
                End If
            Next i

            cboSystem.Visible = True
        Else
            cboSystem.Visible = False
            lblSystem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' True when any of the four must-exist flags is set; otherwise the function keeps its default
    ''' value, False.
    ''' </summary>
    Private Function needToCheckObject() As Boolean

        If mvarDialog.objectMustExist Or mvarDialog.fileMustExist Or mvarDialog.memberMustExist Or mvarDialog.formatMustExist Then

            needToCheckObject = True

        End If

    End Function

	''' <summary>
	''' Stacks the visible optional rows upward from the client bottom, then places the option
	''' buttons and fits the list view above them. On Error Resume Next means a failing step is
	''' skipped and layout goes on.
	''' </summary>
	Private Sub sizeControls()

		On Error Resume Next

		If Not Visible Then Exit Sub
		If WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        DebugPrint("frmDialog_sizeControls 1", True)

        Dim VertSpacing As Short
        ' A text box height of 20 gives CShort(26.666), which rounds to 27.
        VertSpacing = CShort(txtFileName.Height * 1.3333)

        Dim ClntHght As Integer
        ClntHght = Me.ClientSize.Height

		'first, just arrange objects

		Dim vDivision As Short
		Dim lastVisible As Short

        ' Rows are counted from the bottom: with a client height of 400 and public authority and
        ' description visible, cboPublicAut goes to 373 and txtDescription to 346.
        If lblPublicAut.Visible Then
            lastVisible += 1
            cboPublicAut.Top = ClntHght - (VertSpacing * lastVisible)
        End If

        If lblDescription.Visible Then
            lastVisible += 1
            txtDescription.Top = ClntHght - (VertSpacing * lastVisible)
        End If

        If lblFormat.Visible Then
            lastVisible += 1
            cboFormat.Top = ClntHght - (VertSpacing * lastVisible)
        Else
            ' Hidden format and member boxes are parked at the client bottom, out of the stack.
            cboFormat.Top = ClntHght
        End If

        If lblMember.Visible Then
            lastVisible += 1
            cboMember.Top = ClntHght - (VertSpacing * lastVisible)
        Else
            cboMember.Top = ClntHght
        End If

        ' With two rows stacked, the file name goes to 400 - 27 * 3 = 319; with none it lines up
        ' with the OK button.
        If lastVisible Then
            txtFileName.Top = ClntHght - (VertSpacing * (lastVisible + 1))
        Else
            txtFileName.Top = cmdOK.Top
        End If

        DebugPrint("frmDialog_sizeControls 2", True)

        If optOption(0).Visible Then
            Dim vDivisionBottom As Short
            ' go from top to bottom
            vDivisionBottom = optOption.UBound
            vDivision = 0
            While vDivision <= vDivisionBottom
                If vDivision = 0 Then
                    optOption(0).Top = Me.txtFileName.Top
                Else
                    ' Options sit closer together than rows: with a spacing of 27, option 2 is 27
                    ' / 1.75 * 2 ≈ 30.86 below option 0, rounded to 31 when assigned.
                    optOption(vDivision).Top = optOption(0).Top + (VertSpacing / 1.75 * vDivision)
                End If
                If vDivision > lastVisible Then
                    lastVisible += 1
                End If
                vDivision = vDivision + 1
            End While

            DebugPrint("frmDialog_sizeControls 3", True)

            'added vDivisionBottom > 1 check due to error that occurred when OS/400 work directory not defined in Access Profile
            vDivisionBottom = optOption.UBound
            ' Growing the form is considered only when there are more than two option buttons.
            If vDivisionBottom > 1 Then
                If optOption(vDivisionBottom).Top + optOption(vDivisionBottom).Height + (VertSpacing / 1.333) > MyBase.ClientRectangle.Height Then
                    DebugPrint("frmDialog_sizeControls 4", True)
                    Dim rcount As Short
                    For rcount = 0 To optOption.UBound
                        ' Xor toggles the Bottom anchor off here, so changing Height below does
                        ' not drag these controls; the matching Or later restores it.
                        optOption.Item(rcount).Anchor = optOption.Item(rcount).Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Next
                    Me.lvwSaveIn.Anchor = Me.lvwSaveIn.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Me.txtFileName.Anchor = Me.txtFileName.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboPublicAut.Anchor = Me.cboPublicAut.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Me.txtDescription.Anchor = Me.txtDescription.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboFormat.Anchor = Me.cboFormat.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboMember.Anchor = Me.cboMember.Anchor Xor System.Windows.Forms.AnchorStyles.Bottom
                    Dim tmpHeight As Integer = Me.Height
                    Me.Height = optOption(vDivisionBottom).Top + optOption(vDivisionBottom).Height + (VertSpacing / 1.333) + (Me.Height - Me.ClientRectangle.Height)
                    ' saveFormModifier records the height this step added, so
                    ' SaveFormDisplaySettings can subtract it.
                    saveFormModifier = Me.Height - tmpHeight
                    For rcount = 0 To optOption.UBound
                        optOption.Item(rcount).Anchor = optOption.Item(rcount).Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Next
                    Me.lvwSaveIn.Anchor = Me.lvwSaveIn.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Me.txtFileName.Anchor = Me.txtFileName.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboPublicAut.Anchor = Me.cboPublicAut.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Me.txtDescription.Anchor = Me.txtDescription.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboFormat.Anchor = Me.cboFormat.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    Me.cboMember.Anchor = Me.cboMember.Anchor Or System.Windows.Forms.AnchorStyles.Bottom
                    DebugPrint("frmDialog_sizeControls 5", True)
                End If
            End If
        End If

		DebugPrint("frmDialog_sizeControls 6", True)

		lblName.Top = txtFileName.Top
		lblMember.Top = cboMember.Top
		lblFormat.Top = cboFormat.Top
		lblDescription.Top = txtDescription.Top
		lblPublicAut.Top = cboPublicAut.Top
		Dim lvwMaxBot As Integer
		If txtFileName.Top < cmdOK.Top Then
			lvwMaxBot = txtFileName.Top
		Else
			lvwMaxBot = cmdOK.Top
		End If
		' The list view ends above whichever is higher, the file name or OK, leaving a gap equal
		' to its own left margin.
		lvwSaveIn.Height = lvwMaxBot - (lvwSaveIn.Top + lvwSaveIn.Left) ' bottom of controls above listview

        DebugPrint("frmDialog_sizeControls 7", True)

        StretchLastListViewColumn(lvwSaveIn, 2)

        DebugPrint("frmDialog_sizeControls 8", True)
    End Sub

#End Region


    Private Sub lvwSaveIn_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSaveIn.ColumnClick
        ' Assigning a new sorter makes the ListView sort at once; sortDir 0 toggles direction on
        ' each click of the same column.
        lvwSaveIn.ListViewItemSorter = New listViewSorter(lvwSaveIn, e.Column, 0)
    End Sub

    Private Sub lvwSaveIn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSaveIn.DoubleClick

        ' The branch follows the focused item's image: a library opens it, a library list selects
        ' the matching combo entry, and anything else is taken as the chosen object.
        If lvwSaveIn.SelectedItems.Count Then
            Select Case lvwSaveIn.FocusedItem.ImageIndex
                Case enum_imageKey.closedFolder
                    cmdRefresh.Visible = True
                    ' With a combo selection, a "|name" open-folder entry is inserted just after
                    ' the current entry and selected. Without one, the name goes into txtSaveIn
                    ' and its objects are loaded directly.
                    If icboSaveIn.SelectedItem IsNot Nothing Then
                        preLib = Trim(lvwSaveIn.FocusedItem.Text)
                        CurrentIndex = CShort(icboSaveIn.SelectedIndex)
                        Dim libListItem As String = "|" & Trim(lvwSaveIn.FocusedItem.Text)
                        icboSaveIn.Items.Insert(CurrentIndex + 1, New ComboBoxExItem(libListItem, Trim(lvwSaveIn.FocusedItem.Text), enum_imageKey.openFolder, enum_imageKey.AS400))
                        icboSaveIn.SelectedIndex = CurrentIndex + 1
                    Else
                        txtSaveIn.Text = Trim(lvwSaveIn.FocusedItem.Text)
                        CheckLibrary()
                        objLib = txtSaveIn.Text
                        LoadObjects(objLib, "")
                    End If


                    UpdateSelectedItem()
                Case enum_imageKey.LibraryList
                    cmdRefresh.Visible = False
                    icboSaveIn.SelectedItem = icboSaveIn.Item(Trim(lvwSaveIn.FocusedItem.Text))
                    UpdateSelectedItem()

                Case Else
                    txtFileName.Text = Trim(lvwSaveIn.FocusedItem.Text)
                    ObjectSelected()
            End Select
        End If
    End Sub

    Private Sub lvwSaveIn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwSaveIn.KeyUp
        checkSelectedObjects()
    End Sub

    Private Sub lvwSaveIn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwSaveIn.MouseUp
        checkSelectedObjects()
    End Sub

    Private Sub icboSaveIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icboSaveIn.SelectedIndexChanged

        ' Only user changes count: code-driven selections and restoring saved data return at once.
        If Not Me.ActiveControl Is icboSaveIn Then Exit Sub
        If loadingSavedData Then Exit Sub
        UpdateSelectedItem()
        txtSaveIn.Text = icboSaveIn.Text
        picFolder.Visible = False
        If Me.ActiveControl Is icboSaveIn Then
            txtSaveIn.Focus()
            txtSaveIn.SelectionStart = Len(txtSaveIn.Text)
        End If

    End Sub

    Private Sub icboSaveIn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icboSaveIn.TextChanged

        ' skipTextChanged lets code change the combo text without overwriting txtSaveIn.
        If skipTextChanged Then Exit Sub
        txtSaveIn.Text = icboSaveIn.Text
    End Sub

    ''' <summary>
    ''' The two checkboxes act as a radio pair; the static cd stops the recursion caused when
    ''' unchecking the other box raises this event again. Unchecking the checked box leaves both
    ''' clear, and the view falls back to Details.
    ''' </summary>
    Private Sub chkView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkView1.CheckedChanged, chkView0.CheckedChanged
        Static cd As Boolean

        If cd Then Exit Sub

        cd = True
        If sender Is chkView0 Then
            If chkView0.Checked Then
                chkView1.Checked = False
            End If
        Else
            If chkView1.Checked Then
                chkView0.Checked = False
            End If
        End If

        If chkView0.Checked Then
            lvwSaveIn.View = View.List
        Else
            lvwSaveIn.View = View.Details
        End If
        cd = False

    End Sub


    Private Sub frmDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        DebugPrint("frmDialog_Resize before StretchLastListViewColumn", True)
        StretchLastListViewColumn(lvwSaveIn, 2)
    End Sub

End Class

#Region "Custom Listview Sorter"
''' <summary>
''' Sorts ListView items by one column's text and shows the direction through the header's image
''' key.
''' </summary>
Class listViewSorter
    Implements System.Collections.IComparer

    Private col As Integer
    Private mvarSortAsc As Boolean = True

    ''' <summary>
    ''' sortDir 0 toggles from the header's current image, a positive value sorts ascending and a
    ''' negative one descending. Every other header loses its image, so only the sorted column shows
    ''' an arrow.
    ''' </summary>
    Sub New(ByRef lvw As ListView, ByVal column As Integer, Optional ByVal sortDir As Integer = 0)
        Dim clm As ColumnHeader
        clm = lvw.Columns(column)
        col = clm.Index
        Select Case sortDir
            Case 0 'toggle
                If clm.ImageKey = "sortasc" Then
                    clm.ImageKey = "sortdesc"
                    mvarSortAsc = False
                Else
                    clm.ImageKey = "sortasc"
                    mvarSortAsc = True
                End If
            Case Is > 0 ' asc
                clm.ImageKey = "sortasc"
                mvarSortAsc = True
            Case Is < 0 'desc
                clm.ImageKey = "sortdesc"
                mvarSortAsc = False
        End Select

        For Each clm In lvw.Columns
            If Not clm.Index = column Then
                clm.ImageKey = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Compares the subitem texts with String.Compare, which is culture-sensitive; descending swaps
    ''' the arguments. If either item lacks the column, the exception is swallowed and 0 is
    ''' returned, so the two items count as equal.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements System.Collections.IComparer.Compare

        Try
            If mvarSortAsc Then
                Return String.Compare(DirectCast(x, ListViewItem).SubItems.Item(col).Text, DirectCast(y, ListViewItem).SubItems.Item(col).Text)
            Else
                Return String.Compare(DirectCast(y, ListViewItem).SubItems.Item(col).Text, DirectCast(x, ListViewItem).SubItems.Item(col).Text)
            End If
        Catch
        End Try

    End Function
End Class
#End Region
