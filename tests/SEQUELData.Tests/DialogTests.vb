Imports System.Reflection
Imports SEQUEL.Data
Imports Xunit

' The host object and IFS browse dialogs, on a connection whose host calls are answered here.
Public Class DialogTests

    ''' <summary>
    ''' The dialog forms' private instance members are all reached through reflection with these
    ''' flags.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    <Fact>
    Public Sub LibraryListOfAnSqlDatabase_IsAskedForAgainAfterItsReplyEnded()
        ' The first argument of each GetSchemas call is kept, so the test can count the library
        ' requests and compare them.
        Dim requests As New List(Of String)
        ' Only two host calls are answered. GetSchemas records its request, and both calls return
        ' Nothing.
        Dim connection As SEQUELconnection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"GetSchemas", Function(a)
                               requests.Add(CStr(a(0)))
                               Return Nothing
                           End Function},
            {"GetAS400objects", Function(a) Nothing}})
        Dim formType As Type = GetType(SEQUELobject).Assembly.GetType("SEQUEL.Data.frmDialog")
        Using form As IDisposable = CType(Activator.CreateInstance(formType), IDisposable)
            formType.GetProperty("tmpConnection").SetValue(form, connection)
            ' Setting objDatabase puts the form on an SQL database, which is the case this test
            ' covers.
            formType.GetField("objDatabase", Hidden).SetValue(form, "SALESDB")
            Dim loadLibraries As MethodInfo = formType.GetMethod("LoadLibraries", Hidden)
            loadLibraries.Invoke(form, {"*ALL"})
            ' The host's reply ends with a blank library name.
            formType.GetMethod("tmpConnection_GotLibrary", Hidden).Invoke(form, {"", formType.GetField("bogushandle", Hidden).GetValue(form)})
            ' The assertions below require this second load to send a GetSchemas request identical
            ' to the first one.
            loadLibraries.Invoke(form, {"*ALL"})
        End Using
        Assert.Equal(2, requests.Count)
        Assert.Equal(requests(0), requests(1))
    End Sub

    <Fact>
    Public Sub IfsDialog_ReturnsTheChosenFileTypeAsOneBasedFilterIndex()
        ' Every host command is answered with 1 as a Short.
        Dim connection As SEQUELconnection = HostAnswers.Wrap(New SEQUELconnection(), New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"RunAS400Command", Function(a) CShort(1)}})
        ' The dialog is put in save mode.
        Dim dialog As New SEQUELdialogIFS() With {.Mode = SEQUELdialog.enum_dspMode.dlgSave}
        Dim formType As Type = GetType(SEQUELobject).Assembly.GetType("SEQUEL.Data.frmdialogIFS")
        Using form As IDisposable = CType(Activator.CreateInstance(formType), IDisposable)
            formType.GetField("mvarDialogIFS", Hidden).SetValue(form, dialog)
            formType.GetProperty("tmpConnection", Hidden).SetValue(form, connection)
            formType.GetField("FullIFSpath", Hidden).SetValue(form, "/home")
            ' The combo box gets two file types. Zero-based index 1 selects CSV, which matches the
            ' .csv name typed below.
            Dim types As System.Windows.Forms.ComboBox = CType(formType.GetProperty("cboPCFmt", Hidden Or BindingFlags.Public).GetValue(form), System.Windows.Forms.ComboBox)
            types.Items.AddRange({"Text (*.txt)", "CSV (*.csv)"})
            types.SelectedIndex = 1
            CType(formType.GetProperty("txtFileName", Hidden Or BindingFlags.Public).GetValue(form), System.Windows.Forms.TextBox).Text = "sales.csv"
            ' objectSelected must return True. While doing so it stores the chosen type in the
            ' dialog, turning SelectedIndex 1 into FilterIndex 2.
            Assert.True(CBool(formType.GetMethod("objectSelected", Hidden).Invoke(form, Nothing)))
        End Using
        ' The caller gives FilterIndex 1-based and reads it back the same way.
        Assert.Equal(2, dialog.FilterIndex)
    End Sub

End Class
