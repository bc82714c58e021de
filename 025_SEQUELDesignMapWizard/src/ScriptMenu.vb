''' <summary>
''' Shows five check boxes in which the XML box gates four script and FTP options. Each option is
''' kept in a backing field, pushed to any data binding on its property and announced by a matching
''' change event. Setting a property stores the field and sets the box. The box's CheckedChanged
''' handler then copies Checked back into the field, writes the binding, re-applies the gating rule
''' and raises the event. While the XML box is unchecked, the other four are disabled and their
''' getters report False, and unchecking it unchecks any of them that were checked.
''' </summary>
Public Class ScriptMenu


    ''' <summary>
    ''' Labels come from resources, then the gating rule is applied once so the four dependent boxes
    ''' start enabled or disabled to match the current CreateXml value.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.CreateVPScript.Text = My.Resources.CheckBoxCreateVP
        Me.CreateSwiScript.Text = My.Resources.CheckBoxCreateSWI
        Me.CreateXmlCheckBox.Text = My.Resources.CheckBoxCreateXML
        Me.FtpXmlFileCheckBox.Text = My.Resources.CheckBoxFtpXmlFile
        Me.FtpMapPageCheckBox.Text = My.Resources.CheckBoxFtpMapPage
        SetCheckBoxVisibility()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Returns the XML check box, the only one of the five that SetCheckBoxEnabled never disables.
    ''' </summary>
    Public ReadOnly Property InitialControl() As Control
        Get
            Return Me.CreateXmlCheckBox
        End Get
    End Property

 
    Public Property SwiScript() As Boolean
        Get
            ' A disabled box reads as False whatever the field holds, so callers and bindings only
            ' see True for an option the user can change; when the box is Nothing the stored field
            ' is returned.
            If Not Me.CreateSwiScript Is Nothing AndAlso _
               Not Me.CreateSwiScript.Enabled Then
                'Return false if not enabled.
                Return False
            Else
                Return _swiScript
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' An equal value is ignored; otherwise the box is updated too, and its CheckedChanged
            ' handler performs the binding write, gating and event.
            If _swiScript <> Value Then
                _swiScript = Value
                Me.CreateSwiScript.Checked = Value
                Return
            End If
        End Set
    End Property
    Protected Sub OnSwiScriptChanged(ByVal e As EventArgs)
        ' WriteValue reads the property through its getter, so a disabled box is written to the
        ' data source as False.
        If Not Me.DataBindings("SwiScript") Is Nothing Then
            Me.DataBindings("SwiScript").WriteValue()
        End If
        SetCheckBoxVisibility()
        RaiseEvent SwiScriptChanged(Me, e)
    End Sub
    Private Sub CreateSwiScript_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles CreateSwiScript.CheckedChanged
        ' The field is updated before OnSwiScriptChanged so the binding write and event handlers
        ' see the new state.
        Me._swiScript = CreateSwiScript.Checked
        OnSwiScriptChanged(e)
    End Sub


    Public Property VPScript() As Boolean
        Get
            If Not Me.CreateVPScript Is Nothing AndAlso _
               Not Me.CreateVPScript.Enabled Then
                'Return false if not enabled.
                Return False
            Else
                Return _VPScript
            End If
        End Get
        Set(ByVal Value As Boolean)
            If _VPScript <> Value Then
                _VPScript = Value
                Me.CreateVPScript.Checked = Value
                Return
            End If
        End Set
    End Property
    Protected Sub OnVPScriptChanged(ByVal e As EventArgs)
        If Not Me.DataBindings("VPScript") Is Nothing Then
            Me.DataBindings("VPScript").WriteValue()
        End If
        SetCheckBoxVisibility()
        RaiseEvent VPScriptChanged(Me, e)
    End Sub
    Private Sub CreateVPScript_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles CreateVPScript.CheckedChanged
        Me._VPScript = CreateVPScript.Checked
        OnVPScriptChanged(e)
    End Sub

    ''' <summary>
    ''' Unlike SwiScript and VPScript, this setter stores the field even when the value is
    ''' unchanged.
    ''' </summary>
    Public Property CreateXml() As Boolean
        Get
            If Not Me.CreateXmlCheckBox Is Nothing AndAlso _
               Not Me.CreateXmlCheckBox.Enabled Then
                'Return false if not enabled.
                Return False
            Else
                Return _createXml
            End If
        End Get
        Set(ByVal Value As Boolean)
            'Checked raises CreateXmlChanged only when the box state differs.
            _createXml = Value
            Me.CreateXmlCheckBox.Checked = Value
        End Set
    End Property
    Protected Sub OnCreateXmlChanged(ByVal e As EventArgs)
        If Not Me.DataBindings("CreateXml") Is Nothing Then
            Me.DataBindings("CreateXml").WriteValue()
        End If
        ' For the XML box this is what enables or disables the other four; for them it repeats the
        ' same Enabled values and changes nothing else, since ClearCheckBoxValues ignores an
        ' unchanged state.
        SetCheckBoxVisibility()
        RaiseEvent CreateXmlChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Handles CreateXmlCheckBox despite its name; toggling it switches the gating of the other
    ''' four boxes.
    ''' </summary>
    Private Sub OpenMap_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles CreateXmlCheckBox.CheckedChanged
        _createXml = CreateXmlCheckBox.Checked
        OnCreateXmlChanged(e)
    End Sub


    Public Property FtpXmlFile() As Boolean
        Get
            If Not Me.FtpXmlFileCheckBox Is Nothing AndAlso _
               Not Me.FtpXmlFileCheckBox.Enabled Then
                'Return false if not enabled.
                Return False
            Else
                Return _ftpXmlFile
            End If
        End Get
        Set(ByVal Value As Boolean)
            'Checked raises FtpXmlFileChanged only when the box state differs.
            _ftpXmlFile = Value
            Me.FtpXmlFileCheckBox.Checked = Value
        End Set
    End Property
    Protected Sub OnFtpXmlFileChanged(ByVal e As EventArgs)
        If Not Me.DataBindings("FtpXmlFile") Is Nothing Then
            Me.DataBindings("FtpXmlFile").WriteValue()
        End If
        SetCheckBoxVisibility()
        RaiseEvent FtpXmlFileChanged(Me, e)
    End Sub
    Private Sub FTPXMLFile_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles FtpXmlFileCheckBox.CheckedChanged
        _ftpXmlFile = FtpXmlFileCheckBox.Checked
        OnFtpXmlFileChanged(e)
    End Sub

    Public Property FtpMapPage() As Boolean
        Get
            If Not Me.FtpMapPageCheckBox Is Nothing AndAlso _
               Not Me.FtpMapPageCheckBox.Enabled Then
                'Return false if not enabled.
                Return False
            Else
                Return _ftpMapPage
            End If
        End Get
        Set(ByVal Value As Boolean)
            'Checked raises FtpMapPageChanged only when the box state differs.
            _ftpMapPage = Value
            Me.FtpMapPageCheckBox.Checked = Value
        End Set
    End Property
    Protected Sub OnFtpMapPageChanged(ByVal e As EventArgs)
        If Not Me.DataBindings("FtpMapPage") Is Nothing Then
            Me.DataBindings("FtpMapPage").WriteValue()
        End If
        SetCheckBoxVisibility()
        RaiseEvent FtpMapPageChanged(Me, e)
    End Sub

    Private Sub FtpMapPage_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles FtpMapPageCheckBox.CheckedChanged
        _ftpMapPage = FtpMapPageCheckBox.Checked
        OnFtpMapPageChanged(e)
    End Sub

