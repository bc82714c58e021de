Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' The form lives hidden behind the tray icon for the whole run. A close by the user only hides it,
''' unless okToClose has been set first.
''' </summary>
Public Class frmTray
    ''' <summary>
    ''' Only tmrTray_Tick sets this, just before EndApp. Form.Close called from code also reports
    ''' CloseReason.UserClosing, so without the flag FormClosing would cancel that close too.
    ''' </summary>
    Private okToClose As Boolean = False
#Region " Initialization "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        GetxmlPath()


    End Sub
    Public Sub LoadMe()
        ' Main calls this before Application.Run, which has no main form. The form starts hidden,
        ' so only the tray icon shows.
        Me.Hide()
    End Sub

#End Region

#Region " Context Menu"
    Private Sub cmsTray_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles cmsTray.Closed

    End Sub

    Private Sub cmsTray_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsTray.ItemClicked
        ' A Tag of -1 marks the header and placeholder items built in cmsTray_Opening. Any other
        ' Tag is the entry's index in ConnectionList.
        If e.ClickedItem.Tag = -1 Then
            showActiveJobs()
        Else
            Dim v As ToolStripItem = e.ClickedItem
            Dim cIndex As Integer = v.Tag
            showJobStatus(cIndex)
            v.Tag = cIndex

        End If

    End Sub

    Private Sub cmsTray_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsTray.Opening
        ' The menu is rebuilt on every open, so it shows the connections as they are at that
        ' moment. For two connections A and B the items are: header (-1), separator, A (0), B (1).
        cmsTray.Items.Clear()
        cmsTray.Items.Add("Active ViewPoint Job(s)").Tag = -1
        cmsTray.Items.Add(New ToolStripSeparator())
        getConnections()
        ' An empty system field in the first entry is how this code detects that there are no
        ' connections. It relies on ConnectionList having at least one element after
        ' getConnections.
        If ConnectionList(0).system = vbNullString Then
            cmsTray.Items.Add("<no active connections>").Tag = -1
        Else
            Dim rec As Integer
            For rec = 0 To ConnectionList.GetUpperBound(0)
                cmsTray.Items.Add(ConnectionList(rec).description).Tag = rec
            Next rec

        End If
    End Sub

#End Region

#Region " MenuStrip"

    Private Sub frmTray_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes for any other reason, such as a Windows shutdown, are allowed through.
        If e.CloseReason = CloseReason.UserClosing Then
            If Not okToClose Then
                Me.Visible = False
                Me.WindowState = FormWindowState.Minimized
                ' Cancelling the close and hiding the form keeps the process and its tray icon
                ' alive.
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        showActiveJobs()

    End Sub

    Private Sub showActiveJobs()
        ' The form is shown only when at least one connection was listed. Otherwise it stays
        ' hidden, with the placeholder text in the list.
        If loadActiveJobs() Then

            Me.WindowState = FormWindowState.Normal
            Me.Visible = True
        End If
    End Sub
    Private Function loadActiveJobs() As Boolean
        getConnections()

        ' The selected texts are copied out before Items.Clear empties the selection. They are
        ' then re-selected by text, so a selected "B" is selected again at its new position after
        ' a reload. If two entries share a description, IndexOf re-selects only the first.
        Dim selectedJobs As ListBox.SelectedObjectCollection = Me.lstTray.SelectedItems
        Dim listSelectedJobs As New List(Of String)
        For Each selectedJob As String In selectedJobs
            listSelectedJobs.Add(selectedJob)
        Next
        Dim rec As Integer
        Me.lstTray.Items.Clear()

        If ConnectionList(0).system = vbNullString Then
            Me.lstTray.Items.Add("<no active connections>")
            ' False tells callers there are no connections. showActiveJobs then keeps the form
            ' hidden, and tmrTray_Tick ends the application.
            loadActiveJobs = False
            Exit Function
        Else
            For rec = 0 To ConnectionList.GetUpperBound(0)
                Me.lstTray.Items.Add(ConnectionList(rec).description)
            Next rec

            For Each item As String In listSelectedJobs
                If Me.lstTray.Items.Contains(item) Then
                    Me.lstTray.SelectedIndices.Add(Me.lstTray.Items.IndexOf(item))
                End If
            Next
            loadActiveJobs = True
        End If
    End Function
    Private Sub lstTray_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTray.DoubleClick
        With Me.lstTray
            ' A list position equals the ConnectionList index, because loadActiveJobs adds the
            ' descriptions in array order.
            showJobStatus(.SelectedIndex)
        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' SelectedIndex is -1 when nothing is selected, so the user is told instead of passing -1
        ' on.
        If (Me.lstTray.SelectedIndex = -1) Then
            MessageBox.Show("You must first select a job to view status information.", "ViewPoint Job Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        With Me.lstTray
            showJobStatus(.SelectedIndex)
        End With
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' This is the same hide-and-minimise as a user close, so the process stays in the tray.
        Me.Visible = False
        Me.WindowState = FormWindowState.Minimized

    End Sub

    ''' <summary>
    ''' Each tick ends the application when no process with the given name is running. While the
    ''' form is visible, the tick also refreshes the list, and it ends the application once no
    ''' connections remain. A hidden form is not refreshed here, but showActiveJobs reloads the list
    ''' before showing it.
    ''' </summary>
    Private Sub tmrTray_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTray.Tick
        'is ViewPoint still running?
        If System.Diagnostics.Process.GetProcessesByName("ViewPnt").Length = 0 Then
            okToClose = True
            EndApp()
        Else
            If Me.Visible Then
                If Not loadActiveJobs() Then
                    'no status, close this vb.net class
                    okToClose = True
                    EndApp()
                End If
            End If
        End If
    End Sub

#End Region

#Region "Window Control"

    Private Sub lstTray_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTray.SelectedIndexChanged

    End Sub

#End Region

End Class
