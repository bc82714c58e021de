' Hosts a gauge control and links it to the dashboard object in tmpDashboard. Gauge events (mouse,
' value requests, wizard completion) go to the dashboard tagged with the form's cached window
' handle, and answers come back through ReturnResults. Settings move two ways: CreateGALRINOR
' writes the gauge's position and properties into a profile-file section named "Gauge" plus an
' object number, and setProperties applies a tab-separated record to the gauge. Calls that may
' come from another thread are marshalled with Invoke or BeginInvoke. After a property change or a
' finished wizard, getValues asks the dashboard for the max, min and main values again.
Option Strict Off
Option Explicit On
Imports System.Management

Public Class frmGauge
    Inherits System.Windows.Forms.Form

    Public inDashboard As Boolean = True
    ''' <summary>
    ''' Receives every event this form forwards; the handlers, AddToDashboard and getValues use it
    ''' without a null check, so it must be assigned before any of them run.
    ''' </summary>
    Public tmpDashboard As cDashboard
    Public GaugeDef As Integer = -1
    Private Delegate Sub FireGetValues()
    Private Delegate Sub gaugeMouseDownDelegate(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single)

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region
    Private _myHandle As Integer

    ''' <summary>
    ''' Reads the window handle once and caches it as an Int32, treating zero as "not yet read", so
    ''' later reads reuse the stored value.
    ''' </summary>
    Public ReadOnly Property MyHandle() As Integer
        Get
            If _myHandle = 0 Then
                _myHandle = Handle.ToInt32
            End If
            Return _myHandle
        End Get
    End Property

    Private Sub frmGauge_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form closes the hosted gauge control too.
        Gauge.CloseControl()
    End Sub

    ''' <summary>
    ''' Points the gauge back at this form, then registers the form with the dashboard under its
    ''' handle, with an empty string and two zeros as the remaining arguments.
    ''' </summary>
    Friend Sub AddToDashboard()
        Gauge.OwnerForm = Me
        tmpDashboard.addObject(Me, MyHandle, "", 0, 0)
    End Sub

    Private Sub Gauge_DebugPrint(ByVal errorMessage As String) Handles Gauge.DebugPrint
        DebugPrint(errorMessage)
    End Sub

    Private Sub Gauge_MouseDown(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles Gauge.MouseDown
        ' MouseDown may be raised off the form's thread, so Invoke runs the forwarding
        ' synchronously on it; MouseMove and MouseUp below are forwarded directly without this
        ' check.
        If InvokeRequired Then
            Invoke(New gaugeMouseDownDelegate(AddressOf gaugeMouseDown), button, shift, x, y)
        Else
            gaugeMouseDown(button, shift, x, y)
        End If
    End Sub

    Private Sub gaugeMouseDown(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single)
        tmpDashboard.gaugeMouseDown(MyHandle, button, x, y)
    End Sub

    Private Sub Gauge_MouseMove(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) _
        Handles Gauge.MouseMove
        tmpDashboard.gaugeMouseMove(MyHandle, button, x, y)
    End Sub

    Private Sub Gauge_MouseUp(ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles Gauge.MouseUp
        tmpDashboard.gaugeMouseUp(MyHandle, button, x, y)
    End Sub

    Private Sub Gauge_ValueRequested(ByVal valueType As ViewPointNetGauge.ValueRequestedKeyType,
                                     ByVal valueKey As String, ByVal value As String) Handles Gauge.ValueRequested
        tmpDashboard.gaugeValueRequested(Me, valueType, valueKey, value)
    End Sub

    Private Sub Gauge_WizardFinished(ByVal cancel As Boolean) Handles Gauge.WizardFinished
        tmpDashboard.gaugeWizardFinished(cancel, MyHandle)
        ' Runs after the dashboard has been told about the wizard result, so the requests use the
        ' keys the gauge holds at that point.
        getValues()
    End Sub

    ''' <summary>
    ''' Requests the max, then min, then main value using the gauge's current keys; value is cleared
    ''' before each call so text left from one request is not passed into the next.
    ''' </summary>
    Public Sub getValues()
        Dim value As String
        value = ""
        tmpDashboard.gaugeValueRequested(Me, ViewPointNetGauge.ValueRequestedKeyType.MaxValue, Gauge.MaxValueKey, value)
        value = ""
        tmpDashboard.gaugeValueRequested(Me, ViewPointNetGauge.ValueRequestedKeyType.MinValue, Gauge.MinValueKey, value)

        value = ""
        tmpDashboard.gaugeValueRequested(Me, ViewPointNetGauge.ValueRequestedKeyType.MainValue, Gauge.MainValueKey, value)
    End Sub

    Public ReadOnly Property hWnd() As Integer
        Get
            hWnd = MyHandle
        End Get
    End Property

    ''' <summary>
    ''' Writes this gauge's settings under section "Gauge" plus objectNumber; zero or a negative
    ''' number gives "Gauge0", and 3 gives "Gauge3".
    ''' </summary>
    Public Sub CreateGALRINOR(ByRef strFile As String, Optional ByRef objectNumber As Short = 0, Optional loc As String = "")
        Dim ret As Short
        Dim tmpVal As String
        Dim location As String
        Dim ObjectNumberString As String
        ObjectNumberString = "0"

        If objectNumber > 0 Then
            ObjectNumberString = Trim(CStr(objectNumber))
        End If

        ' A maximized window is stored as "0,0,0,0"; otherwise an explicit loc wins, else each
        ' bound is multiplied by 15 (pixels to twips at 96 DPI), e.g. Left 10, Top 20, Width 300,
        ' Height 200 gives "150,300,4500,3000".
        If WindowState = FormWindowState.Maximized Then
            location = "0,0,0,0"
        Else
            If loc = "" Then
                location = 15 * Left & "," & 15 * Top & "," & 15 * Width & "," & 15 * Height
            Else
                location = loc
            End If
        End If

        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "Location", location, strFile)
        tmpDashboard.saveWindowOrder(MyHandle, "Gauge" & ObjectNumberString, strFile, True)

        ' The gauge's own SaveConfiguration runs on its thread through Invoke before the remaining
        ' keys are written; any exception it throws is swallowed in DelegateSaveConfiguration.
        Gauge.Invoke(New FireSaveConfiguration(AddressOf DelegateSaveConfiguration))
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "Type", "Gauge", strFile)

        tmpVal = Gauge.GaugeTypeString
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "GaugeType", tmpVal, strFile)
        tmpVal = Gauge.GaugeStyleString
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "GaugeStyle", tmpVal, strFile)
        tmpVal = CStr(Gauge.BorderShown)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "Border", tmpVal, strFile)
        tmpVal = Gauge.CustomInsideFileName
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "BackgroundImage", tmpVal, strFile)
        tmpVal = CStr(Gauge.BackgroundColor)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "BackgroundColor", tmpVal, strFile)
        tmpVal = Gauge.MainValueKey
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "MainValueKey", tmpVal, strFile)
        tmpVal = Gauge.MinValueKey
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "MinValueKey", tmpVal, strFile)
        tmpVal = Gauge.MaxValueKey
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "MaxValueKey", tmpVal, strFile)
        tmpVal = CStr(Gauge.ShowMainValueLabel)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "ShowValue", tmpVal, strFile)
        tmpVal = Gauge.MainValueLabelFormat
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "ValueFormat", tmpVal, strFile)
        tmpVal = CStr(Gauge.MainValueLabelColor)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "ValueColor", tmpVal, strFile)
        tmpVal = CStr(Gauge.MainValueLabelPositionX)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "ValuePositionX", tmpVal, strFile)
        tmpVal = CStr(Gauge.MainValueLabelPositionY)
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "ValuePositionY", tmpVal, strFile)
        tmpVal = Gauge.PropertyString
        ret = WritePrivateProfileString("Gauge" & ObjectNumberString, "PropertyString", tmpVal, strFile)
    End Sub

    Public Delegate Sub FireSaveConfiguration()

    Private Sub DelegateSaveConfiguration()
        Try
            Gauge.SaveConfiguration()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Holds the record for DelegateSetProperties, which takes no arguments, so it must be assigned
    ''' before that delegate runs.
    ''' </summary>
    Public galrinorGaugeProperties As String
    Public Sub setProperties(ByVal properties As String)
        galrinorGaugeProperties = properties
        If Gauge.InvokeRequired Then
            Gauge.Invoke(New FireSetProperties(AddressOf DelegateSetProperties))
        Else
            DelegateSetProperties()
        End If
    End Sub

    Private Delegate Sub FireSetProperties()
    ''' <summary>
    ''' Splits the stored record on tabs and reads fields 0 to 16, so a record with fewer than 17
    ''' fields throws. With Option Strict Off, fields 3 and 9 convert implicitly to Boolean, 11 to
    ''' Long, 12 and 13 to Single, and 15 and 16 to Integer; text that does not convert throws.
    ''' </summary>
    Private Sub DelegateSetProperties()
        Dim j As Integer
        Dim objParams As Object

        Dim NewFormat As String
        Dim NewColor As Long
        Dim NewHeight, NewWidth As Single

        Dim NewString, NewProp As String
        Dim NewMainKey, NewMinKey, NewMaxKey As String
        Dim GaugeType, GaugeStyle As String
        Dim NewShadowColor, NewShowFrameBorder As Boolean
        Dim NewClrTolerance As Integer
        Dim BackgroundNum, BackgroundColor As String

        objParams = Split(galrinorGaugeProperties, vbTab)

        GaugeType = objParams(0)
        GaugeStyle = objParams(1)
        NewString = objParams(2)
        NewShowFrameBorder = objParams(3)
        BackgroundNum = objParams(4)
        BackgroundColor = objParams(5)
        NewMainKey = objParams(6)
        NewMinKey = objParams(7)
        NewMaxKey = objParams(8)
        ' Field 9 feeds ShowMainValueLabel below, field 12 the label's X position and field 13 its
        ' Y position.
        NewShadowColor = objParams(9)
        NewFormat = objParams(10)
        NewColor = objParams(11)
        NewHeight = objParams(12)
        NewWidth = objParams(13)
        NewProp = objParams(14)
        NewClrTolerance = objParams(15)
        j = objParams(16)

        ' An empty type, style, value key or background colour keeps the gauge's current setting.
        If Len(GaugeType) > 0 Then
            Gauge.GaugeTypeString = GaugeType
        End If

        If Len(GaugeStyle) > 0 Then
            Gauge.GaugeStyleString = GaugeStyle
        End If

        If Len(NewMainKey) > 0 Then
            Gauge.MainValueKey = NewMainKey
        End If

        If Len(NewMinKey) > 0 Then
            Gauge.MinValueKey = NewMinKey
        End If

        If Len(NewMaxKey) > 0 Then
            Gauge.MaxValueKey = NewMaxKey
        End If

        ' Border, background file, label settings and the property string are always overwritten,
        ' even with empty text.
        Gauge.BorderShown = NewShowFrameBorder
        Gauge.CustomInsideFileName = BackgroundNum

        If Len(BackgroundColor) > 0 Then
            Gauge.BackgroundColor = BackgroundColor
        End If
        Gauge.ShowMainValueLabel = NewShadowColor
        Gauge.MainValueLabelFormat = NewFormat
        Gauge.MainValueLabelColor = NewColor
        Gauge.MainValueLabelPositionX = NewHeight
        Gauge.MainValueLabelPositionY = NewWidth
        Gauge.PropertyString = NewProp
        ' Redraws with the new settings, then requests values so the gauge gets data for any keys
        ' just changed.
        Gauge.Refresh()
        getValues()
    End Sub

    ''' <summary>
    ''' Runs getValues on the caller's thread with no marshalling, and any exception is swallowed.
    ''' </summary>
    Public Sub GetGaugeValues()
        Call DelegateGetValues()
    End Sub
    Private Sub DelegateGetValues()
        Try
            Call getValues()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the gauge's main value key as the caption.
    ''' </summary>
    Public ReadOnly Property Caption() As String
        Get
            Caption = Gauge.MainValueKey
        End Get
    End Property

    Public ReadOnly Property WizardVisible() As Boolean
        Get
            WizardVisible = Gauge.WizardVisible
        End Get
    End Property

    Public Sub ShowWizard()
        Gauge.ShowWizard()
    End Sub

    Public Sub ShowProperties()
        Gauge.ShowProperties()
    End Sub

    Public Sub UpdateSelection(ByVal newVal As String)
        Gauge.UpdateSelection(newVal)
    End Sub
    Public ReadOnly Property GaugeTypeString() As String
        Get
            GaugeTypeString = Gauge.GaugeTypeString
        End Get
    End Property

    Public Property MousePointer() As Integer
        Get
            MousePointer = Gauge.MousePointer
        End Get
        Set(ByVal value As Integer)
            ' From another thread the setter uses BeginInvoke, so it returns before the pointer
            ' changes and an immediate read may still return the old value.
            If InvokeRequired Then
                BeginInvoke(New SetMousePointerDelegate(AddressOf SetMousePointer), value)
            Else
                SetMousePointer(value)
            End If
        End Set
    End Property

    Private Delegate Sub SetMousePointerDelegate(ByVal value As Integer)
    Private Sub SetMousePointer(ByVal value As Integer)
        Gauge.MousePointer = value
    End Sub

    ''' <summary>
    ''' Delivers the dashboard's answer to a value request, marshalled to the gauge's thread when
    ''' needed; keyType is cast back to the gauge's request-type enumeration.
    ''' </summary>
    Public Sub ReturnResults(ByVal keyType As Integer, ByVal valueKey As String, ByVal value As String)
        If Gauge.InvokeRequired Then
            Gauge.Invoke(New ReturnResultsDelegate(AddressOf InnerReturnResults), keyType, valueKey, value)
        Else
            InnerReturnResults(keyType, valueKey, value)
        End If
    End Sub
    Private Delegate Sub ReturnResultsDelegate(ByVal keyType As Integer, ByVal valueKey As String, ByVal value As String)
    Private Sub InnerReturnResults(ByVal keyType As Integer, ByVal valueKey As String, ByVal value As String)
        ' RequestValueResults takes the value before the key, the reverse of this method's
        ' parameter order.
        Gauge.RequestValueResults(CType(keyType, ViewPointNetGauge.ValueRequestedKeyType), value, valueKey)
    End Sub
    ''' <summary>
    ''' Reads and writes the gauge's BorderShown directly, without any thread marshalling.
    ''' </summary>
    Public Property BorderShown() As Boolean
        Get
            BorderShown = Gauge.BorderShown
        End Get
        Set(ByVal value As Boolean)
            Gauge.BorderShown = value
        End Set
    End Property
End Class
