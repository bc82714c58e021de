Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices


<ComClass("1c67303e-c665-4613-bc32-d2ff74b16585", _
"df3482fd-fe13-4a4a-a8f0-d32761f311e3", "88d8ce1e-0a01-4534-aa19-94d0152a385a")> _
Partial Public Class MenuControl
    ' These GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "1c67303e-c665-4613-bc32-d2ff74b16585"
    Public Const InterfaceId As String = "df3482fd-fe13-4a4a-a8f0-d32761f311e3"
    Public Const EventsId As String = "88d8ce1e-0a01-4534-aa19-94d0152a385a"

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()
    End Sub

    ''' <summary>
    ''' Runs when the assembly is registered for COM and adds the control's registry entries
    ''' through ComRegistration.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' Counterpart of Register; runs when the assembly is unregistered.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' These parameterless events shadow the inherited ones, so COM clients get Click and
    ''' DblClick through the events interface.
    ''' </summary>
    Public Shadows Event Click()
    Public Shadows Event DblClick()

    Private Sub MenuControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub MenuControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    Public Shadows Property Visible() As Boolean
        Get
            Visible = MyBase.Visible
        End Get
        Set(ByVal NewValue As Boolean)
            MyBase.Visible = NewValue
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Enabled = MyBase.Enabled
        End Get
        Set(ByVal NewValue As Boolean)
            MyBase.Enabled = NewValue
        End Set
    End Property
    ' Requires System.Windows.Forms
    Public Shadows Property ForegroundColor() As Integer
        Get
            ' Exposed to the host as an OLE color integer and converted to and from Color on
            ' every get and set.
            ForegroundColor = Sequel.InteropMenu.ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = Sequel.InteropMenu.ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ' Requires System.Windows.Forms
    Public Shadows Property BackgroundColor() As Integer
        Get
            BackgroundColor = Sequel.InteropMenu.ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = Sequel.InteropMenu.ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    ' Requires System.Drawing
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            ' The getter always returns Nothing and the setter always clears the image.
            ' Setting a non-null image also shows an information message.
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Not Value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property


    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' When the UserControl loses focus to one of it's subcontrols with
        ' all of the others having CausesValidation=False, things don't
        ' work correctly.
        Sequel.InteropMenu.ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        '--- This section added per article.
        Const WM_SETFOCUS As Short = &H7

        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_DESTROY As Integer = &H2
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        ' Enter is raised from raw messages here. WM_SETFOCUS always raises it. A child's left
        ' or right mouse-down raises it only when focus is not already inside, so a click
        ' within the control does not raise Enter again.
        Select Case m.Msg
            Case WM_SETFOCUS
                Me.OnEnter(New EventArgs)
            Case WM_PARENTNOTIFY
                If (m.WParam.ToInt32() = WM_LBUTTONDOWN) OrElse _
                  (m.WParam.ToInt32() = WM_RBUTTONDOWN) Then

                    ' MSDN Reference on this hack:
                    ' You can work around that problem by checking whether the focus 
                    ' is already within your user control at a point when it would be inappropriate 
                    ' to give it the focus.
                    If Me.ContainsFocus = False Then Me.OnEnter(New EventArgs)
                End If
            ' When the host destroys the window, the control disposes itself. The checks skip
            ' this if it is already disposed or disposing, so Dispose is not called twice.
            Case WM_DESTROY
                If Me.IsDisposed = False AndAlso _
                      Me.Disposing = False Then Me.Dispose()
        End Select

        ' Every message, including the three handled above, still goes to the base procedure.
        MyBase.WndProc(m)
    End Sub

    ' Support validation when controls are added to the control
    Private Sub MenuControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Every child added gets the validation handler, so focus leaving through any child
        ' reaches ValidationHandler.
        Sequel.InteropMenu.ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
    End Sub

    ' Handles lost focus event when a control on this user control loses focus to
    ' outside of this user control.
    Friend Overloads Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' we will handle setting focus ourselves via the ActiveControl property
        ' to ensure proper focus when coming back into the control next time

        'Raise the lost focus event, ensure we completely lost focus
        If Not Me.ContainsFocus Then
            ' Reached only once focus has left this control and all of its children. Moving
            ' focus between children raises nothing.
            OnLeave(e)
            ' see if we can now receive focus
            If Me.CausesValidation = True Then
                Dim oCancel As New CancelEventArgs
                OnValidating(oCancel)

                ' A cancelled validation sends focus back to the last active child. If there
                ' is no active child, Validated is raised even though validation was
                ' cancelled.
                If oCancel.Cancel = True AndAlso Not Me.ActiveControl Is Nothing Then
                    Me.ActiveControl.Focus()

                Else
                    ' Raise the validated event
                    OnValidated(e)
                End If
            End If
        End If
    End Sub
End Class
