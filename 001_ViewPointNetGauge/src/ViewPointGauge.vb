Imports ChartFX.WinForms.Gauge
Imports SEQUEL.Common.Controls
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' ComClass exposes this class's public members and events to COM under the three IDs below. Public
''' signatures here are part of that contract.
''' </summary>
<ComVisible(True), _
 ComClass(ViewPointGauge.ClassId, ViewPointGauge.InterfaceId, ViewPointGauge.EventsId)> _
Public Class ViewPointGauge
    Inherits System.Windows.Forms.UserControl
    Implements IGaugeConfiguration

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "5b0abcf3-7121-40b1-aa47-8d2eec8f4ea8"
    Public Const InterfaceId As String = "da040b19-8ff1-470f-8ded-b47232150bc1"
    Public Const EventsId As String = "8a40d6a2-6bec-4b70-bbba-07105e4c1409"
#End Region

#Region "Interop Forms Toolkit support"
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ' Runs when the assembly is registered for COM, so the class registers as an embeddable
        ' control.
        ComRegistration.RegisterControl(t)
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

    Public Enum GaugeType
        Radial
        Horizontal
        Vertical
        Digital
        Custom
    End Enum

    Public Delegate Sub DebugPrintDelegate(ByVal errorMessage As String)
    ''' <summary>
    ''' The ByRef parameters match the shape of a VB6 mouse event.
    ''' </summary>
    Public Delegate Sub MouseDownEventArgs(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single)
    Public Delegate Sub OuterWizardFinishedEventArgs(ByVal cancel As Boolean)
    Public Delegate Sub ValueRequestedDelegate(ByVal valueType As ValueRequestedKeyType, ByVal valueKey As String, ByVal value As String)

    Private WithEvents _controller As ViewPointGaugeController

    Private WithEvents _configuration As IGaugeConfiguration

#Region " Mouse handlers "
    ' Mouse events need to be propagated up through the container, so the
    ' mouse events of the control and of all its child controls are passed
    ' up to the controlling application.

    ' This event is used to handle the ClickEvent of the UserControl.  It is 
    ' required, because the ClickEvent defined here Shadows the one 
    ' defined in the underlying UserControl.
    Public Shadows Event Click()

    Private Sub ViewPointGauge_Click(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                   Handles MyBase.Click
        ' Click is raised for the control itself and for every wired child.
        RaiseEvent Click()
    End Sub

    ' This event is used to handle the DoubleClick of the UserControl.
    Public Event DblClick()

    Private Sub ViewPointGauge_DoubleClick(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                         Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Properties and Methods"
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
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' COM hosts read and write colors as OLE color integers. The helpers convert to and from
    ''' Color.
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' This explicit implementation gives the configuration a Color. The public BackgroundColor
    ''' gives COM hosts an OLE color integer instead.
    ''' </summary>
    Private Property ConfigurationBackgroundColor() As Color Implements IGaugeConfiguration.BackgroundColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        MyBase.OnBackColorChanged(e)
        ' _configuration must be assigned before the back color first changes. Every change,
        ' including one through ConfigurationBackgroundColor, is copied into it.
        _configuration.BackgroundColor = MyBase.BackColor
    End Sub

    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            ' Always return nothing here since the 
            ' designer is supressing this overridden property.
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If Nothing IsNot value Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            ' The base image is always cleared. A non-Nothing value also shows a message box.
            MyBase.BackgroundImage = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Reading this creates the window handle if it does not exist yet.
    ''' </summary>
    Public ReadOnly Property hWnd() As Integer
        Get
            Return Me.Handle.ToInt32()
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Return MyBase.Text
        End Get
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

    Private Sub UserControl_LostFocus(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                   Handles MyBase.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ''' <summary>
    ''' When the window is asked to close, tear down the control.
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    <System.Security.Permissions.SecurityPermission( _
        System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Const WM_DESTROY As Integer = 2
        Const WM_SETFOCUS As Integer = 7
        Const WM_PARENTNOTIFY As Integer = &H210

        ' Focus arriving from a COM host does not go through normal WinForms activation, so Enter
        ' is raised here by hand.
        If m.Msg = WM_SETFOCUS Then
            OnEnter(New EventArgs)
        ElseIf m.Msg = WM_PARENTNOTIFY Then
            ' A button press in a child window reaches this control as WM_PARENTNOTIFY. Enter is
            ' raised only if focus is not already inside the control.
            If m.WParam.ToInt32() = &H201 OrElse m.WParam.ToInt32() = &H204 Then
                ' Mouse down on left or right button in a child window.
                If Not ContainsFocus Then OnEnter(New EventArgs)
            End If
        ElseIf m.Msg = WM_DESTROY Then
            ' Dispose runs only once. The guard also stops a second call when the handle is
            ' destroyed from inside Dispose itself.
            If Not IsDisposed AndAlso Not Disposing Then Dispose()
        End If

        ' Default processing always runs after the handling above, including for WM_DESTROY.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Wire up all of the controls on the form to ensure that they
    ''' cause the user control to validate when they are visited and
    ''' left.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ViewPointGauge_ControlAdded(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.ControlEventArgs) _
                                         Handles Me.ControlAdded

        ' Every direct child added to this control gets the validation handlers here and the mouse
        ' handlers in AddControl. Both handle ControlAdded.
        ActiveXControlHelpers.WireUpHandlers(e.Control, New EventHandler(AddressOf ValidationHandler))

    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' If focus only moved between children of this control, it has not left the control, so no
        ' Leave or validation happens.
        If ContainsFocus Then Exit Sub
        OnLeave(e)
        If CausesValidation Then
            ' The 2.0 Framework Leave event mechanism differs from the 1.1 one. 
            ' Though the errorProvider automatically handles the IContainerValidator stuff 
            ' in the 1.0 Framework, we need to explicitly handle that situation here 
            ' if we want to also work on the 2.0 Framework. 

            Dim cancelArgs As New System.ComponentModel.CancelEventArgs
            ' A handler that sets Cancel sends focus back to the child that was active. Validated
            ' is raised only when that refocus does not happen.
            OnValidating(cancelArgs)
            If cancelArgs.Cancel AndAlso Not ActiveControl Is Nothing Then
                ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fake out the Z-Order for VB6-style clients.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Sub Zorder()
        ' Do nothing.
    End Sub

    Public Sub New()
        MyBase.New()

        ' The controller gets this instance before InitializeComponent adds the child controls.
        _controller = New ViewPointGaugeController(Me)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InvalidDataLabel.Text = My.Resources.LabelInvalidData


        ' We have to call OnCreateControl because UserControl is the nexus for
        ' interacting with the Interop Forms Toolkit.
        OnCreateControl()
        ' ParentForm is usually Nothing at this point. ParentChanged fills in the owner form
        ' later.
        _controller.OwnerForm = ParentForm

    End Sub

#Region "Events"
    ''' <summary>
    ''' This Raise Event allow a consumer application to know when the gauge is loaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Event Load()

    ''' <summary>
    ''' Standard method for using MouseDowns across controls. Provide the parent
    ''' container with the click event so that it can handle the action.
    ''' </summary>
    Public Shadows Custom Event MouseDown As MouseDownEventArgs
        AddHandler(ByVal value As MouseDownEventArgs)
            ' EventHandlerList compares keys by reference. Add, remove and raise only match
            ' because each uses the same string literal, which the runtime interns to one
            ' instance.
            Me.Events.AddHandler("MouseDownEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As MouseDownEventArgs)
            Me.Events.RemoveHandler("MouseDownEvent", value)
        End RemoveHandler
        RaiseEvent(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single)
            Dim handler As MouseDownEventArgs = TryCast(Me.Events("MouseDownEvent"), MouseDownEventArgs)
            If handler IsNot Nothing Then
                ' Right-button handlers are posted to the UI thread through BeginInvoke and run
                ' after RaiseEvent returns. Changes a handler
                ' makes to the ByRef arguments never reach this code. Other buttons call the
                ' handlers synchronously on the current thread.
                If button = 2 Then
                    Me.BeginInvoke(handler, button, shift, x, y)
                Else
                    handler.Invoke(button, shift, x, y)
                End If
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Standard method for using MouseDowns across controls. Notifies the parent
    ''' container that a move on the mouse has occured.
    ''' </summary>
    Public Shadows Event MouseMove(ByRef button As Short, _
                                   ByRef shift As Short, _
                                   ByRef x As Single, _
                                   ByRef y As Single)

    ''' <summary>
    ''' Standard method for using MouseDowns across controls. Notifies the parent
    ''' container that a mouse up has occured.
    ''' </summary>
    Public Shadows Event MouseUp(ByRef button As Short, _
                                 ByRef shift As Short, _
                                 ByRef x As Single, _
                                 ByRef y As Single)

    ''' <summary>
    ''' WizardFinished event to track the events that occur in the wizard
    ''' allowing the container to process and accept or deny the configuration
    ''' changes.
    ''' </summary>
    Public Custom Event WizardFinished As OuterWizardFinishedEventArgs
        AddHandler(ByVal value As OuterWizardFinishedEventArgs)
            Me.Events.AddHandler("WizardFinishedEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As OuterWizardFinishedEventArgs)
            Me.Events.RemoveHandler("WizardFinishedEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal cancel As Boolean)
            Dim handler As OuterWizardFinishedEventArgs = TryCast(Me.Events("WizardFinishedEvent"), OuterWizardFinishedEventArgs)
            If handler IsNot Nothing Then
                ' The host's handler is posted to the UI thread and runs after RaiseEvent has already
                ' returned, so nothing here can depend on it having finished. A gauge with no window
                ' handle (not shown yet, or while it is recreated) calls it directly.
                If Me.IsHandleCreated Then
                    Me.BeginInvoke(handler, cancel)
                Else
                    handler.Invoke(cancel)
                End If
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Defines the MainValueKeyChanged event expected by the configuration interface.
    ''' </summary>
    Public Custom Event MainValueKeyChanged As EventHandler Implements IGaugeConfiguration.MainValueKeyChanged
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler("MainValueKeyChangedEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler("MainValueKeyChangedEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = TryCast(Me.Events("MainValueKeyChangedEvent"), EventHandler)
            If handler IsNot Nothing Then
                ' Delivery is asynchronous on a thread-pool thread. Sender
                ' and args are passed through unchanged, and the args are always Nothing.
                handler.BeginInvoke(sender, e, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Defines the MaxValueKeyChanged event expected by the configuration interface.
    ''' </summary>
    Public Custom Event MaxValueKeyChanged As EventHandler Implements IGaugeConfiguration.MaxValueKeyChanged
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler("MaxValueKeyChangedEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler("MaxValueKeyChangedEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = TryCast(Me.Events("MaxValueKeyChangedEvent"), EventHandler)
            If handler IsNot Nothing Then
                handler.BeginInvoke(sender, e, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Defines the MinValueKeyChanged event expected by the configuration interface.
    ''' </summary>
    Public Custom Event MinValueKeyChanged As EventHandler Implements IGaugeConfiguration.MinValueKeyChanged
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler("MinValueKeyChangedEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler("MinValueKeyChangedEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = TryCast(Me.Events("MinValueKeyChangedEvent"), EventHandler)
            If handler IsNot Nothing Then
                handler.BeginInvoke(sender, e, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Event invoked when the gauge needs a value to be looked up. The parent 
    ''' then retrieves the desired value and calls RequestValues to give the 
    ''' value to the gauge.
    ''' </summary>
    Public Event ValueRequested As ValueRequestedDelegate

    ''' <summary>
    ''' DebugPrint quick and dirty solution for project live cycle.
    ''' </summary>
    Public Custom Event DebugPrint As DebugPrintDelegate
        AddHandler(ByVal value As DebugPrintDelegate)
            Me.Events.AddHandler("DebugPrintEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As DebugPrintDelegate)
            Me.Events.RemoveHandler("DebugPrintEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal errorMessage As String)
            Dim handler As DebugPrintDelegate = TryCast(Me.Events("DebugPrintEvent"), DebugPrintDelegate)
            If handler IsNot Nothing Then
                handler.BeginInvoke(errorMessage, Nothing, Nothing)
            End If
        End RaiseEvent
    End Event
#End Region

#Region "Properties"
    ''' <summary>
    ''' Wraps the Configuration object. The interface is used to all
    ''' the ViewPointGauge configuration to be used by other objects,
    ''' such as the ViewPointGaugeDesigner.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property Configuration() As IGaugeConfiguration
        Get
            Return _configuration
        End Get
        Set(ByVal value As IGaugeConfiguration)
            _configuration = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration BorderShown property.  It exposes
    ''' the BorderShown property to consuming applications.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BorderShown() As Boolean Implements IGaugeConfiguration.BorderShown
        Get
            ' BorderShown has no same-value check, so every set calls OnPropertyChanged.
            Return _configuration.BorderShown
        End Get
        Set(ByVal value As Boolean)
            _configuration.BorderShown = value
            _controller.OnPropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Current Gauge property.  It exposes
    ''' the Current Gauge to consuming gauges.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property CurrentGauge() As ChartFX.WinForms.Gauge.BaseGauge
        Get
            ' The type string is compared with the enum names. "Custom" and any unknown string
            ' return Nothing, because CustomImage is not a BaseGauge, so callers must handle
            ' Nothing.
            Select Case _configuration.GaugeTypeString
                Case GaugeType.Radial.ToString
                    Return RadialGauge
                Case GaugeType.Vertical.ToString
                    Return VerticalGauge
                Case GaugeType.Horizontal.ToString
                    Return HorizontalGauge
                Case GaugeType.Digital.ToString
                    Return DigitalGauge
                Case Else
                    Return Nothing
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Wraps the Configuration CustomImageFileName.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CustomInsideFileName() As String Implements IGaugeConfiguration.CustomInsideFileName
        Get
            Return _configuration.CustomInsideFileName
        End Get
        Set(ByVal value As String)
            _configuration.CustomInsideFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration GaugeTypeString property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GaugeTypeString() As String Implements IGaugeConfiguration.GaugeTypeString
        Get
            Return _configuration.GaugeTypeString.ToString
        End Get
        Set(ByVal Value As String)
            ' setting gauge type should be an expensive call, so we will check to see if this setting has actually changed before calling the set method.
            If (_configuration.GaugeTypeString = Value) Then
                Exit Property
            End If
            _configuration.GaugeTypeString = Value
            _controller.OnPropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration GaugeStyleString property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GaugeStyleString() As String Implements IGaugeConfiguration.GaugeStyleString
        Get
            Return _configuration.GaugeStyleString
        End Get
        Set(ByVal Value As String)
            _configuration.GaugeStyleString = Value
            _controller.OnPropertyChanged()
        End Set
    End Property

    Private _mainValue As String
    Private _maxValue As String
    Private _minValue As String

    ''' <summary>
    ''' Wraps the update of the Configuration MainValue property exposing it
    ''' to control container.
    ''' </summary>
    ''' <remarks>
    ''' This will cause a request to the control container to
    ''' request the value from a database or other source.
    ''' </remarks>
    Public Property MainValue() As String
        Get
            Return _mainValue
        End Get
        Set(ByVal value As String)
            ' The controller runs before _mainValue is stored, so MainValue still returns the
            ' previous value while OnValueChanged runs.
            _controller.OnValueChanged(value)
            _mainValue = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the update of the Configuration MaxValue property exposing it
    ''' to control container.
    ''' </summary>
    ''' <remarks>
    ''' This will cause a request to the control container to
    ''' request the value from a database or other source.
    ''' </remarks>
    Public Property MaxValue() As String
        Get
            Return _maxValue
        End Get
        Set(ByVal value As String)
            ' The controller sees the new maximum before _maxValue is updated.
            _controller.OnMaxValueChanged(value)
            _maxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the update of the Configuration MinValue property exposing it
    ''' to control container.
    ''' </summary>
    '''<remarks>
    ''' This will cause a request to the control container to
    ''' request the value from a database or other source.
    ''' </remarks>
    Public Property MinValue() As String
        Get
            Return _minValue
        End Get
        Set(ByVal value As String)
            _controller.OnMinValueChanged(value)
            _minValue = value
        End Set
    End Property


    ''' <summary>
    ''' Wraps the Configuration MainValueKey property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MainValueKey() As String Implements IGaugeConfiguration.MainValueKey
        Get
            Return _configuration.MainValueKey
        End Get
        Set(ByVal value As String)
            _configuration.MainValueKey = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration MaxValueKey property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxValueKey() As String Implements IGaugeConfiguration.MaxValueKey
        Get
            Return _configuration.MaxValueKey
        End Get
        Set(ByVal value As String)
            _configuration.MaxValueKey = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration MinValueKey property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MinValueKey() As String Implements IGaugeConfiguration.MinValueKey
        Get
            Return _configuration.MinValueKey
        End Get
        Set(ByVal value As String)
            _configuration.MinValueKey = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration PropertyString property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PropertyString() As String Implements IGaugeConfiguration.PropertyString
        Get
            Return _configuration.PropertyString
        End Get
        Set(ByVal value As String)
            _configuration.PropertyString = value
            ' After the controller applies the new property string, the stored main value is sent
            ' again. The gauge then shows it under the new settings. On a new control that value
            ' is Nothing.
            _controller.OnPropertyChanged()
            'this code fixes the orientation bug as well as the gauge style string bug
            'there was a bug with the order of operations for setting properties
            _controller.OnValueChanged(_mainValue)
        End Set
    End Property

    ''' <summary>
    ''' Exposes if the wizard is being show as visible to the container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WizardVisible() As Boolean
        Get
            Return _controller.WizardVisible
        End Get
    End Property

    ''' <summary>
    ''' Wraps the Configuration MainValueLabelColor property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property ConfigurationMainValueLabelColor() As Color Implements IGaugeConfiguration.MainValueLabelColor
        Get
            Return _configuration.MainValueLabelColor
        End Get
        Set(ByVal value As Color)
            ' Equal colors return early, so repeated sets from the host do not trigger a redraw.
            If (_configuration.MainValueLabelColor = value) Then
                Exit Property
            End If
            _configuration.MainValueLabelColor = value
            _controller.OnPropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Exposes the MainValueLabelColor as an OLE color to the control container.
    ''' </summary>
    Public Property MainValueLabelColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(ConfigurationMainValueLabelColor)
        End Get
        Set(ByVal Value As Integer)
            ' An OLE color of 0 is treated as unset and maps to SystemColors.ControlText, not
            ' black.
            If Value <> 0 Then
                ConfigurationMainValueLabelColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
            Else
                ConfigurationMainValueLabelColor = SystemColors.ControlText
            End If
        End Set
    End Property

    Protected Property MainValueLabelPosition() As PointF Implements IGaugeConfiguration.MainValueLabelPosition
        Get
            Return _configuration.MainValueLabelPosition
        End Get
        Set(ByVal Value As PointF)
            ' The controller is notified only when the position actually changes.
            If _configuration.MainValueLabelPosition <> Value Then
                _configuration.MainValueLabelPosition = Value
                _controller.OnPropertyChanged()
            End If
        End Set
    End Property

    Public Property MainValueLabelPositionX() As Single
        Get
            ' A position of (0,0) counts as unset. Setting X to 12 from (0,0) gives (12,0).
            If MainValueLabelPosition <> New PointF Then
                Return MainValueLabelPosition.X
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Single)
            If MainValueLabelPosition <> New PointF Then
                MainValueLabelPosition = New PointF(value, MainValueLabelPosition.Y)
            Else
                MainValueLabelPosition = New PointF(value, 0)
            End If
        End Set
    End Property

    Public Property MainValueLabelPositionY() As Single
        Get
            If MainValueLabelPosition <> New PointF Then
                Return MainValueLabelPosition.Y
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Single)
            If MainValueLabelPosition <> New PointF Then
                MainValueLabelPosition = New PointF(MainValueLabelPosition.X, value)
            Else
                MainValueLabelPosition = New PointF(0, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wraps the Configuration ShowMainValueLabel property exposing it
    ''' to control container.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowMainValueLabel() As Boolean Implements IGaugeConfiguration.ShowMainValueLabel
        Get
            Return _configuration.ShowMainValueLabel
        End Get
        Set(ByVal value As Boolean)
            If (_configuration.ShowMainValueLabel = value) Then
                Exit Property
            End If
            _configuration.ShowMainValueLabel = value
            _controller.OnPropertyChanged()
        End Set
    End Property

    Public Property MainValueLabelFormat() As String Implements IGaugeConfiguration.MainValueLabelFormat
        Get
            Return _configuration.MainValueLabelFormat
        End Get
        Set(ByVal value As String)
            ' The format is stored without calling OnPropertyChanged. The key setters below do the
            ' same.
            _configuration.MainValueLabelFormat = value
        End Set
    End Property

    Private _showingInvalidData As Boolean
    ''' <summary>
    ''' Exposes if the control is currently showing invalid data in the control.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowingInvalidData() As Boolean
        Get
            Return _showingInvalidData
        End Get
    End Property

    Public Property OwnerForm() As System.Windows.Forms.Form
        Get
            Return _controller.OwnerForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            _controller.OwnerForm = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Standard method for using MouseDowns across controls.  Whenever a mouse click
    ''' is detected on a child control, pass the event to the gauge control and function as such.
    ''' We need to expose this information to the outside world. NOTE: A main control gauge
    ''' should be exactly the same for each child object.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddControl(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.ControlEventArgs) _
                        Handles Me.ControlAdded

        WireUpControl(e.Control)

    End Sub

    ''' <summary>
    ''' Standard method for using MouseDowns across controls. Recersively add click and mouse
    ''' events to all child objects.
    ''' </summary>
    ''' <param name="ctl"></param>
    ''' <remarks></remarks>
    Private Sub WireUpControl(ByVal ctl As System.Windows.Forms.Control)

        AddHandler ctl.Click, AddressOf ctl_Click
        AddHandler ctl.MouseDown, AddressOf ctl_MouseDown
        AddHandler ctl.MouseMove, AddressOf ctl_MouseMove
        AddHandler ctl.MouseUp, AddressOf ctl_MouseUp


        ' If the control has it's own children, add handlers to those controls.
        If ctl.HasChildren Then

            ' The walk covers the child controls that exist when the parent is added. Handlers are
            ' only ever added and are never removed.
            For Each subCtl As System.Windows.Forms.Control In ctl.Controls

                ' Recursive call.
                WireUpControl(subCtl)

            Next

        End If


    End Sub

    Private Sub ctl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Click()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The control's own mouse events go through the same conversion as its children's. The
        ' host gets one event shape from either source.
        ctl_MouseDown(Me, e)
    End Sub

    ''' <summary>
    ''' e.X and e.Y are relative to the control that raised the event, so coordinates from a child
    ''' are measured from that child's corner.
    ''' </summary>
    Private Sub ctl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim button As Short = 0
        Dim shift As Short = 0
        Dim x As Single = 0
        Dim y As Single = 0
        ConvertMouseProps(e, button, shift, x, y)
        RaiseEvent MouseDown(button, shift, x, y)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ctl_MouseMove(Me, e)
    End Sub

    Private Sub ctl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim button As Short = 0
        Dim shift As Short = 0
        Dim x As Single = 0
        Dim y As Single = 0
        ConvertMouseProps(e, button, shift, x, y)
        RaiseEvent MouseMove(button, shift, x, y)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ctl_MouseUp(Me, e)
    End Sub

    Private Sub ctl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim button As Short = 0
        Dim shift As Short = 0
        Dim x As Single = 0
        Dim y As Single = 0
        ConvertMouseProps(e, button, shift, x, y)
        RaiseEvent MouseUp(button, shift, x, y)
    End Sub

    ''' <summary>
    ''' Maps the cursor of the control to and from VB6 MousePointer values.
    ''' </summary>
    Public Property MousePointer() As Integer
        Get
            ' The numbers are VB6 MousePointer values. Cursors with no entry, such as Hand, report
            ' 0.
            Select Case Me.Cursor
                Case Cursors.Arrow
                    Return 1
                Case Cursors.Cross
                    Return 2
                Case Cursors.IBeam
                    Return 3
                Case Cursors.SizeAll
                    Return 5
                Case Cursors.SizeNESW
                    Return 6
                Case Cursors.SizeNS
                    Return 7
                Case Cursors.SizeNWSE
                    Return 8
                Case Cursors.SizeWE
                    Return 9
                Case Cursors.UpArrow
                    Return 10
                Case Cursors.WaitCursor
                    Return 11
                Case Cursors.No
                    Return 12
                Case Cursors.AppStarting
                    Return 13
                Case Cursors.Help
                    Return 14
                Case Cursors.SizeAll
                    Return 15
                Case Else
                    Return 0
            End Select
        End Get
        Set(ByVal value As Integer)
            ' 0, 4 and any number not listed set Cursors.Default.
            Select Case value
                Case 1
                    Me.Cursor = Cursors.Arrow
                Case 2
                    Me.Cursor = Cursors.Cross
                Case 3
                    Me.Cursor = Cursors.IBeam
                Case 5
                    Me.Cursor = Cursors.SizeAll
                Case 6
                    Me.Cursor = Cursors.SizeNESW
                Case 7
                    Me.Cursor = Cursors.SizeNS
                Case 8
                    Me.Cursor = Cursors.SizeNWSE
                Case 9
                    Me.Cursor = Cursors.SizeWE
                Case 10
                    Me.Cursor = Cursors.UpArrow
                Case 11
                    Me.Cursor = Cursors.WaitCursor
                Case 12
                    Me.Cursor = Cursors.No
                Case 13
                    Me.Cursor = Cursors.AppStarting
                Case 14
                    Me.Cursor = Cursors.Help
                Case 15
                    Me.Cursor = Cursors.SizeAll
                Case Else
                    Me.Cursor = Cursors.Default
            End Select

            ' Only direct children take the cursor, so grandchildren keep their own.
            For Each childControl As System.Windows.Forms.Control In Me.Controls
                childControl.Cursor = Me.Cursor
            Next
        End Set
    End Property

    Private Shared Sub ConvertMouseProps(ByVal e As System.Windows.Forms.MouseEventArgs, _
                                         ByRef mouseButton As Short, _
                                         ByRef shiftKey As Short, _
                                         ByRef X As Single, _
                                         ByRef Y As Single)
        shiftKey = 0
        ' Only the exact values Left (1) and Right (2) are mapped. Middle, X buttons and combined
        ' presses all report 0, and shift is always reported as 0.
        If e.Button = MouseButtons.Left Then
            mouseButton = 1
        ElseIf e.Button = MouseButtons.Right Then
            mouseButton = 2
        Else
            mouseButton = 0
        End If
        ' Pixels become twips. At 96 DPI one pixel is 15 twips, so e.X = 10 becomes 150.
        X = CSng(VB6.PixelsToTwipsX(e.X))
        Y = CSng(VB6.PixelsToTwipsY(e.Y))
    End Sub

#Region "Configuration Events"
    ''' <summary>
    ''' Handles the MainValueKeyChanged event from the controller when
    ''' the wizard sets it. This function then raises the MainValueKeyChanged
    ''' event for the parent Gauge control. This is the correct approach for
    ''' handling a child window event.
    ''' </summary>
    Private Sub _configuration_MainValueKeyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _configuration.MainValueKeyChanged
        _controller.OnMainValueKeyChanged()
    End Sub

    ''' <summary>
    ''' Raises the MainValueKeyChanged event to the container
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub FireMainValueKeyChanged()
        ' The args are always Nothing, so handlers must not read e.
        RaiseEvent MainValueKeyChanged(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Handles the MaxValueKeyChanged event from the controller when
    ''' the wizard sets it. This function then raises the MaxValueKeyChanged
    ''' event for the parent Gauge control. This is the correct approach for
    ''' handling a child window event.
    ''' </summary>
    Private Sub _configuration_MaxValueKeyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _configuration.MaxValueKeyChanged
        ' The sender is passed through as given. For MainValueKeyChanged the sender is always Me.
        _controller.OnMaxValueKeyChanged(sender)
    End Sub

    ''' <summary>
    ''' Raises the MaxValueKeyChanged event to the container
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub FireMaxValueKeyChanged(ByVal sender As Object)
        RaiseEvent MaxValueKeyChanged(sender, Nothing)
    End Sub


    ''' <summary>
    ''' Handles the MinValueKeyChanged event from the controller when
    ''' the wizard sets it. This function then raises the MinValueKeyChanged
    ''' event for the parent Gauge control. This is the correct approach for
    ''' handling a child window event.
    ''' </summary>
    Private Sub _configuration_MinValueKeyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _configuration.MinValueKeyChanged
        _controller.OnMinValueKeyChanged(sender)
    End Sub

    ''' <summary>
    ''' Raises the MinValueKeyChanged event to the container
    ''' </summary>
    Friend Sub FireMinValueKeyChanged(ByVal sender As Object)
        RaiseEvent MinValueKeyChanged(sender, Nothing)
    End Sub

#End Region

#Region "Public Methods"
    Public Sub SaveConfiguration()
        _controller.OnSaveRequested()
    End Sub

    Public Sub ShowWizard()
        _controller.OnShowWizard()
    End Sub

    Public Sub ShowProperties()
        _controller.OnShowProperties()
    End Sub

    ''' <summary>
    ''' Exposes to the consuming software a method to update whether the
    ''' control is currently selected in a design.
    ''' </summary>
    ''' <param name="newVal"></param>
    ''' <remarks></remarks>
    Public Sub UpdateSelection(ByVal newVal As String)
        _controller.OnUpdateSelected(newVal)
    End Sub

    ''' <summary>
    ''' Exposes to the consuming software a method allowing all three 
    ''' values to be updated at once.
    ''' </summary>
    ''' <param name="main"></param>
    ''' <param name="min"></param>
    ''' <param name="max"></param>
    ''' <remarks></remarks>
    Public Sub UpdateGaugeValue(ByVal main As String, ByVal min As String, ByVal max As String)
        ' Max and min are pushed before the main value. This way the controller already has the
        ' new bounds when the main value arrives. Swapping the order changes which range the main
        ' value is handled against.
        MaxValue = max
        MinValue = min
        MainValue = main
    End Sub

    ''' <summary>
    ''' Raises the ValueRequested event to the container
    ''' </summary>
    ''' <param name="request"></param>
    ''' <remarks></remarks>
    Friend Sub OnRequestValue(ByVal request As ValueRequestedEventArgs)
        With request
            ' The value goes to the host formatted in the current culture. The host's reply is
            ' parsed with the current culture too, so a value like 1,5 round-trips under a
            ' comma-decimal culture.
            RaiseEvent ValueRequested(.KeyType, .ValueKey, .Value.ToString(CultureInfo.CurrentCulture))
        End With
    End Sub

    ''' <summary>
    ''' Public method for responding to the RequestValue Event.
    ''' </summary>
    ''' <param name="keyType"></param>
    ''' <param name="value"></param>
    ''' <param name="valueKey"></param>
    ''' <remarks></remarks>
    Public Sub RequestValueResults(ByVal keyType As ViewPointNetGauge.ValueRequestedKeyType, _
                                   ByVal value As String, _
                                   ByVal valueKey As String)

        Dim dblValue As Double

        ' On failure TryParse leaves dblValue at 0, so the controller always gets a number and
        ' must rely on invalidData to tell a real zero from a failed parse. Both calls parse with
        ' the current culture.
        Double.TryParse(value, dblValue)

        Dim invalidData As Boolean

        ' A reply counts as invalid when it is the word "Invalid" in any letter case, or when
        ' IsNumeric rejects it. For example, "12.5" passes on as 12.5 and valid, while "abc" or
        ' "INVALID" passes on as 0 and invalid.
        If String.Equals(value, "Invalid", StringComparison.InvariantCultureIgnoreCase) OrElse Not IsNumeric(value) Then
            invalidData = True
        End If

        _controller.OnRequestValueResults(keyType, _
                                          dblValue, _
                                          valueKey, _
                                          invalidData)
    End Sub

    Public Sub CloseControl()
        _controller.OnCloseControl()
    End Sub

    Public Sub SetToInvalid()
        'Ensure that the Invalid Data Label is visible and brought to the front
        InvalidDataLabel.Visible = True
        ' The label is raised above the gauges each time it is shown, because they are docked to
        ' fill the whole control.
        InvalidDataLabel.BringToFront()
        _showingInvalidData = True

        ' Need to update the control
        Me.Invalidate() 'May already have been called by the previous event

    End Sub

    ''' <summary>
    ''' Unlike SetToInvalid, this does not call Invalidate.
    ''' </summary>
    Public Sub SetToValid()
        ' restore the InvalidDataLabel and ShowingInvalidData flags.
        InvalidDataLabel.Visible = False
        _showingInvalidData = False
    End Sub


    ''' <summary>
    ''' Internal method used for setting the visibility of the control.  This
    ''' allows any state to toggle the visibility as required.
    ''' </summary>
    ''' <param name="visibility"></param>
    ''' <remarks></remarks>
    Friend Sub SetGaugeVisibility(ByVal visibility As Boolean)
        ' All five displays get the same value, so passing True shows every one of them stacked on
        ' top of each other.
        RadialGauge.Visible = visibility
        HorizontalGauge.Visible = visibility
        VerticalGauge.Visible = visibility
        DigitalGauge.Visible = visibility
        CustomImage.Visible = visibility
    End Sub

    ''' <summary>
    ''' If the wizard was finished then raise the WizardFinished event for
    ''' the control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Friend Sub FireWizardFinished(ByVal sender As Object, ByVal e As WizardFinishedEventArgs)
        ' Only the gauge wizard reaches the host. A finished mapping wizard raises nothing.
        Select Case e.WizardType
            Case WizardFinishedEventArgs.WizardTypeType.Gauge
                RaiseEvent WizardFinished(e.Cancelled)
            Case WizardFinishedEventArgs.WizardTypeType.Mapping
                'Do nothing.
        End Select
    End Sub

    ''' <summary>
    ''' Controller events
    ''' </summary>
    ''' <param name="message">Error Message</param>
    ''' <remarks>
    ''' DebugPrint quick and dirty solution for project live cycle.
    ''' </remarks>
    Private Sub _controller_DebugPrint(ByVal message As String) Handles _controller.DebugPrint
        RaiseEvent DebugPrint(message)
    End Sub

    Private Sub ViewPointGauge_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        ' An owner form that was already set, by the constructor or by the host, is never
        ' replaced.
        If Not _controller.OwnerForm Is Nothing Then Exit Sub
        _controller.OwnerForm = Me.ParentForm
    End Sub

#End Region

    ''' <summary>
    ''' tmrRefresh Tick Event will allow the gauge to re-draw for now.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        ' Stops this timer while redrawing.
        tmrRefresh.Enabled = False
        ' Because the timer is off during the redraw, the next tick comes a full 1000 ms after the
        ' redraw ends.
        Refresh()
        ' Restarts this timer.
        tmrRefresh.Enabled = True
    End Sub
End Class
