' Holds the explorer form's enums, a column-state holder and two IComparer sorters for its list
' views, plus a context-menu handler that opens a repository file. Each sorter's constructor picks
' the subitem index to compare, sets the sort direction and updates the header sort images. Its
' Compare then orders ListViewItems by that subitem's text. The open-file handler takes the one
' selected repository item and gets a local Windows file for it from CurrentRepository. It renames
' that file to carry the item's extension, then starts it through the shell, falling back to the
' Open With dialog.
Imports SEQUEL.Data, SEQUEL.Data.DrillDown
Imports System.IO
Imports System.Collections.Generic
Imports System.Linq
Imports SEQUEL.Common.Images
Imports ADODB



Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form
    Private Delegate Sub GotLibraryDelegate(ByRef LibraryName As String, ByRef EventTarget As Integer)
    Private Delegate Sub GotAS400ObjectDelegate(ByRef library As String, ByRef objectName As String, ByRef objectType As String, ByRef objectSubtype As String, ByRef objectText As String, ByRef eventTarget As Integer)
    Private Delegate Sub UpdateStatusDelegate(ByVal StatusText As String)

    Public Enum enumExplorerTab
        Explore
        Recent
        NewTab
    End Enum

    ''' <summary>
    ''' Members without an explicit value are numbered 0 through 11 in order; the last three jump to
    ''' 14, 17 and 18, so 12, 13, 15 and 16 have no member.
    ''' </summary>
    Public Enum imgIcons
        icoclosedfolder
        icoopenfolder
        icoas400enabled
        icosequelview
        icofilemember
        icoas400disabled
        icoas400net
        icosequelscript
        icosequelreport
        icosequeltable
        icosequelpcreport
        icoSEQUELapp
        icosequelpctable = 14
        icosequeldashboard = 17
        icosequelscriptview = 18
    End Enum

    Private Class ListViewColumnTag
        Public Property Visible As Boolean

        Public Property WidthSaved As Integer '' used to save the column's width before being hidden

        ''' <summary>
        ''' The -1 default lies below every valid display index, which start at 0, so it can mark
        ''' that no position has been saved yet.
        ''' </summary>
        Public Property DisplayIndexSaved As Integer = -1 '' used to save the column's current position in the list version so it can be restored when reshown
    End Class


