' Lets the user pick one of the loaded view definitions from a grid and bind the Excel range given
' to ShowDialog to it as that view's dynamic column area. ShowDialog stores the definitions and
' the range, which LoadGrid and cmdLink_Click read later. Linking asks before replacing an
' existing area, records the new address on the definition, autofills from the area's first row
' and closes the form.
Option Explicit On
Imports ExcelAddInVP.XmlDataManagerClass

Public Class frmDynamicColumns
    Private _viewDefs As List(Of ViewDefinition)
    Private _range As Microsoft.Office.Interop.Excel.Range

    ''' <summary>
    ''' Returns Abort without showing the form when LoadGrid reports failure; otherwise returns the
    ''' result of the base modal dialog.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As IWin32Window, range As Microsoft.Office.Interop.Excel.Range) As DialogResult
        Me._viewDefs = Common.XmlDataManager.AllViewDefs
        Me._range = range
        If LoadGrid() = False Then
            Return DialogResult.Abort
        Else
            Return MyBase.ShowDialog(owner)
        End If
    End Function

    Private Function LoadGrid() As Boolean
        grdRefs.Rows.Clear()
        grdRefs.Columns("colDesc").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        For Each vd In _viewDefs
            Dim row As DataGridViewRow = grdRefs.Rows(grdRefs.Rows.Add())
            grdRefs("colName", row.Index).Value = vd.ViewName
            grdRefs("colDesc", row.Index).Value = vd.ViewDesc
            grdRefs("colSheet", row.Index).Value = vd.SheetName
            grdRefs("colRange", row.Index).Value = vd.RangeAddress
            ' The row's Tag keeps its ViewDefinition, so the link button can get the chosen
            ' definition back without matching cell text.
            row.Tag = vd
        Next
        Return True
    End Function

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdLink_Click(sender As Object, e As EventArgs) Handles cmdLink.Click
        Dim vd As ViewDefinition = DirectCast(grdRefs.SelectedRows(0).Tag, ViewDefinition)
        If Common.ViewDisplayHandler.LoadSequelObjectIntoViewDef(vd) Then
            If vd.DynamicColumnsRange.Length <= 0 OrElse MessageBox.Show("You are about to replace the View's Extendable Area." & vbCrLf & "Do you wish to continue", "Confirm Replace", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim r As Microsoft.Office.Interop.Excel.Range = _range
                ' The new area takes its columns from the user's range and its rows from the
                ' view's first old data range. For example, a selected C1:E1 with a data range on
                ' rows 10 to 19 gives C10:E19.
                With Common.App.Range(Common.FixAddress(vd.OldDataRangeNames(0)))
                    Dim c1 = r.Column
                    Dim c2 = c1 + r.Columns.Count - 1
                    Dim r1 = .Row
                    Dim r2 = r1 + .Rows.Count - 1

                    Dim v1 = Common.App.ActiveSheet.Cells(r1, c1)
                    Dim v2 = Common.App.ActiveSheet.Cells(r2, c2)
                    r = Common.App.ActiveSheet.Range(v1, v2)
                    vd.DynamicColumnsRange = r.Address
                    ' The first row of the area is the fill source, so its contents are copied
                    ' down to every row of the area.
                    r.Resize(1).AutoFill(r, Microsoft.Office.Interop.Excel.XlAutoFillType.xlFillDefault)
                End With
                Me.Close()
            End If
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim retVal As Boolean
        Select Case keyData
            Case Keys.F1
                Dim helpClass As String = ""
                helpClass = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
                ' Falls back to the form's own keyword when the focused control has none; the
                ' keyword is then converted to an integer help id.
                If helpClass Is Nothing OrElse helpClass.Trim.Length = 0 Then helpClass = HelpProvider1.GetHelpKeyword(Me)
                RibbonClass.ShowHelp(CInt(helpClass))
                retVal = True


            Case Else
                retVal = MyBase.ProcessCmdKey(msg, keyData)
        End Select

        Return retVal
    End Function
End Class
