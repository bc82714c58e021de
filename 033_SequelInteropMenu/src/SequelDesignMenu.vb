''' <summary>
''' These GUIDs must match the constants below. COM clients bind to them, so changing any of them
''' needs re-registration and a rebuilt host.
''' </summary>
<Microsoft.VisualBasic.ComClass("da22adb8-6518-47a6-a5f2-f81ea468a0be", "a64a0759-bd9b-40f2-9ef6-3b4134660253", "233b2535-67f4-4dce-b969-7fcc9681927d")> _
Public Class SequelDesignMenu

#Region "ComClass GUIDs"
    ' These constants are used both by this class's ComClass attribute, as well as during ComRegistration.

    Public Const ClassId As String = "da22adb8-6518-47a6-a5f2-f81ea468a0be"
    Public Const InterfaceId As String = "a64a0759-bd9b-40f2-9ef6-3b4134660253"
    Public Const EventsId As String = "233b2535-67f4-4dce-b969-7fcc9681927d"
#End Region

#Region "COM Registration"
    ' These routines perform the additional COM registration needed by ComClass classes.
    ' They will be called automatically by the framework code. They do not need to be modified.

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "Event Hooking"
    Public Shadows Event Click()
    Public Shadows Event DblClick()
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Set this usercontrol visible to the user?
    ''' </summary>
    ''' <value>True to set the usercontrol visible. False to set it not visible.
    ''' </value>
    ''' <returns>True if the usercontrol is visible to the user, false if not.
    ''' </returns>
    Public Shadows Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Determines whether the usercontrol is able to respond to user interface (UI) that is invoked by the user.
    ''' </summary>
    ''' <value>True to enable the usercontrol, False to disable it.</value>
    ''' <returns>True if the usercontrol can accept user input, false if not.
    ''' </returns>
    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Get the foreground color of the usercontrol.
    ''' </summary>
    ''' <returns>OLE_COLOR value which represents the foreground color of the usercontrol.
    ''' </returns>
    ''' <value>OLE_COLOR value which represents the foreground color of the usercontrol.
    ''' </value>
    Public Shadows Property ForegroundColor() As Integer
        Get
            ' The host sees colors as OLE_COLOR integers, and conversion happens on every get and
            ' set.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Gets the background color of the usercontrol.
    ''' </summary>
    ''' <returns>OLE_COLOR which represents the background color of the usercontrol.</returns>
    ''' <value>OLE_COLOR which represents the background color of the usercontrol.
    ''' </value>
    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property


    ''' <summary>
    ''' Reading the BackgroundImage property always returns Nothing since we do not support it in COM
    ''' due to memory model constraints.
    ''' </summary>
    ''' <returns>Nothing</returns>
    Public Overrides Property BackgroundImage As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            ' The base image is always cleared, so the getter returning Nothing matches the real
            ' state.
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Invalidates the entire surface of the UserControl and  causes the control to be 
    ''' redrawn.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub


#End Region

