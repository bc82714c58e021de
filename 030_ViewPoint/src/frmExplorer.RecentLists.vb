' Restores the explorer's column layouts and fills its recent-object lists. Stored column settings
' are split on carriage returns into entries that each hold a one-character column suffix followed
' by a width, and each entry sets one column's visibility, display order and width. LoadRecent
' fills the host list, or hands off to LoadRecentRepo when the connection is in repository mode.
' Both split each stored entry into carriage-return tokens and add one row per entry.
' allowColResizing stays False while object columns are rebuilt and is set back to True on every
' exit path.
Imports ADODB
Imports System.Math
Imports FileHelpers = OBTARIX.SEQUEL.RegistryAccess.FileHelper
Imports SEQUEL.Data.OLEDB
Imports SEQUEL.Common.Images

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Private Sub LoadExistingObjectPropertySettings()
        Dim aryColSettings() As String
        Dim i As Short
        Dim sColumn As String
        Dim sizNewWidth As Single
        Dim tLvwCT As ListViewColumnTag
        Dim iColOrder, iCount As Integer

        ' Open up registry setting and determine width and order of columns

        On Error GoTo LoadProperties_Err
        ' This stays False until the layout is applied; the early exit, the normal end and the
        ' error handler each set it back to True.
        allowColResizing = False

        aryColSettings = Split(GetExplorerShowObjectProps, vbCr)

        Dim tmpHeight As Short
        ' An upper bound of zero is taken as no saved layout. Only columns 1 and 2 then get
        ' default widths, as multiples of the width of "X": if that is 7, they become 140 and 126.
        If safeUbound(aryColSettings) = 0 Then 'Never stored any column settings

            tmpHeight = UpgradeSupport.TextWidth(Me, "X")

            lvwObjects.Columns(1).Width = tmpHeight * 20
            lvwObjects.Columns(2).Width = tmpHeight * 18

            ExtendedObjectInfo = False

            allowColResizing = True

            Exit Sub

        End If

        For i = 0 To UBound(aryColSettings)

            ' An entry "A1500" targets column lvwObjects_A and gives it width 1500 / 15 = 100. A
            ' stored width of 0 marks the column hidden through its tag.
            sColumn = "lvwObjects_" & Strings.Left(aryColSettings(i), 1)
            sizNewWidth = CSng(Mid(aryColSettings(i), 2))

            ' If the tag is not a ListViewColumnTag, TryCast yields Nothing. Setting Visible then
            ' raises an error and control jumps to LoadProperties_Err, leaving later entries
            ' unapplied.
            tLvwCT = TryCast(lvwObjects.Columns(sColumn).Tag, ListViewColumnTag)

            If sizNewWidth = 0 Then
                tLvwCT.Visible = False
            Else
                tLvwCT.Visible = True
            End If

            ' Display order follows the position of the entry in the stored string, not the column
            ' suffix.
            lvwObjects.Columns(sColumn).DisplayIndex = iColOrder
            iColOrder = iColOrder + 1

            lvwObjects.Columns(sColumn).Width = CInt(sizNewWidth / 15)
        Next i

        'setup tinfo, dateinfo, sizeinfo based on user settings
        GetExtendedObjectInfoLevel()
        ' This runs only after every stored entry has set its tag's Visible flag.
        checkHiddenColumns()

        allowColResizing = True

        'resize columns in explorer
        ColumnResize()
        ' A stored tree size of zero or less leaves the splitter where it is.
        iCount = GetExplorerTreeSize
        If iCount > 0 Then splitExplorer.SplitterDistance = iCount

        Exit Sub

