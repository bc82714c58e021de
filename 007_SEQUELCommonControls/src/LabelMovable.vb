' Lets a label be dragged with the left mouse button inside its parent, and optionally keeps it
' within the parent's client area at a relative position that follows resizes. Mouse down records
' the grab offset and sets _moving. Mouse move places the label under the cursor and, when
' bounded, clamps it and recomputes RelativePosition. Mouse up clears _moving and raises
' RelativePositionChanged once for the whole drag. RelativePosition is the label's centre as a
' fraction of the parent's size, and SetLocationFromRelativePosition turns it back into a location
' when the parent, the parent's size or the label's size changes.
Imports System.ComponentModel
Partial Public Class LabelMovable
    Inherits System.Windows.Forms.Label

#Region " Constructor "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " StayWithinParentBounds Implementation "
    ''' <summary>
    ''' Keys into the inherited Events handler list; each event needs its own distinct key so their
    ''' handlers are never combined.
    ''' </summary>
    Private Const EVENT_STAYWITHINPARENTBOUNDSCHANGED As String = "StayWithinParentBoundsEvent"
    Private Const EVENT_ISMOVEABLECHANGED As String = "IsMoveableEvent"
    Private Const EVENT_RELATIVEPOSITIONCHANGED As String = "RelativePositionEvent"

    ''' <summary>
    ''' _cursorOffset is the grab point inside the label. It is set on mouse down and subtracted on
    ''' each move, so the corner of the label does not jump to the cursor.
    ''' </summary>
    Private _cursorOffset As Point
    Private _moving As Boolean
    ''' <summary>
    ''' Cursor in effect when the drag started, put back on mouse up.
    ''' </summary>
    Private _currentCursor As Cursor
    ''' <summary>
    ''' Starts True to match DefaultValue(True) on the property, so the designer treats True as the
    ''' unchanged default.
    ''' </summary>
    Private _stayWithinParent As Boolean = True
    Private _isMoveable As Boolean
    Private _relativePosition As PointF
    ''' <summary>
    ''' The parent whose Resize event is hooked. It is kept apart from Parent because, by the time
    ''' OnParentChanged runs, Parent already names the new container and the old one still has to be
    ''' unhooked.
    ''' </summary>
    Private _resizeParent As Control

    ''' <summary>
    ''' Gets or sets whether the control will stay within its 
    ''' parent container's visible bounds.
    ''' </summary>
    ''' <value>A Boolean that represents whether the control will stay within
    ''' its parent container's visible bounds.</value>
    <Bindable(True), _
    DefaultValue(True), _
    Category("Behavior"), _
    Description("Gets or sets whether the control will stay within " & _
        "its parent container's visible bounds."), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property StayWithinParentBounds() As Boolean
        Get
            Return _stayWithinParent
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change clamps and raises the event; turning bounding on pulls the label
            ' back inside the parent at once.
            If Value <> _stayWithinParent Then
                _stayWithinParent = Value
                MoveControlWithinBounds()
                OnStayWithinParentBoundsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Custom Event StayWithinParentBoundsChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler(EVENT_STAYWITHINPARENTBOUNDSCHANGED, value)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler(EVENT_STAYWITHINPARENTBOUNDSCHANGED, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As System.Object, ByVal e As EventArgs)
            ' Handlers live in the Events list, so this lookup gives Nothing when none were added
            ' and the event is then skipped.
            Dim handler As EventHandler = TryCast(Me.Events(EVENT_STAYWITHINPARENTBOUNDSCHANGED), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent

    End Event

    Protected Overridable Sub OnStayWithinParentBoundsChanged(ByVal e As EventArgs)
        RaiseEvent StayWithinParentBoundsChanged(Me, e)
    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        MyBase.OnHandleDestroyed(e)
        Try
            ' While the handle is being recreated the label keeps its parent, so the Resize
            ' subscription is kept; the catch covers a label that has no parent.
            If Not RecreatingHandle Then
                RemoveHandler Parent.Resize, New EventHandler(AddressOf Parent_Resize)
            End If
        Catch ex As NullReferenceException
        End Try
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        MyBase.OnLocationChanged(e)
        ' Every location change, whether from code, the designer or a drag, is clamped while
        ' bounding is on. The Location set inside the clamp comes back here, but the point is then
        ' already inside, so it settles.
        If StayWithinParentBounds Then
            MoveControlWithinBounds()
        End If
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        Try
            If _resizeParent IsNot Nothing Then
                RemoveHandler _resizeParent.Resize, AddressOf Parent_Resize
            End If
            _resizeParent = Parent
            If Parent IsNot Nothing Then
                AddHandler Parent.Resize, AddressOf Parent_Resize
                ' A newly attached label is placed from its stored relative position rather than
                ' its old pixel location.
                If StayWithinParentBounds Then
                    SetLocationFromRelativePosition()
                End If
            End If
        Catch ex As NullReferenceException
        End Try
    End Sub

    Private Sub Parent_Resize(ByVal sender As Object, ByVal e As EventArgs)
        If StayWithinParentBounds Then
            SetLocationFromRelativePosition()
        End If
    End Sub

    Private Sub MoveControlWithinBounds()
        If IsHandleCreated Then
            Dim ctlLocation As Point = Location
            MoveControlWithinBounds(New Point(ctlLocation.X, ctlLocation.Y))
        End If
    End Sub

    Private Sub MoveControlWithinBounds(ByVal targetLocation As Point)
        If IsHandleCreated Then
            Dim newLeft As Integer = targetLocation.X
            Dim newTop As Integer = targetLocation.Y
            ' Right and bottom are clamped before left and top, so a label larger than the parent
            ' ends up against the left and top edges. Example: client area 200x100, label 40x20,
            ' target (190,-5); 190 > 160 gives 160 and -5 < 0 gives 0, so the label goes to
            ' (160,0).
            Dim parentBounds As Rectangle = Parent.ClientRectangle

            If newLeft > parentBounds.Right - Width Then
                newLeft = parentBounds.Right - Width
            End If
            If newTop > parentBounds.Bottom - Height Then
                newTop = parentBounds.Bottom - Height
            End If
            If newLeft < parentBounds.Left Then
                newLeft = parentBounds.Left
            End If
            If newTop < parentBounds.Top Then
                newTop = parentBounds.Top
            End If

            Location = New Point(newLeft, newTop)
        End If
    End Sub

#End Region

#Region " IsMoveable Implementation "

    ''' <summary>
    ''' Gets or sets whether the control is moveable.
    ''' </summary>
    ''' <value>A Boolean that represents whether the control is moveable.</value>
    <Bindable(True), _
    DefaultValue(False), _
    Category("Behavior"), _
    Description("Gets or sets whether the control is moveable."), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property IsMoveable() As Boolean
        Get
            Return _isMoveable
        End Get
        Set(ByVal Value As Boolean)
            If Value <> _isMoveable Then
                _isMoveable = Value

                If _isMoveable Then
                    Cursor = Cursors.Hand
                Else
                    Cursor = Cursors.Default
                End If

                OnIsMoveableChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Custom Event IsMoveableChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler(EVENT_ISMOVEABLECHANGED, value)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler(EVENT_ISMOVEABLECHANGED, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As System.Object, ByVal e As EventArgs)
            Dim handler As EventHandler = TryCast(Me.Events(EVENT_ISMOVEABLECHANGED), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If _isMoveable Then
            If e.Button = MouseButtons.Left Then
                ' e.Location is relative to the label, so it is the grab offset. For example,
                ' pressing at (10,5) and then moving the cursor to (110,55) in parent coordinates
                ' puts the label at (100,50).
                _cursorOffset = e.Location
                _currentCursor = Cursor
                ' The saved cursor is the Hand set by IsMoveable; SizeAll shows only while
                ' dragging.
                Cursor = Cursors.SizeAll
                _moving = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _isMoveable Then
            If _moving Then
                ' Cursor.Position is in screen coordinates, so it is mapped into the parent's
                ' client space before the offset is taken off.
                Dim newLocation As Point = Parent.PointToClient(Cursor.Position)
                newLocation = New Point(newLocation.X - _cursorOffset.X, _
                    newLocation.Y - _cursorOffset.Y)

                If StayWithinParentBounds Then
                    MoveControlWithinBounds(newLocation)
                    ' Recomputed from the clamped location so the stored centre follows the drag;
                    ' the setter's change event stays silent because _moving is still True.
                    GetRelativePositionFromLocation()
                Else
                    ' Unbounded moves set Location directly and leave RelativePosition as it was.
                    Location = newLocation
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If _isMoveable AndAlso _moving Then
            ' _moving is cleared first so OnRelativePositionChanged lets this single event
            ' through.
            _moving = False
            OnRelativePositionChanged(EventArgs.Empty)

            Cursor = _currentCursor
        End If
    End Sub

    Protected Overridable Sub OnIsMoveableChanged(ByVal e As EventArgs)
        RaiseEvent IsMoveableChanged(Me, e)
    End Sub

#End Region

#Region " RelativePosition Implementation "

    ''' <summary>
    ''' Gets or sets relative position within its parent container's 
    ''' visible bounds.
    ''' </summary>
    ''' <value>A PointF that represents relative position within the 
    ''' parent container's visible bounds.</value>
    <Bindable(True), _
    Category("Layout"), _
    Description("Gets or sets relative position within its parent " & _
       "container's visible bounds."), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property RelativePosition() As PointF
        Get
            Return _relativePosition
        End Get
        Set(ByVal Value As PointF)
            ' PointF equality compares both coordinates, so assigning the same point neither moves
            ' the label nor raises the event.
            If _relativePosition <> Value Then
                _relativePosition = Value
                If StayWithinParentBounds Then
                    SetLocationFromRelativePosition()
                End If
                OnRelativePositionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Custom Event RelativePositionChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            Me.Events.AddHandler(EVENT_RELATIVEPOSITIONCHANGED, value)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            Me.Events.RemoveHandler(EVENT_RELATIVEPOSITIONCHANGED, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As System.Object, ByVal e As EventArgs)
            Dim handler As EventHandler = TryCast(Me.Events(EVENT_RELATIVEPOSITIONCHANGED), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnRelativePositionChanged(ByVal e As EventArgs)
        ' During a drag every per-move change is held back; listeners get one notification from
        ' OnMouseUp.
        If Not _moving Then
            RaiseEvent RelativePositionChanged(Me, e)
        End If
    End Sub

    Private Sub GetRelativePositionFromLocation()
        If IsHandleCreated AndAlso StayWithinParentBounds Then
            Dim relativePointValue As New PointF
            ' The centre is stored as a fraction of the parent's Width and Height. For example,
            ' Left 80 and Width 40 in a parent 200 wide gives (80+20)/200 = 0.5.
            relativePointValue.X = CType(((Left + CType(Width / 2.0, Single)) / Parent.Width), Single)
            relativePointValue.Y = CType(((Top + CType(Height / 2.0, Single)) / Parent.Height), Single)
            RelativePosition = relativePointValue
        End If
    End Sub

    Private Sub SetLocationFromRelativePosition()
        If IsHandleCreated AndAlso StayWithinParentBounds Then
            ' Inverse of GetRelativePositionFromLocation: X 0.5 in a parent 200 wide with a label
            ' 40 wide gives 100-20 = 80, which is then clamped. CType to Integer rounds to the
            ' nearest whole number, with halves going to the even one.
            Dim newLeft As Integer = CType(_relativePosition.X * Parent.Width - (Width / 2.0), Integer)
            Dim newTop As Integer = CType(_relativePosition.Y * Parent.Height - (Height / 2.0), Integer)
            MoveControlWithinBounds(New Point(newLeft, newTop))
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Keeps the label's centre at the same relative point when the label's own size changes.
        SetLocationFromRelativePosition()
    End Sub

#End Region

End Class
