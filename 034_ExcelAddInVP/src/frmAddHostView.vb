' Dialog that collects a system, library, object name and starting Excel cell, checks them against
' the host connection, and runs the chosen object into the worksheet. Loading fills the system
' list, picks a starting system and defaults the reference to the active cell. Changing the system
' reconnects and reloads the library list. ValidateSelections is the shared gate for Submit and
' column selection: it checks each input in turn and fills _viewDef, which Submit then loads,
' checks for overlap and runs, closing with OK only when every step succeeds.
Imports Microsoft.Office.Interop

Public Class frmAddHostView
    ''' <summary>
    ''' Starts at -1 so the first SelectedIndexChanged, which compares against it, always counts as
    ''' a change, even for index 0, and triggers a connect and library load.
    ''' </summary>
    Dim selectedSystem As Integer = -1
    Dim selectedLibrary As String
    ''' <summary>
    ''' Kept between ValidateSelections calls and reused while system, library and view name stay
    ''' the same, so its other properties carry over.
    ''' </summary>
    Dim _viewDef As XmlDataManagerClass.ViewDefinition
    Private Sub frmAddHostView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        cboSystem.Items.AddRange(Connections.GetAvailableSystems())
        ' Index 0 is not applied here; the Try block below chooses between the first system and
        ' the default system name.
        If selectedSystem > 0 Then cboSystem.SelectedIndex = selectedSystem
        Try
            ' With selectedSystem at -1 and an empty library, the condition is false and the
            ' default system name is used instead.
            If selectedSystem <= 0 And selectedLibrary <> String.Empty Then
                cboSystem.SelectedIndex = 0
            Else
                cboSystem.Text = Connections.GetDefaultSystem
            End If
        Catch ex As Exception
            DebugPrint("ERROR: Viewpoint was unable to get the available systems" & vbCrLf & ex.Message)
            ShowWarning("Viewpoint was unable to get the available systems. Try again or reinstall Viewpoint." & vbCrLf & ex.Message)
        End Try

        ' VB's = treats Nothing and an empty string as equal, so an empty library is skipped as
        ' well.
        If Not selectedLibrary = Nothing Then cboLibraries.Text = selectedLibrary
        ' Range.Address is absolute by default, so the reference looks like Sheet1!$B$3, the same
        ' form the Reference button produces.
        txtReference.Text = App.ActiveSheet.Name & "!" & App.ActiveCell.Address
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DebugPrint("User Canceled Add View Prompt")
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        DebugPrint("frmAddHostView.btnSubmit_Click(): View Selected: " & cboLibraries.Text & "/" & txtObject.Text)
        If ValidateSelections() Then
            ' Order matters: the object must load into the definition before the overlap check and
            ' the run use it. A failed load stops here without running anything.
            If Not ViewDisplayHandler.LoadSequelObjectIntoViewDef(_viewDef) Then
                ShowWarning("Viewpoint was unable to create the view. Make sure it exists.")
                Exit Sub
            Else
                If ViewDisplayHandlerClass.ViewRangeOverlaps(_viewDef) Then
                    ShowWarning("The range selected appears to overlap an existing data range. Select a different range or change the number of rows/columns to display.")
                    Exit Sub
                End If
                Cursor.Current = Cursors.WaitCursor
                Try
                    ViewDisplayHandler.RunSelectedObject(_viewDef)
                Catch ex As Exception
                    ' The cursor is reset before warning, because Exit Sub skips the reset after
                    ' the Try block.
                    Cursor.Current = Cursors.Default
                    DebugPrint("ERROR: Viewpoint was unable to run the view" & vbCrLf & ex.Message)
                    ShowWarning("Viewpoint was unable to run the view." & vbCrLf & ex.Message)
                    Exit Sub
                End Try
                ' Reached only when RunSelectedObject does not throw (it catches and logs its own
                ' failures), so the cursor is restored and the dialog closes.
                Cursor.Current = Cursors.Default
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub cboSystem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSystem.SelectedIndexChanged
        ' Re-selecting the same index does nothing. Otherwise the old system's libraries are
        ' cleared first. If the connection fails the list stays empty, and clicking the library
        ' box retries the load.
        If cboSystem.SelectedIndex <> selectedSystem Then
            cboLibraries.Items.Clear()
            selectedSystem = cboSystem.SelectedIndex
            If Connections.ConnectToIbmI(cboSystem.Text) Then
                LoadLibraries()
            End If

        End If
    End Sub
    Private Sub cboLibraries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLibraries.SelectedIndexChanged
        ' Only list selections and text changes seen by this event update selectedLibrary;
        ' validation reads cboLibraries.Text directly.
        If Not cboLibraries.Text = selectedLibrary Then
            selectedLibrary = cboLibraries.Text
        End If

    End Sub
    Private Sub cboLibraries_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLibraries.LostFocus
        ' Names are uppercased when focus leaves, so the comparisons in ValidateSelections see
        ' uppercase text.
        cboLibraries.Text = UCase(cboLibraries.Text)
    End Sub
    Private Sub txtObject_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObject.LostFocus
        txtObject.Text = UCase(txtObject.Text)
    End Sub
    Private Sub btnBrowseObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseObject.Click
        'Don't call ValidateSelections() results because we are just trying to connect... it will be checked later
        Dim [lib] As String = cboLibraries.Text
        Dim obj As String = txtObject.Text
        ' The local copies are written back to the fields only when the browse call returns True.
        If Connections.BrowseForSequelObject([lib], obj, Me.Handle) Then
            cboLibraries.Text = [lib]
            txtObject.Text = obj
        End If

    End Sub

    Private Sub btnReference_Click(sender As Object, e As EventArgs) Handles btnReference.Click
        ' changes the Excel selection to CellReference and display in the Field box
        Dim frmTemp As Excel.Range = ExcelRangeFunctions.ShowSingleCellSelectDialog("Select Starting Cell", "Select Cell", txtReference.Text, Me)
        ' A Nothing result leaves the current reference text unchanged.
        If frmTemp Is Nothing Then Exit Sub
        ' Address(True, True) gives an absolute address, e.g. Sheet1!$C$5.
        txtReference.Text = String.Format("{0}!{1}", frmTemp.Worksheet.Name, frmTemp.Address(True, True))

    End Sub

    Private Function ValidateSelections() As Boolean
        ' Checks run in a fixed order and stop at the first failure, each with its own message.
        ' The connection is retried here because the system may have changed since it was chosen.
        If cboSystem.SelectedIndex < 0 Then
            MessageBox.Show("You must select a system!")
            Return False
        End If
        If Not Connections.ConnectToIbmI(cboSystem.Text) Then
            MessageBox.Show("Unable to connect to " & cboSystem.Text)
            Return False
        End If

        If cboLibraries.Text = Nothing Then
            MessageBox.Show("You must enter or select a library!")
            Return False
        ElseIf Not Connections.DoesSequelObjectExist(cboLibraries.Text, "") Then
            MessageBox.Show("Library - " & cboLibraries.Text & " - is not found!  Please enter a valid library.")
            Return False
        End If

        If txtObject.Text = Nothing Then
            MessageBox.Show("You must enter an object name!")
            Return False
        ElseIf Not Connections.DoesSequelObjectExist(cboLibraries.Text, txtObject.Text) Then
            MessageBox.Show("Object - " & txtObject.Text & " - is not found in library - " & cboLibraries.Text & "!  Please enter valid object.")
            Return False
        ElseIf txtReference.Text = Nothing Then
            MessageBox.Show("You must enter an Excel range!")
            Return False
        ElseIf Not ExcelRangeFunctions.IsRangeAddressValid(txtReference.Text) Then
            MessageBox.Show("You must enter a valid Excel range!")
            Return False
        Else
            DebugPrint("frmAddHostView.ValidateSelections(): Validation passed")
            ' A new definition is made when any of view name, library or system differs. For
            ' example, changing Library from QGPL to QSYS drops the earlier definition and its
            ' settings.
            If _viewDef Is Nothing OrElse (_viewDef.ViewName <> txtObject.Text Or _viewDef.Library <> cboLibraries.Text Or _viewDef.System <> cboSystem.Text) Then
                _viewDef = New XmlDataManagerClass.ViewDefinition()

            End If
            _viewDef.System = cboSystem.Text

            _viewDef.Library = cboLibraries.Text
            _viewDef.ViewName = txtObject.Text.ToUpper
            _viewDef.LoadedFromXml = False
            ' RadioButton1 checked means the view is not embedded; RadioButton3 checked means it
            ' prompts on open.
            _viewDef.EmbedInWorkbook = Not RadioButton1.Checked
            _viewDef.PromptOnOpen = RadioButton3.Checked
            _viewDef.RangeStart = txtReference.Text
            ' For RangeStart Sheet1!$B$3, RangeAddress becomes =Sheet1!$B$3 and SheetName becomes
            ' Sheet1, the text before the first !.
            _viewDef.RangeAddress = "=" & _viewDef.RangeStart
            _viewDef.SheetName = Split(_viewDef.RangeStart, "!")(0)
            Try
                ' A blank box stores 0. Text that is not a number, or a value too large for
                ' Integer such as 99999999999, makes CInt throw, and the method returns False with
                ' the fields above already updated.
                _viewDef.MaxNumberOfRecords = If(txtRowCount.Text = "", 0, CInt(txtRowCount.Text))
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                MessageBox.Show("You must enter a valid number of rows!")
                Return False
            End Try
            _viewDef.IncludeHeaderRow = chkInclColumnHdrs.Checked
            Return True
        End If
    End Function

    Private Sub buttonSelCol_Click(sender As System.Object, e As System.EventArgs) Handles buttonSelCol.Click
        DebugPrint("frmAddHostView.buttonSelCol_Click() Column Button Selected: " & cboLibraries.Text & "/" & txtObject.Text)
        If ValidateSelections() = True Then
            Dim hostView As frmSelectColumns = New frmSelectColumns()
            ' The columns dialog receives the same _viewDef instance that Submit later uses.
            hostView.ShowDialog(Me, _viewDef)
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim nContext As String = ""
        ' F1 takes the focused control's help keyword, or the form's when that is blank, and
        ' converts it to an integer help id. Returning True marks the key as handled.
        If keyData = Keys.F1 Then
            nContext = Me.HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If nContext Is Nothing OrElse nContext.Trim.Length = 0 Then
                nContext = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            RibbonClass.ShowHelp(CInt(nContext))
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Loads the library list on click when it is still empty and a system is named, for example
    ''' after a failed connect left it empty.
    ''' </summary>
    Private Sub cboLibraries_MouseClick( _
  ByVal sender As Object, _
  ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboLibraries.MouseClick
        ''' LOAD THE COMBO BOX WITH LIBRARY LIST
        If cboLibraries.Items.Count = 0 And Not cboSystem.Text = String.Empty Then
            LoadLibraries()
        End If
    End Sub


    Private Sub LoadLibraries()
        ''' LOAD THE COMBO BOX WITH LIBRARY LIST
        Dim libraries As List(Of String) = Connections.GetLibraries()
        ' A Nothing result leaves the combo box as it is.
        If libraries Is Nothing Then Exit Sub
        For Each [lib] As String In libraries
            cboLibraries.Items.Add(CObj([lib]))
        Next

    End Sub

End Class
