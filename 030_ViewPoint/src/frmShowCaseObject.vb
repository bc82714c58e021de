''' <summary>
''' The ShowCase object import lives in SEQUEL.ShowCase.Import.dll beside the program; the explorer
''' offers the menu only when that library is there in the program's version (frmExplorer.FileMenu). This
''' dialog hands the connection to that library's dialog of the same name and shows it.
''' </summary>
Public Class frmShowCaseObject

    Public TemporaryConnection As SEQUEL.Data.SEQUELconnection

    Public Function ShowDialog() As DialogResult
        Dim importLibrary As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(System.IO.Path.Combine(Application.StartupPath, "SEQUEL.ShowCase.Import.dll"))
        Dim frm As Object = Activator.CreateInstance(importLibrary.GetType("SEQUEL.ShowCase.Import.frmShowCaseObject", True))
        frm.TemporaryConnection = TemporaryConnection
        Return frm.ShowDialog()
    End Function

End Class