#Region "Focus, activation, and validation issues"

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        'In COM, a usercontrol (unlike an InteropForm) can get a LostFocus event even though a child control on it is focused.
        'The control that gets the focus may even belong to the co-located VB6 usercontrol
        '(that the interopusercontrol communicates with) and not the usercontrol itself.
        'To check if the usercontrol has indeed lost focus we must ensure that none of its child controls
        'have focus. This check is done in the ActiveXControlHelpers.HandleFocus helper method.
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ''' <summary>
    ''' Our validation handler that manually kicks off usercontrol-like behavior for the validation events on the usercontrol
    ''' </summary>
    ''' <param name="sender">The sender of the event - either this usercontrol, or one of its child controls</param>
    ''' <param name="e">The event args associated with the event. This can be either a usercontrol LostFocus eventargs,
    ''' or a child control Validating event args</param>
    ''' <remarks></remarks>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        'If any child control has focus then we should not do anything
        If ContainsFocus Then
            Return
        End If

        OnLeave(e)

        If CausesValidation Then
            Dim validatingEventArgs As New System.ComponentModel.CancelEventArgs()

            OnValidating(validatingEventArgs)
            ' When validation is cancelled, focus goes back to the last active child and Validated
            ' is not raised.
            If validatingEventArgs.Cancel Then
                If ActiveControl IsNot Nothing Then ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Help forward windows messages on so Winforms has a chance to process them
    ''' </summary>
    ''' <param name="m">The windows message</param>
    ''' <remarks></remarks>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'Make sure our LostFocus code gets hooked up when the usercontrol is re-activated -
        'needed since usercontrols activate/deactivate (unlike forms)
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_SETFOCUS As Integer = &H7
        Const WM_DESTROY As Integer = &H2

        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        Select Case m.Msg
            Case WM_SETFOCUS
                OnEnter(New EventArgs())
            Case WM_PARENTNOTIFY
                ' A click on a child window does not give this control WM_SETFOCUS, so Enter is
                ' raised here, but only if focus is not already inside.
                If m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN Then
                    If Not ContainsFocus Then
                        OnEnter(New EventArgs())
                    End If
                End If

            Case WM_DESTROY
                ' This guard keeps Dispose from re-entering while the control is already being
                ' torn down.
                If Not (IsDisposed OrElse Disposing) Then
                    ' An InteropForm contained in this control has unexpectedly destroyed the COM control
                    ' manually call Dispose to cleanup the resources consumed by this control
                    Dispose()
                End If

        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' In COM, the validation events need to be manually called for usercontrols. For constituent controls, we will hook up 
    ''' their events here
    ''' </summary>
    ''' <param name="sender">The sender of the event, always Me</param>
    ''' <param name="e">The event args associated with the event</param>
    ''' <remarks></remarks>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded

        ' Each child added, including MenuStrip1 and barResults, gets ValidationHandler hooked to
        ' its validation events.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

    End Sub

#End Region

#Region "Declarations"

    'Events
    Public Shadows Event ItemClick(toolName As String)
    ''' <summary>
    ''' Both events pass the designer Name of the item, such as "miSave" or "miNewDropDownTS".
    ''' Renaming an item in the designer changes the string the host receives.
    ''' </summary>
    Public Shadows Event BandOpen(bandName As String)

    'Lists
    Private mvarListOfToolsWithShortcuts As New List(Of clsTool)

    'Collections
    Private mvarBands As New ClsBands 'The binders for all buttons

#End Region

#Region "Initialization"

    ''' <summary>
    ''' Constructor for the Win Form object
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()

        'ParsingMenuItems
        ParseMenuItems()

    End Sub

#End Region

#Region "Menu Parsing"

#Region "Drop Down Items"

    ''' <summary>
    ''' Adds the drop down items (children) under certain ToolStripSplitButtons 
    ''' </summary>
    ''' <param name="currentSplitButton"></param>
    ''' <remarks></remarks>
    Private Sub getDropDownItems(ByRef currentSplitButton As ToolStripSplitButton)

        'Adds the ToolStripSplitButton to the band list
        'Being a subclassed of ToolStripSplitButton, clsTool is able to be passed as an ToolStripSplitButton
        Dim currentBand As ClsBand = modStaticFunctions.AddBand(currentSplitButton, mvarBands)
        modStaticFunctions.AddTool(currentSplitButton, currentBand, mvarListOfToolsWithShortcuts)

        Try

            'Adds the tools to the mvarListOfTools
            For Each currentMenuItems As ToolStripItem In currentSplitButton.DropDownItems

                If Not TypeOf currentMenuItems Is ToolStripMenuItem Then Continue For

                'Add the new item to list of tools
                AddHandler currentMenuItems.Click, AddressOf Me._ItemClick
                modStaticFunctions.AddTool(currentMenuItems, currentBand, mvarListOfToolsWithShortcuts)

            Next

        Catch ex As Exception
            ' Like getMenuItems, non-menu children are skipped here and the children after them
            ' are still registered.
            MessageBox.Show("Error in getDropDownItems." & vbCrLf & ex.Message & vbCrLf)
        End Try
    End Sub

