' Collects a new repository name for a view and checks it against the repository before accepting
' it. The caller sets curViewRepoInfo before showing the form and reads userCanceled,
' newRepostoryName and newRepoIndex afterward. Accept runs validateRepoPath. It splits the view's
' folder with repoFilePath and asks the active connection's repository for the matching GALRINOR
' record. FormClosed then sets userCanceled from whether a name was stored.
Option Explicit On
Option Strict On

Imports SEQUEL.Data

Public Class frmRepoChange
    Friend userCanceled As Boolean
    Friend newRepostoryName As String
    Friend newRepoIndex As String
    ''' <summary>
    ''' Read by validateRepoPath; if it is Nothing the lookup throws, and the catch turns that into
    ''' a failed validation.
    ''' </summary>
    Friend curViewRepoInfo As viewInformation

    Class viewInformation
        Friend viewName As String
        Friend viewLib As String
        Friend viewHost As String
        Friend viewRepo As String
        Friend viewFolder As String
    End Class

    Private Sub frmRepoChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageBox.Show("Not Implemented")
    End Sub

    Private Sub frmRepoChange_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' userCanceled is decided here from the stored name alone, so it replaces any value
        ' btnAccept_Click set.
        If newRepostoryName <> String.Empty Then
            userCanceled = False
            TraceLog.DebugPrint("frmRepoChange: Closing Form")
        Else
            userCanceled = True
            TraceLog.DebugPrint("frmRepoChange: User Canceled Repository Name Change")
        End If
        Me.Close()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' Empty combo text does nothing and leaves the form open.
        If cboRepoName.Text <> "" Then
            TraceLog.DebugPrint("frmRepoChange: User Selected new Repository Name: " & cboRepoName.Text.ToString)
            If validateRepoPath() = True Then
                newRepostoryName = cboRepoName.Text.ToString
                ' The index is stored as text, and it is -1 when the typed name is not one of the
                ' list items.
                newRepoIndex = cboRepoName.SelectedIndex.ToString
            Else
                userCanceled = True
            End If
            Me.Close()
        End If
    End Sub

    Private Function validateRepoPath() As Boolean
        Dim tmpPSX_Rpo As String = ""
        Dim tmpGALRINOR_Name As String = ""
        Dim allGalrinorData As New GalrinorFileStruct

        Try
            TraceLog.DebugPrint("frmRepoChange: Validating Repository Path & Folder " & cboRepoName.Text)
            ' The path and file name both come from the view's folder, not from the combo text,
            ' and they are lowercased for the lookup.
            repoFilePath(curViewRepoInfo.viewFolder, tmpPSX_Rpo, tmpGALRINOR_Name)
            allGalrinorData = Connections.ActiveConnection.SwsRepository.GetGalrinorInfo(tmpPSX_Rpo.ToLower, tmpGALRINOR_Name.ToLower)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' Success needs both the returned library and the returned object to match the view.
            ' An empty library with error text shows a message, and any other mismatch returns
            ' False without one.
            If allGalrinorData.lib = curViewRepoInfo.viewLib And allGalrinorData.obj = curViewRepoInfo.viewName Then
                TraceLog.DebugPrint("frmRepoChange: GALRINOR object Verified")
                Return True
            ElseIf allGalrinorData.lib = "" And allGalrinorData.text.Contains("Error") Then
                TraceLog.DebugPrint("frmRepoChange: ERROR; error getting GALRINOR info - " & allGalrinorData.text)
                MessageBox.Show("Can't locate repository folder and GALRINOR object!" & vbCr & vbLf & "Repository name changed canceled!", "Repository Change Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, System.Windows.Forms.MessageBoxOptions), False)
                Return False
            End If
        Catch ex As Exception
            TraceLog.DebugPrint("frmRepoChange: Error - " & ex.Message)
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Splits at the last "/" and the path keeps that slash. For example, "a/b/c.galrinor" gives "a/b/"
    ''' and "c.galrinor"; with no slash both results are empty.
    ''' </summary>
    Public Shared Sub repoFilePath(ByVal filepath As String, Optional ByRef ret_path As String = "", Optional ByRef ret_fileName As String = "")
        Dim k As Integer

        ' InStrRev gives a 1-based position. That number is also the zero-based Substring length
        ' that keeps the slash, and the start index just after it. For "x/y", k is 2.
        k = InStrRev(filepath, "/")
        ret_fileName = String.Empty
        ret_path = String.Empty
        If k > 0 Then
            ret_path = filepath.Substring(0, k)
            ret_fileName = filepath.Substring(k)
        End If
    End Sub

End Class
