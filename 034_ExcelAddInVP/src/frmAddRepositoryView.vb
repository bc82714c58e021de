' A dialog that picks a repository, an object in it and a starting cell, then places that object's
' data on the worksheet. Load fills the repository list and suggests the active cell, and choosing
' a repository connects to it at once. ValidateSelections checks the inputs, reconnects, and fills
' the shared _viewDef from the controls. Both Submit and the column button call it first, so the
' same definition reaches frmSelectColumns and the later run while the repository and object stay
' unchanged. Submit then loads the object into the definition, rejects overlapping ranges, runs it
' and closes with OK.
Imports ExcelAddInVP.XmlDataManagerClass

Public Class frmAddRepositoryView

    ''' <summary>
    ''' Shared by ValidateSelections, buttonSelCol_Click and btnSubmit_Click. It stays Nothing until
    ''' a validation gets past the connection check.
    ''' </summary>
    Private _viewDef As ViewDefinition

    Private Sub frmAddRepositoryView_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        Try
            ' If this returns Nothing, the combo keeps whatever items it already had. A thrown
            ' error only warns the user, and loading goes on to suggest a range.
            Dim repositories As List(Of String) = Connections.GetRepositories()
            If repositories IsNot Nothing Then
                cboRepository.Items.Clear()
                For Each repository As String In repositories
                    cboRepository.Items.Add(repository)
                Next
            End If
        Catch ex As Exception
            TraceLog.DebugPrint("ERROR: Viewpoint was unable to get the available repositories" & vbCrLf & ex.Message, True, Nothing)
            Call Common.ShowWarning("Viewpoint was unable to get the available repositories. Try again or reinstall Viewpoint." & vbCrLf & ex.Message)
        End Try

        '-- Create the suggested range text entry --'
        txtReference.Text = Common.App.ActiveSheet.Name + "!" + Common.App.ActiveCell.Address()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        TraceLog.DebugPrint("User Canceled Add View Prompt", True, Nothing)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSubmit_Click(sender As System.Object, e As System.EventArgs) Handles btnSubmit.Click
        TraceLog.DebugPrint("frmAddRepositoryView.btnSubmit_Click() View Selected: " & txtObject.Text, True, Nothing)
        Cursor.Current = Cursors.WaitCursor

        If ValidateSelections() = False Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Runs only after validation has filled _viewDef. On failure the dialog stays open so the
        ' user can correct the object name.
        If Common.ViewDisplayHandler.LoadSequelObjectIntoViewDef(_viewDef) = False Then
            Cursor.Current = Cursors.Default
            Call Common.ShowWarning("Viewpoint was unable to create the View. Make sure it exists.")
            Exit Sub
        End If

        ' Uses the RangeStart and MaxNumberOfRecords set during validation.
        If ViewDisplayHandlerClass.ViewRangeOverlaps(_viewDef) = True Then
            Cursor.Current = Cursors.Default
            Call Common.ShowWarning("The range selected appears to overlap an existing data range. Select a different range or change the number of rows/columns to display.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' DialogResult is set to OK only after the run has been started. Every earlier exit leaves
        ' the dialog open.
        Common.ViewDisplayHandler.RunSelectedObject(_viewDef)

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub cboRepository_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboRepository.SelectedIndexChanged
        ' Setting SelectedIndex to -1 on a failed connection raises this event again. This guard
        ' stops that second call from connecting.
        If cboRepository.SelectedIndex <> -1 Then
            Cursor.Current = Cursors.WaitCursor
            If Connections.ConnectToSwsRepository(cboRepository.Text) = False Then
                TraceLog.DebugPrint("Connection to DataSource/Repository Canceled", True, Nothing)
                MessageBox.Show("Connection to " & cboRepository.Text & " Failed", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clearing the selection makes ValidateSelections reject the form until a
                ' repository that connects is chosen.
                cboRepository.SelectedIndex = -1
                Cursor.Current = Cursors.Default
                Return
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnBrowseObject_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseObject.Click
        Dim objSelected As String = txtObject.Text

        ' The text box changes only when browsing reports True, so a cancelled browse keeps the
        ' previous object name.
        If Connections.BrowseForRepositoryFile(objSelected, Me.Handle) = True Then
            txtObject.Text = objSelected
        End If

    End Sub

    Private Sub btnReference_Click(sender As System.Object, e As System.EventArgs) Handles btnReference.Click
        Dim sel As Microsoft.Office.Interop.Excel.Range = Nothing
        sel = ExcelRangeFunctions.ShowSingleCellSelectDialog("Select Starting Cell", "Select Cell", txtReference.Text, Me)
        If sel Is Nothing = False Then
            ' Stores an absolute address with the sheet, for example Sheet1!$B$3.
            txtReference.Text = sel.Worksheet.Name & "!" & sel.Address(True, True)
        End If
    End Sub

    Private Function ValidateSelections() As Boolean
        TraceLog.DebugPrint("frmAddRepositoryView.ValidateSelections() Object Validation", True, Nothing)

        If cboRepository.SelectedIndex < 0 Then
            MessageBox.Show("You must select a system!")
            Return False
        End If

        ' In Visual Basic, a String compared with = Nothing also matches the empty string, so a
        ' blank box fails here.
        If txtObject.Text = Nothing Then
            MessageBox.Show("You must enter an object name!")
            Return False
        End If

        If txtReference.Text = Nothing Then
            MessageBox.Show("You must enter an Excel range!")
            Return False
        End If

        If ExcelRangeFunctions.IsRangeAddressValid(txtReference.Text) = False Then
            MessageBox.Show("You must enter a valid Excel range!")
            Return False
        End If

        ' Connects again even if the combo already connected, so validation never relies on an
        ' earlier connection.
        If Connections.ConnectToSwsRepository(cboRepository.Text) = False Then
            MessageBox.Show("Connection to Repository " & cboRepository.Text & " failed!")
            Return False
        End If

        ' The cached definition is kept only when the repository and the "path/file" key both
        ' match. For example, RepoFilePath "Sales" and RepoFileName "Q1" match the text
        ' "Sales/Q1". Any other text starts a fresh definition.
        If _viewDef Is Nothing OrElse _viewDef.RepoName <> cboRepository.Text OrElse _viewDef.RepoFilePath & "/" & _viewDef.RepoFileName <> txtObject.Text Then
            _viewDef = New XmlDataManagerClass.ViewDefinition
        End If

        If Connections.LoadRepoFileInfoIntoViewDef(txtObject.Text, _viewDef) = False Then
            MessageBox.Show("Failed to load " & txtObject.Text & "!")
            Return False
        End If

        _viewDef.LoadedFromXml = False
        ' RadioButton1 checked gives EmbedInWorkbook False. RadioButton3 checked gives
        ' PromptOnOpen True.
        _viewDef.EmbedInWorkbook = Not RadioButton1.Checked
        _viewDef.PromptOnOpen = RadioButton3.Checked

        _viewDef.RangeStart = txtReference.Text
        ' Formula form of the start cell, for example "=Sheet1!$B$3".
        _viewDef.RangeAddress = "=" & _viewDef.RangeStart
        ' Takes the text before the first "!", so "Sheet1!$B$3" gives "Sheet1".
        _viewDef.SheetName = Split(_viewDef.RangeStart, "!")(0)
        Try
            ' An empty box gives 0. Text such as "abc" raises InvalidCastException, and too large
            ' a number raises OverflowException. The fields already set above remain on _viewDef
            ' when this returns False.
            _viewDef.MaxNumberOfRecords = If(txtRowCount.Text = "", 0, CInt(txtRowCount.Text))
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("You must enter a valid number of rows!")
            Return False
        End Try
        _viewDef.IncludeHeaderRow = chkInclColumnHdrs.Checked

        TraceLog.DebugPrint("frmAddRepositoryView.ValidateSelections(): Validation OK", True, Nothing)
        Return True
    End Function

    Private Sub buttonSelCol_Click(sender As System.Object, e As System.EventArgs) Handles buttonSelCol.Click
        TraceLog.DebugPrint("frmAddRepositoryView.buttonSelCol_Click() Column Button Selected: " & txtObject.Text, True, Nothing)
        ' The column dialog opens only with a validated definition, so it works on the same
        ' _viewDef that Submit will later run.
        If ValidateSelections() = True Then
            Dim frmSelCols As New frmSelectColumns()
            frmSelCols.ShowDialog(Me, _viewDef)
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        'See if we are supporting a HelpProvider keyword
        Dim sKeyWord As String = ""
        ' F1 uses the active control's help keyword and falls back to the form's keyword when that
        ' is blank. The keyword reaches ShowHelp through CInt.
        If (keyData = Keys.F1) Then
            'Check to see if the active control has a keyword defined
            'If not we show the default help window
            sKeyWord = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If sKeyWord Is Nothing OrElse sKeyWord.Trim.Length = 0 Then sKeyWord = HelpProvider1.GetHelpKeyword(Me)
            RibbonClass.ShowHelp(CInt(sKeyWord))
            ' Returning True marks F1 as handled, so the base class does not process the key
            ' again.
            Return (True)
        End If

        'Default to the base's definition
        Return (MyBase.ProcessCmdKey(msg, keyData))

    End Function
End Class
