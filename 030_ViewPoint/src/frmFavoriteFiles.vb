' Keeps a per-user list of favorite files in the VPTFAVFILE table of the product library. The form
' loads the user's saved rows into a list view, lets files be added through the object picker or
' removed by selection, and writes the difference back on Apply or OK. showFavorites must be
' called first: it opens the connection, checks the version and calls getFavoritesList, which
' fills the list and shows the form modally. The recordset read from the table is the baseline
' that HasChangedItems and ApplyChanges compare the list against, so it is read again after each
' apply. A file whose description cannot be read is shown in red and disables every editing
' button.
Option Explicit On

Imports SEQUEL.Common.Utilities

Partial Friend Class frmFavoriteFiles
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The current user's saved rows, ordered by library then file name. ApplyChanges and
	''' HasChangedItems rewind it and treat it as the stored state.
	''' </summary>
	Dim ADOrs2 As SEQUEL.Data.Ado.Recordset
    Public ActiveConnection As SEQUEL.Data.SEQUELconnection
	Dim prodLibrary As String
	Dim curUser As String
	
	Dim FileText As String
	Dim Parms As Object
	''' <summary>
	''' Set to False once any missing-file row has been added. After that, adding a file no longer
	''' re-evaluates the Apply button.
	''' </summary>
	Dim noError As Boolean
	
	Function showFavorites(ByRef SystemName As String) As Boolean
        On Error GoTo errorHandler
        ' Reconnects when there is no connection yet or a system name is given. An empty name
        ' reuses an existing connection, or opens the default system when there is none.
        If ActiveConnection Is Nothing Or SystemName <> "" Then
			CursorWait()
			
			ActiveConnection = Nothing
			
            If SystemName = "" Then
                ActiveConnection = modDesignCommon.ActiveConnections.Add(GetDefaultSystem(), "", "", "*SEQUEL")
            Else
                ActiveConnection = modDesignCommon.ActiveConnections.Add(SystemName, "", "", "*SEQUEL")
            End If
        End If

        ' The two version strings are compared as text, not as numbers, so their fixed-width
        ' zero-padded format decides the order.
        If ActiveConnection.SEQUELVersion <= "08.03.000232" Then
            Dim msg As String = "Your installed version of SEQUEL must be greater than 08.03.000232 to use Favorites." & ControlChars.NewLine & "Your current version is " & ActiveConnection.SEQUELVersion
            safeMsgBox(msg, MsgBoxStyle.Information, "Incompatible SEQUEL Version", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Me.Close()
            Return False
        End If

        ' getFavoritesList returns only after the modal form has closed.
        showFavorites = getFavoritesList()
		Exit Function
errorHandler:  
		DebugPrint("error occurred in showFavorites")
		showFavorites = False
        CursorReset(False)
	End Function

    Private Function getFavoritesList() As Boolean
        On Error GoTo errorHandler
        CursorWait()
        prodLibrary = GetProductLibrary(ActiveConnection.SystemName)
        ' Checks that the favorites table exists before any query runs against it.
        If Not ObjectExists(ActiveConnection, "VPTFAVFILE", prodLibrary, "*FILE", "", False) Then
            MsgBox("There is no favorites file in the SEQUEL product library." & vbNewLine & "Please install the most current version of SEQUEL to access this feature", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Exclamation, "ViewPoint Favorites")
            CursorReset(True)
            Return False
        End If

        ' curUser must be set here, because addFavorite and removeFavorite build their statements
        ' from it.
        curUser = ActiveConnection.UserID
        Dim library As String
        Dim file As String
        getFavoritesRecordset()
        noError = True
        cmdAdd.Enabled = True
        cmdRemove.Enabled = True
        cmdOK.Enabled = True
        cmdApply.Enabled = True

        ' addFile skips duplicates and may add red missing-file rows, which switch off the buttons
        ' that were just enabled.
        While Not ADOrs2.EOF
            library = ADOrs2.Fields("FILELB").ToString
            file = ADOrs2.Fields("FILENM").ToString
            addFile(library, file)
            ADOrs2.MoveNext()
        End While
        CursorReset(True)

        Me.Text = "Favorite Files on " & ActiveConnection.SystemName
        Me.ShowDialog(modDesignCommon.ActiveConnections.COMFormWindow)
        ' After the modal dialog closes, a WM_NCACTIVATE message is sent to the owning window when
        ' a handle is known.
        If modDesignCommon.ActiveConnections.COMFormHwnd <> 0 Then SendMessage(modDesignCommon.ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        Return True

errorHandler:     
        CursorReset(True)

        getFavoritesList = False

        MsgBox("Error encountered trying to retrieve your favorites.", MsgBoxStyle.Exclamation, "ViewPoint Favorites")

    End Function

    Private Sub getFavoritesRecordset()
        Dim favSelect As String
        favSelect = "SELECT * FROM " + prodLibrary + ".VPTFAVFILE "
        ' Single quotes in the user ID are doubled so that the value stays inside its SQL string
        ' literal.
        favSelect = favSelect & "where USRPRF = '" & Replace(ActiveConnection.UserID, "'", "''") & "' order by FILELB, FILENM"
        ADOrs2 = ActiveConnection.ADOConnection2.Execute(favSelect)
    End Sub
	
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		
		Dim addOK As Boolean
		
        With ActiveConnection.SEQUELdialog
            .HelpContextID = 504
            .flags = CType(16532, SEQUEL.Data.SEQUELdialog.dlgFlags)
            .CancelError = True
            .objectMustExist = True
            .objType = "*DBF"
            .objSubtype = "*"
            .objDatabase = "*SEQUEL"
            ' A default library of *FAVORITES is not passed to the picker as its starting library.
            If StrComp(ActiveConnection.DftFromLib, "*FAVORITES", CompareMethod.Text) <> 0 Then
                .objLibrary = ActiveConnection.DftFromLib
            End If
            .DialogTitle = "Select file(s) to add to favorites"
            .NameLabel = "File name:"
            .CallingFormHwnd = Handle.ToInt32
            Dim i As Short

            ' CancelError is True, so cancelling the picker raises an error. That error jumps to
            ' CancelErr at the end of the sub, and nothing is added.
            On Error GoTo CancelErr
            .ShowOpen(0)

            ' A multiple selection comes back as one name string separated by semicolons, and
            ' every name is added under the picker's chosen library.
            Dim fileList As Object = Split(.objName, ";")
            If IsArray(fileList) Then
                For i = 0 To CShort(UBound(fileList))
                    addFile(.objLibrary, CStr(fileList(i)))
                    addOK = True
                Next
            End If
        End With

        ' addOK is set even when addFile skipped a duplicate, so HasChangedItems decides whether
        ' Apply really has work to do.
        If addOK And noError Then
            cmdApply.Enabled = HasChangedItems()
        End If

        Exit Sub
CancelErr: 
    End Sub
	
	Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
		ApplyChanges()
		' The baseline recordset is read again after writing, so later comparisons see the new
		' stored state.
		getFavoritesRecordset()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Cancel closes the form without writing anything to the table.
		lvwFav.Items.Clear()
		Me.Close()
	End Sub
	
	''' <summary>
	''' Uses each item's Checked flag as a scratch mark. Every item is checked, and each stored row
	''' unchecks its matching item or is deleted when none matches; items still checked are
	''' inserted. Example: stored A/X and A/Y, list A/X and B/Z. A/X is unchecked, A/Y is deleted,
	''' and B/Z is inserted.
	''' </summary>
	Private Function ApplyChanges() As Boolean
		
		Dim foundCheckedInDB As Boolean
		Dim itmLib As String
		Dim itmFile As String
		Dim item As System.Windows.Forms.ListViewItem
		
		Try
			Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			
			ADOrs2.MoveFirst()
			
			For Each item In lvwFav.Items
				item.Checked = True
			Next 
			Do While Not ADOrs2.EOF
				foundCheckedInDB = False
				itmLib = CStr(ADOrs2.Fields("FILELB"))
				itmFile = CStr(ADOrs2.Fields("FILENM"))
				For Each item In lvwFav.Items
					' Matching ignores case. The list's file name sits in SubItems(2), and
					' item.Text holds the library.
					If StrComp(item.SubItems(2).Text, itmFile, CompareMethod.Text) = 0 _
						AndAlso StrComp(item.Text, itmLib, CompareMethod.Text) = 0 Then
						foundCheckedInDB = True
						item.Checked = False
						Exit For
					End If
				Next 
				
				If Not foundCheckedInDB Then
					removeFavorite(itmLib, itmFile)
				End If
				
				ADOrs2.MoveNext()
			Loop 
			
			For Each item In lvwFav.Items
				If item.Checked Then
					item.Checked = False
					' Stops at the first failed insert and returns False. Deletes and inserts
					' already executed stay in the table, and Apply remains enabled.
					If Not addFavorite(item.Text, item.SubItems(2).Text) Then
						Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
						Return False
					End If
				End If
			Next 
			
			cmdApply.Enabled = False
			Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ApplyChanges = True
		Catch eX As Exception
			MsgBox("Error encountered applying changes.", MsgBoxStyle.Exclamation, Nothing)
			Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Return False
		End Try
	End Function
	
	''' <summary>
	''' Runs the same comparison as ApplyChanges without writing anything. It returns True as soon
	''' as a stored row has no list item, or when any list item has no stored row. It leaves the
	''' Checked flags altered.
	''' </summary>
	Function HasChangedItems() As Boolean
		Dim item As System.Windows.Forms.ListViewItem
		
		Dim foundCheckedInDB As Boolean
		Dim itmLib As String
		Dim itmFile As String
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ADOrs2.MoveFirst()

        For Each item In lvwFav.Items
            item.Checked = True
        Next

        Do While Not ADOrs2.EOF
            foundCheckedInDB = False
            itmLib = CStr(ADOrs2.Fields("FILELB"))
            itmFile = CStr(ADOrs2.Fields("FILENM"))
            For Each item In lvwFav.Items
                If StrComp(item.SubItems(2).Text, itmFile, CompareMethod.Text) = 0 _
                    AndAlso StrComp(item.Text, itmLib, CompareMethod.Text) = 0 Then
                    foundCheckedInDB = True
                    item.Checked = False
                    Exit For
                End If
            Next

            If Not foundCheckedInDB Then
                HasChangedItems = True
                Exit Do
            End If

            ADOrs2.MoveNext()
        Loop

        If Not HasChangedItems Then
            For Each item In lvwFav.Items
                If item.Checked Then
                    HasChangedItems = True
                    Exit For
                End If
            Next
        End If

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Function
	
	''' <summary>
	''' Deletes one row for the current user. Quotes in each value are doubled before the values are
	''' formatted into the statement.
	''' </summary>
	Private Function removeFavorite(ByRef fLibrary As String, ByRef fFile As String)
		Dim Command As String
		
		Try
			Command = "DELETE FROM {0}.VPTFAVFILE "
			Command = Command & "WHERE USRPRF='{1}' and FILELB = '{2}' and FILENM = '{3}'"
			Command = String.Format(Command, prodLibrary, Replace(curUser, "'", "''"), Replace(fLibrary.ToString, "'", "''"), Replace(fFile.ToString, "'", "''"))
			ActiveConnection.ADOConnection2.Execute(Command)
			Return True
		Catch eX As Exception
			MsgBox("Unable to remove " & fLibrary & "/" & fFile & " from favorites.", MsgBoxStyle.Information)
			Return False
		End Try
	End Function
	
	''' <summary>
	''' On an exception it shows a message and falls out of the Try without a Return, so the
	''' function yields its default, False.
	''' </summary>
	Private Function addFavorite(ByRef fLibrary As String, ByRef fFile As String) As Boolean
		Dim Command As String
		
		Try
			Command = "INSERT INTO {0}.VPTFAVFILE "
			Command = Command & "(USRPRF, FILELB, FILENM) values ('{1}', '{2}', '{3}')"
			Command = String.Format(Command, prodLibrary, Replace(curUser, "'", "''"), Replace(fLibrary.ToString, "'", "''"), Replace(fFile.ToString, "'", "''"))
			ActiveConnection.ADOConnection2.Execute(Command)
			Return True
		Catch eX As Exception
			MsgBox("Unable to add " & fLibrary & "/" & fFile & " to favorites.", MsgBoxStyle.Information)
		End Try
	End Function
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' A disabled Apply button means there are no pending changes, so OK closes at once.
        ' Otherwise the form stays open if applying fails.
        If cmdApply.Enabled Then
            If ApplyChanges() Then Me.Close()
        Else
            Me.Close()
        End If
	End Sub
	
	Private Sub cmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
		
		Dim i As Short
		Dim foundOneToDelete As Boolean
		
		' Walks backwards so that RemoveAt does not shift the indices of items not yet visited.
		For i = lvwFav.Items.Count - 1 To 0 Step -1
			If lvwFav.Items(i).Selected Then
				lvwFav.Items.RemoveAt(i)
				foundOneToDelete = True
			End If
		Next 
		
		If foundOneToDelete Then
			cmdApply.Enabled = HasChangedItems()
		End If
		
	End Sub
	
	Private Sub frmFavoriteFiles_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel is read and written back unchanged, so closing is never blocked. The only effect
        ' is clearing the picker's saved library.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ActiveConnection.SEQUELdialog.clearSavedObjectLibrary()
        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmFavoriteFiles_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
	End Sub
	
	''' <summary>
	''' Adds one list row: the item text is the library, and the sub-items are library, file and
	''' description. Any unexpected error jumps to ErrorGoTo2 and silently adds nothing.
	''' </summary>
	Private Sub addFile(ByRef library As String, ByRef file As String)
		Dim fileAsText As String
		Dim item As System.Windows.Forms.ListViewItem
		Dim objDet As SEQUEL.Data.SEQUELconnection.OS400ObjDesc

        On Error GoTo ErrorGoTo2
        Dim objx As String = library + "," & file
        On Error GoTo ErrorGoTo2
        Dim i As Integer
        ' The duplicate check compares "library,file" case-sensitively against each row's
        ' SubItems(1) and SubItems(2).
        For i = lvwFav.Items.Count - 1 To 0 Step -1
            If StrComp(objx.ToString, lvwFav.Items(i).SubItems(1).Text & "," & lvwFav.Items(i).SubItems(2).Text, CompareMethod.Binary) = 0 Then
                Exit Sub
            End If
        Next

        FileText = Chr(1)

		'Get the file's description
        On Error GoTo ErrorGoTo0
        ' Only a failure of this description lookup goes to ErrorGoTo0, where the file is treated
        ' as missing.
        objDet = ActiveConnection.GetObjectDescription(library, file, "*FILE", SEQUEL.Data.SEQUELconnection.ObjectDetail.objd0200)
        On Error GoTo ErrorGoTo2

		fileAsText = objDet.Text

        item = lvwFav.Items.Add(library)
        item.SubItems.Add(library)
        item.SubItems.Add(file)
        item.SubItems.Add(fileAsText)
		Exit Sub
' In a missing-file row, SubItems(2) holds the marker text instead of the file name, so this row
' never matches its stored row.
ErrorGoTo0:  
        fileAsText = "*** Missing File ***"

        item = lvwFav.Items.Add(library)
        item.SubItems.Add(library)
        item.SubItems.Add(fileAsText)
        item.SubItems.Add("")
        item.ForeColor = System.Drawing.Color.Red
        item.SubItems(1).ForeColor = System.Drawing.Color.Red
        item.SubItems(2).ForeColor = System.Drawing.Color.Red
        ' Disabling Add, Remove, OK and Apply prevents ApplyChanges from running against a list
        ' that contains marker rows.
        noError = False
        cmdAdd.Enabled = False
        cmdRemove.Enabled = False
        cmdOK.Enabled = False
        cmdApply.Enabled = False

ErrorGoTo2:
    End Sub

    ''' <summary>
    ''' Forces this column back to zero width whenever its width changes, so it stays hidden.
    ''' </summary>
    Private Sub lvwFav_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvwFav.ColumnWidthChanged
        If (e.ColumnIndex = Me._lvwFav_ColumnHeader_4.Index) Then
            If Me._lvwFav_ColumnHeader_4.Width <> 0 Then
                DebugPrint(String.Format("New SortColumn Width {0}", Me._lvwFav_ColumnHeader_4.Width))
                Me._lvwFav_ColumnHeader_4.Width = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels any user drag that would resize the hidden column.
    ''' </summary>
    Private Sub lvwFav_ColumnWidthChanging(sender As Object, e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvwFav.ColumnWidthChanging
        If (e.ColumnIndex = Me._lvwFav_ColumnHeader_4.Index) Then
            e.Cancel = True
        End If
    End Sub


	Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        If keyData = Keys.F1 Then
            Dim hid As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            ' Falls back to the form's help keyword when the focused control has none or only
            ' blanks. The keyword is converted to an integer help ID.
            If (hid Is Nothing) OrElse (hid.Trim.Length = 0) Then hid = HelpProvider1.GetHelpKeyword(Me)
            Dim help As Integer = CInt(hid)
            modViewPoint.ShowHelp(help)
            hid = CStr(help)
            ' Returning True marks F1 as handled, so the base form does no further processing of
            ' the key.
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