#Region " listViewSorters"

    ''' <summary>
    ''' Orders ListViewItems by the text of one subitem, with the column and direction fixed when
    ''' the sorter is built.
    ''' </summary>
    Public Class listViewSorter
        Implements System.Collections.IComparer
        ''' <summary>
        ''' Subitem index read by Compare; it can differ from the clicked column when that column
        ''' sorts through a hidden companion column.
        ''' </summary>
        Private col As Integer
        Private mvarSortAsc As Boolean = True

        ''' <summary>
        ''' sortDir 0 flips the direction shown by the clicked header's image, a positive value
        ''' forces ascending and a negative value forces descending.
        ''' </summary>
        Public Sub New(ByRef lvw As ListView, column As Integer, Optional sortDir As Integer = 0)
            Dim chead As ColumnHeader
            Dim colSort As String
            Dim newColumnIndex As Integer

            chead = lvw.Columns(column)

            ' For lvw.Name values not matched below, col keeps its default of 0, so sorting uses
            ' the item's own text.
            Select Case lvw.Name
                Case "lvwObjects"
                    ' A header named e.g. "x_d" sorts by the column named "x_ds"; that column must
                    ' exist, or reading Index from the failed lookup throws.
                    Select Case Strings.Right(chead.Name, 1)
                        Case "d", "g", "h", "k", "m", "l"
                            ' when adding a column to the end, like I did with 'date last modified added to 'l'
                            ' we reserve that letter by appending the letter 's' to the new column key
                            ' we then use that column here for all the old columns as well
                            colSort = chead.Name & "s"
                            newColumnIndex = lvw.Columns(colSort).Index
                            col = newColumnIndex
                        Case Else
                            col = chead.Index
                    End Select
                ' In both recent lists the header "lvwRecent_c" sorts by the "lvwRecent_f" column
                ' instead of its own text.
                Case "lvwRecent"
                    Select Case chead.Name
                        Case "lvwRecent_c"
                            colSort = "lvwRecent_f"
                            newColumnIndex = lvw.Columns(colSort).Index
                            col = newColumnIndex
                        Case Else
                            col = chead.Index
                    End Select
                Case "lvwRecentRepo"
                    Select Case chead.Name
                        Case "lvwRecent_c"
                            colSort = "lvwRecent_f"
                            newColumnIndex = lvw.Columns(colSort).Index
                            col = newColumnIndex
                        Case Else
                            col = chead.Index
                    End Select
            End Select

            ' Example: a header already showing "sortasc" clicked with sortDir 0 switches to
            ' "sortdesc" and sorts descending; any other image, including none, gives ascending.
            Select Case sortDir
                Case 0
                    If chead.ImageKey = "sortasc" Then
                        chead.ImageKey = "sortdesc"
                        mvarSortAsc = False
                    Else
                        chead.ImageKey = "sortasc"
                        mvarSortAsc = True
                    End If
                Case Is > 0
                    chead.ImageKey = "sortasc"
                    mvarSortAsc = True
                Case Is < 0
                    chead.ImageKey = "sortdesc"
                    mvarSortAsc = False
            End Select ' sortDir

            ' Clears the arrow from every other header so only the sorted column shows one; this
            ' reuses chead, which no longer refers to the clicked header afterwards.
            For Each chead In lvw.Columns
                If chead.Index <> column Then
                    chead.ImageKey = Nothing
                End If
            Next
        End Sub

        ''' <summary>
        ''' String.Compare is a text comparison, so numbers and dates order by characters: "10"
        ''' comes before "9". Descending order swaps the arguments. If anything throws, such as an
        ''' item with too few subitems, the function returns 0 and the pair counts as equal.
        ''' </summary>
        Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                If mvarSortAsc Then
                    Compare = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
                Else
                    Compare = String.Compare(DirectCast(y, ListViewItem).SubItems(col).Text, DirectCast(x, ListViewItem).SubItems(col).Text)
                End If
            Catch
            End Try
        End Function ' Compare
    End Class

#End Region


#Region " The menus and their items "


    Private Sub cmsOpenFile_Click(sender As Object, e As EventArgs) Handles cmsOpenFile.Click
        Dim WMlevel As String
        Dim LocalFileName As String
        Dim OffsetLocal As Integer
        Dim LocalFilePath As String
        Dim WindowsFileName As String
        Dim OriginalObjectExtension As String = Nothing
        Dim DownLoadObjectExtension As String = Nothing
        Dim NewName As String
        Dim PartAfterNewLastName As String = Nothing
        Dim PartAfterLastItem As String

        ' No selection does nothing; more than one selection shows a message, clears the selection
        ' and stops.
        If Not (lvwObjectsRepo.SelectedItems.Count = 0) Then 'avoid part wise clicking ,on nosel lv sub
            If lvwObjectsRepo.SelectedItems.Count > 1 Then 'Can Only expand 1 at a time
                MessageBox.Show("You can ONLY open one file at a time." & ControlChars.Cr & "Please select just one and try again.",
                     "Viewpoint Repository Open File",
                     MessageBoxButtons.OK, MessageBoxIcon.Information,
                     MessageBoxDefaultButton.Button1)
                lvwObjectsRepo.SelectedItems.Clear()
                Exit Sub
            End If
            ' A root node keeps its path in Tag rather than Name; the repository root path is then
            ' stripped to leave a relative folder path.
            WMlevel = tvwRepo.SelectedNode.Name
            If tvwRepo.SelectedNode.Parent Is Nothing Then
                WMlevel = CStr(tvwRepo.SelectedNode.Tag)
            End If

            LocalFileName = lvwObjectsRepo.SelectedItems(0).Text
            PartAfterLastItem = tvwRepo.SelectedNode.Text
            LocalFilePath = WMlevel.Replace(CurrentRepository.path, Nothing)
            WindowsFileName = CurrentRepository.GetWindowsFile(LocalFilePath & "/" & LocalFileName, "")

            ' An empty result from GetWindowsFile is treated as a failed download.
            If WindowsFileName <> "" Then
                ' InStrRev gives the 1-based position of the last dot, which as a 0-based
                ' Substring start skips the dot: "C:\tmp\abc.tmp" gives 11 and the extension
                ' "tmp".
                OffsetLocal = InStrRev(WindowsFileName, ".")
                If OffsetLocal > 0 Then
                    OriginalObjectExtension = WindowsFileName.Substring(OffsetLocal, WindowsFileName.Length - OffsetLocal)
                End If
                OffsetLocal = InStrRev(LocalFileName, ".")
                If OffsetLocal > 0 Then
                    DownLoadObjectExtension = LocalFileName.Substring(OffsetLocal)
                End If
                ' Both extensions must be non-empty; otherwise nothing is renamed or opened.
                If OriginalObjectExtension <> "" And DownLoadObjectExtension <> "" Then
                    ' Keeps everything up to and including the dot and appends the item's
                    ' extension: "C:\tmp\abc." plus "xlsx" gives "C:\tmp\abc.xlsx".
                    NewName = WindowsFileName.Substring(0, InStrRev(WindowsFileName, ".")) & DownLoadObjectExtension
                    ' RenameFile wants only the new file name, so the part after the last
                    ' backslash ("abc.xlsx") is passed.
                    OffsetLocal = InStrRev(NewName, "\")
                    If OffsetLocal > 0 Then
                        PartAfterNewLastName = NewName.Substring(OffsetLocal)
                    End If
                    My.Computer.FileSystem.RenameFile(WindowsFileName, PartAfterNewLastName)
                    Try
                        ' Starting a file path opens it with its associated program; when no
                        ' association exists, rundll32 shows the Windows Open With dialog, and
                        ' other errors are shown to the user.
                        Process.Start(NewName)
                    Catch ex As Exception

                        If ex.Message.Contains("No application is associated") Then 'this is if window explorer cant find an application to open it with
                            Process.Start("rundll32.exe", "shell32.dll, OpenAs_RunDLL " & NewName) 'rundll will display a dialog to let user find application to use
                        Else
                            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If


                    End Try

                End If
            Else
                MsgBox("CurrentRepository.GetWindowsFile Returned Empty Result - download did not work")
            End If
        End If
    End Sub

    Private Sub frmExplorer_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

#End Region

    Private Sub tvwAS400_AfterExpand(sender As Object, e As TreeViewEventArgs) Handles tvwAS400.AfterExpand

    End Sub
End Class

''' <summary>
''' Like listViewSorter, except it applies no column redirection: for "lvwObjectsRepo" it sorts by
''' the clicked column itself, and for any other list view col stays 0.
''' </summary>
Friend Class listRepoViewSorter
    Implements System.Collections.IComparer
    Private col As Integer
    Private mvarSortAsc As Boolean = True

    Public Sub New(ByRef lvw As ListView, column As Integer, Optional sortDir As Integer = 0)
        Dim chead As ColumnHeader

        chead = lvw.Columns(column)
        Select Case lvw.Name
            Case "lvwObjectsRepo"
                Dim ColumnLetter As String = Right(chead.Name, 1)
                col = chead.Index
            Case "lvwRecent"
        End Select
        ' Same direction rule as listViewSorter: 0 toggles from the header image, a positive value
        ' means ascending and a negative value means descending.
        Select Case sortDir
            Case 0
                If chead.ImageKey = "sortasc" Then
                    chead.ImageKey = "sortdesc"
                    mvarSortAsc = False
                Else
                    chead.ImageKey = "sortasc"
                    mvarSortAsc = True
                End If
            Case Is > 0
                chead.ImageKey = "sortasc"
                mvarSortAsc = True
            Case Is < 0
                chead.ImageKey = "sortdesc"
                mvarSortAsc = False
        End Select ' sortDir

        For Each chead In lvw.Columns
            If chead.Index <> column Then
                chead.ImageKey = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares subitem text the same way as listViewSorter.Compare, returning 0 when the lookup or
    ''' cast throws.
    ''' </summary>
    Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Try
            If mvarSortAsc Then

                Compare = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Else
                Compare = String.Compare(DirectCast(y, ListViewItem).SubItems(col).Text, DirectCast(x, ListViewItem).SubItems(col).Text)
            End If
        Catch
        End Try
    End Function ' Compare
End Class
