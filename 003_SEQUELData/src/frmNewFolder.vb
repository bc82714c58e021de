''' <summary>
''' Dialog that creates a repository folder, or renames one, depending on dlgFlags. Before showing
''' it, the caller sets dlgFlags and repoFolderPath, and selFolder when renaming. Each edit of the
''' name is checked and enables or disables OK. OK calls the repository and closes only on success,
''' leaving the new name in newFolder. Cancel sets cancelPrompt instead.
''' </summary>
Public Class frmNewFolder

    Private mvarDialogIFS As SEQUELnewRepoFolder
    Friend cancelPrompt As Boolean
    Public repoFolderPath As String
    Friend newFolder As String
    Friend selFolder As String
    Public dlgFlags As SEQUELnewRepoFolder.newRepoFldlgFlags

    Public WriteOnly Property tmpDialog As SEQUELnewRepoFolder
        Set(ByVal value As SEQUELnewRepoFolder)
            mvarDialogIFS = value
        End Set
    End Property

    Private Sub frmNewFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        btnOK.Enabled = False
        ShowIcon = False

        If dlgFlags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_RenameFolder Then
            Text = "Rename Folder"
            Label1.Text = "Enter new folder name:"
            Label1.Location = New Point(7, 44)
            lblNewFolderPath.Text = "Renaming Folder: "
            txtNewFolderInputBox.Text = selFolder
        End If

        ' Builds the full path shown to the user, for example the repository name plus "/docs"
        ' plus "/".
        txtboxFolderPath.Text = tmpConnection.SwsRepository.name & repoFolderPath & "/"

        ' When the path is wider than the 281-pixel box, moving the caret to the end scrolls the
        ' path so its deepest folders stay visible.
        If TextRenderer.MeasureText(Me.txtboxFolderPath.Text, txtboxFolderPath.Font).Width > 281 Then
            txtboxFolderPath.SelectionStart = txtboxFolderPath.Text.Length
        End If

        txtNewFolderInputBox.Focus()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click


        ' An empty box passes the character checks below and enables OK, so this guard is what
        ' actually blocks an empty name.
        If txtNewFolderInputBox.Text <> "" Then

            Dim bCreated As Boolean

            ' bCreated stays False when dlgFlags is neither mode. Create appends the name to the
            ' parent path, while rename passes the folder path and the new name separately.
            If dlgFlags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_NewFolder Then
                bCreated = tmpConnection.SwsRepository.createNewFolder(repoFolderPath & "/" & txtNewFolderInputBox.Text)
            ElseIf dlgFlags = SEQUELnewRepoFolder.newRepoFldlgFlags.dlgFlag_RenameFolder Then
                bCreated = tmpConnection.SwsRepository.renameRepoFolder(repoFolderPath, txtNewFolderInputBox.Text)
            End If

            If bCreated Then
                DebugPrint("frmNewFolder: New Folder: " & txtNewFolderInputBox.Text & " created under " & repoFolderPath, True)
                newFolder = txtNewFolderInputBox.Text
                Me.Close()
            Else
                DebugPrint("frmNewFolder: Error creating repo folder: ", True)
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        cancelPrompt = True
        Close()
    End Sub

    Private Sub txtNewFolderInputBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNewFolderInputBox.TextChanged

        ' IndexOfAny treats every character of this string as forbidden, including the brackets
        ' and one double quote. For example, "a.b" is rejected because of the '.'.
        Const S_CHARSET As String = "[~`$%^&*()+=|{}:;.,<>/\""""?]"

        If txtNewFolderInputBox.Text.IndexOfAny(S_CHARSET) <> -1 Then
            btnOK.Enabled = False
            Panel1.BackColor = Color.Red
        ElseIf txtNewFolderInputBox.Text.StartsWith(" ") Then
            btnOK.Enabled = False
            Panel1.BackColor = Color.Red
        Else
            Panel1.BackColor = SystemColors.Control
            btnOK.Enabled = True
        End If

    End Sub

End Class