#End Region

#Region "Menu Items"

    ''' <summary>
    ''' Adds the menu items (children) of the passed in menu items (parents).
    ''' </summary>
    ''' <param name="currentMenuItem"></param>
    ''' <remarks></remarks>
    Private Sub getMenuItems(ByRef currentMenuItem As ToolStripMenuItem)

        Try

            If Not currentMenuItem.HasDropDownItems Then Exit Sub

            Dim currentBand As ClsBand = modStaticFunctions.AddBand(currentMenuItem, mvarBands)

            For Each currentToolStripsMenu As ToolStripItem In currentMenuItem.DropDownItems

                Try

                    ' Separators are ToolStripSeparator, so this cast throws and the empty Catch
                    ' skips them. Separators never become tools, and the rest of the siblings are
                    ' still parsed.
                    Dim currentMenu As ToolStripMenuItem = CType(currentToolStripsMenu, ToolStripMenuItem)

                    ' Items with children only report BandOpen and are not tools themselves, for
                    ' example miNew and miImport. Leaves report ItemClick and are registered in
                    ' the parent's band.
                    If currentMenu.HasDropDownItems Then
                        AddHandler currentMenu.DropDownOpened, AddressOf Me._BandOpened
                    Else

                        AddHandler currentMenu.Click, AddressOf Me._ItemClick
                        modStaticFunctions.AddTool(currentMenu, currentBand, mvarListOfToolsWithShortcuts)

                    End If

                    ' This recursion reaches nested submenus. A leaf returns at the
                    ' HasDropDownItems check, so only items with children get a band of their own.
                    getMenuItems(currentMenu)

                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception
            MessageBox.Show("Error in getMenuItems." & vbCrLf & ex.Message & vbCrLf & currentMenuItem.Name)
        End Try

    End Sub

#End Region

#Region "Parser"

    ''' <summary>
    ''' Parses the Top level ToolStrips and MenuStrips of everything on the Control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ParseMenuItems()

        Try
            For Each topLevelControls As Control In Me.Controls

                ' The match is on the exact type name, so a subclass of MenuStrip or ToolStrip
                ' would be silently ignored.
                Dim currentType As String = topLevelControls.GetType().Name

                Select Case currentType

                    Case "MenuStrip"

                        Dim currentMenuStrip As MenuStrip = CType(topLevelControls, MenuStrip)

                        ' Top-level entries that are not a ToolStripMenuItem are skipped, and
                        ' parsing continues with the remaining entries and controls.
                        For Each topLevelItem As ToolStripItem In currentMenuStrip.Items
                            Dim topLevelMenu As ToolStripMenuItem = TryCast(topLevelItem, ToolStripMenuItem)
                            If topLevelMenu Is Nothing Then Continue For
                            AddHandler topLevelMenu.DropDownOpened, AddressOf Me._BandOpened
                            getMenuItems(topLevelMenu)
                        Next

                    Case "ToolStrip"

                        Dim currentToolStrip As ToolStrip = CType(topLevelControls, ToolStrip)
                        Dim currentBand As ClsBand = modStaticFunctions.AddBand(currentToolStrip, mvarBands)

                        For Each currentButton As ToolStripItem In currentToolStrip.Items

                            'Addds the current button to the list of tools
                            modStaticFunctions.AddTool(currentButton, currentBand, mvarListOfToolsWithShortcuts)
                            AddHandler currentButton.Click, AddressOf Me._ItemClick

                            ' Only split buttons have their children parsed. Drop-down buttons and
                            ' menu items on the toolbar fall into the empty case, so their
                            ' children get no handlers.
                            Select Case currentButton.GetType.Name

                                Case "ToolStripSplitButton"
                                    AddHandler CType(currentButton, ToolStripSplitButton).DropDownOpened, AddressOf Me._BandOpened
                                    ' The split button is already in the toolbar's band from the
                                    ' AddTool above. getDropDownItems adds it again to a band of
                                    ' its own, together with its children.
                                    getDropDownItems(CType(currentButton, ToolStripSplitButton))

                                Case "ToolStripDropDownButton", "ToolStripMenuItem"

                            End Select

                        Next
                End Select

            Next

        Catch ex As Exception
            MessageBox.Show("Error in ParseMenuItems." & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

#End Region

#Region "Events-Non User Code"

#Region "Item Click"

    ''' <summary>
    ''' Raises an event when the user presses one of the Results, Design, Output buttons on the top of the screen.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _ItemClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim objType As String = sender.GetType().Name

        ' A split button raises Click both from its button part and after a drop-down choice; when
        ' the drop-down is still showing, the click is skipped so only the chosen child reports.
        ' ItemClick is raised from DoWork, so the host's handler runs on a worker thread, not the
        ' UI thread.
        If objType <> "ToolStripSplitButton" OrElse Not DirectCast(sender, ToolStripSplitButton).DropDown.Visible Then
            'Set the name of the currently clicked item and raise the event in the foreground
            If BackgroundWorker1.IsBusy Then
                Dim extraWorker As New System.ComponentModel.BackgroundWorker()
                AddHandler extraWorker.DoWork, AddressOf BackgroundWorker1_DoWork
                extraWorker.RunWorkerAsync(sender.name)
            Else
                BackgroundWorker1.RunWorkerAsync(sender.name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Background worker commands that will raise the event back in the foreground.  This allows the items 
    ''' to be clicked multiple times, or another item to be clicked before this method can complete.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'Raise the event in the foreground
        RaiseEvent ItemClick(e.Argument.ToString)
    End Sub

