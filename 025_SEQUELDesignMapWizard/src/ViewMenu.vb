' Presents six check boxes as on/off view options and keeps each box's checked state in a private
' Boolean field exposed as a property. Changes flow both ways: setting a property ticks its box,
' and any change of a box, whether from the user or from the setter, updates the field. It then
' writes the value to a data binding named after the property, when one exists, and raises that
' option's changed event. Hovering over a box raises MenuOptionOver with the matching MenuOptions
' value. The constructor must run InitializeComponent before it touches the check boxes.
Imports SEQUEL.Design.Map.Wizard.My.Resources

Partial Friend Class ViewMenu

    ''' <summary>
    ''' Five of the six captions come from the resources imported above; the balloon text box gets
    ''' no caption here.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This call assigns the resource text to the new controls.
        Me.MoreTextCheckBox.Text = CheckBoxMoreText
        Me.MarkerSizeCheckBox.Text = CheckBoxMarkerSize
        Me.MarkerIDCheckBox.Text = CheckBoxMarkerID
        Me.MarkerColorCheckBox.Text = CheckBoxMarkerColors
        Me.MarkerImageCheckBox.Text = CheckBoxMarkerImages

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Raised from the MouseHover handlers at the end of the class, one per check box, so a
    ''' listener can react to whichever option the pointer rests on.
    ''' </summary>
    Public Event MenuOptionOver As EventHandler(Of MenuOptionOverEventArgs)

    ''' <summary>
    ''' Always returns the balloon text check box, whatever the state of the options.
    ''' </summary>
    Public ReadOnly Property InitialControl() As Control
        Get
            Return BalloonTextCheckBox
        End Get
    End Property

    Public Event BalloonTextChanged As EventHandler

    ''' <summary>
    ''' Kept equal to BalloonTextCheckBox.Checked, because both the setter and the CheckedChanged
    ''' handler write it.
    ''' </summary>
    Private _balloonText As Boolean

    Public Property BalloonText() As Boolean
        Get
            Return _balloonText
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_balloonText <> value) Then
                ' Example: with the field False, assigning True stores True and ticks the box. The
                ' box then raises CheckedChanged, whose handler stores True again, writes the
                ' binding and raises BalloonTextChanged. Assigning False when the field is already
                ' False does nothing, so no event fires.
                _balloonText = value

                Me.BalloonTextCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnBalloonTextChanged(ByVal e As System.EventArgs)
        ' DataBindings is indexed by property name and yields Nothing when no binding exists for
        ' it. WriteValue pushes the current property value to the bound source before listeners
        ' are told, so handlers see the source already updated.
        If Me.DataBindings("BalloonText") IsNot Nothing Then
            Me.DataBindings("BalloonText").WriteValue()
        End If

        RaiseEvent BalloonTextChanged(Me, e)
    End Sub

    Private Sub BalloonTextCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BalloonTextCheckBox.CheckedChanged
        ' The field is set first because WriteValue in OnBalloonTextChanged reads the value
        ' through the property getter.
        _balloonText = BalloonTextCheckBox.Checked
        OnBalloonTextChanged(e)
    End Sub

    Public Event MoreTextChanged As EventHandler

    Private _moreText As Boolean

    ''' <summary>
    ''' Same pattern as BalloonText: the guarded setter ticks the box, and the box's CheckedChanged
    ''' handler does the binding write and raises the event.
    ''' </summary>
    Public Property MoreText() As Boolean
        Get
            Return _moreText
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_moreText <> value) Then
                _moreText = value

                Me.MoreTextCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnMoreTextChanged(ByVal e As System.EventArgs)
        If Me.DataBindings("MoreText") IsNot Nothing Then
            Me.DataBindings("MoreText").WriteValue()
        End If

        RaiseEvent MoreTextChanged(Me, e)
    End Sub

    Private Sub MoreTextCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MoreTextCheckBox.CheckedChanged
        _moreText = MoreTextCheckBox.Checked
        OnMoreTextChanged(e)
    End Sub

    Public Event MarkerSizeChanged As EventHandler

    Private _markerSize As Boolean

    ''' <summary>
    ''' Follows the BalloonText pattern; the binding looked up in OnMarkerSizeChanged must be named
    ''' MarkerSize to be written.
    ''' </summary>
    Public Property MarkerSize() As Boolean
        Get
            Return _markerSize
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_markerSize <> value) Then
                _markerSize = value

                Me.MarkerSizeCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnMarkerSizeChanged(ByVal e As System.EventArgs)
        If Me.DataBindings("MarkerSize") IsNot Nothing Then
            Me.DataBindings("MarkerSize").WriteValue()
        End If

        RaiseEvent MarkerSizeChanged(Me, e)
    End Sub

    Private Sub MarkerSizeCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerSizeCheckBox.CheckedChanged
        _markerSize = MarkerSizeCheckBox.Checked
        OnMarkerSizeChanged(e)
    End Sub

    Public Event MarkerIDChanged As EventHandler

    Private _markerID As Boolean

    ''' <summary>
    ''' Same round trip as the other options: the setter updates the check box, the check box feeds
    ''' back into the field, then the binding is written and MarkerIDChanged is raised.
    ''' </summary>
    Public Property MarkerID() As Boolean
        Get
            Return _markerID
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_markerID <> value) Then
                _markerID = value

                Me.MarkerIDCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnMarkerIDChanged(ByVal e As System.EventArgs)
        If Me.DataBindings("MarkerID") IsNot Nothing Then
            Me.DataBindings("MarkerID").WriteValue()
        End If

        RaiseEvent MarkerIDChanged(Me, e)
    End Sub

    Private Sub MarkerIDCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerIDCheckBox.CheckedChanged
        _markerID = MarkerIDCheckBox.Checked
        OnMarkerIDChanged(e)
    End Sub

    Public Event MarkerColorChanged As EventHandler

    Private _markerColor As Boolean

    ''' <summary>
    ''' The property is named MarkerColor, while the constructor uses the resource caption
    ''' CheckBoxMarkerColors; the binding key must match the property, not the caption.
    ''' </summary>
    Public Property MarkerColor() As Boolean
        Get
            Return _markerColor
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_markerColor <> value) Then
                _markerColor = value

                Me.MarkerColorCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnMarkerColorChanged(ByVal e As System.EventArgs)
        If Me.DataBindings("MarkerColor") IsNot Nothing Then
            Me.DataBindings("MarkerColor").WriteValue()
        End If

        RaiseEvent MarkerColorChanged(Me, e)
    End Sub

    Private Sub MarkerColorCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerColorCheckBox.CheckedChanged
        _markerColor = MarkerColorCheckBox.Checked
        OnMarkerColorChanged(e)
    End Sub

    Public Event MarkerImageChanged As EventHandler

    Private _markerImage As Boolean

    ''' <summary>
    ''' Last of the six options, identical in flow to BalloonText.
    ''' </summary>
    Public Property MarkerImage() As Boolean
        Get
            Return _markerImage
        End Get
        Set(ByVal value As Boolean)
            ' Do not take any action if the value is unchanged.
            If (_markerImage <> value) Then
                _markerImage = value

                Me.MarkerImageCheckBox.Checked = value
            End If
        End Set
    End Property

    Protected Sub OnMarkerImageChanged(ByVal e As System.EventArgs)
        If Me.DataBindings("MarkerImage") IsNot Nothing Then
            Me.DataBindings("MarkerImage").WriteValue()
        End If

        RaiseEvent MarkerImageChanged(Me, e)
    End Sub

    Private Sub MarkerImageCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerImageCheckBox.CheckedChanged
        _markerImage = MarkerImageCheckBox.Checked
        OnMarkerImageChanged(e)
    End Sub

    ''' <summary>
    ''' One member per check box. The hover handlers below map each box to its member, and the shown
    ''' code relies on no numeric values.
    ''' </summary>
    Friend Enum MenuOptions
        MoreText
        BalloonText
        MarkerSize
        MarkerID
        MarkerColor
        MarkerImage
    End Enum

    ''' <summary>
    ''' Passes the args to MenuOptionOver listeners; each hover creates a fresh args object that is
    ''' dropped once RaiseEvent returns.
    ''' </summary>
    Protected Sub OnMenuOptionOver(ByVal e As MenuOptionOverEventArgs)
        RaiseEvent MenuOptionOver(Me, e)
    End Sub

    ''' <summary>
    ''' MouseHover fires when the pointer has rested on the box for a moment, not on every move, so
    ''' listeners get one notification per pause.
    ''' </summary>
    Private Sub BalloonTextCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BalloonTextCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.BalloonText))
    End Sub

    Private Sub MarkerColorCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerColorCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.MarkerColor))
    End Sub

    Private Sub MarkerIDCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerIDCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.MarkerID))
    End Sub

    Private Sub MarkerImageCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerImageCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.MarkerImage))
    End Sub

    Private Sub MarkerSizeCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles MarkerSizeCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.MarkerSize))
    End Sub

    Private Sub MoreTextCheckBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles MoreTextCheckBox.MouseHover
        OnMenuOptionOver(New MenuOptionOverEventArgs(MenuOptions.MoreText))
    End Sub

    '-----------------------------------------------------------------------------
    ' Class: ViewMenu
    ' Sub:   MenuOptionOverEventArgs
    '
    ' Description:    Event arguments for the MenuOptionOver event
    '
    Friend Class MenuOptionOverEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Captures which option was hovered.
        ''' </summary>
        Public Sub New(ByVal setMenuOption As MenuOptions)
            _newMenuOption = setMenuOption
        End Sub

        Private _newMenuOption As MenuOptions

        ''' <summary>
        ''' Writable, but the raisers above never read it back after the event.
        ''' </summary>
        Public Property NewMenuOption() As MenuOptions
            Get
                Return _newMenuOption
            End Get
            Set(ByVal value As MenuOptions)
                _newMenuOption = value
            End Set
        End Property
    End Class

End Class
