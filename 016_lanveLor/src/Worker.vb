' Copies a report into a ViewPoint subfolder beside it, then creates a matching .galrinor file
' there holding one INI entry. It then opens that file through the shell. All work happens in the
' constructor, which shows any failure in a message box instead of throwing.
Imports BusinessObjects.CrystalReports.DotNetExternalCommand
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Worker

    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
                                            ByVal lpKeyName As String, _
                                            ByVal lpString As String, _
                                            ByVal lpFileName As String) As Int32

    Sub New(ByVal reportFileName As String)
        Try
            CreateTempGalrinorFile(reportFileName)
        Catch ex As Exception
            MessageBox.Show("An error was encountered trying to save the report." & vbCrLf & ex.Message, "ViewPoint")
        End Try
    End Sub

    Private Function CreateTempGalrinorFile(ByVal ReportFileName As String)


        Dim sSection As String = "Function"
        Dim sKey As String = "Option"
        Dim sValue As String = "CRYSTALADDIN"
        Dim sFile As String
        Dim sReportName As String
        Dim sDirectory As String
        Dim sGalrinorFile As String
        ' For C:\Reports\Sales.rpt this gives C:\Reports\ViewPoint\Sales.galrinor and a copy at
        ' C:\Reports\ViewPoint\Sales.rpt.
        sDirectory = System.IO.Path.GetDirectoryName(ReportFileName)
        ' Path.Combine only builds the path and does not create the folder, so File.Copy throws if
        ' ViewPoint does not already exist.
        sDirectory = System.IO.Path.Combine(sDirectory, "ViewPoint")
        sReportName = Path.GetFileNameWithoutExtension(ReportFileName)
        sReportName = sReportName & ".galrinor"
        sFile = ""
        sGalrinorFile = Path.Combine(sDirectory, sReportName)
        sFile = sGalrinorFile.Replace(".galrinor", ".rpt")
        ' Without the overwrite flag, File.Copy throws if the .rpt copy already exists. Saving the
        ' same report twice therefore stops here, before the .galrinor file is touched.
        File.Copy(ReportFileName, sFile)
        ' Close releases the handle opened by File.Create, so WritePrivateProfileString can open
        ' the new empty file.
        File.Create(sGalrinorFile).Close()

        ' Writes a [Function] section with Option=CRYSTALADDIN into the new file.
        WritePrivateProfileString(sSection, sKey, sValue, sGalrinorFile)
        ' Opens the file with whatever program the shell associates with the .galrinor extension.
        System.Diagnostics.Process.Start(sGalrinorFile)
    End Function

End Class
