' Runs a modal dialog where the user picks which columns of a view definition to show, by moving
' entries between an available list and a chosen list. ShowDialog stores the view definition and
' fills both lists through LoadViewColumns before the form appears. The OK button writes the
' chosen internal names back into SelectedColumnNames as an "@"-separated string. An empty string
' stands for all columns, both when the lists are loaded and when the choice is saved. F1 opens
' help for the active control or the form.
Option Explicit On
Option Infer On
Imports System.Collections.Generic
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Path
Imports System.Windows.Forms

Public Class frmSelectColumns
    Private _viewDef As XmlDataManagerClass.ViewDefinition
    ''' <summary>
    ''' _viewDef must be set first because LoadViewColumns reads it; if loading reports failure,
    ''' Abort is returned and the form is never shown.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal viewDef As XmlDataManagerClass.ViewDefinition) As DialogResult
        _viewDef = viewDef
        If Not LoadViewColumns() Then
            Return DialogResult.Abort
        End If
        Return (MyBase.ShowDialog(owner))
    End Function

    Private Function LoadViewColumns() As Boolean

        Cursor.Current = Cursors.WaitCursor
        ' Runs before ColumnList is read below, so the columns iterated come from the view
        ' definition as it stands after this call.
        Common.ViewDisplayHandler.LoadSequelObjectIntoViewDef(_viewDef)
        Dim dictViewColumns As New Dictionary(Of String, String)

        For Each columnInfo As XmlDataManagerClass.ViewDefinition.ColumnInfo In _viewDef.ColumnList
            Try
                ' Keys are internal names, so a second column with the same internal name makes
                ' Add throw; the first such column is kept.
                dictViewColumns.Add(columnInfo.InternalName, columnInfo.InternalDisplayText)
            Catch ex As Exception
                'this may happen if there are columns with identical names selected
                'ignore these columns
                TraceLog.DebugPrint(String.Format("Column with duplicate column heading skipped. {0}", columnInfo.InternalName), True, ex)
            End Try
        Next
        Cursor.Current = Cursors.Default

        Me.listboxAvailable.Items.Clear()
        Me.listboxChosen.Items.Clear()

        If dictViewColumns Is Nothing Then
            Return False
        End If

        Dim selectedColumns() As Char = _viewDef.SelectedColumnNames.ToArray

        ' For example, "A@B@" splits into {"A", "B"}; empty entries are dropped, so a trailing "@"
        ' adds nothing and an empty string gives zero names.
        Dim arrSelectedColumns() As String = _viewDef.SelectedColumnNames.Split({"@"}, StringSplitOptions.RemoveEmptyEntries)

        'KEY = Internal Column Name
        'VALUE = Display Name
        Me.listboxChosen.DisplayMember = "Value"
        Me.listboxAvailable.DisplayMember = "Value"
        For Each Column As KeyValuePair(Of String, String) In dictViewColumns
            ' With zero saved names every column starts in the chosen list, matching the
            ' empty-means-all rule.
            If arrSelectedColumns.Length = 0 Or arrSelectedColumns.Contains(Column.Key) Then
                Me.listboxChosen.Items.Add(Column)
            Else
                Me.listboxAvailable.Items.Add(Column)
            End If
        Next
        Return True
    End Function

    Private Sub buttonAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonAdd.Click, listboxAvailable.DoubleClick
        If Me.listboxAvailable.SelectedIndex >= 0 Then
            Me.listboxChosen.Items.Add(Me.listboxAvailable.SelectedItem)
            Me.listboxAvailable.Items.Remove(Me.listboxAvailable.SelectedItem)
        End If
    End Sub

    Private Sub buttonRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonRemove.Click, listboxChosen.DoubleClick
        If Me.listboxChosen.SelectedIndex >= 0 Then
            Me.listboxAvailable.Items.Add(Me.listboxChosen.SelectedItem)
            Me.listboxChosen.Items.Remove(Me.listboxChosen.SelectedItem)
        End If
    End Sub

    Private Sub buttonAdd_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonAdd_All.Click
        If Me.listboxAvailable.Items.Count > 0 Then
            ' The loop always takes item 0 because each removal shifts the remaining items down;
            ' the count is fixed when the loop starts, so three items give three moves.
            For i As Integer = 0 To Me.listboxAvailable.Items.Count - 1
                Me.listboxChosen.Items.Add(Me.listboxAvailable.Items.Item(0))
                Me.listboxAvailable.Items.Remove(Me.listboxAvailable.Items.Item(0))
            Next
        End If
    End Sub

    Private Sub buttonRemove_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonRemove_All.Click
        If Me.listboxChosen.Items.Count > 0 Then
            For i As Integer = 0 To Me.listboxChosen.Items.Count - 1
                Me.listboxAvailable.Items.Add(Me.listboxChosen.Items.Item(0))
                Me.listboxChosen.Items.Remove(Me.listboxChosen.Items.Item(0))
            Next
        End If
    End Sub

    Private Sub buttonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        If Me.listboxChosen.Items.Count = 0 Then
            MessageBox.Show("You must select at least one column to continue.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        _viewDef.SelectedColumnNames = ""
        ' If nothing remains available, the string stays empty, which LoadViewColumns reads as all
        ' columns chosen.
        If Me.listboxAvailable.Items.Count > 0 Then
            ' keyValue.key is read late-bound from each KeyValuePair; for chosen A and B with C
            ' still available, the result is "A@B@".
            For Each keyValue In Me.listboxChosen.Items
                _viewDef.SelectedColumnNames += keyValue.key + "@"
            Next

        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' On a modal form, setting DialogResult closes the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim HelpKeyWord As String = ""
        If keyData = Keys.F1 Then
            ' Uses the active control's help keyword and falls back to the form's own keyword.
            ' CInt then turns it into an integer for ShowHelp.
            HelpKeyWord = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)

            If HelpKeyWord Is Nothing OrElse HelpKeyWord.Trim.Length() = 0 Then
                HelpKeyWord = Me.HelpProvider1.GetHelpKeyword(Me)
            End If

            RibbonClass.ShowHelp(CInt(HelpKeyWord))

            ' Returning True marks F1 as handled, so it is not processed further.
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

End Class
