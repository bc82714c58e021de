' Converts Excel range references, either workbook names or address strings, into RangeInfo
' records with sheet name, column and row bounds, and addresses. It also supplies helpers for
' column letters, overlap tests, name deletion, picking a single cell and stripping punctuation
' from names. ParseExcelRange calls IsRangeAddressValid before resolving anything, and
' GetRangeColumnCount builds on ParseExcelRange.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Public Class ExcelRangeFunctions
    ''' <summary>
    ''' Columns are stored as numeric strings such as "3", not letters, while rows are integers.
    ''' </summary>
    Public Class RangeInfo
        Public SheetName As String
        Public FromColumn As String
        Public ToColumn As String
        Public FromRow As Integer
        Public ToRow As Integer
        Public FirstCellAddress As String
        Public RangeName As String
        Public RangeAddress As String
    End Class

    ''' <summary>
    ''' Returns Nothing when the name is missing or its reference cannot be read as a range.
    ''' RangeName is filled only on this path.
    ''' </summary>
    Public Shared Function ParseNamedRange(ByVal rangeName As String) As RangeInfo
        Dim rname As Microsoft.Office.Interop.Excel.Name = Nothing
        Try
            ' A failed lookup is only written to the console, which leaves rname as Nothing.
            rname = Common.Workbook.Names.Item(rangeName)
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        End Try
        Try
            If Not rname Is Nothing Then
                Dim myRange As RangeInfo = New RangeInfo
                myRange.SheetName = rname.RefersToRange.Worksheet.Name()
                Dim oneRange As Range = rname.RefersToRange
                myRange.FromColumn = oneRange.Column.ToString
                myRange.ToColumn = (oneRange.Columns(oneRange.Columns.Count).Column).ToString
                myRange.FromRow = oneRange.Row
                ' For C2:E9 this gives FromColumn "3", ToColumn "5", FromRow 2 and ToRow 9, taken
                ' from the range's first and last column and row.
                myRange.ToRow = (oneRange.Rows(oneRange.Rows.Count).Row)
                ' RangeAddress carries a leading "=" and FirstCellAddress does not. Both use the
                ' sheet name without quotes and absolute A1 addresses such as $C$2.
                myRange.RangeAddress = $"={myRange.SheetName}!{oneRange.Address(ReferenceStyle:=XlReferenceStyle.xlA1)}"
                myRange.FirstCellAddress = $"{myRange.SheetName}!{oneRange.Cells(1, 1).address}"
                myRange.RangeName = rangeName
                Return myRange
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Public Shared Function GetRangeColumnCount(ByVal rangeStr As String) As String
        Dim r = ParseExcelRange(rangeStr)
        If r Is Nothing Then
            Return ""
        End If
        ' The column strings are converted to numbers by the subtraction, so "5" minus "3" plus 1
        ' gives "3". An invalid address yields an empty string.
        Return CInt(r.ToColumn - r.FromColumn + 1).ToString
    End Function

    Public Shared Function ParseExcelRange(ByVal rangeStr As String) As RangeInfo
        If (Not IsRangeAddressValid(rangeStr)) Then
            Return Nothing
        End If
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        Dim selection As Range = Nothing
        ' When there is exactly one "!", the left part names a sheet after quotes and "=" are
        ' removed. For example, "='Data'!B2:D4" gives sheet Data and address B2:D4. Any other
        ' count of "!" resolves the whole string on the active sheet.
        Dim adrr = rangeStr.Split("!"c)
        If adrr.Length = 2 Then
            Dim SheetName = Replace(adrr(0).Trim("'"c), "=", "")
            Dim RangeAddress = adrr(1)
            selection = CType(wb.Worksheets(SheetName), Worksheet).Range(RangeAddress)
        Else
            Dim activeSheet As Worksheet = wb.ActiveSheet
            Dim activeAddress = rangeStr
            selection = activeSheet.Range(activeAddress)
        End If

        Dim myRange As RangeInfo = New RangeInfo
        myRange.SheetName = selection.Worksheet.Name
        myRange.FromColumn = selection.Column.ToString
        myRange.ToColumn = (selection.Columns(selection.Columns.Count).Column).ToString
        myRange.FromRow = selection.Row
        myRange.ToRow = (selection.Rows(selection.Rows.Count).Row)
        myRange.RangeAddress = $"={myRange.SheetName}!{selection.Address(ReferenceStyle:=XlReferenceStyle.xlA1)}"
        myRange.FirstCellAddress = $"{myRange.SheetName}!{selection.Cells(1, 1).address}"
        myRange.RangeName = Nothing
        Return myRange
    End Function

    Public Shared Function IsRangeAddressValid(ByVal rangeAddress As String) As Boolean
        Dim app As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim r As Range = Nothing
        Try
            ' The address counts as valid only if Excel accepts it after Common.FixAddress; any
            ' exception makes it invalid.
            r = app.Range(Common.FixAddress(rangeAddress))
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Releases the COM range and forces a collection so the Excel reference is dropped.
            If Not r Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(r) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(r)
            r = Nothing
            GC.Collect()
        End Try
    End Function

    Public Shared Function GetExcelColumnName(columnNumber As Integer) As String
        If (columnNumber <= 0) Then Return String.Empty
        ' Uses bijective base 26. For 28, modulo is 1 and the recursion gets 1, giving "A" plus
        ' "B", so "AB". For 26, modulo is 25 and the recursion gets 0, giving "Z".
        Dim modulo As Int32 = (columnNumber - 1) Mod 26
        Return GetExcelColumnName(CInt((columnNumber - modulo) / 26)) + Convert.ToChar(65 + modulo).ToString()
    End Function

    Public Shared Function RangesOverlap(ByVal range1 As Range, ByVal range2 As Range) As Boolean
        ' Intersect returns Nothing when the ranges share no cells.
        Return Not Common.App.Intersect(range1, range2) Is Nothing
    End Function

    Public Shared Sub DeleteNamedRange(ByVal rangeName As String, ByVal workbook As Workbook)
        Try
            ' A missing name raises an exception that is swallowed, so deleting an absent name
            ' does nothing.
            Dim rname = workbook.Names.Item(rangeName)
            If Not rname Is Nothing Then
                rname.Delete()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function ShowSingleCellSelectDialog(ByVal prompt As String, ByVal title As String, ByVal val As String, ByVal form As Form) As Range
        Dim result As Range = Nothing
        Dim left = form.Left
        ' The form is parked off screen while the user picks and is restored before returning.
        form.Left = -9999
        If (val Is Nothing) Then
            val = ""
        End If
        Dim getInput As Boolean = True
        While (getInput)
            ' Type 8 makes the InputBox return a Range, and it returns False on cancel.
            Dim incomingValue = Common.App.InputBox(prompt, title, val, Type:=8)
            If TypeOf incomingValue Is Boolean AndAlso Not CType(incomingValue, Boolean) Then
                getInput = False
            ElseIf TypeOf incomingValue Is Range AndAlso CType(incomingValue, Range).Cells.Count = 1 Then
                result = CType(incomingValue, Range)
                getInput = False
            Else
                form.Left = left
                form.Focus()
                form.Refresh()
                MessageBox.Show(Common.ExcelWindow(), "Select only one cell")
                form.Left = -9999
            End If
        End While
        form.Left = left
        Return result
    End Function

    Public Shared Function CleanseNamedRange(ByVal input_String As String) As String
        Dim return_value As String = input_String
        ' Removes the listed symbols, so "Net-Sales!" becomes "NetSales". Spaces and periods are
        ' kept.
        Dim pattern = "[\~\!\@\#\$\%\^&\*\(\)\-\+=\{\}\[\]\\\|:;]"
        If System.Text.RegularExpressions.Regex.IsMatch(input_String, pattern) Then
            return_value = System.Text.RegularExpressions.Regex.Replace(input_String, pattern, "")
        End If
        Return return_value
    End Function

End Class