#End Region

#Region "Band Opened"

    ''' <summary>
    ''' Raises an event when the user clicks on an item to open the drop down item.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _BandOpened(ByVal sender As Object, ByVal e As EventArgs)
        'Set the name of the currently clicked band
        'Raise the event
        RaiseEvent BandOpen(sender.name)
    End Sub

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Public access to the tool/button binders
    ''' </summary>
    ''' <value></value>
    ''' <returns>ClsBands</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Bands() As ClsBands
        Get
            Return mvarBands
        End Get
    End Property

#End Region

#Region "Public Code"

    ''' <summary>
    ''' Overrides the Keyboard to check up a shortcut key has been pressed. This key points a menu item in the user interface.
    ''' </summary>
    ''' <param name="KeyAscii">Integer If a match occurs it will have the same value as the full key-stroke &lt;Alt-x&gt;</param>
    ''' <remarks>Can be called from SequelDesignOptions</remarks>
    Public Sub CheckIfMenuShortcutKey(ByVal KeyAscii As Integer)

        ' Any exception is swallowed, and the remaining matches are not clicked.
        Try

            ' Focus moves to the menu strip whenever Alt is held, even if no tool matches the key.
            If My.Computer.Keyboard.AltKeyDown Then
                MenuStrip1.Focus()
            End If

            ' Every tool with this key is clicked, so two tools sharing a shortcut both fire.
            Dim foundMenuItems As List(Of clsTool) = _
                  mvarListOfToolsWithShortcuts.FindAll( _
                  Function(ByVal p As clsTool) p.ShortcutKeyAscii = KeyAscii)

            For Each currentMenuItem As clsTool In foundMenuItems

                ' Tools flagged ShortcutKeyControl fire only while Ctrl is physically down. The
                ' others fire whatever modifiers are held.
                If currentMenuItem.ShortcutKeyControl Then
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        ' PerformClick does nothing for an item that is not Enabled and Available.
                        ' Disabled or hidden items, such as miUndo or miSQLwizard, are never
                        ' triggered this way.
                        currentMenuItem.ToolStripItem.PerformClick()
                    End If
                Else
                    currentMenuItem.ToolStripItem.PerformClick()
                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
