Imports System.IO
Imports ExcelAddInVP
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Excel's part for the add-in, on the Excel stand-in: opens a workbook (the one named on the command line, else
''' Sales.xlsx beside this program, which holds one stored view of LOCALHOST), creates and starts the add-in as the
''' host does, clicks its ribbon buttons and shuts it down. Each window the add-in opens is listed and closed, as a
''' user who cancels it would, but the sign-on window, which the user at the screen answers.
''' </summary>
Public Module ExcelHost

    Public Sub Main(ByVal args() As String)
        Dim excel As Excel.Application = CType(CreateObject("Excel.Application"), Excel.Application)
        excel.Workbooks.Open(If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sales.xlsx")))
        Dim addIn As New ThisAddIn(excel)
        Dim ribbon As RibbonBase = StartAddIn(addIn)

        Dim user As New Timer With {.Interval = 1000}
        AddHandler user.Tick, Sub() CloseDialog(excel)
        user.Start()
        For Each label In {"Add View", "Refresh", "Refresh All", "Select View(s)", "View References", "Extendable Area", "Query Variable"}
            Console.WriteLine("Click " & label)
            Dim button = CType(FindControl(ribbon, label), RibbonButton)
            Deliver(button, AddressOf button.PerformClick)
        Next
        Dim quickGoTo = CType(FindControl(ribbon, "Quick GoTo"), RibbonComboBox)
        Deliver(quickGoTo, AddressOf quickGoTo.PerformDropDown)
        For Each item In quickGoTo.Items
            Console.WriteLine("Quick GoTo " & item.Label)
            Deliver(quickGoTo, Sub() quickGoTo.PerformTextChanged(item.Label))
            Console.WriteLine("  selected " & CType(excel.Selection, Excel.Range).Address())
            Exit For
        Next
        user.Stop()

        addIn.Shutdown()
        excel.Quit()
    End Sub

    ''' <summary>Starts the add-in as the host does: takes its ribbon, then calls its start-up.</summary>
    Public Function StartAddIn(ByVal addIn As ThisAddIn) As RibbonBase
        Dim ribbon = CType(addIn.CreateRibbonObjects()(0), RibbonBase)
        addIn.Startup()
        Return ribbon
    End Function

    ''' <summary>The control of the ribbon (or of one of its split buttons) with that label.</summary>
    Public Function FindControl(ByVal ribbon As RibbonBase, ByVal label As String) As RibbonControl
        For Each ribbonTab In ribbon.Tabs
            For Each group In ribbonTab.Groups
                For Each item In group.Items
                    Dim split = TryCast(item, RibbonSplitButton)
                    Dim inside = If(split Is Nothing, Nothing, split.Items.FirstOrDefault(Function(i) CType(i, RibbonButton).Label = label))
                    If inside IsNot Nothing Then Return inside
                    If label = If(TryCast(item, RibbonButton)?.Label, TryCast(item, RibbonComboBox)?.Label) Then Return item
                Next
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Hands the user's action to a ribbon control; what escapes the add-in's handler ends here and is printed, as
    ''' Excel reports an add-in's user interface errors.
    ''' </summary>
    Private Sub Deliver(ByVal control As RibbonControl, ByVal action As Action)
        Try
            action()
        Catch ex As Exception
            Console.WriteLine("  add-in error (" & control.Name & "): " & ex.GetType().FullName & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>The user closes the window the add-in (or the data layer) has open on top of Excel, but the sign-on window.</summary>
    Private Sub CloseDialog(ByVal excel As Excel.Application)
        Dim top = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Handle.ToInt32 <> excel.Hwnd)
        If top Is Nothing OrElse top.Text = "Signon to IBM i" Then Return
        ' Mono's message box keeps its text in the field msgbox_text.
        Dim message = top.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(top)
        Console.WriteLine("  window '" & top.Text & "' " & If(message, String.Join(" ", top.Controls.Cast(Of Control).Select(Function(c) c.Text))))
        ' Under Mono a window still owned by another when it is finalized at exit lays its owner out, which then fails.
        top.Owner = Nothing
        top.Close()
    End Sub
End Module