' Entries applied before the error keep their new widths and order. Resizing is re-enabled and the
' error is logged.
LoadProperties_Err:
        allowColResizing = True
        DebugPrint($"frmExplorer_LoadExistingObjectPropertySettings error: {Err.Number} {Err.Description}")

    End Sub

    Public Sub LoadRecent()
        Dim aryV() As String, ListItem As ListViewItem, key As String
        Dim i As Short
        Dim tokens As Object
        ' In repository mode lvwRecent is not touched at all.
        If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
            LoadRecentRepo()
            Return
        End If

        ' The loop starts at index 1, so element 0 of the returned array is never shown.
        aryV = GetRecentObjectsArray(cboRecentHost.Text)

        ' With Resume Next, an entry with fewer than five tokens, or a token 3 that is not a date,
        ' still gets a row. The failing statements are skipped and the row keeps the columns
        ' already added.
        On Error Resume Next
        lvwRecent.Items.Clear()

        For i = 1 To UBound(aryV)
            key = aryV(i)
            If Len(key) > 0 Then
                ' Token 0 is the datasource, 1 the display name, 2 the type code, 3 feeds both the
                ' creator column and the CDate last-accessed column, and 4 is the server.
                tokens = Split(key, vbCr)

                ' Older stored codes are mapped to their standard forms before the type column and
                ' icon are set.
                If tokens(2) = "SQLRPTP" Then tokens(2) = "SQLRPT" 'Covert formerly stored press likes to standard report!

                If tokens(2) = "SQLTBLVP" Then tokens(2) = "SQLTBLV"
                If tokens(2) = "SQLTBLCP" Then tokens(2) = "SQLTBLC"

                ' -- Load
                ListItem = lvwRecent.Items.Add(tokens(1))
                ' The view icon is preset here, and Case Else sets the same icon for any code not
                ' listed.
                ListItem.ImageIndex = imgIcons.icosequelview
                ' -- Full path name used for sharing saved views
                ListItem.SubItems.Add(tokens(2))
                ' The icon is chosen from the type code after the mapping above.
                Select Case tokens(2)
                    Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
                        ListItem.ImageIndex = imgIcons.icosequelview

                    Case "SQLTBLV", "SQLTBLVP"
                        ListItem.ImageIndex = imgIcons.icosequeltable

                    Case "SQLTBLC", "SQLTBLCP"
                        ListItem.ImageIndex = imgIcons.icosequelpctable

                    Case "SQLRPT", "SQLRPTP"
                        ListItem.ImageIndex = imgIcons.icosequelreport

                    Case "SQLRPTC"
                        ListItem.ImageIndex = imgIcons.icosequelpcreport

                    Case "SQLSCRIPT", "SQLSCRIPTP"
                        ListItem.ImageIndex = imgIcons.icosequelscript

                    Case "SQLSCRV", "SQLSCRVP"
                        ListItem.ImageIndex = imgIcons.icosequelscriptview

                    Case "SQLAPP"
                        ListItem.ImageIndex = imgIcons.icoSEQUELapp

                    Case "SQLDASH"
                        ListItem.ImageIndex = imgIcons.icosequeldashboard

                    Case Else
                        ListItem.ImageIndex = imgIcons.icosequelview
                End Select

                ' Added in version 3.1
                ' -- Creator
                ListItem.SubItems.Add(tokens(3))

                ' add in user who created
                ' -- Server
                ListItem.SubItems.Add(tokens(4))
                ' -- Actual user designer datasource
                ListItem.SubItems.Add(tokens(0))

                ' -- Last accessed
                ListItem.SubItems.Add(CDate(tokens(3)).ToFileTime)
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Uses the same token layout and mapping as LoadRecent. It differs in reading from a
    ''' per-repository registry path, filling lvwRecentRepo and tagging each row.
    ''' </summary>
    Public Sub LoadRecentRepo()
        Dim aryV() As String, item As ListViewItem, key As String
        Dim i As Short
        Dim tokens As Object
        Dim repoName As String = cboRecentRepository.Text
        ' With no repository selected, the method returns before clearing, so the old rows stay.
        If repoName.Length = 0 Then Return

        ' The registry key nests the web server URL and then the repository name under the
        ' SequelWebServer key.
        Dim repo As String = "SOFTWARE\SEQUEL ViewPoint\SequelWebServer\" + ActiveConnections.SwsServer.GetSwsUrl() + "\" + repoName

        aryV = GetRecentObjectsArrayRepo(repo)
        On Error Resume Next
        lvwRecentRepo.Items.Clear()

        For i = 1 To UBound(aryV)
            key = aryV(i)
            If Len(key) > 0 Then
                tokens = Split(key, vbCr)

                If tokens(2) = "SQLRPTP" Then tokens(2) = "SQLRPT"
                If tokens(2) = "SQLTBLVP" Then tokens(2) = "SQLTBLV"
                If tokens(2) = "SQLTBLCP" Then tokens(2) = "SQLTBLC"

                ' -- Load
                item = lvwRecentRepo.Items.Add(tokens(1))
                item.ImageIndex = imgIcons.icosequelview
                ' -- Full path name used for sharing saved views
                item.SubItems.Add(tokens(2))
                Select Case tokens(2)
                    Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
                        item.ImageIndex = imgIcons.icosequelview

                    Case "SQLTBLV", "SQLTBLVP"
                        item.ImageIndex = imgIcons.icosequeltable

                    Case "SQLTBLC", "SQLTBLCP"
                        item.ImageIndex = imgIcons.icosequelpctable

                    Case "SQLRPT", "SQLRPTP"
                        item.ImageIndex = imgIcons.icosequelreport

                    Case "SQLRPTC"
                        item.ImageIndex = imgIcons.icosequelpcreport

                    Case "SQLSCRIPT", "SQLSCRIPTP"
                        item.ImageIndex = imgIcons.icosequelscript

                    Case "SQLSCRV", "SQLSCRVP"
                        item.ImageIndex = imgIcons.icosequelscriptview

                    Case "SQLAPP"
                        item.ImageIndex = imgIcons.icoSEQUELapp

                    Case "SQLDASH"
                        item.ImageIndex = imgIcons.icosequeldashboard

                    Case Else
                        item.ImageIndex = imgIcons.icosequelview
                End Select

                ' Added in version 3.1
                ' -- Creator
                item.SubItems.Add(tokens(3))

                ' add in user who created
                ' -- Server
                item.SubItems.Add(tokens(4))
                ' -- Actual user designer datasource
                item.SubItems.Add(tokens(0))

                ' -- Last accessed
                item.SubItems.Add(CDate(tokens(3)).ToFileTime)
                ' The datasource token is kept on the row's Tag as well as in the last sub-item.
                item.Tag = tokens(0)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Applies the saved layout to lvwRecent in the same format as the object columns, using the
    ''' column prefix lvwRecent_. It does not touch allowColResizing.
    ''' </summary>
    Private Sub LoadRecentObjectPropertySettings()
        Dim aryColSettings() As String
        Dim sSettings As String
        Dim i As Short
        Dim iColOrder As Integer
        Dim sColumn As String
        Dim sizNewWidth As Single
        Dim tLvwCT As ListViewColumnTag
        Dim tmpHeight As Short

        ' Open up registry setting and determine width and order of columns
        sSettings = GetExplorerShowRecentProps
        ' Resume Next lets a missing column name or an unparsable width skip only the failing
        ' statement. iColOrder still advances, so later columns keep their positions.
        On Error Resume Next

        aryColSettings = Split(sSettings, vbCr)

        ' With no saved layout, columns 1 to 3 get widths of 20, 18 and 30 times the width of "X".
        If safeUbound(aryColSettings) = 0 Then 'Never stored any column settings

            tmpHeight = UpgradeSupport.TextWidth(Me, "X")

            lvwRecent.Columns(1).Width = tmpHeight * 20
            lvwRecent.Columns(2).Width = tmpHeight * 18
            lvwRecent.Columns(3).Width = tmpHeight * 30
        Else


            iColOrder = 0

            For i = 0 To UBound(aryColSettings)

                sColumn = "lvwRecent_" & Strings.Left(aryColSettings(i), 1)
                sizNewWidth = CSng(Mid(aryColSettings(i), 2))

                tLvwCT = TryCast(lvwRecent.Columns(sColumn).Tag, ListViewColumnTag)

                If sizNewWidth = 0 Then
                    tLvwCT.Visible = False
                Else
                    tLvwCT.Visible = True
                End If

                lvwRecent.Columns(sColumn).DisplayIndex = iColOrder
                iColOrder = iColOrder + 1

                lvwRecent.Columns(sColumn).Width = CInt(sizNewWidth / 15)

            Next

            ' Hidden columns are processed only when a saved layout was applied, not on the
            ' default path.
            checkHiddenColumns()
        End If

    End Sub
End Class
