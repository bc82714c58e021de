' Sets up the open/save object dialog and answers the user's choices in its location combo.
' setupDialog copies the request from mvarDialog into form fields and sets captions for open or
' save mode. It then builds the option buttons and either restores a saved library or opens a
' named one. setupDialogForm fills the location combo with library-list entries and picks which
' entry to select. UpdateSelectedItem reloads the list view from the selected entry's image index.
' These methods share objLib, OpenLibrary, OpenLibl, CurrentIndex and objListType.
Option Strict Off
Option Explicit On

Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images


Partial Friend Class frmDialog
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

	''' <summary>
	''' Each of the five Try blocks logs its own error through DebugPrint, so a failure in one stage
	''' does not stop the later stages. Passing SelectedNewSystem as True keeps the existing option
	''' buttons.
	''' </summary>
	Public Sub setupDialog(Optional ByRef SelectedNewSystem As Boolean = False)
		Dim selectionMade As Boolean
		Dim wki As Short
		Dim opt As Object
		Try
			objDatabase = mvarDialog.objDatabase
			objSyntax = mvarDialog.objSyntax
			objName = mvarDialog.objName
			objLib = mvarDialog.objLibrary
			objMbr = mvarDialog.objMember
			objFmt = mvarDialog.objFormat
			objType = mvarDialog.objType
			objSubtype = mvarDialog.objSubtype
			' For *DBF on a named database (no leading "*"), a special library other than
			' *FAVORITES becomes *ALL. For such databases setupDialogForm adds only *ALL and
			' *FAVORITES, so for example *LIBL would have no entry to select.
			If objType = "*DBF" And Microsoft.VisualBasic.Left(objDatabase, 1) <> "*" And Microsoft.VisualBasic.Left(objLib, 1) = "*" And objLib <> "*FAVORITES" Then
				objLib = "*ALL"
			End If

			objDescription = mvarDialog.objDescription
			objPublicAuthority = mvarDialog.objPublicAuthority
			icboSaveIn.ImageList = ImgSaveAs


			Me.Text = ""
			icboSaveIn.Items.Clear()
			DebugPrint("frmDialog_setupDialog before clearListItems", True)
			clearListItems()
			lvwSaveIn.SelectedItems.Clear()

			' The system or database entry is added first, so it sits at index 0; the CurrentIndex
			' mapping in setupDialogForm counts from it.
			If Microsoft.VisualBasic.Left(objDatabase, 1) = "*" Then
				icboSaveIn.Items.Add(New ComboBoxExItem(tmpConnection.SystemName, 2, 0))
			Else
				icboSaveIn.Items.Add(New ComboBoxExItem(objDatabase.ToString, 2, 0))
			End If

			Me.Text = mvarDialog.DialogTitle
			lblName.Text = mvarDialog.NameLabel

		Catch ex As Exception
			DebugPrint(String.Format("frmDialog_setupDialog error 1: {0}", ex.Message), True)
		End Try

		Try
			If formMode = SEQUELdialog.enum_dspMode.dlgOpen Then
				If Len(Me.Text) = 0 Then
					Me.Text = "Open"
				End If
				If Len(mvarDialog.OKbuttonText) = 0 Then
					mvarDialog.OKbuttonText = "&Open"
				End If

				Dim schemaTerm As String

				' Any schema term other than "Library" is used as the label text, and the
				' physical-file checkbox is relabelled "Show Views".
				schemaTerm = CType(tmpConnection.DatabaseInfo(objDatabase, SEQUELconnection.DBinfoEnum.DB_schemaTerm), String)

				If (schemaTerm = "Library") Then
					lblLibrary.Text = "Look in library:"
				Else
					lblLibrary.Text = schemaTerm & ":"
					chkPhysical.Text = "Show Views"
				End If

				' For query-type objects the member and format combos are reused as Database and
				' Syntax pickers.
				If objType = "*QRYDFN" Or objType = "*QMQRY" Or objType = "*QMFORM" Then
					lblMember.Text = "Database:"
					lblMember.Visible = True
					cboMember.Visible = True

					lblFormat.Text = "Syntax:"
					lblFormat.Visible = True
					cboFormat.Visible = True
				End If
			ElseIf formMode = SEQUELdialog.enum_dspMode.dlgSave Then
				If Len(Me.Text) = 0 Then
					Me.Text = "Save"
				End If

				If Len(mvarDialog.OKbuttonText) = 0 Then
					mvarDialog.OKbuttonText = "&Save"
				End If
				lblLibrary.Text = "Save in library:"
			End If
			cmdOK.Text = mvarDialog.OKbuttonText
			' The system name is added after the title defaults are applied, so it also appears on
			' a caller-supplied title.
			Me.Text = Me.Text & String.Format(" ({0})", tmpConnection.SystemName)
		Catch ex As Exception
			DebugPrint(String.Format("frmDialog_setupDialog error 2: {0}", ex.Message), True)
		End Try

		Try

			If SelectedNewSystem = False Then

				' Unloads the option buttons from the highest index down to 1; index 0 stays
				' loaded and is reused.
				For wki = optOption.UBound To 1 Step -1
					optOption.Unload(wki)
				Next wki

				If Len(mvarDialog.Options) > 0 Then
					' Options is pipe-separated. "A|B|C" gives buttons 0 to 2, and an
					' OptionSelected of 1 checks "B".
					opt = Split(mvarDialog.Options, "|")
					If IsArray(opt) Then
						For wki = 0 To UBound(opt)
							If wki > 0 Then
								optOption.Load(wki)
							End If
						Next wki
						For wki = 0 To UBound(opt)
							optOption.Item(wki).Text = CStr(opt(wki))
							optOption.Item(wki).Visible = True
							If mvarDialog.OptionSelected = wki Then
								optOption.Item(wki).Checked = True
							End If
						Next wki
					End If
				Else
					' With no options only button 0 exists after the unload loop, so hiding it
					' hides them all.
					optOption.Item(0).Visible = False
				End If

			End If

		Catch ex As Exception
			DebugPrint(String.Format("frmDialog_setupDialog error 3: {0}", ex.Message), True)
		End Try

		DebugPrint("frmDialog_setupDialog before sizeControls", True)
		Call sizeControls()
		DebugPrint("frmDialog_setupDialog after sizeControls", True)

		Try
			' A saved library is placed at combo index 1 and selected before setupDialogForm adds
			' the special entries. loadingSavedData is set only while setupDialogForm and
			' loadSavedData run. If the saved object type differs, only objLib is taken over,
			' selectionMade stays False, and the next block opens that library.
			If saveData Then
				If Len(mvarDialog.getSavedLibrary()) > 0 Then
					SetCursorWait(Me)
					cmdRefresh.Visible = True
					objLib = mvarDialog.getSavedLibrary()
					If StrComp(mvarDialog.objType, mvarDialog.getSavedObjectType(), CompareMethod.Text) = 0 Then
						OpenLibl = Nothing
						objListType = 2
						CurrentIndex = 1
						icboSaveIn.Items.Add(New ComboBoxExItem(objLib, 1, 1))
						loadingSavedData = True
						icboSaveIn.SelectedItem = icboSaveIn.Items.Item(1)
						icboSaveIn.Refresh()
						setupDialogForm()
						mvarDialog.loadSavedData()

						selectionMade = True
						loadingSavedData = False
					End If
				End If
				SetCursorDefault(Me)
			End If
		Catch ex As Exception
			DebugPrint(String.Format("frmDialog_setupDialog error 4: {0}", ex.Message), True)
		End Try

		Try

			If Not selectionMade Then
				' Special values and the empty string are left to setupDialogForm. Any other value
				' is treated as a real library: it is added at index 1, selected, and its objects
				' are loaded.
				Select Case objLib
					Case "*FAVORITES", "*CUSTOM", "*CURLIB", "*USRLIBL", "*LIBL", "*ALLUSR", "*ALL", ""
					Case Else
						cmdRefresh.Visible = True
						objListType = 2
						OpenLibl = Nothing
						OpenLibrary = objLib
						CurrentIndex = 1
						icboSaveIn.Items.Add(New ComboBoxExItem(objLib, 1, 1))
						icboSaveIn.SelectedIndex = 1
						icboSaveIn.Refresh()
						LoadObjects(objLib, "")
				End Select

				setupDialogForm()
			End If
		Catch ex As Exception
			DebugPrint(String.Format("frmDialog_setupDialog error 5: {0}", ex.Message), True)
		End Try

	End Sub

	Private Sub setupDialogForm()
		' With NoLibraryChange the location controls are locked and no entries or libraries are
		' loaded, but the name, member, format and description fields are still filled below.
		If NoLibraryChange Then
			icboSaveIn.Enabled = False
			cmdUpLevel.Enabled = False

		Else
			' Resulting indexes on a "*" database: 0 system, 1 *CUSTOM through 5 *ALLUSR, 6 *ALL,
			' 7 *FAVORITES. On a named database: 0 database, 1 *ALL, 2 *FAVORITES. The Select
			' below depends on this order.
			If Microsoft.VisualBasic.Left(objDatabase, 1) = "*" Then
				icboSaveIn.Items.Add(New ComboBoxExItem("*CUSTOM", 3, 1))
				icboSaveIn.Items.Add(New ComboBoxExItem("*CURLIB", 3, 1))
				icboSaveIn.Items.Add(New ComboBoxExItem("*USRLIBL", 3, 1))
				icboSaveIn.Items.Add(New ComboBoxExItem("*LIBL", 3, 1))
				icboSaveIn.Items.Add(New ComboBoxExItem("*ALLUSR", 3, 1))
			End If
			icboSaveIn.Items.Add(New ComboBoxExItem("*ALL", 3, 1))

			If showFavorites Then
				icboSaveIn.Items.Add(New ComboBoxExItem("*FAVORITES", 3, 1))
			Else
				' With favorites hidden, a requested *FAVORITES falls back to *USRLIBL. On a named
				' database *USRLIBL has no entry, so CurrentIndex ends at 0.
				If StrComp(objLib, "*FAVORITES", CompareMethod.Text) = 0 Then
					objLib = "*USRLIBL"
				End If
			End If

			Select Case objLib
				Case "*FAVORITES", "*CUSTOM", "*CURLIB", "*USRLIBL", "*LIBL", "*ALLUSR", "*ALL", ""
					OpenLibl = objLib
					OpenLibrary = Nothing
					If Microsoft.VisualBasic.Left(objDatabase, 1) = "*" Then
						Select Case objLib
							Case "*CUSTOM"
								CurrentIndex = 1
							Case "*CURLIB"
								CurrentIndex = 2
							Case "*USRLIBL"
								CurrentIndex = 3
							Case "*LIBL"
								CurrentIndex = 4
							Case "*ALLUSR"
								CurrentIndex = 5
							Case "*ALL"
								CurrentIndex = 6
							Case "*FAVORITES"
								CurrentIndex = 7
							Case Else
								CurrentIndex = 0
						End Select
					Else
						Select Case objLib
							Case "*ALL"
								CurrentIndex = 1
							Case "*FAVORITES"
								CurrentIndex = 2
							Case Else
								CurrentIndex = 0
						End Select
					End If

					icboSaveIn.SelectedItem = icboSaveIn.Items.Item(CurrentIndex)
					icboSaveIn.Refresh()

					' An empty library selects the system entry and lets UpdateSelectedItem show
					' the special-value list.
					If objLib = "" Then
						UpdateSelectedItem()
					Else
						objListType = 1
						LoadLibraries(objLib)
						' If the favorites list holds exactly one library, it is selected and
						' opened at once by calling the double-click handler.
						If StrComp(objLib, "*FAVORITES", CompareMethod.Text) = 0 Then
							If lvwSaveIn.Items.Count = 1 Then
								lvwSaveIn.Items.Item(0).Selected = True
								lvwSaveIn.Items.Item(0).Focused = True
								objLib = Trim(lvwSaveIn.Items.Item(0).Text)
								lvwSaveIn_DoubleClick(lvwSaveIn, Nothing)

							End If
						End If
					End If
				Case Else
			End Select


		End If


		' *CREATE stands for no preset name, so the name box starts empty.
		If objName = "*CREATE" Then
			objName = Nothing
		End If
		txtFileName.Text = objName
		cboMember.Text = objMbr
		cboFormat.Text = objFmt
		' keepDescription is set when a description was supplied or when the description box is
		' hidden.
		If txtDescription.Visible Then
			If Len(objDescription) > 0 Then
				txtDescription.Text = objDescription
				keepDescription = True
			End If
		Else
			keepDescription = True
		End If

		If cboPublicAut.Visible Then
			setupPublicAuthority()
		End If
		txtFileName.Focus()
		txtFileName.SelectionStart = 0
		' The whole preset name is selected, so typing replaces it.
		txtFileName.SelectionLength = Len(objName)
		dialogSetupComplete = True
	End Sub

	Private Sub setupPublicAuthority()
		Dim wki As Short

		If objPublicAuthority = "" Then
			objPublicAuthority = tmpConnection.DftPubAut
		End If

		' Index 1 is the fallback. It is replaced by the first item whose text matches the
		' requested authority exactly, case included. An empty request uses the connection's
		' default first.
		cboPublicAut.SelectedIndex = 1

		For wki = 0 To cboPublicAut.Items.Count - 1
			If StrComp(Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(cboPublicAut, wki), objPublicAuthority, CompareMethod.Binary) = 0 Then
				cboPublicAut.SelectedIndex = wki
				Exit For
			End If
		Next wki

	End Sub

	Public Sub UpdateSelectedItem()
		Dim x As Object
		Dim key As Object

		' The entry of the previously open library, keyed "|" plus its name, is removed unless it
		' is the selected one. When no library list is open, its folder icon goes back to closed.
		If Not String.IsNullOrEmpty(OpenLibrary) Then
			key = icboSaveIn.Item("|" & OpenLibrary)
			If Not key Is Nothing Then
				If Not icboSaveIn.SelectedItem.ToString Is key.ToString Then
					icboSaveIn.Items.Remove(key)
				End If
			End If
			If OpenLibl = Nothing Then
				Try
					icboSaveIn.Item(OpenLibrary).ImageIndex = enum_imageKey.closedFolder
				Catch
				End Try
			End If
		End If

		If icboSaveIn.SelectedItem Is Nothing Then
			Exit Sub
		End If

		' A library-list entry loads the libraries of that list into the list view (objListType
		' 1).
		If icboSaveIn.SelectedItem.ImageIndex = enum_imageKey.LibraryList Then
			cmdRefresh.Visible = False
			OpenLibrary = Nothing
			OpenLibl = Trim(icboSaveIn.SelectedItem.Text)
			CurrentIndex = icboSaveIn.SelectedIndex
			clearListItems()
			lvwSaveIn.SelectedItems.Clear()

			objListType = 1
			LoadLibraries(OpenLibl)

		ElseIf icboSaveIn.SelectedItem.ImageIndex = enum_imageKey.AS400 Then
			preLib = ""
			preList = ""
			cmdRefresh.Visible = False
			objListType = 0
			clearListItems()
			lvwSaveIn.SelectedItems.Clear()
			x = lvwSaveIn.Items.Add("*CUSTOM", 3)
			x.Selected = False
			x = lvwSaveIn.Items.Add("*CURLIB", 3)
			x.Selected = False
			x = lvwSaveIn.Items.Add("*USRLIBL", 3)
			x.Selected = False
			x = lvwSaveIn.Items.Add("*LIBL", 3)
			x.Selected = False
			x = lvwSaveIn.Items.Add("*ALLUSR", 3)
			x.Selected = False
			x = lvwSaveIn.Items.Add("*ALL", 3)
			x.Selected = False
			If showFavorites Then
				x = lvwSaveIn.Items.Add("*FAVORITES", 3)
				x.Selected = False
			End If
			lvwSaveIn.SelectedItems.Clear()
			If Len(OpenLibl) > 0 Then
				For Each x In lvwSaveIn.Items
					If StrComp(Trim(x.Text), OpenLibl, CompareMethod.Text) = 0 Then
						x.Selected = True
						Exit For
					End If
				Next x
			End If

			OpenLibrary = Nothing
			OpenLibl = Nothing

		ElseIf icboSaveIn.SelectedItem.ImageIndex = enum_imageKey.closedFolder Then
			cmdRefresh.Visible = True
			OpenLibrary = Trim(icboSaveIn.SelectedItem.Text)

			OpenLibl = Nothing
			objListType = 2
			LoadObjects(OpenLibrary, "")
			icboSaveIn.SelectedItem.ImageIndex = enum_imageKey.openFolder
		ElseIf icboSaveIn.SelectedItem.ImageIndex = enum_imageKey.openFolder Then

			cmdRefresh.Visible = True
			OpenLibl = Nothing
			OpenLibrary = Trim(icboSaveIn.SelectedItem.Text)
			txtSaveIn.Text = OpenLibrary
			objListType = 2
			LoadObjects(OpenLibrary, "")
		End If
	End Sub

	''' <summary>
	''' Formats are loaded only when the list drops down; the Boolean result is not used.
	''' </summary>
	Private Sub cboFormat_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFormat.DropDown
		Dim typing As Boolean = True
		If loadFormats(typing) Then
		End If
	End Sub

	''' <summary>
	''' FormatObjectName may change the typed character or set it to 0; a 0 cancels the keystroke.
	''' </summary>
	Private Sub cboFormat_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboFormat.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		FormatObjectName(cboFormat, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub cboMember_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMember.DropDown
		If loadMembers() Then
		End If
	End Sub

	''' <summary>
	''' Applies the same keystroke filtering to the member combo.
	''' </summary>
	Private Sub cboMember_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboMember.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		FormatObjectName(cboMember, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
End Class
