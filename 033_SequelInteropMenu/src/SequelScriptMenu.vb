' Exposes a Windows Forms menu and toolbar control to COM hosts, passing focus, validation, click
' and color handling through ActiveXControlHelpers. ParseMenuItems walks the child MenuStrip and
' ToolStrip controls. It hooks DropDownOpened to raise BandOpen and Click to raise ItemClick, each
' carrying the item's name. While walking MenuStrip submenus it also records each submenu as a
' band in mvarBands and each leaf as a tool in mvarListOfToolsWithShortcuts.
' CheckIfMenuShortcutKey takes a key code, searches that tool list and clicks the matching items.
Option Explicit On
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComClass(SequelScriptMenu.ClassId, SequelScriptMenu.InterfaceId, SequelScriptMenu.EventsId)> _
Public Class SequelScriptMenu
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These three GUIDs feed the ComClass attribute as the class, interface and events identities;
    ''' changing any of them gives the control a new COM identity, so hosts registered against the
    ''' old ones no longer find it.
    ''' </summary>
    Public Const ClassId As String = "f35a71f5-1831-4c81-a371-d8109db9eeaa"
    Public Const InterfaceId As String = "78621216-938b-40a4-a76d-eff729755773"
    Public Const EventsId As String = "bfd8ca46-4a8d-4436-8292-4e950d1e023f"


#Region "ComRegion"

    ''' <summary>
    ''' Needed for COM Registration
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks>DO NOT REMOVE</remarks>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ' Runs when the assembly is registered for COM, because of the ComRegisterFunction
        ' attribute; the helper receives the concrete type being registered.
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' Needed for COM Unregistration
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks>DO NOT REMOVE</remarks>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#End Region

#Region "Events"

#Region "Click event"

    ' The Click event
    Public Shadows Event Click()

    ''' <summary>
    ''' Shadows the base Click with a parameterless event so COM hosts receive a plain Click; this
    ''' handler bridges the base event to it.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Click

        ' Re raise the Click event from the underlying control.
        RaiseEvent Click()
    End Sub

#End Region

#Region "DblClick event"

    ' Double click event
    Public Shadows Event DblClick()

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.DoubleClick

        ' Re raise the dbl click event from the underlying control.
        RaiseEvent DblClick()
    End Sub

#End Region

#End Region

#Region "Exposed Properties"

#Region "General Properties / Methods"

    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    Public Property ForegroundColor() As Integer
        Get
            ' Converts the .NET Color to an OLE color integer for COM callers; the setter performs
            ' the reverse conversion.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Overrides Property BackgroundImage() As Image
        Get
            ' The getter always returns Nothing, and the setter always clears the base image, so
            ' no background image ever shows; a non-Nothing value only triggers the information
            ' box.
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            If Not (Value Is Nothing) Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, " + _
                    "please use a PictureBox instead.", MsgBoxStyle.Information)
            End If

            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ' Leaves focus handling on LostFocus to the shared helper.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Holds leaf menu items registered by AddTool during getMenuItems; CheckIfMenuShortcutKey is
    ''' the only reader.
    ''' </summary>
    Dim mvarListOfToolsWithShortcuts As New List(Of clsTool)
    ''' <summary>
    ''' Filled through AddBand for every MenuStrip item with a dropdown; exposed read-only through
    ''' Bands.
    ''' </summary>
    Dim mvarBands As New ClsBands

    Sub New()
        InitializeComponent()
        ' Calls OnCreateControl directly right after the designer setup in InitializeComponent.
        OnCreateControl()
    End Sub

    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)


        'We handle message 7 which is focus
        If m.Msg = 7 Then
            ' Treats this message as the control gaining focus and raises Enter so COM-hosted
            ' focus still fires the .NET Enter event.
            Me.OnEnter(New System.EventArgs)
        ElseIf m.Msg = 528 Then

            ' Only these two WParam values trigger Enter, and only when focus is not already
            ' inside the control, so a click on a child that already holds focus does not raise
            ' Enter twice.
            If m.WParam.ToInt32 = 513 OrElse m.WParam.ToInt32 = 516 Then
                If Me.ContainsFocus Then GoTo Bm
                Me.OnEnter(New System.EventArgs)
            End If

        ElseIf m.Msg = 2 Then
            If Not IsDisposed AndAlso Not Disposing Then
                ' Disposes the control when this message arrives, unless disposal has already
                ' started or finished, so a second arrival does not dispose again.
                MyBase.Dispose()
            End If
        End If
