' Builds the band-and-tool model from Windows Forms menu and tool strip items. AddBand wraps a
' menu item, split button or tool strip in a ClsBand and adds it to the ClsBands it is given.
' AddTool wraps an item in a clsTool, adds it to the current band's Tools, and then calls
' parseShortcutKeys. That call records any menu shortcut on the tool and appends the tool to the
' caller's shortcut list. Each helper catches its own errors, shows them in a message box and
' still returns the object it created.
Option Explicit On
Option Strict On

Module modStaticFunctions
    ''' <summary>
    ''' Reads ShortcutKeys from the tool's item and stores the key and Control flag on the tool;
    ''' only tools that have a shortcut are appended to the list.
    ''' </summary>
    Public Sub parseShortcutKeys(ByRef tmpTool As clsTool, _
                                 ByVal toolType As String, _
                                 ByRef mvarListOfToolsWithShortcuts As List(Of clsTool))

        Dim x As System.Windows.Forms.Keys
        Try
            ' Any item that is not a ToolStripMenuItem fails this cast and leaves the method, so
            ' such items never reach the shortcut list.
            x = DirectCast(tmpTool.ToolStripItem, System.Windows.Forms.ToolStripMenuItem).ShortcutKeys

            ' will crash if the form was not loaded
        Catch ex As Exception
            Exit Sub
        End Try


        ' A value of zero means no shortcut, so nothing is recorded.
        If x > 0 Then

            ' Making a assumption here, that the user only has one shortcut per command...
            ' ie: not F5 & F8...
            Dim a() As String
            Dim k As String

            ' The Keys value prints as the key name followed by its modifiers. For example,
            ' Control+S gives "S, Control", so a(0) is "S" and a(1) is " Control".
            a = Split(x.ToString, ",")
            k = a(0)
            If k.Length = 1 Then
                ' A single-character name is stored as its character code, so "S" becomes 83.
                tmpTool.ShortcutKeyAscii = Asc(k)
            ElseIf k.Length = 2 OrElse k.Length = 3 Then
                ' F1 to F12 map in order to 17 to 28. Other two- or three-letter names such as
                ' "D1" or "Tab", and longer names such as "Delete", leave ShortcutKeyAscii unset,
                ' but the tool is still added to the list below.
                Select Case k
                    Case "F1"
                        tmpTool.ShortcutKeyAscii = 17
                    Case "F2"
                        tmpTool.ShortcutKeyAscii = 18
                    Case "F3"
                        tmpTool.ShortcutKeyAscii = 19
                    Case "F4"
                        tmpTool.ShortcutKeyAscii = 20
                    Case "F5"
                        tmpTool.ShortcutKeyAscii = 21
                    Case "F6"
                        tmpTool.ShortcutKeyAscii = 22
                    Case "F7"
                        tmpTool.ShortcutKeyAscii = 23
                    Case "F8"
                        tmpTool.ShortcutKeyAscii = 24
                    Case "F9"
                        tmpTool.ShortcutKeyAscii = 25
                    Case "F10"
                        tmpTool.ShortcutKeyAscii = 26
                    Case "F11"
                        tmpTool.ShortcutKeyAscii = 27
                    Case "F12"
                        tmpTool.ShortcutKeyAscii = 28
                End Select
            End If

            If a.Length > 1 Then
                ' Trim removes the space that follows the comma. Every modifier entry is
                ' compared, so Control is recorded even when Shift is also held.
                For i As Integer = 1 To a.Length - 1
                    If Trim(a(i)) = "Control" Then
                        tmpTool.ShortcutKeyControl = True
                    End If
                Next
            End If

            mvarListOfToolsWithShortcuts.Add(tmpTool)
        End If


    End Sub

    ''' <summary>
    ''' This overload is chosen for ToolStripMenuItem arguments. ToolStripItem is set before
    ''' parseShortcutKeys runs because that method reads it.
    ''' </summary>
    Public Function AddTool(ByRef tmpMenuItem As System.Windows.Forms.ToolStripMenuItem, _
                           ByRef currentBand As ClsBand, _
                           ByRef mvarListOfToolsWithShortcuts As List(Of clsTool)) As clsTool

        Dim tmpTool As New clsTool

        ' These checks only warn and execution continues; a failure inside the Try shows a second
        ' message.
        If tmpMenuItem Is Nothing Then
            System.Windows.Forms.MessageBox.Show("tmpMenuItem is nothing in AddTool")
        End If
        If currentBand Is Nothing Then
            System.Windows.Forms.MessageBox.Show("currentBand is nothing in AddTool")
        End If

        Try
            tmpTool.ToolStripItem = tmpMenuItem
            currentBand.Tools.Add(tmpTool)
            parseShortcutKeys(tmpTool, "ToolStripMenuItem", mvarListOfToolsWithShortcuts)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in AddTool." & vbCrLf & ex.Message & vbCrLf & tmpMenuItem.Name)
        End Try

        ' The tool is returned even when adding it to the band failed, so the caller may get a
        ' tool that belongs to no band.
        Return tmpTool

    End Function

    ''' <summary>
    ''' This overload takes every other ToolStripItem kind. Unless the item is a ToolStripMenuItem,
    ''' parseShortcutKeys exits at its cast and records no shortcut.
    ''' </summary>
    Public Function AddTool(ByRef tmpMenuItem As System.Windows.Forms.ToolStripItem, _
                           ByRef currentBand As ClsBand, _
                           ByRef mvarListOfToolsWithShortcuts As List(Of clsTool)) As clsTool
        Dim tmpTool As New clsTool

        ' all other tools
        If tmpMenuItem Is Nothing Then
            System.Windows.Forms.MessageBox.Show("tmpMenuItem is nothing in AddTool")
        End If
        If currentBand Is Nothing Then
            System.Windows.Forms.MessageBox.Show("currentBand is nothing in AddTool")
        End If

        Try
            tmpTool.ToolStripItem = tmpMenuItem
            currentBand.Tools.Add(tmpTool)
            parseShortcutKeys(tmpTool, "ToolStripItem", mvarListOfToolsWithShortcuts)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in AddTool." & vbCrLf & ex.Message & vbCrLf & tmpMenuItem.Name)
        End Try

        Return tmpTool

    End Function

    Public Function AddBand(ByRef tmpMenuItem As System.Windows.Forms.ToolStripMenuItem, _
                            ByRef curBands As ClsBands) As ClsBand

        Dim tmpBand As New ClsBand

        Try
            ' The band takes its Name from the menu item and keeps a reference to the item itself.
            tmpBand.Name = tmpMenuItem.Name
            tmpBand.ToolStripItem = tmpMenuItem
            curBands.Add(tmpBand)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in AddBand." & vbCrLf & ex.Message & vbCrLf & tmpMenuItem.Name)
        End Try

        Return tmpBand

    End Function

    Public Function AddBand(ByRef tmpMenuItem As System.Windows.Forms.ToolStripSplitButton, _
                            ByRef curBands As ClsBands) As ClsBand

        Dim tmpBand As New ClsBand

        Try
            tmpBand.Name = tmpMenuItem.Name
            tmpBand.ToolStripItem = tmpMenuItem
            curBands.Add(tmpBand)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in AddBand." & vbCrLf & ex.Message & vbCrLf & tmpMenuItem.Name)
        End Try

        Return tmpBand

    End Function

    ''' <summary>
    ''' A ToolStrip is a container rather than a ToolStripItem, so the band stores only its Name and
    ''' leaves ToolStripItem as Nothing.
    ''' </summary>
    Public Function AddBand(ByRef tmpMenuItem As System.Windows.Forms.ToolStrip, _
                            ByRef curBands As ClsBands) As ClsBand

        Dim tmpBand As New ClsBand

        Try
            tmpBand.Name = tmpMenuItem.Name
            tmpBand.ToolStripItem = Nothing
            curBands.Add(tmpBand)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in AddBand." & vbCrLf & ex.Message & vbCrLf & tmpMenuItem.Name)
        End Try

        Return tmpBand

    End Function

End Module