#End Region
    Public Sub SetCheckBoxVisibility()
        ' Example: ticking XML enables the four boxes and records True without touching their
        ' checks; unticking it disables them and unchecks the ones that were checked.
        If Me.CreateXml Then
            'Make sure all check boxes are enabled.
            SetCheckBoxEnabled(True)
            ClearCheckBoxValues(True)
        Else
            'No script may be created until the CreateXML is clicked.
            SetCheckBoxEnabled(False)
            'Clear checked status of all checkboxes that are disabled.
            ClearCheckBoxValues(False)
        End If
    End Sub

    Private Sub SetCheckBoxEnabled(ByVal enabled As Boolean)


        FtpXmlFileCheckBox.Enabled = enabled
        CreateVPScript.Enabled = enabled
        CreateSwiScript.Enabled = enabled
        FtpMapPageCheckBox.Enabled = enabled

    End Sub

    ''' <summary>
    ''' Last state passed to ClearCheckBoxValues, starting False, so a False call is skipped until a
    ''' True call has been seen.
    ''' </summary>
    Dim _lastCheckValue As Boolean

    Private Sub ClearCheckBoxValues(ByVal enabled As Boolean)
        ' Work is done only when the state flips. The field is set before unchecking because each
        ' unchecked box fires its handler, which calls SetCheckBoxVisibility again. That nested
        ' call then finds no change and returns at once.
        If _lastCheckValue <> enabled Then
            _lastCheckValue = enabled
            checkCheckBox(Me.FtpXmlFileCheckBox, enabled)
            checkCheckBox(Me.CreateVPScript, enabled)
            checkCheckBox(Me.CreateSwiScript, enabled)
            checkCheckBox(Me.FtpMapPageCheckBox, enabled)
        End If
    End Sub

    ''' <summary>
    ''' Only ever unchecks; with checkValue True the box is left as it is, so re-enabling does not
    ''' restore earlier checks.
    ''' </summary>
    Private Shared Sub checkCheckBox(ByVal checkBox As CheckBox, ByVal checkValue As Boolean)
        If checkBox.Checked And Not checkValue Then
            checkBox.Checked = False
        End If
    End Sub

#Region " Events "

    ''' <summary>
    ''' Hold each box's last Checked state; getters return False instead of these values while the
    ''' matching box is disabled.
    ''' </summary>
    Private _VPScript As Boolean
    Private _swiScript As Boolean
    Private _createXml As Boolean
    Private _ftpXmlFile As Boolean
    Private _ftpMapPage As Boolean

    Public Event VPScriptChanged As EventHandler
    Public Event SwiScriptChanged As EventHandler
    Public Event CreateXmlChanged As EventHandler
    Public Event FtpXmlFileChanged As EventHandler
    Public Event FtpMapPageChanged As EventHandler

#End Region

End Class