Bm:
        ' Every path, including the early jump, ends here so the base window procedure still
        ' processes the message.
        MyBase.WndProc(m)
    End Sub

    'hook into the ControlAdded event to wire up handlers necessary for validation.
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Each child added to the control gets ValidationHandler wired in by the helper.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub


    'validation code handler
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs only once focus has left the whole control, not merely moved between its children.
        If Not Me.ContainsFocus Then

            Me.OnLeave(e)

            If Me.CausesValidation Then

                Dim args As New System.ComponentModel.CancelEventArgs()
                Me.OnValidating(args)

                ' A cancelled validation returns focus to the active child; a cancel with no
                ' active child falls through to Validated.
                If args.Cancel AndAlso Not Me.ActiveControl Is Nothing Then
                    Me.ActiveControl.Focus()
                Else
                    Me.OnValidated(e)
                End If

            End If
        End If
    End Sub

#Region "events"


    Public Event ItemClick(ByVal toolName As String)

    Private Sub _ItemClick(sender As Object, e As System.EventArgs)
        ' Reads the Name through late binding, so the event argument is the name of whichever item
        ' raised it.
        RaiseEvent ItemClick(sender.name)
    End Sub

    Public Event BandOpen(ByVal bandName As String)

    Private Sub _BandOpened(sender As Object, e As System.EventArgs)
        RaiseEvent BandOpen(sender.name)
    End Sub

#End Region

