Option Strict Off
Option Explicit On

''' <summary>
''' Library dialog of SEQUELdialogLIB: lists the host's libraries and hands the chosen name back
''' in LibName, or sets cancelFlag.
''' </summary>
Friend Class frmDialogLib
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The SEQUELdialogLIB object given through tmpDialog. ParseFlags, Load and cmdOK_Click all
    ''' read it, so tmpDialog must be set before any of them runs.
    ''' </summary>
    Private mvarDialog As SEQUELdialogLIB
    Friend WithEvents lstLibraries As System.Windows.Forms.ListBox
    Friend WithEvents txtLibrary As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        lstLibraries = New System.Windows.Forms.ListBox With {.Location = New Point(8, 8), .Size = New Size(276, 212)}
        ' Text typed here is limited to 10 characters and shown in upper case.
        txtLibrary = New System.Windows.Forms.TextBox With {.Location = New Point(8, 228), .Size = New Size(276, 20), .MaxLength = 10, .CharacterCasing = CharacterCasing.Upper}
        cmdOK = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(128, 256), .Size = New Size(75, 23)}
        ' Only Cancel carries a DialogResult, so it closes the form without touching the dialog
        ' object. OK has none, which leaves cmdOK_Click to decide whether the form closes.
        cmdCancel = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(209, 256), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Text = "Select Library"
        ClientSize = New Size(292, 287)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New System.Windows.Forms.Control() {lstLibraries, txtLibrary, cmdOK, cmdCancel})
    End Sub

    Public WriteOnly Property tmpDialog() As SEQUELdialogLIB
        Set(ByVal Value As SEQUELdialogLIB)
            mvarDialog = Value
            ' cancelFlag starts True, so any close other than an accepted OK reports a cancel: the
            ' Cancel button, Esc or the window's close box.
            mvarDialog.cancelFlag = True
            ' Fills the box with the caller's current library name, trimmed, so OK alone returns
            ' it unchanged.
            txtLibrary.Text = Trim(mvarDialog.LibName)
        End Set
    End Property

    Public Sub ParseFlags()
        ' Bit test on the flags mask. Any other bits set in flags do not affect this check.
        If (mvarDialog.flags And SEQUELdialogLIB.LIBdlgFlags.LIBdlgCenterDialog) <> 0 Then
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        End If
    End Sub

    Private Sub frmDialogLib_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            ' Asks the host for all libraries and skips blank entries. If the call throws, the
            ' error is only logged and the list keeps whatever was added before the failure. The
            ' form still opens, so a name can be typed in.
            For Each libName As String In mvarDialog.dlgConnection.GetLibrariesNow("*ALL")
                If libName <> "" Then lstLibraries.Items.Add(libName)
            Next
        Catch ex As Exception
            VPConnector.DebugPrint("frmDialogLib_Load error: " & ex.Message, True)
        End Try
        ' Reached on success and failure alike, because the Catch swallows the exception.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub lstLibraries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLibraries.SelectedIndexChanged
        ' The text box stays editable after a pick, so the name handed back is the box's text and
        ' not the list item.
        If lstLibraries.SelectedItem IsNot Nothing Then txtLibrary.Text = lstLibraries.SelectedItem.ToString
    End Sub

    Private Sub lstLibraries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLibraries.DoubleClick
        ' Double-click accepts through the same check as OK.
        If lstLibraries.SelectedItem IsNot Nothing Then cmdOK.PerformClick()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' A blank or empty entry does nothing and keeps the form open.
        If Trim(txtLibrary.Text) = "" Then Exit Sub
        mvarDialog.LibName = Trim(txtLibrary.Text)
        mvarDialog.cancelFlag = False
        ' Setting DialogResult closes the modal form with OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
