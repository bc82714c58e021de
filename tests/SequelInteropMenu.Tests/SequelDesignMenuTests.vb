Imports System.Threading

''' <summary>
''' The design menu on a shown form (needs a display: xvfb-run): what the host hears when a menu
''' item is clicked or a shortcut key is passed to CheckIfMenuShortcutKey.
''' </summary>
Public Class SequelDesignMenuTests

    ' Shows a form holding the menu, runs the action on it and returns the tool names ItemClick
    ' raised within a second (ItemClick comes from the menu's background worker).
    Private Shared Function ItemClicksAfter(ByVal action As Action(Of SequelDesignMenu)) As List(Of String)
        Dim names As New List(Of String)
        Using form As New Form(), menu As New SequelDesignMenu()
            menu.Dock = DockStyle.Top
            form.Controls.Add(menu)
            Dim raised As New AutoResetEvent(False)
            AddHandler menu.ItemClick, Sub(toolName As String)
                                           SyncLock names
                                               names.Add(toolName)
                                           End SyncLock
                                           raised.Set()
                                       End Sub
            form.Show()
            Application.DoEvents()
            action(menu)
            raised.WaitOne(1000)
            form.Close()
        End Using
        Return names
    End Function

    <Fact>
    Public Sub ClickOnMenuItemRaisesItemClickWithToolName()
        Dim names = ItemClicksAfter(Sub(menu)
                                        Dim fileMenu = DirectCast(menu.Controls.OfType(Of MenuStrip)().Single().Items("mnuFile"), ToolStripMenuItem)
                                        fileMenu.DropDownItems("miSave").PerformClick()
                                    End Sub)
        Assert.Equal({"miSave"}, names)
    End Sub

    <Fact>
    Public Sub SecondClickBeforeTheFirstIsHandedOnIsRaisedToo()
        Dim names = ItemClicksAfter(Sub(menu)
                                        Dim fileMenu = DirectCast(menu.Controls.OfType(Of MenuStrip)().Single().Items("mnuFile"), ToolStripMenuItem)
                                        fileMenu.DropDownItems("miSave").PerformClick()
                                        fileMenu.DropDownItems("miSave").PerformClick()
                                        Thread.Sleep(500)
                                    End Sub)
        Assert.Equal({"miSave", "miSave"}, names)
    End Sub

    <Fact>
    Public Sub ShortcutKeyClicksItsToolUnlessItNeedsControlHeld()
        ' F3 (KeyAscii 19) belongs to Find Next, which needs no modifier.
        Assert.Equal({"miFindNext"}, ItemClicksAfter(Sub(menu) menu.CheckIfMenuShortcutKey(19)))
        ' Ctrl+S: "S" (83) fires Save only while Ctrl is down, which it is not here.
        Assert.Empty(ItemClicksAfter(Sub(menu) menu.CheckIfMenuShortcutKey(83)))
    End Sub
End Class