#Region "private functions"

    Private Sub ParseMenuItems()
        Try
            Dim I As System.Windows.Forms.Control
            For Each I In Controls
                ' Dispatches on the runtime type name, so subclasses of MenuStrip or ToolStrip
                ' match neither case and are skipped.
                Dim T As String = I.GetType.Name

                Select Case T
                    Case "MenuStrip"
                        Dim CurrentMenu As System.Windows.Forms.MenuStrip = I
                        Dim MI As System.Windows.Forms.ToolStripMenuItem

                        ' Top-level items only get BandOpen. A top-level leaf gets no click
                        ' handler. A non-menu item here is skipped.
                        For Each TI As System.Windows.Forms.ToolStripItem In CurrentMenu.Items
                            MI = TryCast(TI, System.Windows.Forms.ToolStripMenuItem)
                            If MI Is Nothing Then Continue For
                            AddHandler MI.DropDownOpened, AddressOf _BandOpened
                            getMenuItems(MI)
                        Next
                    Case "ToolStrip"
                        Dim CurrentToolStrip As System.Windows.Forms.ToolStrip = I

                        For Each CI As System.Windows.Forms.ToolStripItem In CurrentToolStrip.Items
                            ' Every top-level toolbar item gets a click handler, including split
                            ' and dropdown buttons, whose children are then walked.
                            AddHandler CI.Click, AddressOf _ItemClick

                            Select Case CI.GetType.Name
                                Case "ToolStripSplitButton"
                                    getDropDownItems(CType(CI, System.Windows.Forms.ToolStripSplitButton).DropDownItems)
                                Case "ToolStripDropDownButton"
                                    getDropDownItems(CType(CI, System.Windows.Forms.ToolStripDropDownButton).DropDownItems)
                            End Select

                        Next


                End Select

            Next

        Catch ex As Exception
            ' Any failure stops the walk over the remaining controls and is reported in a message
            ' box.
            System.Windows.Forms.MessageBox.Show("Error in ParseMenuItems." & vbNewLine & ex.Message)
        End Try

    End Sub


    Private Sub getMenuItems(ByRef currentMenuItem As System.Windows.Forms.ToolStripMenuItem)
        Try

            If currentMenuItem.HasDropDownItems = False Then
                Exit Sub
            End If

            ' Only items that have children become bands, and every band goes into the flat
            ' mvarBands collection regardless of depth; the leaves below are attached to this
            ' band.
            Dim CB As ClsBand = AddBand(currentMenuItem, mvarBands)

            Dim I As System.Windows.Forms.ToolStripItem
            For Each I In currentMenuItem.DropDownItems()
                Try


                    ' A non-menu entry such as a separator fails this cast, and the empty inner
                    ' Catch skips it, so one bad entry does not stop its siblings.
                    Dim MI As System.Windows.Forms.ToolStripMenuItem = CType(I, System.Windows.Forms.ToolStripMenuItem)


                    If MI.HasDropDownItems Then
                        AddHandler MI.DropDownOpened, AddressOf _BandOpened
                    Else
                        AddHandler MI.Click, AddressOf _ItemClick
                        ' Only leaves reached through a MenuStrip are added to the tool list, so
                        ' only they can fire through CheckIfMenuShortcutKey.
                        AddTool(MI, CB, mvarListOfToolsWithShortcuts)
                    End If

                    ' Recursing on a leaf returns at once because it has no dropdown items.
                    getMenuItems(MI)
                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in getMenuItems." & vbNewLine & ex.Message & vbNewLine & currentMenuItem.Name)
        End Try


    End Sub

    Private Sub getDropDownItems(ByRef currentDropDownItems As System.Windows.Forms.ToolStripItemCollection)
        Try

            Dim I As Object
            For Each I In currentDropDownItems
                ' Items with children raise BandOpen and are walked. Leaves here raise ItemClick but
                ' get no tool entry. A non-menu item is skipped.
                Dim CMI As System.Windows.Forms.ToolStripMenuItem = TryCast(I, System.Windows.Forms.ToolStripMenuItem)
                If CMI Is Nothing Then Continue For
                If CMI.HasDropDownItems Then
                    AddHandler CMI.DropDownOpened, AddressOf _BandOpened
                    ' Recursion descends one submenu level per call until it reaches leaves.
                    getDropDownItems(CMI.DropDownItems)
                Else
                    AddHandler CMI.Click, AddressOf _ItemClick
                End If

            Next
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in getDropDownItems." & vbNewLine & ex.Message & vbNewLine)

        End Try


    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Bands() As ClsBands
        Get
            Bands = mvarBands
        End Get
    End Property


    Public Sub CheckIfMenuShortcutKey(ByVal KeyAscii As Integer)
        Try
            ' Holding Alt moves focus to the menu strip before the shortcut search runs.
            If My.Computer.Keyboard.AltKeyDown Then MenuStrip1.Focus()

            ' Example: KeyAscii 83 selects every stored tool whose ShortcutKeyAscii is 83;
            ' duplicates are all clicked, and no match does nothing.
            Dim matchingTools As List(Of clsTool) = mvarListOfToolsWithShortcuts.FindAll(Function(p) p.ShortcutKeyAscii = KeyAscii)

            For Each tool As clsTool In matchingTools

                ' A tool flagged ShortcutKeyControl fires only while Ctrl is held; an unflagged
                ' tool fires whether or not Ctrl is held.
                If tool.ShortcutKeyControl Then
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        tool.ToolStripItem.PerformClick()
                    End If
                Else
                    tool.ToolStripItem.PerformClick()
                End If

            Next


        Catch ex As Exception
            ' Any exception during the search or the clicks is reported in a generic message box,
            ' and the remaining matching tools are not clicked.
            System.Windows.Forms.MessageBox.Show("Error Integer CheckIfMenuShortcutKey")
        End Try


    End Sub


#End Region

End Class
