Imports System.Drawing.Printing

''' <summary>
''' Printing of the viewer grid: the page header and footer a view starts with, and the print,
''' print-with-dialog and preview choices of the viewer's File menu. The command line (/I) sets the
''' scale-to-fit and orientation choices.
''' </summary>
Friend Module PrintDlg

    Public gbScaleToFit As Boolean
    ''' <summary>
    ''' "P" portrait, "L" landscape, Nothing for the printer's default.
    ''' </summary>
    Public gsOrientation As String

    ''' <summary>
    ''' A view without a saved header gets its title as the header, and one without a saved footer
    ''' gets the date and time it is printed.
    ''' </summary>
    Public Sub SetViewDefaultHeaderFooter(ByVal frm As frmViewer)
        Dim ps As MidaVan.SGPrintSettings = frm.grdView.PrintSettings
        If Len(ps.HeaderText) = 0 Then ps.HeaderText = frm.Text
        If Len(ps.FooterText) = 0 Then ps.FooterText = Format(Now, "General Date")
    End Sub

    ''' <summary>
    ''' "PrintNoDlg" prints on the default printer, "PrintWithDlg" asks for the printer first and
    ''' stops on Cancel, "PrintPreview" shows the grid's pages in a preview window.
    ''' </summary>
    Public Sub FilePrinterPreviewer(ByVal prtOpt As String, ByVal frm As frmViewer)
        Select Case prtOpt
            Case "PrintPreview"
                Using doc As PrintDocument = GridDocument(frm), dlg As New PrintPreviewDialog
                    dlg.Document = doc
                    dlg.Text = frm.Text
                    dlg.ShowDialog(frm)
                End Using
            Case "PrintWithDlg"
                Using dlg As New PrintDialog
                    dlg.UseEXDialog = True
                    If dlg.ShowDialog(frm) <> DialogResult.OK Then Exit Sub
                End Using
                frm.grdView.PrintSettings.PrintGrid()
            Case Else
                frm.grdView.PrintSettings.PrintGrid()
        End Select
    End Sub

    ''' <summary>
    ''' The grid's text laid out in its columns (row 0 holds the headings, column 0 is the row
    ''' indicator and is left out), with the print settings' header and footer on every page.
    ''' </summary>
    Private Function GridDocument(ByVal frm As frmViewer) As PrintDocument
        Dim grd As AxMidaVan.AxSGGrid = frm.grdView
        Dim ps As MidaVan.SGPrintSettings = grd.PrintSettings
        Dim doc As New PrintDocument
        Dim nextRow As Integer = 1
        doc.DocumentName = frm.Text
        doc.DefaultPageSettings.Landscape = (gsOrientation = "L")
        AddHandler doc.BeginPrint, Sub(s, e) nextRow = 1
        AddHandler doc.PrintPage,
            Sub(s, e)
                Using fnt As New Font("Arial", 8)
                    Dim lineH As Single = fnt.GetHeight(e.Graphics)
                    Dim area As Rectangle = e.MarginBounds
                    Dim colW As Single = area.Width / Math.Max(1, grd.ColCount - 1)
                    Dim y As Single = area.Top
                    Dim printRow = Sub(r As Integer)
                                       For c As Integer = 1 To grd.ColCount - 1
                                           e.Graphics.DrawString(grd.CellAt(r, c).Text, fnt, Brushes.Black, New RectangleF(area.Left + (c - 1) * colW, y, colW, lineH))
                                       Next
                                       y += lineH
                                   End Sub
                    e.Graphics.DrawString(ps.HeaderText, fnt, Brushes.Black, area.Left, area.Top - 2 * lineH)
                    printRow(0)
                    Do While nextRow < grd.RowCount AndAlso y + lineH <= area.Bottom
                        printRow(nextRow)
                        nextRow += 1
                    Loop
                    e.Graphics.DrawString(ps.FooterText, fnt, Brushes.Black, area.Left, area.Bottom + lineH)
                    e.HasMorePages = nextRow < grd.RowCount
                End Using
            End Sub
        Return doc
    End Function

End Module
