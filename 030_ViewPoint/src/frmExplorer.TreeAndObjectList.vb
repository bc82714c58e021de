' Drives the explorer's tree of systems and libraries and its object list. Tree clicks pick a
' system or library, and openLibrary or GetObjects turns the txtView text and ViewFilter into a
' name filter, clears lvwObjects and asks ActiveConnection.GetAS400objects for that library's
' objects. The object list is not filled here. GettingObjectsFlag is set before each fetch and is
' not cleared in this file. Each of the two loaders keeps Static copies of the last system,
' library and filter, so repeating the same request while the flag is set exits early. Column tags
' set up by initializeListViewColumns decide which columns the width handlers keep hidden, and
' dragging an object out of the list writes a temporary file for the drop.
Option Strict Off
Option Explicit On

Imports SEQUEL.Data
Imports System.Runtime.InteropServices
Imports SEQUEL.Common.Utilities
Imports ViewPoint.modCommon
Imports SEQUEL.Data.DrillDown

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form
    ' All AS/400 Variables for the Object Explorer
#Region "Events"

    ''' <summary>
    ''' A left click on a root (system) node only disables toolbar options, and only when it is not
    ''' the current system. A left click on the selected library node reloads its objects. A right
    ''' click selects the node itself, loads it if it is a library, and then shows the filter menu
    ''' for a system or the no-object popup for a library.
    ''' </summary>
    Private Sub tvwAS400_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvwAS400.NodeMouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If e.Node.Parent Is Nothing Then
                ' existingSystems(selExistingSystem) is the current system name, so clicking that
                ' same root again leaves the toolbar as it is.
                If e.Node.Text <> existingSystems(selExistingSystem) Then
                    DisableToolbarOptions()
                End If
            Else
                ' LibraryNode must be set before openLibrary runs, because openLibrary takes the
                ' library name and tree position from it.
                If e.Node.IsSelected Then
                    DisableToolbarOptions()
                    LibraryNode = e.Node

                    openLibrary()
                End If
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then         'Show Contextmenu
            ' A right click does not move the TreeView selection by itself, so the node is
            ' selected here, and a library node is then loaded just as on a left click.
            If e.Node.IsSelected = False Then
                tvwAS400.SelectedNode = e.Node
                If Not e.Node.Parent Is Nothing Then
                    If e.Node.IsSelected Then
                        LibraryNode = e.Node
                        openLibrary()
                    End If
                End If
            End If
            ' For a system node, make it current and clear LibraryNode so no library stays
            ' targeted. The filter menu entry matching the node's Tag is then ticked, so a system
            ' node must carry a Tag or the ToString call raises.
            If e.Node.Parent Is Nothing Then
                setCurrentSystem(e.Node.Text, True)
                LibraryNode = Nothing
                checkLibraryFilter(e.Node.Tag.ToString)
                cmsLibraryFilter.Show(tvwAS400, e.X, e.Y)
            Else
                ' Paste is offered only when the first cut/copy entry has a library name; the
                ' clicked library's name travels to the paste handler in cmsLibraryPaste.Tag.
                If Len(CutCopyFromList(0).objLib) > 0 Then
                    cmsNoObjectPopup.Items.Item("cmsLibraryPaste").Enabled = True
                    cmsLibraryPaste.Tag = e.Node.Text
                Else
                    cmsNoObjectPopup.Items.Item("cmsLibraryPaste").Enabled = False
                End If
                cmsNoObjectPopup.Show(tvwAS400, e.X, e.Y)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ticks every menu item whose text equals fName by case-sensitive binary compare and unticks
    ''' the rest. For example, fName "ALL" with items "All" and "ALL" ticks only "ALL", and a name
    ''' matching no item leaves nothing ticked.
    ''' </summary>
    Private Sub checkLibraryFilter(ByVal fName As String)
        Dim loc_MenuItem As ToolStripMenuItem
        For Each loc_MenuItem In cmsLibraryFilter.Items
            If StrComp(fName, loc_MenuItem.Text, vbBinaryCompare) = 0 Then
                loc_MenuItem.Checked = True
            Else
                loc_MenuItem.Checked = False
            End If
        Next
    End Sub
#End Region

#Region "Filters"
    ' Generic subroutine to open a library
    ' used by the mouse events & toolbar buttons
    Private Sub openLibrary()
        ' Static locals keep their values between calls: the system, library and filter of the
        ' last issued request, used by the duplicate-request check below.
        Static salLibrary_old As String
        Static salFilter_old As String
        Static salSystem_old As String
        Dim copyLibrary As String
        If Not LibraryNode Is Nothing Then
            copyLibrary = LibraryNode.Text
        End If
        ' From here on a failing statement is skipped and execution carries on with the next one,
        ' so later steps can run on partly set values.
        On Error Resume Next
        Dim locFilter As String
        Dim locSystem As String
        'Set the filter based on Viewpoint object type selected ;
        If InStr(txtView.Text, "*") > 0 Then
            locFilter = txtView.Text

        ElseIf ViewFilter <> "" And ViewFilter <> "***" Then
            locFilter = ViewFilter

        ElseIf txtView.Text <> "" Then
            locFilter = txtView.Text & "*"

        Else
            locFilter = ""
        End If
        locSystem = existingSystems(selExistingSystem)
        ' A call is skipped only while a fetch is flagged and system, library and filter all equal
        ' the last request; changing any one of the three reloads.
        If GettingObjectsFlag Then
            'Added round brackets aroung all the variables to compare. Otherwise causing error with comparing between variants and nothing values for variants
            If (salSystem_old = locSystem) And (salLibrary_old = copyLibrary) And (salFilter_old = locFilter) Then
                Exit Sub
            End If
        End If
        ' The old rows are cleared and the sorter is dropped, so the new rows stay in the order
        ' they are added until a column header is clicked again.
        lvwObjects.Items.Clear()
        lvwObjects.ListViewItemSorter = Nothing

        ' With no library node, copyLibrary was never set, so the message names no library.
        ' SystemNode still refers to the previous system here, because it is reassigned only after
        ' this check.
        If LibraryNode Is Nothing Then
            Dim Message As String = String.Format("Library {0} not found", copyLibrary)
            Dim Style As MsgBoxStyle = MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly
            Dim Title As String = ""
            Dim HelpKeyWord As Object = Nothing
            Dim Response As Object = Nothing
            Dim msgType As Enum_msgType = Enum_msgType.ErrorMsg
            safeMsgBox(Message, Style, Title, HelpKeyWord, Response, msgType)
            If SystemNode.FirstNode.ImageIndex = 6 Then
                SystemNode.Collapse() 'Collapse the system node
            End If
            CursorReset(False)
            Exit Sub
        Else
            ' Both the normal and the selected icon are set, so the library shows the open folder
            ' whether or not it is selected.
            LibraryNode.ImageIndex = imgIcons.icoopenfolder
            LibraryNode.SelectedImageIndex = LibraryNode.ImageIndex
        End If
        ' SystemNode follows the opened library's parent, so later code that reads SystemNode sees
        ' this library's system.
        SystemNode = LibraryNode.Parent
        ' The file menu is refreshed only when CheckActiveConnection reports True. A missing
        ' ActiveConnection still ends the call below, after the cursor is reset.
        If CheckActiveConnection() = True Then UpdateFileMenu("")

        If ActiveConnection Is Nothing Then
            CursorReset(False)
            Exit Sub
        End If
        UpdateStatus(String.Format("Retrieving objects from {0}", ActiveConnection.SystemName))
        CursorWait()
        ' Setting the flag before the request is what arms the duplicate check on later calls;
        ' this method never clears it.
        GettingObjectsFlag = True
        ActiveConnection.GetAS400objects(copyLibrary, locFilter, "*USRSPC", cboType.Tag, MyHandle + LibraryNode.Index)

        txtExplorerMessage.Visible = True
        txtExplorerMessage.Text = "Loading SEQUEL objects"
        ' The request is recorded only after it is issued. The early exits above leave the
        ' previous values, so a failed attempt does not block a retry.
        salFilter_old = locFilter
        salSystem_old = locSystem
        salLibrary_old = copyLibrary
        ' cboLibrary holds the active library name; the drag handler reads it when it builds the
        ' file for an object.
        cboLibrary.Text = copyLibrary
    End Sub

    ' Generic subroutine to get objects for a given system / library
    Private Sub GetObjects(ByRef library As String)
        ' These Statics are separate from openLibrary's, so a request made through one method does
        ' not suppress the same request made through the other.
        Static libLibrary As String
        Static libFilter As String
        Static libSystem As String
        Dim locSystem As String = existingSystems(selExistingSystem)
        Dim locFilter As String
        Dim SEQUELnode As System.Windows.Forms.TreeNode = Nothing
        Dim LibNode As System.Windows.Forms.TreeNode = Nothing
        Dim nodeAdded As Boolean

        On Error Resume Next

        'Set the filter based on Viewpoint object type selected
        If InStr(txtView.Text, "*") > 0 Then
            locFilter = txtView.Text

        ElseIf ViewFilter <> "" And ViewFilter <> "***" Then
            locFilter = ViewFilter

        ElseIf txtView.Text <> "" Then
            locFilter = txtView.Text & "*"

        Else
            locFilter = ""
        End If

        If GettingObjectsFlag Then
            If (libSystem = locSystem) And (libLibrary = library) And (libFilter = locFilter) Then
                Exit Sub
            End If
        End If

        lvwObjects.Items.Clear()
        ' Only the first root whose text matches the current system case-insensitively is
        ' searched, and the outer Exit For stops there whether or not the library was found.
        ' Example: roots "SYS1" and "SYS2" with system "sys2" scan only SYS2's children.
        For Each SEQUELnode In tvwAS400.Nodes
            If StrComp(SEQUELnode.Text, locSystem, vbTextCompare) = 0 Then
                For Each LibNode In SEQUELnode.Nodes
                    If StrComp(LibNode.Text, library.ToString, vbTextCompare) = 0 Then
                        nodeAdded = True
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
        ' When the library is missing, the system node is collapsed only if its first child still
        ' reads "Connecting to <system>".
        If nodeAdded = False Then
            Dim Message As String = String.Format("Library {0} not found", library)
            Dim Style As MsgBoxStyle = MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly
            Dim Title As String = ""
            Dim HelpKeyWord As Object = Nothing
            Dim Response As Object = Nothing
            Dim msgType As Enum_msgType = Enum_msgType.ErrorMsg
            safeMsgBox(Message, Style, Title, HelpKeyWord, Response, msgType)
            If SEQUELnode.FirstNode.Text = String.Format("Connecting to {0}", locSystem) Then
                SEQUELnode.Collapse() 'Collapse the SEQUEL node if Viewpoint connection not successful
            End If
            CursorReset(False)
            Exit Sub
        Else
            LibNode.ImageIndex = imgIcons.icoopenfolder
            LibNode.SelectedImageIndex = LibNode.ImageIndex
        End If
        ' The result is ignored here; only the ActiveConnection check below decides whether to go
        ' on.
        CheckActiveConnection()

        If ActiveConnection Is Nothing Then
            CursorReset(False)
            Exit Sub
        End If
        ' The library's parent node text is made the current system before the fetch is issued.
        setCurrentSystem(LibNode.Parent.Text, False)
        UpdateStatus(String.Format("Retrieving objects from {0}", ActiveConnection.SystemName))
        CursorWait()
        GettingObjectsFlag = True

        'add the objects
        ActiveConnection.GetAS400objects(library, locFilter, "*USRSPC", cboType.Tag, MyHandle + LibNode.Index)
        txtExplorerMessage.Visible = True
        txtExplorerMessage.Text = "Loading SEQUEL objects"
        ' The last request is recorded only on this successful path, as in openLibrary.
        libFilter = locFilter
        libSystem = locSystem
        libLibrary = library
    End Sub

#End Region
#Region "Recent Listview Events"
    ' <summary>
    ' set the variable to the next object name in case they want to execute F9
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwRecent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwRecent.SelectedIndexChanged
        ' The library comes from the fifth column (SubItems(4)) and the object name from the row
        ' text of the first selected row. The menu is refreshed only when a row is selected.
        If lvwRecent.SelectedItems.Count > 0 Then
            With lvwRecent.SelectedItems(0)
                cboLibrary.Text = .SubItems(4).Text
                _SelObjName = .Text
                UpdateFileMenu("")
            End With
        End If
    End Sub
#End Region
#Region "Listview Events"
    ' <summary>
    ' Set the column number that was clicked and call the method to exchange the positions of the columns
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwObjects.ColumnClick
        ' Each header click builds a new listViewSorter for the clicked column, passing
        ' SortOrder.None, and showHeaderIcon then updates the header images.
        Try
            lvwObjects.ListViewItemSorter = New listViewSorter(lvwObjects, e.Column, SortOrder.None)
            showHeaderIcon(lvwObjects, ImageList1)
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_ColumnClick error: {0}", ex.Message))
        End Try
    End Sub
    ' <summary>
    ' When called, sets the e.cancel property to true if the column is not visible
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvwObjects.ColumnWidthChanging
        ' Columns tagged as not visible cannot be resized by dragging, while columns with no
        ' ListViewColumnTag are left free.
        Try

            Dim loc_ListViewTag As ListViewColumnTag = Nothing
            loc_ListViewTag = TryCast(lvwObjects.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
            If loc_ListViewTag Is Nothing Then
                Exit Sub
            End If
            If Not loc_ListViewTag.Visible Then
                e.Cancel = True
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_ColumnWidthChanging error: {0}", ex.Message))
        End Try
    End Sub
    ' <summary>
    ' When called, checks if the column is visible. If not then sets the width to 0 or else if the column width is less than 4, sets the column width to 4
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvwObjects.ColumnWidthChanged
        ' Setting Width inside this handler raises ColumnWidthChanged again. The Static flag makes
        ' that nested call return at once, and every exit path, including the Catch, clears the
        ' flag.
        Static lvwObjects_ColumnAdjusting As Boolean
        Try
            If lvwObjects_ColumnAdjusting Then
                Exit Sub
            End If
            lvwObjects_ColumnAdjusting = True
            Dim loc_ListViewTag As ListViewColumnTag = Nothing
            loc_ListViewTag = TryCast(lvwObjects.Columns(e.ColumnIndex).Tag, ListViewColumnTag)
            If loc_ListViewTag Is Nothing Then
                lvwObjects_ColumnAdjusting = False
                Exit Sub
            End If
            ' A hidden column is forced back to 0, and a visible one to at least 4 pixels.
            ' Example: a visible column dragged to 1 becomes 4, and the nested event this raises
            ' is ignored before ColumnResize runs.
            If Not loc_ListViewTag.Visible Then
                lvwObjects.Columns(e.ColumnIndex).Width = 0
            Else
                If lvwObjects.Columns(e.ColumnIndex).Width < 4 Then
                    lvwObjects.Columns(e.ColumnIndex).Width = 4
                End If
            End If
            ColumnResize()
            lvwObjects_ColumnAdjusting = False
        Catch ex As Exception
            lvwObjects_ColumnAdjusting = False
            DebugPrint(String.Format("frmExplorer lvwObjects_ColumnWidthChanged error: {0}", ex.Message))
        End Try
    End Sub
    ' <summary>
    ' This handles the drag from the listview to the library
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub tvwAS400_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwAS400.DragOver
        ' Only drags started by lvwObjects_ItemDrag are judged here. A root node refuses the drop
        ' and clears the selection, and a library node accepts a Copy unless DftChgDft is False
        ' and its name differs from DftViewCrtLib. Example: with DftChgDft False and DftViewCrtLib
        ' "LIBA", hovering "LIBB" gives no effect and hovering "LIBA" selects it and allows Copy.
        If DraggingObjects = True Then
            Try
                Dim treeViewPoint As System.Drawing.Point
                Dim selectedNode As TreeNode
                ' DragEventArgs gives screen coordinates, so they are converted to tree client
                ' coordinates before the hit test.
                treeViewPoint = tvwAS400.PointToClient(New System.Drawing.Point(e.X, e.Y))
                selectedNode = tvwAS400.GetNodeAt(treeViewPoint)
                If selectedNode IsNot Nothing Then
                    If selectedNode.Parent Is Nothing Then
                        e.Effect = DragDropEffects.None
                        tvwAS400.SelectedNode = Nothing
                    Else
                        If ActiveConnection.DftChgDft = False And selectedNode.Text <> ActiveConnection.DftViewCrtLib Then
                            e.Effect = DragDropEffects.None
                        Else
                            tvwAS400.SelectedNode = selectedNode
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Else
                    tvwAS400.SelectedNode = Nothing
                End If
            Catch ex As Exception
                DebugPrint(String.Format("frmExplorer_tvwAS400_DragOver error: {0}", ex.Message))
            End Try
        End If
    End Sub
    ' <summary>
    ' This handles the drag from the listview to the library
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvwObjects.ItemDrag
        ' Dragging an object writes it to a file in the temp folder through CreateGALRINOR and
        ' offers that path as a file drop. The first selected row supplies the name (column 0) and
        ' the type (column 1).
        Try
            _SelObjName = lvwObjects.SelectedItems(0).SubItems(0).Text
            Dim selObjType As String = lvwObjects.SelectedItems(0).SubItems(1).Text
            Dim tempPath As String = Space(144)
            Dim objPath As String
            Dim objExt As String
            Dim succ As Boolean
            tempPath = Utility.ViewpointTempPath
            DraggingObjects = True
            ' DraggingRightMouse records whether the right button started the drag.
            If Control.MouseButtons = MouseButtons.Right Then
                DraggingRightMouse = True
            Else
                DraggingRightMouse = False
            End If
            ' FileDrop data takes an array of paths, so a one-element array is used.
            Dim myFile(0) As String
            Try
                succ = ActiveConnections.CreateGALRINOR(tempPath, existingSystems(selExistingSystem), cboLibrary.Text, _SelObjName, selObjType, objExt, Nothing)
                If succ = True Then
                    ' The file path is the temp folder plus the object name plus objExt. Example:
                    ' "C:\T", "ORDERS" and ".x" give "C:\T\ORDERS.x".
                    objPath = My.Computer.FileSystem.CombinePath(tempPath, String.Format("{0}{1}", _SelObjName, objExt))
                    myFile(0) = objPath
                End If
                Dim dragData As DataObject = New DataObject(DataFormats.FileDrop, myFile)
                lvwObjects.DoDragDrop(dragData, DragDropEffects.Copy)
                ' DoDragDrop returns only when the drag ends, so the temporary file is deleted
                ' after the target has had its chance to take it.
                My.Computer.FileSystem.DeleteFile(myFile(0))
            Catch ex As Exception
            End Try
            ' DraggingObjects is reset after the inner Try whatever happened in it, so DragOver
            ' stops reacting once this drag is over.
            DraggingObjects = False
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_ItemDrag error: {0}", ex.Message))
        End Try
    End Sub
    ' <summary>
    ' When called, calls the respective method depending on the key pressed
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwObjects.KeyDown
        Try
            ' Delete removes and F2 renames the selected objects; any other key is ignored.
            Select Case e.KeyCode
                Case Keys.Delete
                    DeleteSelectedObjects()
                Case Keys.F2
                    RenameSelectedObject()
            End Select
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_KeyDown error: {0}", ex.Message))
        End Try
    End Sub
#Region "Object Listview Context Menu Events"
    ' <summary>
    ' Checks if an item is under the mouse on a right click and sets the matching context menu
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwObjects.MouseDown
        'Right click
        Try
            ' The menu is chosen on mouse down, so the one shown for this right click matches what
            ' lies under the pointer: the object popup over a row, the no-object popup over empty
            ' space. A left click leaves no menu.
            lvwObjects.ContextMenuStrip = Nothing
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim SelectedItem As ListViewItem = lvwObjects.HitTest(e.Location).Item
                If SelectedItem Is Nothing Then
                    lvwObjects.ContextMenuStrip = cmsNoObjectPopup
                Else
                    lvwObjects.ContextMenuStrip = cmsObjectPopup
                    Dim tempType As String = SelectedItem.SubItems(1).Text
                End If
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_MouseDown error: {0}", ex.Message))
        End Try
    End Sub
    ' =====================================================
    ' Give the object list the focus when the mouse enters it
    ' =====================================================
    Private Sub lvwObjects_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwObjects.MouseEnter
        Try
            lvwObjects.ContextMenuStrip = Nothing
            ' The list takes focus only when this form is the active window and focus is not in
            ' the tree, txtView or cboLibrary, so moving the pointer over the list does not pull
            ' focus from those controls.
            If GetActiveWindow() <> MyHandle Then
                Exit Sub
            End If

            If Me.ActiveControl Is tvwAS400 Or Me.ActiveControl Is txtView Or Me.ActiveControl Is cboLibrary Then
                'do nothing
            Else
                If lvwObjects.ContainsFocus = False Then
                    lvwObjects.Focus()
                End If
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_MouseEnter error: {0}", ex.Message))
        End Try
    End Sub
    Private Sub lvwObjects_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwObjects.MouseLeave
        Try
            ' Leaving the list sets cmsObjDescPopup, which stays in place until MouseEnter or
            ' MouseDown replaces it.
            lvwObjects.ContextMenuStrip = cmsObjDescPopup
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_MouseLeave error: {0}", ex.Message))
        End Try
    End Sub
    ' <summary>
    ' When an object is selected, then updates the file menu
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lvwObjects_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwObjects.SelectedIndexChanged
        Try
            ' Clearing the selection does not refresh the file menu; only a non-empty selection
            ' does.
            If lvwObjects.SelectedItems.Count > 0 Then
                UpdateFileMenu("")
            End If
        Catch ex As Exception
            DebugPrint(String.Format("frmExplorer lvwObjects_SelectedIndexChanged error: {0}", ex.Message))
        End Try
    End Sub

#End Region

#End Region

#Region "Trace On/Off"
    Private Sub RecordErrorLog(ByVal recordLog As Boolean)
        If recordLog Then
            ' Runs cwbmptrc hidden through the command interpreter named by the COMSPEC variable,
            ' with +l when recordLog is True and -l otherwise. Shell returns without waiting for
            ' it to finish.
            Shell(String.Format("{0} /c cwbmptrc +l", Environ("comspec")), AppWinStyle.Hide)
        Else
            Shell(String.Format("{0} /c cwbmptrc -l", Environ("comspec")), AppWinStyle.Hide)
        End If
    End Sub

    Private Sub RecordTraceLog(ByVal recordLog As Boolean)
        If recordLog Then
            ' Same as RecordErrorLog but with the +t / -t switch.
            Shell(String.Format("{0} /c cwbmptrc +t", Environ("comspec")), AppWinStyle.Hide)
        Else
            Shell(String.Format("{0} /c cwbmptrc -t", Environ("comspec")), AppWinStyle.Hide)
        End If
    End Sub

#End Region

    ' <summary>
    ' Initializes the listview visibility and column index in the listview and column tag
    ' </summary>
    ' <remarks></remarks>
    Private Sub initializeListViewColumns()
        ' Names every column and gives it its own ListViewColumnTag whose Visible flag the width
        ' handlers enforce. lvwObjects must have at least 18 columns and the recent lists at least
        ' 6, or the indexing raises. In lvwObjects columns 0 to 2 start visible and 3 to 17
        ' hidden.
        With lvwObjects.Columns
            .Item(0).Name = "lvwObjects_a"
            Dim lvwColumnTag0 As New ListViewColumnTag
            lvwColumnTag0.Visible = True
            .Item(0).Tag = lvwColumnTag0
            .Item(1).Name = "lvwObjects_e"
            Dim lvwColumnTag1 As New ListViewColumnTag
            lvwColumnTag1.Visible = True
            .Item(1).Tag = lvwColumnTag1
            .Item(2).Name = "lvwObjects_f"
            Dim lvwColumnTag2 As New ListViewColumnTag
            lvwColumnTag2.Visible = True
            .Item(2).Tag = lvwColumnTag2
            .Item(3).Name = "lvwObjects_m"
            Dim lvwColumnTag3 As New ListViewColumnTag
            lvwColumnTag3.Visible = False
            .Item(3).Tag = lvwColumnTag3
            .Item(4).Name = "lvwObjects_c"
            Dim lvwColumnTag4 As New ListViewColumnTag
            lvwColumnTag4.Visible = False
            .Item(4).Tag = lvwColumnTag4
            .Item(5).Name = "lvwObjects_i"
            Dim lvwColumnTag5 As New ListViewColumnTag
            lvwColumnTag5.Visible = False
            .Item(5).Tag = lvwColumnTag5
            .Item(6).Name = "lvwObjects_d"
            Dim lvwColumnTag6 As New ListViewColumnTag
            lvwColumnTag6.Visible = False
            .Item(6).Tag = lvwColumnTag6
            .Item(7).Name = "lvwObjects_g"
            Dim lvwColumnTag7 As New ListViewColumnTag
            lvwColumnTag7.Visible = False
            .Item(7).Tag = lvwColumnTag7
            .Item(8).Name = "lvwObjects_h"
            Dim lvwColumnTag8 As New ListViewColumnTag
            lvwColumnTag8.Visible = False
            .Item(8).Tag = lvwColumnTag8
            .Item(9).Name = "lvwObjects_k"
            Dim lvwColumnTag9 As New ListViewColumnTag
            lvwColumnTag9.Visible = False
            .Item(9).Tag = lvwColumnTag9
            .Item(10).Name = "lvwObjects_l"
            Dim lvwColumnTag10 As New ListViewColumnTag
            lvwColumnTag10.Visible = False
            .Item(10).Tag = lvwColumnTag10
            .Item(11).Name = "lvwObjects_j"
            Dim lvwColumnTag11 As New ListViewColumnTag
            lvwColumnTag11.Visible = False
            .Item(11).Tag = lvwColumnTag11
            .Item(12).Name = "lvwObjects_ds"
            Dim lvwColumnTag12 As New ListViewColumnTag
            lvwColumnTag12.Visible = False
            .Item(12).Tag = lvwColumnTag12
            .Item(13).Name = "lvwObjects_gs"
            Dim lvwColumnTag13 As New ListViewColumnTag
            lvwColumnTag13.Visible = False
            .Item(13).Tag = lvwColumnTag13
            .Item(14).Name = "lvwObjects_hs"
            Dim lvwColumnTag14 As New ListViewColumnTag
            lvwColumnTag14.Visible = False
            .Item(14).Tag = lvwColumnTag14
            .Item(15).Name = "lvwObjects_ks"
            Dim lvwColumnTag15 As New ListViewColumnTag
            lvwColumnTag15.Visible = False
            .Item(15).Tag = lvwColumnTag15
            .Item(16).Name = "lvwObjects_ms"
            Dim lvwColumnTag16 As New ListViewColumnTag
            lvwColumnTag16.Visible = False
            .Item(16).Tag = lvwColumnTag16
            .Item(17).Name = "lvwObjects_ls"
            Dim lvwColumnTag17 As New ListViewColumnTag
            lvwColumnTag17.Visible = False
            .Item(17).Tag = lvwColumnTag17
        End With
        With lvwRecent.Columns
            ' In lvwRecent columns 0 to 4 start visible and column 5 hidden; column 4 is the one
            ' the selection handler reads as the library.
            .Item(0).Name = "lvwRecent_a"
            Dim lvwColumnTag0 As New ListViewColumnTag
            lvwColumnTag0.Visible = True
            .Item(0).Tag = lvwColumnTag0
            .Item(1).Name = "lvwRecent_b"
            Dim lvwColumnTag1 As New ListViewColumnTag
            lvwColumnTag1.Visible = True
            .Item(1).Tag = lvwColumnTag1
            .Item(2).Name = "lvwRecent_c"
            Dim lvwColumnTag2 As New ListViewColumnTag
            lvwColumnTag2.Visible = True
            .Item(2).Tag = lvwColumnTag2
            .Item(3).Name = "lvwRecent_d"
            Dim lvwColumnTag3 As New ListViewColumnTag
            lvwColumnTag3.Visible = True
            .Item(3).Tag = lvwColumnTag3
            .Item(4).Name = "lvwRecent_e"
            Dim lvwColumnTag4 As New ListViewColumnTag
            lvwColumnTag4.Visible = True
            .Item(4).Tag = lvwColumnTag4
            .Item(5).Name = "lvwRecent_f"
            Dim lvwColumnTag5 As New ListViewColumnTag
            lvwColumnTag5.Visible = False
            .Item(5).Tag = lvwColumnTag5
        End With
        'START 1.2.2
        With lvwRecentRepo.Columns
            ' lvwRecentRepo gets the same column names and visibility as lvwRecent, each with its
            ' own tag objects.
            .Item(0).Name = "lvwRecent_a"
            Dim lvwColumnTag0 As New ListViewColumnTag
            lvwColumnTag0.Visible = True
            .Item(0).Tag = lvwColumnTag0
            .Item(1).Name = "lvwRecent_b"
            Dim lvwColumnTag1 As New ListViewColumnTag
            lvwColumnTag1.Visible = True
            .Item(1).Tag = lvwColumnTag1
            .Item(2).Name = "lvwRecent_c"
            Dim lvwColumnTag2 As New ListViewColumnTag
            lvwColumnTag2.Visible = True
            .Item(2).Tag = lvwColumnTag2
            .Item(3).Name = "lvwRecent_d"
            Dim lvwColumnTag3 As New ListViewColumnTag
            lvwColumnTag3.Visible = True
            .Item(3).Tag = lvwColumnTag3
            .Item(4).Name = "lvwRecent_e"
            Dim lvwColumnTag4 As New ListViewColumnTag
            lvwColumnTag4.Visible = True
            .Item(4).Tag = lvwColumnTag4
            .Item(5).Name = "lvwRecent_f"
            Dim lvwColumnTag5 As New ListViewColumnTag
            lvwColumnTag5.Visible = False
            .Item(5).Tag = lvwColumnTag5
        End With
        'END 1.2.2
    End Sub

End Class
