' Ribbon click handlers for an Excel add-in that open forms to add views, refresh all or chosen
' views, edit references, extendable areas and variables, and jump to a view's range. Every
' handler except the GoTo list loader runs the same guard first: do nothing while a cell is being
' edited, stop if InitializeSequelConnections returns False, then call
' XmlDataManager.CheckForWorkbookChanges. Only then does it open a modal form owned by
' ExcelWindow. View definitions come from XmlDataManager.AllViewDefs, and refreshing is handed to
' ViewDisplayHandler.RefreshViews. The GoTo combo box is filled when it opens, with each view's
' range address in the item Tag, and that address is looked up by label when the text changes.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Tools.Excel
Imports System.Windows.Forms

Public Class RibbonViewPoint

    Private xrange As Microsoft.Office.Tools.Excel.NamedRange

    ''' <summary>
    ''' Pairs a view definition with its display text so the view can be placed in a CheckedListBox;
    ''' ToString supplies the shown text, and checked items are cast back to this structure to
    ''' recover ViewDef.
    ''' </summary>
    Private Structure checkBoxItemStructure
        ' Add any other required fields.
        Public DisplayText As String
        Public ViewDef As XmlDataManagerClass.ViewDefinition
        Public Overrides Function ToString() As String
            ToString = DisplayText
        End Function
    End Structure

    ''' <summary>
    ''' The XmlDataManager instance is first switched to the active workbook and only then checked
    ''' for changes, so the form works on the definitions of the workbook now in front.
    ''' </summary>
    Private Sub rbtnAddView_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles rbtnAddView.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
            Else
                ' If we made it to here, connections are established, workbook is open
                ' Display the form with only the dat represented in this specific workbook.
                ' Get latest definitions (catches when user changes tabs with different workbook open)
                Globals.ThisAddIn.SetActiveXmlDataManagerInstance(App.ActiveWorkbook)
                XmlDataManager.CheckForWorkbookChanges()
                ' In repository mode the repository form is shown only if ConnectToSwsServer
                ' returns True; otherwise the click ends silently. Outside that mode the host view
                ' form is shown with no extra connection step.
                If RepoModeFlag = True Then
                    Dim formsAddView As New frmAddRepositoryView
                    If ConnectToSwsServer() Then
                        formsAddView.ShowDialog(ExcelWindow)
                    End If
                Else
                    Dim formsAddView As New frmAddHostView
                    formsAddView.ShowDialog(ExcelWindow)
                End If
            End If
        End If

        Return
    End Sub

    ''' <summary>
    ''' Handles both the Refresh and the Refresh All buttons, refreshing every view definition in
    ''' the workbook in one call.
    ''' </summary>
    Private Sub rbtnRefreshAll_Click(sender As Object, e As RibbonControlEventArgs) Handles rbtnRefresh.Click, rbtnRefreshAll.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                '<<<<<<<<<<  REFRESH ALL in WORKBOOK  <<<<<<<<<<<<'
                Cursor.Current = Cursors.WaitCursor

                DebugPrint("RibbonViewPoint.buttonRefreshAll() Refresh All Selected", True, Nothing)
                Try
                    ViewDisplayHandler.RefreshViews(XmlDataManager.AllViewDefs)
                Catch ex As SystemException
                    ' The line number is read from the last frame of the exception's stack trace;
                    ' when that frame has no line information it reports 0, and errorLine keeps
                    ' whatever value it already held.
                    stackTrace = New System.Diagnostics.StackTrace(ex, True)
                    If Not (stackTrace.GetFrame(stackTrace.FrameCount - 1).GetFileLineNumber = 0) Then
                        errorLine = stackTrace.GetFrame(stackTrace.FrameCount - 1).GetFileLineNumber.ToString
                    End If
                    DebugPrint("ERROR: Ribbon ViewPoint Refresh All " + ex.Message + " Line: " + errorLine, True, Nothing)
                    MessageBox.Show(ex.Message + vbCrLf + "Line: " + errorLine, "Ref All button")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists every view in a checked list, shows the dialog, and refreshes only the views the user
    ''' ticked.
    ''' </summary>
    Private Sub rbtnRefreshSelect_Click(sender As Object, e As RibbonControlEventArgs) Handles rbtnRefreshSelect.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                Dim formsViewSelRefresh As New frmViewSelRefresh
                DebugPrint("RibbonViewPoint.buttonRefreshAll() Refresh Selected Views", True, Nothing)
                formsViewSelRefresh.chkboxSelectViews.Items.Clear()

                ' Each item shows the view name and description joined by a space, for example
                ' "Sales Monthly totals". Sorted orders the list by that text.
                For Each currentView As XmlDataManagerClass.ViewDefinition In XmlDataManager.AllViewDefs
                    Try
                        Dim cbItem As New checkBoxItemStructure With {
                            .DisplayText = currentView.ViewName + " " + currentView.ViewDesc,
                            .ViewDef = currentView
                        }
                        formsViewSelRefresh.chkboxSelectViews.Items.Add(cbItem)
                        formsViewSelRefresh.chkboxSelectViews.Sorted = True
                    Catch ex As Exception
                        stackTrace = New System.Diagnostics.StackTrace(ex, True)
                        If Not (stackTrace.GetFrame(stackTrace.FrameCount - 1).GetFileLineNumber = 0) Then
                            errorLine = stackTrace.GetFrame(stackTrace.FrameCount - 1).GetFileLineNumber.ToString
                        End If
                        DebugPrint("ERROR: Ribbon ViewPoint - Select Views to Refresh " + ex.Message + " Line: " + errorLine, True, Nothing)
                        MessageBox.Show(ex.Message + vbCrLf + "Line: " + errorLine, "Ref Select button")
                    End Try
                Next

                formsViewSelRefresh.ShowDialog(ExcelWindow)
                ' Refresh happens only on OK. Each checked item is cast back to
                ' checkBoxItemStructure so the original ViewDefinition goes to RefreshViews.
                If formsViewSelRefresh.DialogResult = DialogResult.OK Then
                    Dim selectListToRefresh As New List(Of XmlDataManagerClass.ViewDefinition)
                    For Each selectedView As checkBoxItemStructure In formsViewSelRefresh.chkboxSelectViews.CheckedItems
                        selectListToRefresh.Add(selectedView.ViewDef)
                    Next
                    ViewDisplayHandler.RefreshViews(selectListToRefresh)
                End If
                ' Disposed only after the checked items have been read, because a form shown with
                ' ShowDialog is hidden, not disposed, when it closes.
                formsViewSelRefresh.Dispose()
            End If
        End If
    End Sub

    Private Sub rbtnReference_Click(sender As Object, e As RibbonControlEventArgs) Handles rbtnReferences.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                Dim formsViewReferences As New frmViewReferences
                formsViewReferences.ShowDialog(ExcelWindow)
            End If
        End If
    End Sub

    Private Sub rbtnAddExtendable_Click(sender As Object, e As RibbonControlEventArgs) Handles rbtnAddExtendable.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                ' Type 8 makes InputBox return a Range reference; Cancel returns the Boolean False
                ' instead, which the next check catches.
                Dim SelectedRange = App.InputBox("Select Range", "Extendable Area", Type:=8)
                '   Checks for <Cancel> key
                If TypeOf SelectedRange Is Boolean AndAlso CBool(SelectedRange) = False Then
                    Return
                End If
                Dim formDynamicColumns As New frmDynamicColumns
                ' The picked range is passed to the dynamic columns form through its ShowDialog
                ' call.
                formDynamicColumns.ShowDialog(ExcelWindow, SelectedRange)
            End If
        End If
    End Sub

    Private Sub rbtnVariableProperties_Click(sender As Object, e As RibbonControlEventArgs) Handles rbtnVariableProperties.Click
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                Dim formsVariables As New frmVariables
                formsVariables.ShowDialog(ExcelWindow)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Navigates to the range of the view whose label exactly matches the combo text; text typed by
    ''' the user that matches no label leaves rangeAddress empty and nothing happens.
    ''' </summary>
    Private Sub rcboGoTo_TextChanged(sender As Object, e As RibbonControlEventArgs) Handles rcboGoTo.TextChanged
        If Not UserIsEditingCells() Then
            Dim response = InitializeSequelConnections()
            If response = False Then
                Return
            Else
                ' If we made it to here, connections are established, workbook is open
                XmlDataManager.CheckForWorkbookChanges()
                Dim rangeAddress As String
                rangeAddress = ""
                ' Every item is scanned with no early exit, so if two views share a label the last
                ' one's address wins.
                For Each itemSearch As RibbonDropDownItem In rcboGoTo.Items
                    If itemSearch.Label = rcboGoTo.Text Then
                        rangeAddress = itemSearch.Tag
                    End If
                Next
                If Not rangeAddress = "" Then
                    ' The list and text are cleared before moving. ItemsLoading rebuilds the list
                    ' the next time the drop-down opens.
                    rcboGoTo.Items.Clear()
                    rcboGoTo.Text = ""
                    Dim xlrange = App.Range(FixAddress(rangeAddress))
                    ' The worksheet is activated first because Excel's Range.Select fails on a
                    ' range whose sheet is not active.
                    xlrange.Worksheet.Activate()
                    xlrange.Select()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the drop-down from the current view definitions each time it opens, without the
    ''' edit or connection guard the click handlers use.
    ''' </summary>
    Private Sub rcboGoTo_ItemsLoading(sender As Object, e As RibbonControlEventArgs) Handles rcboGoTo.ItemsLoading
        rcboGoTo.Items.Clear()
        For Each itemRepo As XmlDataManagerClass.ViewDefinition In XmlDataManager.AllViewDefs
            ' load the combobox
            Dim dropdownItem1 = Me.Factory.CreateRibbonDropDownItem
            dropdownItem1.Tag = itemRepo.RangeAddress
            ' The label format must match what rcboGoTo_TextChanged compares against, for example
            ' "Sales (Monthly totals)"; the Tag carries the range address used for navigation.
            dropdownItem1.Label = itemRepo.ViewName + " (" + itemRepo.ViewDesc + ")"
            rcboGoTo.Items.Add(dropdownItem1)
        Next
    End Sub
End Class
