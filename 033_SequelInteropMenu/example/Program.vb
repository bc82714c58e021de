''' <summary>
''' Example host for SequelDesignMenu: a form holding the menu that lists (and prints) the tool
''' names ItemClick and the band names BandOpen report, and passes a KeyAscii code to
''' CheckIfMenuShortcutKey (19 is F3, Find Next; a tool with Ctrl fires only while Ctrl is held).
''' </summary>
Module Program

    Sub Main()
        Application.EnableVisualStyles()
        Dim form As New Form With {.Text = "SequelDesignMenu example", .Width = 820, .Height = 400}
        Dim menu As New SequelDesignMenu With {.Dock = DockStyle.Top}
        Dim log As New ListBox With {.Dock = DockStyle.Fill}
        Dim keyPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 32}
        Dim keyAscii As New NumericUpDown With {.Maximum = 255, .Value = 19}
        Dim send As New Button With {.Text = "CheckIfMenuShortcutKey", .AutoSize = True}
        keyPanel.Controls.AddRange(New Control() {New Label With {.Text = "KeyAscii:", .AutoSize = True}, keyAscii, send})
        form.Controls.AddRange(New Control() {log, keyPanel, menu})

        Dim show As Action(Of String) = Sub(line)
                                            Console.WriteLine(line)
                                            form.BeginInvoke(Sub() log.Items.Add(line))
                                        End Sub
        AddHandler menu.ItemClick, Sub(toolName) show("ItemClick " & toolName)
        AddHandler menu.BandOpen, Sub(bandName) show("BandOpen " & bandName)
        AddHandler send.Click, Sub() menu.CheckIfMenuShortcutKey(CInt(keyAscii.Value))
        Application.Run(form)
    End Sub

End Module
