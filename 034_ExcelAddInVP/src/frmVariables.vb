' Lets the user choose, for each view definition, which Excel cells hold its variable values.
' ShowDialog clones the shared view definitions and lists them in the grid. The link and remove
' buttons then edit the clone attached to the selected row's Tag and refresh that row's summary
' column. OK passes the edited clone list back to the data manager, and Cancel does not. F1 is
' intercepted so that help opens by numeric keyword instead of reaching Excel.
Imports Microsoft.Office.Interop
Imports ExcelAddInVP.XmlDataManagerClass
Imports ExcelAddInVP.XmlDataManagerClass.ViewDefinition
Imports System.Windows.Forms

Public Class frmVariables

    ''' <summary>
    ''' Holds the working clones shown in the grid, and each row's Tag points at one of them.
    ''' </summary>
    Private _viewDefs As List(Of ViewDefinition)

    ''' <summary>
    ''' This method has been overridden to have the same
    ''' signature of form.ShowDialog() to the 'Show' dialog appears centered
    ''' on the parent application form
    ''' </summary>
    ''' <param name="owner">Owner of form</param>
    ''' <returns></returns>
    ''' <remarks>Keyword Overloads needs to be used here</remarks>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
        ' Rebuilt on every call so a reopened dialog starts from the current shared definitions,
        ' not from earlier unsaved edits.
        _viewDefs = New List(Of ViewDefinition)
        For Each vd As ViewDefinition In Common.XmlDataManager.AllViewDefs
            _viewDefs.Add(vd.Clone)
        Next

        ' The form is shown only if the grid loads, and otherwise the caller gets Abort.
        If Not LoadGrid() Then
            Return DialogResult.Abort
        Else
            Return MyBase.ShowDialog(owner)
        End If
    End Function


    Private Function LoadGrid() As Boolean

        grdViews.Rows.Clear()

        ' Column 1 holds the description and takes up whatever width the other columns leave.
        grdViews.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        For Each vd As ViewDefinition In _viewDefs
            Dim r As DataGridViewRow = grdViews.Rows(grdViews.Rows.Add())
            r.Cells(0).Value = vd.ViewName
            r.Cells(1).Value = vd.ViewDesc
            r.Cells(2).Value = vd.SheetName
            r.Cells(3).Value = vd.RangeAddress
            r.Cells(4).Value = GetVarsSetStringForViewDef(vd)
            ' The Tag links the row to its clone, so the button handlers can edit it without
            ' searching _viewDefs.
            r.Tag = vd
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns "NO" when no variable has a value address, including when VariableList is empty.
    ''' Otherwise it joins Name=Address pairs for the set variables only, separated by spaces. For
    ''' example, A set to Sheet1!$B$2 and B unset gives "A=Sheet1!$B$2".
    ''' </summary>
    Private Function GetVarsSetStringForViewDef(ByVal viewDef As ViewDefinition) As String

        Dim retStr As String

        Dim bolSet As Boolean = viewDef.VariableList.Any(Function(v) Not String.IsNullOrEmpty(v.ValueRangeAddress))

        retStr = "NO"
        If bolSet Then
            retStr = String.Join(" ", viewDef.VariableList.Where(Function(v As ViewDefinition.VariableInfo) Not String.IsNullOrEmpty(v.ValueRangeAddress)).Select(Function(v As ViewDefinition.VariableInfo) String.Format("{0}={1}", v.Name, v.ValueRangeAddress)))
        End If

        Return retStr
    End Function

    Private Sub buttonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub buttonLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonLink.Click

        If grdViews.SelectedRows.Count = 0 Then Exit Sub

        ' Only the first selected row is used.
        Dim selectedViewDef = CType(grdViews.SelectedRows(0).Tag, ViewDefinition)
        ' The sequel object is loaded on demand before the variables are read, and if loading
        ' fails the handler exits with nothing changed.
        If selectedViewDef.SequelObject Is Nothing Then
            If Not Common.ViewDisplayHandler.LoadSequelObjectIntoViewDef(selectedViewDef) Then Exit Sub
        End If

        If selectedViewDef.VariableList.Count = 0 Then
            MessageBox.Show("There are no Variables defined in the selected View.")
            Exit Sub
        End If

        For Each var As ViewDefinition.VariableInfo In selectedViewDef.VariableList

            ' Prompts once per variable, prefilled with its current address. Returning Nothing
            ' ends the loop, but addresses already picked for earlier variables are kept.
            Dim xlR = ExcelRangeFunctions.ShowSingleCellSelectDialog(String.Format("Select Cell for variable {0}", var.Name), "Variable Value Location", var.ValueRangeAddress, Me)
            If xlR Is Nothing Then
                Exit For
            End If

            ' Stored as Sheet!Address. The chosen cell is then set to text format ("@") and marked
            ' with palette colour index 6.
            var.ValueRangeAddress = String.Format("{0}!{1}", xlR.Worksheet.Name, xlR.Address())
            xlR.NumberFormat = "@"
            xlR.Interior.ColorIndex = 6
        Next


        ' Refreshed even when the loop ended early, so the row shows any partial assignment.
        grdViews.SelectedRows(0).Cells(4).Value = GetVarsSetStringForViewDef(selectedViewDef)

    End Sub

    Private Sub buttonRemoveVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonRemoveVar.Click

        If grdViews.SelectedRows.Count = 0 Then Exit Sub

        Dim selectedViewDef = CType(grdViews.SelectedRows(0).Tag, ViewDefinition)
        If selectedViewDef.SequelObject Is Nothing Then
            If Not Common.ViewDisplayHandler.LoadSequelObjectIntoViewDef(selectedViewDef) Then Exit Sub
        End If

        If selectedViewDef.VariableList.Count = 0 Then
            MessageBox.Show("There are no Variables defined in the selected View.")
            Exit Sub
        End If

        ' Addresses are cleared only after the user answers Yes. Formatting applied to the cells
        ' earlier stays on the worksheet.
        If MessageBox.Show(String.Format("You are about to remove the variable ranges defined for {0}", selectedViewDef.ViewName) + ControlChars.CrLf + " Do you wish to continue?", "Confirm Variable removal", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
            For Each var As ViewDefinition.VariableInfo In selectedViewDef.VariableList

                var.ValueRangeAddress = ""
            Next

            grdViews.SelectedRows(0).Cells(4).Value = GetVarsSetStringForViewDef(selectedViewDef)

        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                          ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim status As Boolean

        ' Uses the active control's help keyword, falling back to the form's own. CInt needs the
        ' keyword to be numeric.
        If (keyData = Keys.F1) Then
            Dim strValue As String = ""
            strValue = HelpProvider1.GetHelpKeyword(Me.ActiveControl)

            If (strValue Is Nothing OrElse strValue.Trim().Length = 0) Then
                strValue = HelpProvider1.GetHelpKeyword(Me)
            End If

            RibbonClass.ShowHelp(CInt(strValue))
            'don't send F1 keypress to Excel
            status = True
        Else
            status = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return status

    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Hands the edited clones to the shared manager, and a cancelled dialog never reaches
        ' this, so its edits are dropped.
        Common.XmlDataManager.ResetAllViewDefs(_viewDefs)

    End Sub
End Class
