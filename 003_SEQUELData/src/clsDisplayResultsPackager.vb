''' <summary>
''' Packages a SEQUELobject's results as temp files that share one GUID base name in a ViewPoint
''' folder under the temp path. The data goes to .xlsx, then .layout and .print are split from the
''' object's display XML, then .subtotals is written. PackageResults stores the object in tmpObject
''' before calling the helpers, which both read it. It returns the GUID so a caller can rebuild each
''' path. Failures while splitting layout and print are swallowed; failures writing the subtotals
''' file propagate.
''' </summary>
Public Class clsDisplayResultsPackager

    Private WithEvents tmpObject As SEQUELobject
    Dim CreatingTempFile As Boolean
    Dim packagePath As String
    Dim packageName As String

    Public Function PackageResults(ByVal sequelObject As SEQUELobject) As String

        tmpObject = sequelObject

        ' Save results to temp xlsx file
        packageName = System.Guid.NewGuid.ToString
        packagePath = System.IO.Path.GetTempPath() & "ViewPoint\"
        tmpObject.PCFileName = packagePath & packageName & ".xlsx"
        tmpObject.PCFileTypeStr = "*XLSX"
        ' With the path and the *XLSX type set, the PCSave action has Run write the results to
        ' that workbook.
        tmpObject.ObjectAction = SEQUELobject.ObjectActionEnum.PCSave
        tmpObject.Run(0, False)

        LoadLayoutAndPrintSettings(packagePath & packageName)
        LoadSubtotals(packagePath & packageName)

        Return packageName

    End Function

    Private Sub LoadLayoutAndPrintSettings(ByVal path As String)
        Dim layoutTmpFile As String = path & ".layout.tmp"
        Dim layoutFile As String = path & ".layout"
        Dim printFile As String = path & ".print"

        tmpObject.LoadDisplayXML(layoutTmpFile)

        Dim reader As System.IO.StreamReader = Nothing
        Dim layoutwriter As System.IO.StreamWriter = Nothing
        Dim printwriter As System.IO.StreamWriter = Nothing

        Try
            reader = New System.IO.StreamReader(layoutTmpFile)
            layoutwriter = New System.IO.StreamWriter(layoutFile)
            printwriter = New System.IO.StreamWriter(printFile)

            Dim layoutTmp As String = reader.ReadToEnd

            reader.Close()

            ' The text is written back through StreamWriters, which default to UTF-8, so the XML
            ' declaration is changed to match.
            layoutTmp = layoutTmp.Replace("UTF-16", "UTF-8")

            Const layoutTmpEndKey As String = "</SharpGridLayout>"
            Dim layoutSize As Integer
            ' Everything up to and including the closing grid-layout tag goes to .layout, and the
            ' remainder goes to .print; if the tag ends at the 500th character, the first 500
            ' characters form the layout.
            layoutSize = layoutTmp.IndexOf(layoutTmpEndKey) + layoutTmpEndKey.Length
            layoutwriter.Write(layoutTmp.Substring(0, layoutSize))
            layoutwriter.Close()
            printwriter.Write(layoutTmp.Substring(layoutSize))
            printwriter.Close()

            ' The intermediate file is removed only when the split succeeds.
            System.IO.File.Delete(layoutTmpFile)

        Catch ex As Exception
            ' May be the case that layout and print definitions do not exist

        Finally
            ' Closing a stream that was already closed is harmless, so these calls cover every
            ' exit path.
            If reader IsNot Nothing Then reader.Close()
            If layoutwriter IsNot Nothing Then layoutwriter.Close()
            If printwriter IsNot Nothing Then printwriter.Close()

        End Try


    End Sub

    Private Sub LoadSubtotals(ByVal path As String)
        Dim SubtotalsFile As String = path & ".subtotals"

        ' Creates or overwrites the .subtotals file with the text returned by the object's
        ' LoadSubtotals.
        Dim reader As New System.IO.StreamWriter(SubtotalsFile)
        Dim writer As String = tmpObject.LoadSubtotals

        reader.Write(writer)
        reader.Close()

    End Sub

    Private Sub tmpObject_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles tmpObject.RequestComplete
        ' Clears the flag whenever the object reports a finished request.
        CreatingTempFile = False
    End Sub
End Class
