' Sets the File menu and toolbar items of the explorer form according to the type code of the
' selected object. The single method first sets the items that most types share: miOpen from
' fbDesignAllowed, and miProperties. A Select Case on the type code then writes a fixed list of
' items for that type, overriding the shared ones where a type needs it. Each item goes through
' UpdateMenuItem, which takes either an item name or a toolstrip item plus two flags, while the
' one separator is shown or hidden directly. Several flags come from form or module state: the
' active connection and its mode, fbAllowESend and the Crystal report check.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports ViewPoint.modExplorer

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the selected object's type code and only changes menu state. Every branch of the
    ''' Select writes the same list of items, so a new menu item must be added to each branch. If it
    ''' is not, this method leaves that item as it was after the previous selection.
    ''' </summary>
    Private Sub updateFileMenuForObject(ByVal ObjectType As String)

        ' Read only by the Excel items of the view, table-view and SQLSCRV branches, and passed
        ' straight through as their second flag; the other branches pass False directly.
        Dim excelAllowed As Boolean = True
        Dim mnuEnabled As Boolean
        ' Set and read only in the SQLRPT branch, where it decides the second flag of both PDF
        ' items.
        Dim allowMsgBox As Boolean

        ' The start line here and the done line at the end bracket each call in the debug output,
        ' so a start with no matching done marks a call that threw inside the Select.
        DebugPrint("-----> Start : updateFileMenuForObject " & ObjectType)


        ' Set before the Select so that fbDesignAllowed gives the default. The SQLRPTC,
        ' WINDOWSFILE and Else branches call it again for miOpen, so this call must stay ahead of
        ' the Select for their overrides to take effect.
        UpdateMenuItem("miOpen", fbDesignAllowed, True)

        ' mnuEnabled feeds only miCreateShortcut, in every case. It is False only in
        ' repository mode.
        mnuEnabled = True
        If (ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository) Then
            mnuEnabled = False
        End If
        ' Follows the same pattern as miOpen, and only the WINDOWSFILE branch overrides it, with
        ' both flags False.
        UpdateMenuItem("miProperties", True, True)

        ' Matching is exact string equality on the code. Any code not listed, including Nothing,
        ' which VB compares as an empty string, falls to Case Else.
        Select Case ObjectType
            ' The four view codes share one branch. The Excel items follow excelAllowed and e-mail
            ' follows fbAllowESend. Scripts, PDF and miOpenUnderlying are off, and only
            ' miOpenUnderlying differs from the table-view branch below.
            Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, excelAllowed)
                UpdateMenuItem(tsDisplayInExcel, True, excelAllowed)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, True)
                UpdateMenuItem("miiSeriesPCDocument", True, True)
                UpdateMenuItem("miiSeriesRmtTable", True, True)
                UpdateMenuItem("miEmailRecipient", True, fbAllowESend)

                UpdateMenuItem("miPrint", True, True)
                ' In every branch the separator's visibility matches the second flag passed for
                ' miPrint, so the two must be kept in step when either changes.
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, True)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

            ' Makes the same calls as the view branch above, except that miOpenUnderlying gets
            ' True.
            Case "SQLTBLV", "SQLTBLVP"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, excelAllowed)
                UpdateMenuItem(tsDisplayInExcel, True, excelAllowed)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, True)
                UpdateMenuItem("miiSeriesPCDocument", True, True)
                UpdateMenuItem("miiSeriesRmtTable", True, True)
                UpdateMenuItem("miEmailRecipient", True, fbAllowESend)

                UpdateMenuItem("miPrint", True, True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, True)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, True)

            ' Several items here take CrystalReportOptionInstalled() as their first flag. It is
            ' called again for each item rather than stored, so each item reflects the check at
            ' the moment of its own call.
            Case "SQLRPTC", "SQLRPTCP"
                DebugPrint("updateFileMenuForObject - SQLRPTC")
                ' Sets miOpen a second time, overriding the fbDesignAllowed call made before the
                ' Select. Without a connection the Crystal check decides its first flag; with one,
                ' the connection's AllowClientReportDesign value decides it.
                If (ActiveConnection Is Nothing) Then
                    DebugPrint("     CrystalReportOptionInstalled (not connected to 400) = " & CrystalReportOptionInstalled())
                    UpdateMenuItem("miOpen", CrystalReportOptionInstalled(), True)
                Else
                    DebugPrint("     CrystalReportOptionInstalled (connected to 400) = " & ActiveConnection.AllowClientReportDesign)
                    UpdateMenuItem("miOpen", ActiveConnection.AllowClientReportDesign = "", True)
                End If
                ' Unlike miOpen above, miDisplay depends on the Crystal check whether or not a
                ' connection exists.
                UpdateMenuItem("miDisplay", CrystalReportOptionInstalled(), True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", CrystalReportOptionInstalled(), True)
                UpdateMenuItem("miPCFile", CrystalReportOptionInstalled(), True)
                ' For this type all three iSeries export items and miPrintiSeries get a second
                ' flag of False, while the PC file, PC print and e-mail items stay on behind the
                ' Crystal check.
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", CrystalReportOptionInstalled(), True)

                UpdateMenuItem("miPrint", CrystalReportOptionInstalled(), True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", CrystalReportOptionInstalled(), True)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, True)

            ' Display, save and PC print stay on, but Excel, e-mail and every iSeries item pass
            ' False. As a result fbAllowESend has no effect for these codes.
            Case "SQLTBLC", "SQLTBLCP"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)


                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, False)

                UpdateMenuItem("miPrint", True, True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, True)

            ' allowMsgBox starts False and becomes True when there is no connection at all, or
            ' when the connection reports a SEQUELVersion greater than the given text.
            Case "SQLRPT"
                allowMsgBox = False
                If (ActiveConnection IsNot Nothing) Then
                    ' This is a string comparison, made character by character, not a numeric one.
                    ' "10.30.000000" passes because '3' beats '2' at the fourth character, while
                    ' "10.25.000000" itself does not, so that exact version keeps PDF off.
                    If (ActiveConnection.SEQUELVersion > "10.25.000000") Then
                        allowMsgBox = True
                    End If
                Else
                    allowMsgBox = True
                End If
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                ' Only the two PDF items depend on allowMsgBox. Of the iSeries items, only
                ' miiSeriesPCDocument is on for this type, and miPrintiSeries is on as well.
                UpdateMenuItem("miDisplayInPDF", True, allowMsgBox)
                UpdateMenuItem(tsDisplayInPDF, True, allowMsgBox)

                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, True)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, fbAllowESend)

                UpdateMenuItem("miPrint", True, True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, True)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, True)

            ' Everything except display and the shortcut is off, and the separator is hidden along
            ' with the print items. The SQLDASH branch below makes exactly the same calls.
            Case "SQLAPP"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, False)
                UpdateMenuItem("miPCFile", True, False)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, False)

                UpdateMenuItem("miPrint", True, False)
                toolStripSeparator1.Visible = False
                UpdateMenuItem("miPrintPC", True, False)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

            Case "SQLDASH"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, False)
                UpdateMenuItem("miPCFile", True, False)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, False)

                UpdateMenuItem("miPrint", True, False)
                toolStripSeparator1.Visible = False
                UpdateMenuItem("miPrintPC", True, False)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

            ' The script codes are the only listed codes with the run-script items on. Display and
            ' every output and print item are off.
            Case "SQLSCRIPT", "SQLSCRIPTP"
                UpdateMenuItem("miDisplay", True, False)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, True)
                UpdateMenuItem("miRunScriptBatch", True, True)

                UpdateMenuItem("miSaveResultsAs", True, False)
                UpdateMenuItem("miPCFile", True, False)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, False)

                UpdateMenuItem("miPrint", True, False)
                toolStripSeparator1.Visible = False
                UpdateMenuItem("miPrintPC", True, False)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

            ' Makes the same calls as the view branch, including Excel following excelAllowed and
            ' miOpenUnderlying off.
            Case "SQLSCRV", "SQLSCRVP"
                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, excelAllowed)
                UpdateMenuItem(tsDisplayInExcel, True, excelAllowed)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, True)
                UpdateMenuItem("miiSeriesPCDocument", True, True)
                UpdateMenuItem("miiSeriesRmtTable", True, True)
                UpdateMenuItem("miEmailRecipient", True, fbAllowESend)

                UpdateMenuItem("miPrint", True, True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, True)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

            ' Overrides both miOpen and miProperties with both flags False, making this the only
            ' branch that touches miProperties. Every other item is off except miCreateShortcut,
            ' which still follows mnuEnabled.
            Case "WINDOWSFILE"
                UpdateMenuItem("miOpen", False, False)
                UpdateMenuItem("miDisplay", True, False)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, False)
                UpdateMenuItem("miRunScriptBatch", True, False)

                UpdateMenuItem("miSaveResultsAs", True, False)
                UpdateMenuItem("miPCFile", True, False)
                UpdateMenuItem("miiSeriesPhysicalFile", True, False)
                UpdateMenuItem("miiSeriesPCDocument", True, False)
                UpdateMenuItem("miiSeriesRmtTable", True, False)
                UpdateMenuItem("miEmailRecipient", True, False)

                UpdateMenuItem("miPrint", True, False)
                toolStripSeparator1.Visible = False
                UpdateMenuItem("miPrintPC", True, False)
                UpdateMenuItem("miPrintiSeries", True, False)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)
                UpdateMenuItem("miProperties", False, False)

            ' An unlisted code gets miOpen with both flags False, yet display, both run-script
            ' items and every output item are on. E-mail is passed True directly, so fbAllowESend
            ' is not consulted here, and miOpenUnderlying stays off.
            Case Else
                UpdateMenuItem("miOpen", False, False)

                UpdateMenuItem("miDisplay", True, True)
                UpdateMenuItem("miDisplayInExcel", True, False)
                UpdateMenuItem(tsDisplayInExcel, True, False)
                UpdateMenuItem("miDisplayInPDF", True, False)
                UpdateMenuItem(tsDisplayInPDF, True, False)
                UpdateMenuItem("miRunScriptNow", True, True)
                UpdateMenuItem("miRunScriptBatch", True, True)

                UpdateMenuItem("miSaveResultsAs", True, True)
                UpdateMenuItem("miPCFile", True, True)
                UpdateMenuItem("miiSeriesPhysicalFile", True, True)
                UpdateMenuItem("miiSeriesPCDocument", True, True)
                UpdateMenuItem("miiSeriesRmtTable", True, True)
                UpdateMenuItem("miEmailRecipient", True, True)

                UpdateMenuItem("miPrint", True, True)
                toolStripSeparator1.Visible = True
                UpdateMenuItem("miPrintPC", True, True)
                UpdateMenuItem("miPrintiSeries", True, True)
                UpdateMenuItem("miCreateShortcut", True, mnuEnabled)
                UpdateMenuItem("miOpenUnderlying", True, False)

        End Select
        ' Reached after any branch, since the method has no early exit, so the done line appears
        ' once per call that completes.
        DebugPrint("-----> Done : updateFileMenuForObject " & ObjectType)
    End Sub

End Class
