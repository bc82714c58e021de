Partial Friend Class WizardView
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Cancel is passed by reference, so a handler that sets it changes the caller's variable.
    ''' </summary>
    Public Delegate Sub WizardFinishedEventHandler(ByRef Cancel As Boolean)

    Private Const WM_MOUSEMOVE As Int32 = &H200

#Region "Custom Image Tab"

    Private Sub CustomImageGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomImageGrid.CellClick
        Dim localFileSpec As String = ""

        ' Header clicks give -1 indices, so those are rejected first. AndAlso stops before the
        ' browse dialog unless the click was on a browse button cell.
        If e.ColumnIndex > -1 _
           AndAlso e.RowIndex > -1 AndAlso CustomImageGrid.Columns(e.ColumnIndex) Is CustomImageBrowse _
           AndAlso _controller.BrowseImagesSelected(localFileSpec) = Windows.Forms.DialogResult.OK Then
            'user clicked the browse button
            'Do we have a valid filespc?
            'OK, update the selected row data bound object
            Dim myCurrentRow As DataGridViewRow = CustomImageGrid.Rows(e.RowIndex)
            ' LoadCustomImageFile reports its own load errors, so the refresh below still runs
            ' after a failed file.
            LoadCustomImageFile(myCurrentRow, localFileSpec)

            'redraw the grid - there is known issue with image display
            'on combo box - so.. to fix it here, refresh the grid :-)
            CustomImageGrid.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only the low, high and image columns show a message. Choosing Cancel sets e.Cancel to False.
    ''' OK leaves e.Cancel as the grid supplied it.
    ''' </summary>
    Private Sub CustomImageGrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles CustomImageGrid.DataError
        Select Case e.ColumnIndex
            Case LowValueDataGridViewTextBoxColumn1.Index
                If RtlAwareMessageBox.Show(Me, My.Resources.ExceptionLowValue, My.Resources.TitleCustomImageError, MessageBoxButtons.OKCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.Cancel Then
                    'clears the error
                    e.Cancel = False
                    Exit Sub
                End If

            Case HighValueDataGridViewTextBoxColumn1.Index
                If RtlAwareMessageBox.Show(Me, My.Resources.ExceptionHighValue, My.Resources.TitleCustomImageError, MessageBoxButtons.OKCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.Cancel Then
                    'clears the error
                    e.Cancel = False
                    Exit Sub
                End If

            Case Me.Image.Index

                If RtlAwareMessageBox.Show(Me, My.Resources.ExceptionImageError, My.Resources.TitleCustomImageError, MessageBoxButtons.OKCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.Cancel Then
                    'clears the error
                    e.Cancel = False
                    Exit Sub
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rows whose bound object isn't an ICustomImageFileItem are ignored with no message.
    ''' </summary>
    Private Sub LoadCustomImageFile(selectedRow As DataGridViewRow, selectFile As String)
        'we need to grab the proper bound object from this row 
        Dim boundFile As ICustomImageFileItem = TryCast(selectedRow.DataBoundItem, ICustomImageFileItem)

        If boundFile IsNot Nothing Then
            Try
                ' LoadImage runs before the list add and the row update. A file that fails to load
                ' adds nothing and leaves the row's image unchanged.
                Dim newCustomImageFile As New CustomImage()
                newCustomImageFile.ImageLocation = selectFile

                'this throws an exception if the file doesn't exist
                newCustomImageFile.LoadImage()

                'Add the new image to the list
                CustomImageList.GetObject().Add(newCustomImageFile)

                'Lets set the selected item to this new image
                boundFile.Image = newCustomImageFile

            Catch ex As Exception
                ' Every exception ends here as a message box and is not rethrown.
                RtlAwareMessageBox.Show(Me, ex.Message, My.Resources.TitleFileLoadError, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End Try
        End If
    End Sub

    Private Sub CustomImageGrid_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomImageGrid.RowValidated
        'When you pass your cursor over a combox box in the grid - it selects
        'instead of clicking on it - so the row doesn't actually fire a selection
        'COMMIT event, because there is no selection
        'BUT - hence it allows the user to move the mouse over the rows in the grid
        'and preview the images.
        'BUT - do we want to update the image as the user passes over them?
        'Because of the way the grid was designed for this usage it tends to flicker 
        'different images quickly which is distracting for the user and creates 
        'additional unwanted redraws.
        'BUT - if the user clicked on a row to commit the selectable change or
        'TABBED to a new row, then the commit event works as expected. The compromise
        'is the update the sample gauge image when the you choose a new file.
        'It works out so the user can preview all the avaliable images at their own
        'speed when they use TAB to cycle through them.
        'ALSO - this allows the user to cancel/undo any changes they accidently
        'made when first looking at the control and its value.
        UpdateSampleGauge()
    End Sub

    Private Sub CustomImageGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles CustomImageGrid.CellValidating
        'This event handles the case when a combobox is being edited and the user enter key to commit their edit
        'Here we must:
        'the image data must be entered into the row's data bound object manually
        'then update the sample gauge because the selected line display didn't
        'actually fire a commit event (as described above)

        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then

            'get the row
            Dim thisRow As DataGridViewRow = CustomImageGrid.Rows(e.RowIndex)
            ' Only the image column treats the typed text as a file location. Other columns still
            ' reach the sample update below.
            If CustomImageGrid.Columns(e.ColumnIndex) Is Me.Image Then
                'we need to grab the proper bound object from this row 
                Dim boundFile As ICustomImageFileItem = TryCast(thisRow.DataBoundItem, ICustomImageFileItem)

                ' Reloading only when the name differs keeps a repeat validation from adding the
                ' same image again. boundFile.Image must already be set for ImageName to be read.
                If boundFile IsNot Nothing AndAlso boundFile.Image.ImageName <> e.FormattedValue.ToString Then
                    LoadCustomImageFile(thisRow, e.FormattedValue.ToString())
                End If
            End If

            'update the sample screen
            _controller.OnCustomImageChanged()
        End If
    End Sub

    Private Sub CustomImageGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles CustomImageGrid.EditingControlShowing
        Dim newComboBox As ComboBox = TryCast(e.Control, ComboBox)

        ' Only combo box editors get the handler. Text box editors are left alone.
        If newComboBox IsNot Nothing Then
            RemoveHandler newComboBox.SelectedIndexChanged, AddressOf CustomImageGrid_SelectedIndexChanged
            AddHandler newComboBox.SelectedIndexChanged, AddressOf CustomImageGrid_SelectedIndexChanged
        End If
    End Sub

    Private Sub CustomImageGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim currentCmbBox As ComboBox = TryCast(sender, ComboBox)

        ' SelectedIndex -1 means the selection was cleared, so there is nothing to write.
        If currentCmbBox IsNot Nothing AndAlso currentCmbBox.SelectedIndex > -1 Then
            'We know the sender is a combox box
            Dim selectedImage As CustomImage
            Try
                selectedImage = TryCast(currentCmbBox.SelectedItem, CustomImage)

                If selectedImage IsNot Nothing Then
                    'we need to grab the proper bound object from this row 
                    Dim boundFile As ICustomImageFileItem = TryCast(CustomImageGrid.CurrentRow.DataBoundItem, ICustomImageFileItem)

                    If boundFile IsNot Nothing Then
                        ' The pick is written straight into the bound object, so it takes effect
                        ' before the grid commits the edit.
                        boundFile.Image = selectedImage
                        CustomImageGrid.Refresh()
                    End If
                End If
            Catch ex As IndexOutOfRangeException
                'ignore this exception
            End Try

        End If
    End Sub

#End Region

#Region "Common Tab"
    Private Sub BackgroundColor_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles BackgroundColor.SelectedIndexChanged
        ' WriteValue pushes the choice to the data source now rather than on validation, so the
        ' sample shows the new colour. With no binding, the sample is not updated.
        If Me.BackgroundColor.DataBindings("SelectedItem") IsNot Nothing Then
            Me.BackgroundColor.DataBindings("SelectedItem").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub


    Private Sub ShowBorder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowBorder.CheckedChanged
        ' Same as the background colour: write the bound value now so the sample reflects it.
        If ShowBorder.DataBindings("Checked") IsNot Nothing Then
            ShowBorder.DataBindings("Checked").WriteValue()
            UpdateSampleGauge()
        End If
    End Sub
#End Region

#Region "Buttons"
    Private Sub ShowHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelp.Click
        ' The topic id is the help keyword that HelpProvider1 holds for the Tab control.
        Help.ShowHelp(Me.Tab, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, HelpProvider1.GetHelpKeyword(Me.Tab))
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        _controller.NextStep()
    End Sub

    Private Sub PreviousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
        _controller.PreviousStep()
    End Sub

    Private Sub FinishButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishButton.Click
        _controller.OnFinishWizard()
    End Sub

    ''' <summary>
    ''' Cancel ends the wizard as closing the window does, without the close asking again.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        UserClickedCancel = True
        _controller.OnCancelWizard(True)
    End Sub
#End Region

    'End button handler region

    Private Sub WizardView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Needed to add a form deactivate event for when the control
        'is inserted off of the gui, on a tree view or anywhere but in a form
        'Without this - you first click (where ever) makes the form active again
        'only then can you change to a different control
        'So the solution is to try to intercept the deactivate event and
        'set the focus when the user clicks a control 
        Application.AddMessageFilter(Me)
    End Sub

    ''' <summary>
    ''' The filter is application-wide, so it runs on every message in the application while
    ''' registered.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        'There is something deactated this form at runtime 
        'in VS2005 it only happened when the form designer was invoked (view designer)
        'So the solution is to intercept the deactivate event
        'and reinstate the activate event
        Select Case m.Msg
            Case WM_MOUSEMOVE
                'Is this form the active form in the application?
                If Form.ActiveForm() Is Nothing OrElse Not Form.ActiveForm.Name = "WizardView" Then
                    'No it is not, focus needs to be back on this form
                    Me.Focus()
                End If
        End Select
        ' False lets every message carry on to its window. The filter only moves focus.
        PreFilterMessage = False
    End Function

    Private Sub WizardView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The first close that isn't OK is always stopped here and handed to the controller. The
        ' flag lets any later close proceed.
        If Not Me.DialogResult = Windows.Forms.DialogResult.OK And UserClickedCancel = False Then

            'The answser has it points if the user didn't click CANCEL
            'then go ask them if they want to cancel with the message box
            'if they answer no then cancel the close event

            UserClickedCancel = True
            _controller.OnCancelWizard(True)
            e.Cancel = True

        End If
    End Sub


End Class
