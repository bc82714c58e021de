' Lets the user pick a file or folder on the host's IFS or in a repository. Settings come in on a
' SEQUELdialogIFS object, and the result is written back onto that same object. Assigning
' tmpDialog runs loadform, which finds the start folder, fills the format and authority lists and
' calls LoadIFS. LoadIFS either reads a repository folder at once or asks the connection for a
' listing; that listing's entries arrive through GotIFSItem and collect in ifsList until an entry
' with a blank name ends it. loadIFSlist then turns ifsList into list view rows, filtered by the
' chosen format or a typed wildcard, with hidden sort-key columns that listViewSorter compares.
' Navigation handlers change FullIFSpath and call LoadIFS again, while OK or a double-click runs
' objectSelected, whose host commands check existence, overwrite and authority before Cancelled is
' cleared.
Imports SEQUEL.Data
Imports SEQUEL.Common.Images

Namespace Global.SEQUEL.Data
Friend Class frmdialogIFS
    Inherits System.Windows.Forms.Form

    Public formLoaded As Boolean
    ''' <summary>
    ''' Settings object supplied through tmpDialog. loadform and ParseFlags read it, and
    ''' objectSelected and cmdOK_Click write the chosen folder, name, format index, library,
    ''' description, authority and Cancelled back onto it.
    ''' </summary>
    Private mvarDialogIFS As SEQUELdialogIFS
    ''' <summary>
    ''' Set by ParseFlags from flag value 2. When on, objectSelected asks before replacing an
    ''' existing file and, in repository-only mode, checks change permission first.
    ''' </summary>
    Private WarnIfExists As Boolean
    ''' <summary>
    ''' Set by ParseFlags from flag value 1. When on, objectSelected refuses a name that does not
    ''' exist, and the overwrite prompt is never reached.
    ''' </summary>
    Private FileMustExist As Boolean
    Private selectedObject As Boolean
    ''' <summary>
    ''' System image list index of the folder icon, read once in loadform and given to every
    ''' directory row built by loadIFSlist.
    ''' </summary>
    Private savedFolderIconIndex As Integer
    ''' <summary>
    ''' Declared WithEvents, so the Handles clauses on GotIFSItem and GotLibrary attach as soon as
    ''' loadform assigns the connection.
    ''' </summary>
    Private WithEvents tmpConnection As SEQUELconnection
    Private LastFolder As String
    ''' <summary>
    ''' Folder being listed: "/" for the root, otherwise a path with a leading slash and no trailing
    ''' slash, such as "/home/user". The navigation handlers rewrite it and then call LoadIFS.
    ''' </summary>
    Private FullIFSpath As String
    ''' <summary>
    ''' Entries of the current folder. LoadIFS resets it to one empty slot and entries are stored
    ''' from index 1, which is where loadIFSlist starts reading.
    ''' </summary>
    Private ifsList() As IFSitemStructure
    ''' <summary>
    ''' Pattern for each format entry, kept at the same index as its description in cboPCFmt.
    ''' </summary>
    Private filter() As String
    ''' <summary>
    ''' Set when the dialog is opened with FileName "*DIR". It makes LoadIFS request directories
    ''' only and makes objectSelected return a folder instead of a file.
    ''' </summary>
    Private directoryOnly As Boolean = False
    ''' <summary>
    ''' Root the repository-only dialog is held to; any navigation target that does not contain it
    ''' is replaced by it.
    ''' </summary>
    Dim repositoryPath As String = ""
    Private objPublicAuthority As String
    Private gotLibraries As Boolean

    ''' <summary>
    ''' One listed entry. type is "Directory" for folders, and loadIFSlist and the row subitems use
    ''' it to tell folders from files.
    ''' </summary>
    Private Structure IFSitemStructure
        Dim type As String
        Dim fileName As String
        Dim fulltype As String
        Dim size As Long
        Dim modtime As String
    End Structure
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        Call SystemImageListManager.SetListViewImageList(lvwIFS, False, False)
        ' CheckForIllegalCrossThreadCalls is a shared setting, so this turns the check off for
        ' every control in the process, not only this form.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
    End Sub


    Private Sub frmdialogIFS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the handlers so GotIFSItem and GotLibrary events from the connection no longer
        ' reach the closed form.
        RemoveHandler tmpConnection.GotIFSItem, AddressOf tmpConnection_GotIFSItem
        RemoveHandler tmpConnection.GotLibrary, AddressOf ActiveConnection_GotLibrary
    End Sub

    Private Sub frmdialogIFS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts sorting by the name column; the sorter picks the direction from the arrow key
        ' currently on that header.
        lvwIFS.ListViewItemSorter = New listViewSorter(lvwIFS, 0)

        ' In repository-only mode the size column is collapsed and tagged, and
        ' lvwIFS_ColumnWidthChanging then keeps it at zero width.
        If mvarDialogIFS.RepositoryOnly Then
            lvwIFS_Size.Tag = "Hidden"
            lvwIFS_Size.Width = 0
        End If
    End Sub

    ''' <summary>
    ''' Splits the flag value by subtracting its parts from the largest down: 32 shows public
    ''' authority, 16 allows multiple selection, 8 centers the form, 4 is only logged, 2 sets
    ''' WarnIfExists and 1 sets FileMustExist. For example, 41 = 32 + 8 + 1 shows the authority box,
    ''' keeps single selection, centers the form and requires an existing file.
    ''' </summary>
    Public Sub ParseFlags()
    Dim how As Integer

        how = mvarDialogIFS.flags

        If how >= 32 Then
            how -= 32
            Me.lblPublicAut.Visible = True
            Me.cboPublicAut.Visible = True
        End If

        If how >= 16 Then
            how -= 16
            Me.lvwIFS.MultiSelect = True
        Else
            Me.lvwIFS.MultiSelect = False
        End If

    Dim centerFlag As Boolean

        If how >= 8 Then
            how -= 8
            centerFlag = True
        End If


        If how >= 4 Then
            how -= 4
            Dim errStr As String = "Help button not implemented in frmDialogIFS"
            DebugPrint(errStr, True)
        Else
        End If

        If how >= 2 Then
            how -= 2
            WarnIfExists = True
        End If

        If how >= 1 Then
            how -= 1
            FileMustExist = True
        End If

        ' Centers on the screen when no calling window handle was given, otherwise on the parent.
        If centerFlag = True Then
            If mvarDialogIFS.CallingFormHwnd = 0 Then
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Else
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            End If
        End If

    End Sub


    ''' <summary>
    ''' Runs when tmpDialog is assigned, so every setting on the dialog object must be in place
    ''' before that assignment. Cancelled starts as True and is cleared only by an accepted OK or
    ''' double-click, so any other way of closing reports a cancel.
    ''' </summary>
    Public Sub loadform()

        tmpConnection = mvarDialogIFS.dlgConnection
        mvarDialogIFS.Cancelled = True

        ' Restores the saved size and list view mode from the registry before the lists are
        ' filled.
        Dim strLocalPref As String = Me.GetFormPreference
        Me.icboSaveIn.ImageList = ImgIFS

        savedFolderIconIndex = SystemImageListManager.GetFolderIconIndex

        Cursor.Current = Cursors.WaitCursor


        ' Default repository root built from the product library: a library PRODLIB gives
        ' "/PRODLIB/swi/repository". A non-empty path on the connection's repository object takes
        ' precedence.
        repositoryPath = "/" & tmpConnection.SEQUELproductLibrary & "/swi/repository"
        If tmpConnection.SwsRepository Is Nothing = False _
        AndAlso tmpConnection.SwsRepository.path.Length > 0 Then
            repositoryPath = tmpConnection.SwsRepository.path
        End If


        cboPCFmt.Items.Clear()
        ' Must run before getStartPath and LoadIFS, because loadIFSlist filters by the format
        ' selected here.
        Call loadPCformat()

        If mvarDialogIFS.DialogTitle <> "" Then Me.Text = mvarDialogIFS.DialogTitle
        cmdOK.Text = mvarDialogIFS.OKbuttonText
        lblFilter.Text = mvarDialogIFS.FilterLabelText


        ' The special name "*DIR" turns the dialog into a folder picker.
        If mvarDialogIFS.FileName = "*DIR" Then
            MakeDialogDirectoryOnly()
        End If

        ' getStartPath sends host commands to find the deepest existing folder, so it needs the
        ' connection assigned above.
        getStartPath()

        ' For repository-only use, an empty library falls back to the connection's default. The
        ' given name and description also replace whatever getStartPath put in the name box.
        If mvarDialogIFS.RepositoryOnly Then
            If mvarDialogIFS.RepositoryLibrary.Length = 0 Then
                mvarDialogIFS.RepositoryLibrary = tmpConnection.DftRepositoryLib
            End If

            cboLibrary.Text = mvarDialogIFS.RepositoryLibrary   'Default value

            txtFileName.Text = mvarDialogIFS.FileName
            txtFileDescription.Text = mvarDialogIFS.FileDescription
        End If

        ' Added in a fixed order; setupPublicAuthority falls back to index 1, which is "*USE".
        cboPublicAut.Items.Clear()
        cboPublicAut.Items.Add("*LIBCRTAUT")
        cboPublicAut.Items.Add("*USE")
        cboPublicAut.Items.Add("*ALL")
        cboPublicAut.Items.Add("*EXCLUDE")
        cboPublicAut.Items.Add("*SAME")

        objPublicAuthority = mvarDialogIFS.objPublicAuthority
        setupPublicAuthority()


        LoadIFS()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Hides the name, filter and format controls. directoryOnly also makes LoadIFS request
    ''' directories only and makes objectSelected return a folder path.
    ''' </summary>
    Private Sub MakeDialogDirectoryOnly()
        directoryOnly = True
        Label5.Visible = False
        lblFilter.Visible = False
        txtFileName.Visible = False
        cboPCFmt.Visible = False
    End Sub


    ''' <summary>
    ''' Finds the deepest existing folder in the dialog's FilePath by trying the full path first and
    ''' then dropping one trailing segment at a time. When the match is shorter than the full path,
    ''' the last segment becomes the suggested file name. Each level tried costs one or two host
    ''' commands.
    ''' </summary>
    Private Sub getStartPath()
    Dim folder As String
    Dim fullFolder As String
    Dim fileName As String
    Dim ind As Integer
    Dim TotSub As Integer
    Dim data As Object
    Dim indx As Integer
    Dim done As Boolean

        Dim paths As Object
        ' Example: "/home/user/data/report.csv" splits into "", "home", "user", "data",
        ' "report.csv", so TotSub is 4. If the full path is not a directory but "/home/user/data"
        ' is, that folder is used and "report.csv" goes to the name box.
        paths = Split(mvarDialogIFS.FilePath, "/")
        TotSub = UBound(paths)

        For ind = TotSub To 0 Step -1
            fullFolder = ""
            ' Index 0 is the empty piece before the leading slash, so the rebuild starts at 1 and
            ' gives each segment its own leading slash.
            For indx = 1 To ind
                fullFolder = fullFolder & "/" & paths(indx)
            Next indx
            If chkIFSobjectExists(fullFolder) Then
                If chkIFSobjectIsDir(fullFolder) Then
                    FullIFSpath = fullFolder
                    If TotSub <> ind Then
                        fileName = paths(TotSub)
                    End If
                    Exit For
                End If
            End If
        Next ind


        ' When no level matches, the loop ends at ind = 0 with an empty path, which is taken as
        ' the root.
        If fullFolder = "" Then
            fullFolder = "/"
        End If

        ' Unless the connection allows changing defaults, a repository-only dialog whose start
        ' folder does not contain repositoryPath anywhere is moved to the repository root.
        If mvarDialogIFS.RepositoryOnly And Not tmpConnection.DftChgDft Then
            If InStr(1, fullFolder, repositoryPath) = 0 Then
                FullIFSpath = repositoryPath
            Else
                FullIFSpath = fullFolder
            End If
        Else
            FullIFSpath = fullFolder
        End If

        ' fileName stays Nothing when the whole path was a folder, which leaves the name box
        ' empty.
        txtFileName.Text = fileName

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        mvarDialogIFS.Cancelled = True

        selectedObject = False

        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' objectSelected does the existence and overwrite checks. The name check runs only after
        ' it succeeds, and a bad name leaves the dialog open.
        If objectSelected() Then
            If IsValidFileName(txtFileName.Text) Then

                ' *SAME is handed back to the caller as "*ALL"; any other choice is returned as
                ' shown in the box.
                If StrComp(cboPublicAut.Text, "*SAME", vbTextCompare) = 0 Then     'See if it is *SAME as library
                    mvarDialogIFS.objPublicAuthority = "*ALL"
                Else
                    mvarDialogIFS.objPublicAuthority = cboPublicAut.Text    'Default value
                End If
                mvarDialogIFS.Cancelled = False
                Me.Close()
            Else
                MessageBox.Show(txtFileName.Text + vbCrLf + "The file name is not valid.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
        End If

    End Sub
    ''' <summary>
    ''' Rejects Nothing, any "/" and any character from GetInvalidPathChars, such as a tab. An empty
    ''' string passes, and so does "a;b" from a multiple selection, because ";" is not in that set.
    ''' </summary>
    Public Function IsValidFileName(name As String) As Boolean
        ' File name cannot be Nothing
        If name Is Nothing Then Return False

        ' Check for the most obvious illegal character, then check using GetInvalidPathChars 
        If name.Contains("/") Then Return False

        ' The framework will check for invalid chars 
        For Each invalidChar In System.IO.Path.GetInvalidPathChars()
            If InStr(name, invalidChar) > 0 Then Return False
        Next invalidChar

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the input is accepted, after writing the result onto the dialog
    ''' object; every rejecting branch exits with False and the dialog stays open. It can also
    ''' navigate: a wildcard or empty name refreshes the filtered list, and a name that is a
    ''' directory opens that directory.
    ''' </summary>
    Private Function objectSelected() As Boolean
        Dim fullPath As String
        Dim defaultObj As Boolean
        Dim Files As Object
        Dim fileText As String
        Dim qq As Integer
        Dim tmpMsg As String
        Dim libraryVerified As Boolean
        Dim response As MsgBoxResult

        objectSelected = False
        '........break out of the routine if
        '........the item is not verifed for all cases

        If cboLibrary.Visible Then
            Dim strResult As String
            strResult = ValidateLibrary()
            If strResult <> "" Then
                MsgBox(strResult, MsgBoxStyle.Critical, "Import ShowCase Object Error")
                Exit Function
            Else
                mvarDialogIFS.RepositoryLibrary = cboLibrary.Text.ToUpper()
            End If
        End If

        ' A folder picker returns the highlighted subfolder if there is one, otherwise the folder
        ' being shown, and skips all file checks.
        If directoryOnly Then
            If lvwIFS.SelectedItems.Count > 0 Then
                mvarDialogIFS.FilePath = FullIFSpath & "/" & lvwIFS.SelectedItems.Item(0).Text
            Else
                mvarDialogIFS.FilePath = FullIFSpath
            End If
        Else
            ' A typed wildcard such as "*.csv" works as a filter: the list is rebuilt through
            ' loadIFSlist and the dialog stays open.
            If InStr(txtFileName.Text, "*") > 0 _
            Or lenb(txtFileName.Text) = 0 Then
                Call loadIFSlist()
                Exit Function
            End If

            ' Runs before the existence check so that, in save modes, the name is checked with the
            ' selected format's extension.
            Call checkFileExtension()

            ' Check that the selected file exists
            Dim objectName = FullIFSpath & "/" & txtFileName.Text
            ' A name that exists and is a directory means navigation: that folder opens, the name
            ' box is cleared and nothing is returned.
            If chkIFSobjectExists(objectName) Then
                If chkIFSobjectIsDir(objectName) Then
                    'It's a directory change to the selected directory
                    FullIFSpath = objectName
                    txtFileName.Text = ""
                    Call LoadIFS()
                    Exit Function
                End If
                defaultObj = True
            Else
                defaultObj = False
            End If


            ' Builds the location part of the not-found message: "/home/x" gives " in /home/x/",
            ' while "/" stays "/" and is then emptied, so the root adds nothing.
            fullPath = Me.FullIFSpath
            fileText = Me.txtFileName.Text
            If Strings.Right(" " & fullPath, 1) <> "/" Then fullPath = " in " & fullPath & "/"
            If fullPath = "/" Then fullPath = ""


            ' With multiple selection, the box holds names joined by ";" and they are checked one
            ' by one on the host; the first missing one rejects the whole selection.
            If FileMustExist Then
                If lvwIFS.MultiSelect Then
                    ' Check that the selected files exist
                    Files = Strings.Split(fileText, ";")
                    For qq = 0 To safeUbound(Files) - 1
                        If chkIFSobjectExists(FullIFSpath & "/" & Files(qq)) = False Then
                            MsgBox("File " & Files(qq) & fullPath & " not found." & vbCrLf & "Please select an existing file.", MsgBoxStyle.Exclamation, "ViewPoint")
                            Exit Function
                        End If
                    Next qq
                    defaultObj = True
                Else
                    If defaultObj = False Then
                        MsgBox("File " & fileText & fullPath & " not found." & vbCrLf & "Please select an existing file.", MsgBoxStyle.Exclamation, "ViewPoint")
                        Exit Function
                    End If
                End If
            Else
                ' The overwrite check applies only to an existing name. In repository-only mode
                ' the repository's change permission is asked first, and a refusal ends the
                ' attempt before the replace prompt; answering No also keeps the dialog open.
                If WarnIfExists = True Then
                    If defaultObj Then
                        If mvarDialogIFS.RepositoryOnly Then
                            If Not tmpConnection.SwsRepository.GetGalrinorChangeAllowed(FullIFSpath, fileText) Then
                                MessageBox.Show(Me, "You do not have authority to change this file.", "ViewPoint", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Function
                            End If
                        End If
                        response = MsgBox(fileText & " already exists." & vbCrLf & "Do you want to replace it?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ViewPoint")
                        If response = MsgBoxResult.No Then
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' From here the selection is committed. FilePath is the folder and FileName is the box
            ' text, which may be a ";" joined list.
            selectedObject = True
            mvarDialogIFS.FilePath = FullIFSpath
            mvarDialogIFS.FileName = txtFileName.Text
            ' FilterIndex is 1-based, as loadPCformat reads it on the way in.
            mvarDialogIFS.FilterIndex = cboPCFmt.SelectedIndex + 1

            mvarDialogIFS.FileDescription = txtFileDescription.Text

        End If

        objectSelected = True

    End Function


    Private Sub cboPCFmt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboPCFmt.SelectedIndexChanged
        ' The extension is swapped before the list is filtered again, so the name box follows the
        ' new format. The new filtering is skipped whenever the form has no active control.
        Call checkFileExtension()
        If Not (Me.ActiveControl Is Nothing) Then
            Call loadIFSlist()
        End If

    End Sub

    ''' <summary>
    ''' Goes up one level by rebuilding the path from all but its last segment: "/home/user/data"
    ''' becomes "/home/user", "/home" becomes "/", and "/" stays "/". In repository-only mode, a
    ''' parent outside repositoryPath is replaced by the repository root, so the user cannot leave
    ''' it.
    ''' </summary>
    Private Sub cmdUpLevel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpLevel.Click
        Dim NewDir As String
        Dim data As Object
        Dim i As Short

        NewDir = ""

        cmdFocus.Focus()
        icboSaveIn.Items.Clear()

        data = Strings.Split(FullIFSpath, "/")

        ' Empty pieces are skipped, so a doubled slash does not produce an empty segment.
        For i = 1 To UBound(data) - 1
            If data(i).ToString <> "" Then NewDir = NewDir & "/" & data(i).ToString
        Next i

        If NewDir = vbNullString Then NewDir = "/"

        If mvarDialogIFS.RepositoryOnly Then
            If InStr(1, NewDir, repositoryPath) = 0 Then
                FullIFSpath = repositoryPath
            Else
                FullIFSpath = NewDir
            End If
        Else
            FullIFSpath = NewDir
        End If

        LoadIFS()

    End Sub

    Private Sub frmDialogIFS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Size and view are saved on every close, and the close is never cancelled here because
        ' Cancel is written back unchanged.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' If we are unloading then save the window position for the 
        ' next time this form is loaded.
        Call SaveFormPreference()

        eventArgs.Cancel = Cancel

    End Sub


    Private Sub lvwIFS_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles lvwIFS.ColumnClick
        ' Each click creates a new sorter, and assigning it makes the list view sort. Clicking the
        ' same column again flips the direction, because the sorter reads the arrow key the
        ' previous sorter left on that header.
        lvwIFS.ListViewItemSorter = New listViewSorter(lvwIFS, eventArgs.Column)
    End Sub
    Private Sub lvwIFS_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) _
    Handles lvwIFS.ColumnWidthChanging

        'must prevent the column size from changing from zero
        If lvwIFS.Columns(e.ColumnIndex).Tag = "Hidden" Then
            ' Cancelling and forcing zero keeps a tagged column hidden even when the user drags
            ' its divider.
            e.Cancel = True
            e.NewWidth = 0
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a folder opens it; double-clicking a file runs the same checks as OK and
    ''' closes when they pass. An empty name box is first refilled with the dialog's default name.
    ''' </summary>
    Private Sub lvwIFS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwIFS.DoubleClick
        Dim objectName As String
        Dim qq As Short
        Dim j As Integer
        Dim msgTxt As String
        Dim cnd As Object

        If txtFileName.Text = "" Then txtFileName.Text = mvarDialogIFS.FileName

        If lvwIFS.FocusedItem Is Nothing = False Then
            ' SubItems(11) holds the raw entry type written by loadIFSlist, which is "Directory"
            ' for folders.
            If lvwIFS.FocusedItem.SubItems(11).Text = "Directory" Then
                ' The root is emptied first, so "/" plus "docs" becomes "/docs" rather than
                ' "//docs".
                If FullIFSpath = "/" Then FullIFSpath = vbNullString
                FullIFSpath = FullIFSpath & "/" & lvwIFS.FocusedItem.Text

                LoadIFS()
            Else
                If objectSelected() = True Then
                    mvarDialogIFS.Cancelled = False
                    Me.Close()
                Else
                    Exit Sub
                End If
            End If
        End If

    End Sub

    Private Sub tmpConnection_GotIFSItem(ByRef IFSName As String, ByRef IFSType As String, ByRef IFSSize As Integer, ByRef IFSModDate As String, ByRef EventTarget As Integer) Handles tmpConnection.GotIFSItem
        ' Only events carrying this form's handle are taken, the same handle LoadIFS passes to
        ' GetIFSItems, so other listings on the same connection are ignored. Invoke moves the work
        ' onto the form's thread.
        If EventTarget = Me.Handle.ToInt32 Then
            If Me.InvokeRequired Then
                Invoke(New GotIFSItemDelegate(AddressOf InnerGotIFSItem), New Object() {IFSName, IFSType, IFSSize, IFSModDate, EventTarget})
            Else
                InnerGotIFSItem(IFSName, IFSType, IFSSize, IFSModDate, EventTarget)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each event with a non-blank name appends one entry to ifsList. An event with a blank name
    ''' marks the end of the listing and makes loadIFSlist build the rows.
    ''' </summary>
    Private Sub InnerGotIFSItem(ByRef IFSName As String, ByRef IFSType As String, ByRef IFSSize As Integer, ByRef IFSModDate As String, ByRef EventTarget As Integer)
        On Error GoTo IFSerr

        ' Static, so it survives between events: once an append fails, later entries of that
        ' listing are ignored until the end marker clears it.
        Static errorFlag As Boolean
        Dim ucur As Integer

        If Trim(IFSName) <> vbNullString Then

            If errorFlag Then
                Exit Sub
            End If

            ' The array grows by one slot per entry, and index 0 stays unused as LoadIFS left it.
            ucur = UBound(ifsList) + 1
            ReDim Preserve ifsList(ucur)

            ifsList(ucur).fileName = Trim(IFSName)
            ifsList(ucur).type = Trim(IFSType)
            ifsList(ucur).size = IFSSize
            ifsList(ucur).modtime = IFSModDate
        Else
            ' End of listing: the status bar changes from the "Retrieving" text to the folder
            ' path, and the wait cursor set by LoadIFS is reset.
            StatusLabel1.Text = FullIFSpath
            Cursor.Current = Cursors.Default

            errorFlag = False

            Call loadIFSlist()
        End If

        Exit Sub
IFSerr:
        DebugPrint("frmDialogIFS_InnerGotIFSItem: errorFlag ON. " & Err.Number.ToString & " " & Err.Description, True)
        errorFlag = True

    End Sub
    ''' <summary>
    ''' Rebuilds the list view from ifsList. Files that fail the format's extensions or a single
    ''' typed wildcard are left out, while folders are always shown. Each row has visible columns 0
    ''' to 3, hidden sort keys 4 to 7 that listViewSorter compares, and raw values in 8 to 12, with
    ''' the entry type at 11.
    ''' </summary>
    Private Sub loadIFSlist()
        'load the listview
        Dim list As ListViewItem
        Dim ITmSize As String
        Dim ITmType As String
        Dim sortkeytype As String
        Dim ITmMod As String
        Dim sortkeyMod As String
        Dim iconType As String
        Dim iconIndex As Long
        Dim fixedFilter As String
        Dim i As Integer
        Dim GotThis As Boolean

        On Error GoTo loadIFSlistErr

        Me.lvwIFS.Items.Clear()

        ' A wildcard counts as a filter only for a single name; "a*;b*" is read as a selection
        ' list and is not applied.
        If InStr(txtFileName.Text, "*") > 0 And InStr(txtFileName.Text, ";") = 0 Then
            fixedFilter = txtFileName.Text
        End If

        Dim type As Object
        Dim check As Object
        Dim ifsItemExt As Object
        ' Extension list of the chosen format: "Data (*.csv;*.txt)" yields ".csv;*.txt", which
        ' becomes ".csv" and ".txt" here. "All Files (*.*)" yields no extension, so nothing is
        ' filtered by extension.
        ifsItemExt = Split(Replace(GetTypeExt(cboPCFmt.Text), "*.", "."), ";")

        For i = 1 To UBound(ifsList)
            GotThis = False

            ' The sort prefix "A" for folders and "B" for files puts folders before files in any
            ' ascending sort.
            If ifsList(i).type = "Directory" Then
                ITmSize = ""
                ITmMod = ifsList(i).modtime
                sortkeyMod = "A" & convertIFSmodDate(ifsList(i).modtime)
                iconIndex = savedFolderIconIndex
                iconType = "File Folder"
                type = "A"
            Else
                ' GotThis means excluded. Each non-empty extension first marks the file excluded,
                ' and a case-insensitive match on the end of the name clears that and stops.
                ' "data.TXT" checked against ".csv" and ".txt" is excluded by the first and kept
                ' by the second.
                For check = 0 To UBound(ifsItemExt)
                    If Len(ifsItemExt(check)) > 0 Then
                        GotThis = True
                        If StrComp(Strings.Right(ifsList(i).fileName, Len(ifsItemExt(check))), ifsItemExt(check), vbTextCompare) = 0 Then
                            GotThis = False
                            Exit For
                        End If
                    End If
                Next check
                ' The wildcard is applied with Like after both sides are upper-cased, so
                ' "report*.csv" keeps "REPORT1.CSV".
                If Len(fixedFilter) > 0 Then
                    If Not UCase(ifsList(i).fileName) Like UCase(fixedFilter) Then
                        GotThis = True
                    End If
                End If
                If GotThis = False Then
                    ' Zero-padding to ten digits makes sizes sort correctly as text; 1536 becomes
                    ' "0000001536".
                    ITmSize = Format(CInt(ifsList(i).size), "000000000#")
                    iconIndex = SystemImageListManager.GetIconIndex(ifsList(i).fileName, iconType)
                    If Len(Trim(ifsList(i).modtime)) = 0 Then
                        ITmMod = ""
                        sortkeyMod = "B"
                    Else
                        ITmMod = ifsList(i).modtime
                        sortkeyMod = "B" & convertIFSmodDate(ifsList(i).modtime)
                    End If
                    type = "B"
                End If
            End If
            If GotThis = False Then
                ' The order of the added subitems fixes the indexes read elsewhere: 4 to 7 by
                ' listViewSorter, 2 and 11 by checkSelectedObjects, and 11 by the double-click
                ' handler and CheckforExistingFile.
                list = Me.lvwIFS.Items.Add(ifsList(i).fileName)    'retrieve IFS item
                list.SubItems.Add(formatSize(ITmSize))
                list.SubItems.Add(iconType)
                list.SubItems.Add(ITmMod)
                list.SubItems.Add(type & ifsList(i).fileName)   'sortkeyName
                list.SubItems.Add(type & ITmSize)               'sortKeySize
                list.SubItems.Add(type & iconType)              'sortkeyType
                list.SubItems.Add(type & sortkeyMod)            'sortkeyMod
                list.ImageIndex = iconIndex
                If ifsList(i).type = "Directory" Then
                    list.SubItems.Add("")
                Else
                    list.SubItems.Add(ITmSize)
                End If
                list.SubItems.Add(ifsList(i).modtime)
                list.SubItems.Add(type & ifsList(i).fileName)
                list.SubItems.Add(ifsList(i).type)
                If Trim(ifsList(i).modtime) <> "" Then
                    list.SubItems.Add(type & convertIFSmodDate(ifsList(i).modtime))
                Else
                    list.SubItems.Add(type)
                End If
            End If
        Next i

        ' Applies the current sorter once all rows are in.
        lvwIFS.Sort()

        Exit Sub
loadIFSlistErr:
        DebugPrint("frmDialogIFS_loadIFSlist error: " & Err.Number.ToString & " " & Err.Description, True)


    End Sub
    ''' <summary>
    ''' Turns "MM/dd/yy HH:mm" text into a sortable value. The two-digit year at position 6 becomes
    ''' 20xx when it is 40 or less and 19xx otherwise, so "12/31/69 18:00" becomes "12/31/1969
    ''' 18:00". A parseable result is returned as its OLE Automation day number; failures are logged
    ''' and fall back to the original text.
    ''' </summary>
    Private Function convertIFSmodDate(ByVal modDate As String) As String
        Dim tmpstr As String
        Dim tmpDate As String
        Dim cent As String

        cent = "19"

        If Trim(modDate).Length = 0 Then
            tmpDate = ""
        Else

            Try
                If CDbl(modDate.Substring(6, 2)) <= 40 Then
                    cent = "20"
                End If
                tmpstr = modDate.Substring(0, 6) & cent & modDate.Substring(6)
            Catch ex As Exception
                tmpDate = "frmdialogIFS_convertIFSmodDate error 1 for " & modDate & vbCrLf & Err.Number.ToString & " " & Err.Description
                DebugPrint(tmpDate, True)
                tmpstr = modDate
            End Try



            Try
                ' IsDate follows the current culture, so in a day-first culture a month-first
                ' string may not parse and the Format branch is used instead.
                If IsDate(tmpstr) Then
                    tmpDate = CStr(CSng(CDate(tmpstr).ToOADate))
                Else
                    tmpDate = Format(tmpstr, fGetDateFormatString(Now.ToShortDateString))
                End If
            Catch
                tmpDate = "frmdialogIFS_convertIFSmodDate error 2 for " & modDate & vbCrLf & Err.Number.ToString & " " & Err.Description
                DebugPrint(tmpDate, True)
                tmpDate = modDate
            End Try
        End If

        Return tmpDate
    End Function
    ''' <summary>
    ''' Derives a short-date pattern by splitting today's short date on its first non-digit
    ''' character and matching each field against today's day, month or year. With today as
    ''' 3/15/2024, the fields 3, 15 and 2024 match month, day and year, giving "mm/dd/yyyy".
    ''' </summary>
    Private Function fGetDateFormatString(ByVal cSeparator As String) As String

        Dim cLocaleShortDate As String
        Dim cCurrShort As String
        Dim cFormatString As String
        Dim cCurrThis As String
        Dim iPos As Integer
        Dim iCtr As Integer
        Dim iThisVal As Integer
        Dim iMonth As Integer
        Dim iDate As Integer
        Dim iNow As Integer
        Dim iMonNow As Integer
        Dim iDateNow As Integer
        Dim iYearNow As Integer
        Dim cYys As String
        Dim iYy As Integer
        Dim iDateYY As Integer


        cLocaleShortDate = Format(CStr(Now), "Short Date")

        cCurrShort = cLocaleShortDate

        ' Determine the separator used by the system
        For iCtr = 1 To 5
            ' The separator is the first non-digit among the first five characters, such as "/" in
            ' "3/15/2024" or "." in "15.03.2024".
            cSeparator = Mid(cLocaleShortDate, iCtr, 1)
            If Not IsNumeric(cSeparator) Then
                Exit For
            End If
        Next

        ' Use this separator to determine the 4 digit year
        ' date
        iPos = InStr(1, cCurrShort, cSeparator)
        iThisVal = Val(Strings.Left(cLocaleShortDate, iPos - 1))

        cCurrShort = Mid(cCurrShort, iPos + 1)

        ' Determine the month position
        iPos = InStr(1, cCurrShort, cSeparator)
        ' iMonth holds the second field and iDate the third, whatever they mean; the Select blocks
        ' below decide their roles.
        cCurrThis = Mid(cCurrShort, 1, iPos - 1)

        If IsNumeric(cCurrThis) Then
            iMonth = Val(Mid(cCurrShort, 1, iPos - 1))
        Else
            iMonth = Month(cLocaleShortDate)
        End If
        cCurrShort = Mid(cCurrShort, iPos + 1)

        ' Get the day of the month value

        iDate = Val(Mid(cCurrShort, 1))

        ' Get today's Dates for comparison purposes

        iDateNow = Microsoft.VisualBasic.DateAndTime.Day(cLocaleShortDate)
        iMonNow = Month(cLocaleShortDate)
        iYearNow = Year(cLocaleShortDate)
        cYys = CStr(iYearNow)
        iYy = Val(Strings.Left(cLocaleShortDate, iPos - 1))
        ' A two-digit year field such as 24 matches iDateYY and is still written as "yyyy".
        iDateYY = Val(Strings.Right(cYys, 2))

        ' Set up the dates in the proper format

        Select Case iThisVal
            ' A field that matches none of the cases adds nothing to the pattern.
            Case iDateNow
                fGetDateFormatString = "dd" & cSeparator
            Case iMonNow
                fGetDateFormatString = "mm" & cSeparator
            Case iDateYY, iYearNow
                fGetDateFormatString = "yyyy" & cSeparator
        End Select

        Select Case iMonth
            Case iDateNow
                fGetDateFormatString = fGetDateFormatString & "dd" & cSeparator
            Case iMonNow
                fGetDateFormatString = fGetDateFormatString & "mm" & cSeparator
            Case iDateYY, iYearNow
                fGetDateFormatString = fGetDateFormatString & "yyyy" & cSeparator
        End Select

        Select Case iDate
            Case iDateNow
                fGetDateFormatString = fGetDateFormatString & "dd"
            Case iMonNow
                fGetDateFormatString = fGetDateFormatString & "mm"
            Case iDateYY, iYearNow
                fGetDateFormatString = fGetDateFormatString & "yyyy"
        End Select

    End Function
    ''' <summary>
    ''' Takes the pattern out of a description ending in "(*.ext)": "CSV files (*.csv)" gives
    ''' ".csv", the text from the dot after the asterisk up to the closing parenthesis. A
    ''' description without that form, or one whose pattern is "*.*", gives Nothing.
    ''' </summary>
    Private Function GetTypeExt(ByVal filter As String) As String
        Dim Pos As Integer
        Dim ext As String

        Pos = InStr(filter, " (*.")
        If Pos > 0 And Strings.Right(filter, 1) = ")" Then
            ext = Mid(filter, Pos + 3)
            ext = Strings.Left(ext, Len(ext) - 1)
        Else
            ext = vbNullString
        End If

        If ext <> ".*" Then
            GetTypeExt = ext
        End If
    End Function
    ''' <summary>
    ''' Shows bytes as kilobytes with a minimum of 1 KB: "0000001536" is 1.5, rounded to 2 KB, and
    ''' 100 bytes shows as 1 KB. An empty size, as folders have, returns Nothing.
    ''' </summary>
    Private Function formatSize(ByVal sSize As String) As String
        Dim ivalue As Long

        If lenb(sSize) = 0 Then
            Exit Function
        End If

        ' The string is converted to a number for the division, and storing it in a Long rounds
        ' the result.
        ivalue = sSize / 1024

        If ivalue < 1 Then ivalue = 1

        formatSize = Format(ivalue, "#,###,###,##0 KB")

    End Function

    ''' <summary>
    ''' Rebuilds the breadcrumb combo with the system name first and then one item per path segment,
    ''' using image 2 for the last segment and 1 for the others. "/home/user" gives the system name,
    ''' "home" and "user"; the root gives only the system name.
    ''' </summary>
    Public Sub UpdateCboSaveIn()
        Dim getDepth As Integer
        Dim data As Object
        Dim i As Short
        Dim StrTmp As String
        Dim dir As String

        icboSaveIn.Items.Clear()
        icboSaveIn.Items.Add(New ComboBoxExItem(tmpConnection.SystemName, 0, 0))

        dir = FullIFSpath
        getDepth = 0
        data = Strings.Split(dir, "/")
        For i = 1 To UBound(data)
            If data(i) <> "" Then
                StrTmp = data(i)
                Dim Image As Short = If(i = UBound(data), 2, 1)
                icboSaveIn.Items.Add(New ComboBoxExItem(StrTmp, Image, i))
            End If
        Next i
        'Set the initial view
        icboSaveIn.Text = icboSaveIn.Items(icboSaveIn.Items.Count - 1).ToString

    End Sub

    ''' <summary>
    ''' Fills cboPCFmt from the dialog's filter, a "|" separated list of description and pattern
    ''' pairs, and keeps each pattern in filter() at its description's index. The entry whose index
    ''' equals safeUbound(filters) - 1 gets "*.*" instead of its own pattern.
    ''' </summary>
    Private Sub loadPCformat()
        Dim idx As Integer
        Dim i As Integer
        Dim cls As String
        Dim ext As String
        Dim filters As Object

        Me.cboPCFmt.Items.Clear()

        ' extract the list into an array
        Dim sFilter As String = mvarDialogIFS.filter
        filters = Split(sFilter, "|")


        For i = 0 To safeUbound(filters) - 1 Step 2
            If lenb(filters(i)) > 0 Then
                cls = filters(i)
                If i = safeUbound(filters) - 1 Then
                    ext = "*.*"
                Else
                    ext = filters(i + 1)
                End If
                idx = Me.cboPCFmt.Items.Add(cls)
                ReDim Preserve filter(idx)
                filter(idx) = ext
            End If
        Next i

        ' ShowAllFiles adds an extra "All Files (*.*)" entry at the end.
        If mvarDialogIFS.ShowAllFiles Then
            idx = cboPCFmt.Items.Add("All Files (*.*)")
            ReDim Preserve filter(idx)
            filter(idx) = "*.*"
        End If


        ' FilterIndex is 1-based. Zero or an index beyond the list is ignored, and the fallback
        ' below then picks the entry at safeUbound(filter) - 1.
        If mvarDialogIFS.FilterIndex > 0 Then
            If mvarDialogIFS.FilterIndex <= safeUbound(filter) Then
                cboPCFmt.SelectedIndex = mvarDialogIFS.FilterIndex - 1
            End If
        End If
        If cboPCFmt.SelectedIndex = -1 Then
            cboPCFmt.SelectedIndex = safeUbound(filter) - 1
        End If


    End Sub
    ''' <summary>
    ''' Clears the list, refreshes the breadcrumb and then lists FullIFSpath. In repository mode the
    ''' folder is read at once and loadIFSlist runs right away; otherwise the connection is asked
    ''' for the listing, tagged with this form's handle, and the rows are built when GotIFSItem
    ''' delivers the end marker.
    ''' </summary>
    Public Sub LoadIFS()
        Dim dirlist As ListViewItem
        Dim ITmSize As String
        Dim ITmType As String
        Dim sortkeytype As String
        Dim ITmMod As String
        Dim sortkeyMod As String
        Dim Folder As String
        Dim tmpstr As String
        Dim qq As Integer
        Dim strbox As String
        Dim tmp As String
        Dim mergeLim As Object
        Dim bFound As Boolean
        Dim bDefaultLib As Boolean
        Dim bFolde As Boolean
        Dim bLstLib As Boolean
        Dim strStart As String
        Dim strMsg As String

        Cursor.Current = Cursors.WaitCursor

        StatusLabel1.Text = "Retrieving - " & FullIFSpath

        lvwIFS.Items.Clear()

        Call UpdateCboSaveIn()

        Dim Files As Object

        If tmpConnection Is Nothing Then
            strMsg = "frmDialogIFS can't Load IFS - tmpConnection is nothing"
            DebugPrint(strMsg, True)
            Exit Sub
        End If

        ' Slot 0 stays unused on both paths, because loadIFSlist and InnerGotIFSItem start at
        ' index 1.
        ReDim ifsList(0)
        If tmpConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.repository And tmpConnection.SwsRepository IsNot Nothing Then
            Dim retVal As Boolean = tmpConnection.SwsRepository.LoadChildren(FullIFSpath, "")
            If retVal Then
                Dim i As Integer = 0
                ' Sized to the count, so the entries fill indexes 1 to Count.
                ReDim ifsList(tmpConnection.SwsRepository.CurrentFolderContents.Count)

                Dim cont As FolderContentStruct
                For Each cont In tmpConnection.SwsRepository.CurrentFolderContents
                    i += 1
                    ifsList(i).fileName = cont.text
                    If cont.cls = "folder" Then
                        ifsList(i).type = "Directory"
                    Else
                        ifsList(i).type = "File"
                    End If
                    ifsList(i).size = 0
                    ' lastModified is milliseconds since 1970-01-01 UTC. It is shifted back six
                    ' hours and written as "MM/dd/yy HH:mm" in the invariant culture, the layout
                    ' convertIFSmodDate reads; a value of 0 gives "12/31/69 18:00".
                    Dim lastModified As Object = CDbl(cont.lastModified)
                    Dim modDate As Object
                    Dim epochDate As New DateTime(1970, 1, 1, 0, 0, 0, 0, DateTimeKind.Utc)
                    epochDate = epochDate.AddMilliseconds(lastModified)
                    modDate = epochDate.AddHours(-6)
                    ifsList(i).modtime = CDate(modDate).ToString("MM/dd/yy HH:mm", System.Globalization.CultureInfo.InvariantCulture)     'Trying to make the lastmodified value match IFS. day->strGetChildrenResponse
                Next

                Call loadIFSlist()
            Else
                strMsg = "frmDialogIFS.LoadIFS - LoadChildren Failed"
                DebugPrint(strMsg, True)
            End If
        Else
            'Retrun only directorys (prevents the need to get all files so we don't waste time on them since they won't display anyway)
            If directoryOnly Then
                tmpConnection.GetIFSItems(SEQUELconnection.IFSListType.IFS_DIR, FullIFSpath, Me.Handle.ToInt32)
            Else
                tmpConnection.GetIFSItems(SEQUELconnection.IFSListType.IFS_SOCKET, FullIFSpath, Me.Handle.ToInt32)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Asks whether to replace when the name box matches a listed file, comparing
    ''' case-insensitively and skipping folders. Returns False only when the answer is No or Cancel,
    ''' and True when there is no match.
    ''' </summary>
    Public Function CheckforExistingFile() As Boolean
        Dim myitem As ListViewItem
        Dim extbuf As Object
        Dim libnames As Object
        Dim bFound As Boolean
        Dim ObjName As String

        CheckforExistingFile = True

        ObjName = UCase(txtFileName.Text)

        For Each myitem In lvwIFS.Items
            If myitem.SubItems.Item(11).Text <> "Directory" Then
                If UCase(myitem.Text) = ObjName Then
                    Dim response As MsgBoxResult
                    response = modCommon.safeMsgBox("Do you want to replace the existing " + ObjName + "?", _
                               MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "", _
                               Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
                    If response = MsgBoxResult.No Or response = MsgBoxResult.Cancel Then
                        CheckforExistingFile = False
                    End If
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Selecting an earlier breadcrumb item rebuilds the path from item 1 up to it: with
    ''' "/home/user/data" shown, index 1 gives "/home" and index 0, the system name, gives "/". The
    ''' last item is the current folder, so selecting it reloads nothing.
    ''' </summary>
    Private Sub icboSaveIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icboSaveIn.SelectedIndexChanged
        Dim NewDir As String
        Dim data As Object
        Dim i As Short

        NewDir = ""

        If icboSaveIn.SelectedIndex = icboSaveIn.Items.Count - 1 Then Return

        For i = 1 To icboSaveIn.SelectedIndex
            NewDir = NewDir & "/" & icboSaveIn.Items.Item(i).Text
        Next i

        If NewDir = vbNullString Then NewDir = "/"

        If mvarDialogIFS.RepositoryOnly Then
            If InStr(1, NewDir, repositoryPath) = 0 Then
                FullIFSpath = repositoryPath
            Else
                FullIFSpath = NewDir
            End If
        Else
            FullIFSpath = NewDir
        End If

        LoadIFS()

    End Sub

    ''' <summary>
    ''' Write-only entry point: assigning the settings object loads the form from it at once.
    ''' </summary>
    Public WriteOnly Property tmpDialog() As SEQUELdialogIFS
        Set(ByVal Value As SEQUELdialogIFS)

            mvarDialogIFS = Value
            loadform()

        End Set
    End Property
    ''' <summary>
    ''' Copies the list selection into the name box. One file gives its name; several give a ";"
    ''' list that keeps the order of names already typed, appends new ones and drops names no longer
    ''' selected. With "b.csv;a.csv" typed and a, b and c selected, the box becomes
    ''' "b.csv;a.csv;c.csv".
    ''' </summary>
    Private Sub checkSelectedObjects()
        Dim ii As System.Windows.Forms.ListViewItem
        Dim tmp As Integer
        Dim firstFile As String
        Dim files() As String
        Dim LibName As String
        Dim newTxt As Object
        Dim indx, i As Integer
        Dim fnd As Boolean
        Dim objName As String
        Dim type As String


        For Each ii In Me.lvwIFS.Items
            If ii.Selected Then
                ' A selected folder empties the box; a file selected along with it still refills
                ' the box below.
                If ii.SubItems.Item(11).Text = "Directory" Then
                    Me.txtFileName.Text = vbNullString
                Else
                    ReDim Preserve files(tmp)
                    files(tmp) = ii.Text

                    type = ii.SubItems.Item(2).Text
                    tmp += 1
                End If
            End If
        Next

        Select Case tmp
            Case 0 : ' do nothing
            Case 1 : firstFile = files(0)
                Me.txtFileName.Text = firstFile
            Case Else
                newTxt = Strings.Split(txtFileName.Text, ";")
                If IsArray(newTxt) Then
                    For indx = 0 To UBound(newTxt)
                        fnd = False
                        For i = 0 To UBound(files)
                            If StrComp(newTxt(indx), files(i)) = 0 Then
                                files(i) = ""
                                fnd = True
                                If LibName <> "" Then LibName = LibName & ";"
                                LibName = LibName & newTxt(indx)
                            End If
                        Next i
                    Next indx
                End If
                For i = 0 To UBound(files)
                    If files(i) <> "" Then
                        If LibName <> "" Then LibName = LibName & ";"
                        LibName = LibName & files(i)
                    End If
                Next i

                Me.txtFileName.Text = LibName
        End Select

    End Sub
    ''' <summary>
    ''' Restores what SaveFormPreference stored, "width,height,view" with sizes in twips. A size at
    ''' or beyond the primary screen's bounds maximizes the window instead, and a missing key or bad
    ''' value is ignored.
    ''' </summary>
    Public Function GetFormPreference() As String

        Dim tmpstr As String
        Dim Received As Object
        Dim Position As Object


        Try
            Using prefKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SYNEZA ViewPoint\General", False)
                tmpstr = CType(prefKey.GetValue("IFSdialog"), String)
            End Using

            If tmpstr = vbNullString Then tmpstr = ""

            If Len(tmpstr) > 0 Then
                Position = Split(tmpstr, ",")

                Dim lft As Integer = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(CDbl(Position(0))))
                Dim tp As Integer = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsY(CDbl(Position(1))))

                'This is to catch when the view scheme changes and causes the monitor size to be smaller (vista basic screen resolution option)
                If tp >= Screen.PrimaryScreen.Bounds.Height OrElse lft >= Screen.PrimaryScreen.Bounds.Width Then
                    WindowState = FormWindowState.Maximized
                Else
                    Me.Width = lft
                    Me.Height = tp

                    ' 2 selects List and 3 selects Details, the codes SaveFormPreference writes;
                    ' any other value leaves the current view.
                    Select Case Position(2)
                        Case "2"
                            Me.lvwIFS.View = View.List
                            Me._chkView_0.Checked = True
                            Me._chkView_1.Checked = False
                        Case "3"
                            Me.lvwIFS.View = View.Details
                            Me._chkView_0.Checked = False
                            Me._chkView_1.Checked = True
                    End Select
                End If

            End If
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Writes width and height in twips plus a view code. At 96 DPI a 600 by 400 form in Details
    ''' view gives " 9000, 6000,3", with the leading spaces coming from Str. If the key does not
    ''' exist, OpenSubKey returns Nothing and the failure is logged.
    ''' </summary>
    Public Sub SaveFormPreference()
        Dim strvalue As String
        Dim view_pref As String

        Select Case Me.lvwIFS.View
            Case View.List : view_pref = "2"
            Case View.Details : view_pref = "3"
        End Select

        strvalue = Conversion.Str(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(Me.Width)) & "," & _
                   Conversion.Str(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(Me.Height)) & "," & view_pref

        Try
            Using prefKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SYNEZA ViewPoint\General", True)
                prefKey.SetValue("IFSdialog", strvalue)
            End Using
        Catch ex As Exception
            Dim errMsg As String = "SaveFormPreference failed for IFSdialog"
            DebugPrint(errMsg, True)
        End Try

    End Sub
    ''' <summary>
    ''' Tests existence with a host copy command that names the same object as source and target; a
    ''' return code of 0 counts as existing. Single quotes are doubled, so "/a/o'b" is sent as
    ''' '/a/o''b'.
    ''' </summary>
    Private Function chkIFSobjectExists(ByRef objName As String) As Boolean
        Dim winCmd As String
        Dim retcode As Short
        Dim quotedName As String

        'Test if the item exists
        quotedName = Replace(objName, "'", "''")
        winCmd = "cpy OBJ('" & quotedName & "') toobj('" & quotedName & "')"
        retcode = tmpConnection.RunAS400Command(winCmd, False)
        If retcode = 0 Then
            chkIFSobjectExists = True
        Else
            chkIFSobjectExists = False
        End If
    End Function
    ''' <summary>
    ''' Treats the path as a directory when changing the current directory to it returns 0; quotes
    ''' are doubled as in chkIFSobjectExists.
    ''' </summary>
    Private Function chkIFSobjectIsDir(ByRef objName As String) As Boolean
        Dim winCmd As String
        Dim retcode As Short

        winCmd = "chgcurdir dir('" & Replace(objName, "'", "''") & "') "
        retcode = tmpConnection.RunAS400Command(winCmd, False)
        If retcode = 0 Then
            chkIFSobjectIsDir = True
        Else
            chkIFSobjectIsDir = False
        End If
    End Function
    ''' <summary>
    ''' In modes other than open, forces the name to the selected format's extension: "report"
    ''' becomes "report.csv", and "report.old.txt" also becomes "report.csv" because everything from
    ''' the first dot is replaced. A format containing "*.*" leaves the name alone.
    ''' </summary>
    Private Sub checkFileExtension()
        If mvarDialogIFS.Mode = SEQUELdialog.enum_dspMode.dlgOpen Then Exit Sub
        If Trim(Me.txtFileName.Text) <> "" Then
            If InStr(cboPCFmt.Text, "*.*") = 0 Then
                Dim FileType As String
                FileType = GetTypeExt(cboPCFmt.Text)
                If InStr(txtFileName.Text, ".") = 0 Then
                    Me.txtFileName.Text = Trim(Me.txtFileName.Text) & FileType
                Else
                    Me.txtFileName.Text = Strings.Left(Me.txtFileName.Text, InStr(Me.txtFileName.Text, ".") - 1) & FileType
                End If
            End If
        End If
    End Sub

    Private Sub lvwIFS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwIFS.SelectedIndexChanged
        checkSelectedObjects()
    End Sub

    ''' <summary>
    ''' Layout is recalculated on every resize, including the size change made by GetFormPreference.
    ''' </summary>
    Private Sub frmdialogIFS_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        AdjustControls()
    End Sub
    ''' <summary>
    ''' Positions the library row, list panel and description box. Nothing happens until the
    ''' settings object is assigned, because the layout depends on its mode flags.
    ''' </summary>
    Private Sub AdjustControls()
        Dim tmpMsg As String
        Try
            If mvarDialogIFS Is Nothing = False Then

                tmpMsg = "frmdailogIFS.AdjustControls"
                DebugPrint(tmpMsg, True)
                tmpMsg = "frmdailogIFS.AdjustControls RepositoryOnly = " & mvarDialogIFS.RepositoryOnly
                DebugPrint(tmpMsg, True)
                tmpMsg = "frmdailogIFS.AdjustControls mvarDialogIFS.dlgConnection.DftChgDft = " & mvarDialogIFS.dlgConnection.DftChgDft
                DebugPrint(tmpMsg, True)

                ' The library box appears only in a repository-only save with DftChgDft on. The
                ' list panel then starts 10 pixels below it, otherwise 10 pixels from the top.
                If mvarDialogIFS.RepositoryOnly And mvarDialogIFS.dlgConnection.DftChgDft And mvarDialogIFS.Mode = SEQUELdialog.enum_dspMode.dlgSave Then
                    tmpMsg = "frmdailogIFS.AdjustControls - Show Library"
                    DebugPrint(tmpMsg, True)
                    lblLibrary.Visible = True
                    cboLibrary.Visible = True

                    pnlIFS.Top = cboLibrary.Top + cboLibrary.Height + 10
                Else
                    tmpMsg = "frmdailogIFS.AdjustControls - Hide Library"
                    DebugPrint(tmpMsg, True)
                    lblLibrary.Visible = False
                    cboLibrary.Visible = False
                    pnlIFS.Top = 10
                End If

                pnlIFS.Width = Me.Width - 10
                pnlIFS.Height = Me.ClientSize.Height - pnlIFS.Top

                If mvarDialogIFS.RepositoryOnly Then
                    If mvarDialogIFS.Mode = SEQUELdialog.enum_dspMode.dlgOpen Then
                        txtFileDescription.Visible = False
                        lblDescription.Visible = False
                    Else
                        txtFileDescription.Visible = True
                        txtFileDescription.Width = txtFileName.Width
                        lblDescription.Visible = True

                        ' Reduces to txtFileDescription.Top - pnlIFS.Top, so the panel ends where
                        ' the description box begins.
                        pnlIFS.Height = Me.ClientSize.Height - (ClientSize.Height - txtFileDescription.Top) - pnlIFS.Top
                    End If
                End If

                cboPublicAut.Width = txtFileName.Width
            End If
        Catch ex As Exception
            tmpMsg = "Error in frmDialogIFS.AdjustControls"
            DebugPrint(tmpMsg, True)
            tmpMsg = ex.Message
            DebugPrint(tmpMsg, True)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the library list only once, on the first drop-down while the box is still empty; the
    ''' names come back through GotLibrary.
    ''' </summary>
    Private Sub cboLibrary_DropDown(sender As Object, e As System.EventArgs) Handles cboLibrary.DropDown
        If gotLibraries = False Then
            If cboLibrary.Items.Count = 0 Then
                Cursor.Current = Cursors.WaitCursor
                Me.cboLibrary.Items.Clear()
                tmpConnection.GetLibraries("*ALL", 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike GotIFSItem, no EventTarget check is made, so every library name raised by this
    ''' connection is added to the box.
    ''' </summary>
    Private Sub ActiveConnection_GotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer) Handles tmpConnection.GotLibrary

        If Me.InvokeRequired Then
            Invoke(New GotLibraryDelegate(AddressOf InnerGotLibrary), New Object() {LibraryName, EventTarget})
        Else
            InnerGotLibrary(LibraryName, EventTarget)
        End If
    End Sub
    Private Sub InnerGotLibrary(ByRef LibraryName As String, ByRef EventTarget As Integer)

        ' An empty name is the end marker: the cursor is restored and later drop-downs do not
        ' fetch again.
        If LibraryName <> vbNullString Then
            Me.cboLibrary.Items.Add(LibraryName)
        Else
            'Done getting libraries
            Cursor.Current = Cursors.Default
            gotLibraries = True
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when the typed library exists. Otherwise it selects the text,
    ''' focuses the box and returns the message that objectSelected shows.
    ''' </summary>
    Private Function ValidateLibrary() As String
        ValidateLibrary = ""
        If DoesLibraryExistOnSystem(cboLibrary.Text) = False Then
            cboLibrary.SelectAll()
            cboLibrary.Focus()
            ValidateLibrary = "You must enter a valid library name - " & cboLibrary.Text & " does not exist."
        End If
    End Function

    ''' <summary>
    ''' Asks the host with CHKOBJ whether a library of that name exists; a zero return counts as
    ''' found.
    ''' </summary>
    Private Function DoesLibraryExistOnSystem(ByVal library As String) As Boolean

        Dim winCmd As String
        Dim retcode As Short

        'a library name cannot contain characters that end the command parameter
        If InStr(library, "(") > 0 Or InStr(library, ")") > 0 Or InStr(library, "'") > 0 Then
            Return False
        End If

        winCmd = "CHKOBJ OBJ(" & modCommon.Ucase400(library) & ") OBJTYPE(*LIB) AUT(*NONE)"
        retcode = tmpConnection.RunAS400Command(winCmd, False)
        If retcode = 0 Then
            'using the CHKOBJ CL - it will return 0 if found else 255
            DoesLibraryExistOnSystem = True
        Else
            DoesLibraryExistOnSystem = False
        End If

    End Function

    Private Sub chkView_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _chkView_1.CheckedChanged, _chkView_0.CheckedChanged
        ' Unchecking the other box inside this handler raises the handler again, and the static
        ' flag makes that nested call return at once. The two boxes then act as a pair: List when
        ' the first is checked, Details otherwise.
        Static chkView_CheckedChanged_DoWork As Boolean
        If chkView_CheckedChanged_DoWork Then Return
        chkView_CheckedChanged_DoWork = True

        If sender Is Me._chkView_0 Then
            If Me._chkView_0.Checked Then Me._chkView_1.Checked = False
        Else
            If Me._chkView_1.Checked Then Me._chkView_0.Checked = False
        End If

        If Me._chkView_0.Checked Then
            Me.lvwIFS.View = View.List
        Else
            Me.lvwIFS.View = View.Details
        End If

        chkView_CheckedChanged_DoWork = False
    End Sub

    Private Sub txtFileName_LostFocus(sender As Object, e As System.EventArgs) Handles txtFileName.LostFocus

        'This will match the file description entry to the file name entry if
        'the name gets changed after the focus has left the file name entry.
        If txtFileDescription.Text = "" Then
            txtFileDescription.Text = txtFileName.Text
        End If


    End Sub
    ''' <summary>
    ''' Picks the authority to show: the dialog's value, or the connection's default when that is
    ''' empty, matched exactly and case-sensitively against the list. With no match the box keeps
    ''' index 1, "*USE".
    ''' </summary>
    Private Sub setupPublicAuthority()
        Dim i As Short

        If objPublicAuthority = "" Then
            objPublicAuthority = tmpConnection.DftPubAut
        End If
        cboPublicAut.SelectedIndex = 1
        For i = 0 To cboPublicAut.Items.Count - 1
            If StrComp(Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(cboPublicAut, i), objPublicAuthority, vbBinaryCompare) = 0 Then
                cboPublicAut.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Opens the new-folder form with the current path relative to the repository root, so
    ''' "/PRODLIB/swi/repository/reports" gives "/reports". Unless that form is cancelled, the
    ''' dialog moves into the new folder and reloads.
    ''' </summary>
    Private Sub buttonAddNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddNewFolder.Click
        Dim newFolderForm As SEQUELnewRepoFolder
        newFolderForm = tmpConnection.SEQUELnewRepoFolder()
        newFolderForm.FolderPath = Me.FullIFSpath.Replace(repositoryPath, "")
        newFolderForm.flags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_NewFolder
        newFolderForm.ShowForm(0, True)
        If newFolderForm.Cancelled Then Exit Sub

        ' Empties the root first so the new path gets a single leading slash.
        If Me.FullIFSpath = "/" Then Me.FullIFSpath = Nothing
        Me.FullIFSpath = FullIFSpath & "/" & newFolderForm.newFolder
        LoadIFS()
        newFolderForm = Nothing

    End Sub

  
    ''' <summary>
    ''' Compares rows through their hidden sort-key subitems, so the visible columns 0 to 3 sort by
    ''' keys 4 to 7, folder prefix included.
    ''' </summary>
    Public Class listViewSorter
        'this sets up sorting based on the column headers at the top of the list view
        Implements IComparer
        Private col As Integer
        Private mvarSortAsc As Boolean = True

        ''' <summary>
        ''' This is to set up sorting based on the column headers
        ''' </summary>
        ''' <param name="lvw"></param>
        ''' <param name="column"></param>
        ''' <param name="sortDir">0=toggle dir 1=force ascending -1=force decending</param>
        ''' <remarks></remarks>
        Sub New(ByRef lvw As ListView, ByVal column As Integer, Optional ByVal sortDir As Integer = 0)
            Dim lvwHeader As System.Windows.Forms.ColumnHeader
            Dim lvwCol As ColumnHeader

            ' With sortDir 0 the direction toggles on the clicked header's arrow key: "sortasc"
            ' becomes descending and anything else ascending. Arrows on all other headers are
            ' cleared, so switching columns starts ascending.
            lvwHeader = lvw.Columns(column)
            col = lvwHeader.Index

            Select Case sortDir
                Case 0
                    If lvwHeader.ImageKey = "sortasc" Then
                        lvwHeader.ImageKey = "sortdesc"
                        mvarSortAsc = False
                    Else
                        lvwHeader.ImageKey = "sortasc"
                        mvarSortAsc = True
                    End If
                Case Is > 0
                    lvwHeader.ImageKey = "sortasc"
                    mvarSortAsc = True
                Case Is < 0
                    lvwHeader.ImageKey = "sortdesc"
                    mvarSortAsc = False
            End Select

            For Each lvwCol In lvw.Columns
                If lvwCol.Index = column Then
                Else
                    lvwCol.ImageKey = Nothing

                End If
            Next

        End Sub

        ''' <summary>
        ''' Returns 0, meaning equal, for rows with fewer than four subitems, for columns beyond 3
        ''' and whenever an error is raised. Descending order is produced by swapping the arguments.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                Dim ItemX As ListViewItem = CType(x, ListViewItem)
                Dim ItemY As ListViewItem = CType(y, ListViewItem)

                'do not sort if the listview column count is less than 4 (at least)
                If ItemX.SubItems.Count < 4 Or ItemY.SubItems.Count < 4 Then Exit Try
                Select Case col
                    'for the columns, since they could have been moved around, I need to access them
                    'by their key values which were set in the calling ListView routines for datagrid
                    Case 0
                        If mvarSortAsc Then
                            Compare = String.Compare(ItemX.SubItems(4).Text, ItemY.SubItems(4).Text)
                        Else
                            Compare = String.Compare(ItemY.SubItems(4).Text, ItemX.SubItems(4).Text)
                        End If
                    Case 1
                        If mvarSortAsc Then
                            Compare = String.Compare(ItemX.SubItems(5).Text, ItemY.SubItems(5).Text)
                        Else
                            Compare = String.Compare(ItemY.SubItems(5).Text, ItemX.SubItems(5).Text)
                        End If
                    Case 2
                        If mvarSortAsc Then
                            Compare = String.Compare(ItemX.SubItems(6).Text, ItemY.SubItems(6).Text)
                        Else
                            Compare = String.Compare(ItemY.SubItems(6).Text, ItemX.SubItems(6).Text)
                        End If
                    Case 3
                        If mvarSortAsc Then
                            Compare = String.Compare(ItemX.SubItems(7).Text, ItemY.SubItems(7).Text)
                        Else
                            Compare = String.Compare(ItemY.SubItems(7).Text, ItemX.SubItems(7).Text)
                        End If
                End Select
            Catch
                'do nothing
            End Try
        End Function
    End Class

#Region "invokation classes"
    ''' <summary>
    ''' These signatures match the connection's events, so Invoke can forward the same arguments to
    ''' InnerGotIFSItem and InnerGotLibrary.
    ''' </summary>
    Private Delegate Sub GotIFSItemDelegate(ByRef IFSName As String, ByRef IFSType As String, ByRef IFSSize As Integer, ByRef IFSModDate As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)
#End Region

End Class
End Namespace
