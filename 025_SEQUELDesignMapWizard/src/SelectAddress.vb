' Shows three text fields for an address, a latitude and a longitude, and each field gets a
' drag-and-drop adaptor from SEQUELColumnListAdaptor plus a keyword list from the container. All
' three fields follow one pattern. A string property reads and writes the field's text, and user
' edits and programmatic sets both go through a single On...Changed method. That method first
' pushes the value to any data binding on that property name and then raises the matching public
' event.
Imports SEQUEL.Design.Map.Wizard
Namespace Global.SEQUEL.Design.Map.Wizard
Public Class SelectAddress
    Implements Common.Controls.IKeywordControlContainer

    ''' <summary>
    ''' The Initialize calls read and set designer-created controls, so they only work after
    ''' InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.InitializeAddress()
        Me.InitializeLatitude()
        Me.InitializeLongitude()
    End Sub

    Public Event AddressChanged As EventHandler
    Public Event LatitudeChanged As EventHandler
    Public Event LongitudeChanged As EventHandler

    ''' <summary>
    ''' Returns the address field, the same control that GetDefaultKeywordControl hands out.
    ''' </summary>
    Public ReadOnly Property InitialControl() As Control
        Get
            Return Me.AddressFields
        End Get
    End Property

#Region "Address"

    ''' <summary>
    ''' Sets the caption from resources and gives the address field an adaptor from
    ''' SEQUELColumnListAdaptor.GetObject; the longitude and latitude initializers repeat this for
    ''' their own fields.
    ''' </summary>
    Private Sub InitializeAddress()
        Me.AddressFieldsLabel.Text = My.Resources.LabelAddress
        Dim dragAndDropAdapter As Common.Controls.IDragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject()
        Me.AddressFields.DragAndDropAdaptor = dragAndDropAdapter
    End Sub

    ''' <summary>
    ''' Returns Nothing while the field does not exist, and setting then does nothing and raises
    ''' nothing. Assigning text equal to the current text is also a no-op.
    ''' </summary>
    Public Property Address() As String
        Get
            If Not Me.AddressFields Is Nothing Then
                Return Me.AddressFields.Text
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.AddressFields Is Nothing Then
                If Not (Me.AddressFields.Text = value) Then
                    ' The TextChanged handler is detached around the assignment so that the change
                    ' is reported once, by the explicit call below. Without this, both the handler
                    ' and the explicit call would run.
                    RemoveHandler Me.AddressFields.TextChanged, AddressOf AddressFields_TextChanged
                    Me.AddressFields.Text = value
                    AddHandler Me.AddressFields.TextChanged, AddressOf AddressFields_TextChanged
                    OnAddressChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is written before the event is raised, so listeners see the bound source already
    ''' updated. The DataBindings indexer returns Nothing when no binding targets Address, and the
    ''' write is then skipped.
    ''' </summary>
    Private Sub OnAddressChanged(ByVal e As EventArgs)
        If Not DataBindings("Address") Is Nothing Then
            DataBindings("Address").WriteValue()
        End If

        RaiseEvent AddressChanged(Me, e)
    End Sub

    ''' <summary>
    ''' This is the path for user edits: every text change in the field reaches the same notify
    ''' method the setter uses.
    ''' </summary>
    Private Sub AddressFields_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressFields.TextChanged
        OnAddressChanged(EventArgs.Empty)
    End Sub

#End Region

#Region "Longitude"

    Private Sub InitializeLongitude()
        Me.LongitudeLabel.Text = My.Resources.LabelLongitude
        Dim dragAndDropAdapter As Common.Controls.IDragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject()
        Me.LongitudeField.DragAndDropAdaptor = dragAndDropAdapter
    End Sub

    ''' <summary>
    ''' Behaves like Address: Nothing when the field is missing, no-op on unchanged text, single
    ''' notification per change.
    ''' </summary>
    Public Property Longitude() As String
        Get
            If Not Me.LongitudeField Is Nothing Then
                Return Me.LongitudeField.Text
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.LongitudeField Is Nothing Then
                If Not (Me.LongitudeField.Text = value) Then
                    RemoveHandler Me.LongitudeField.TextChanged, AddressOf LongitudeField_TextChanged
                    Me.LongitudeField.Text = value
                    AddHandler Me.LongitudeField.TextChanged, AddressOf LongitudeField_TextChanged
                    OnLongitudeChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same write-then-raise order as OnAddressChanged, for the binding named Longitude.
    ''' </summary>
    Private Sub OnLongitudeChanged(ByVal e As EventArgs)
        If Not DataBindings("Longitude") Is Nothing Then
            DataBindings("Longitude").WriteValue()
        End If

        RaiseEvent LongitudeChanged(Me, e)
    End Sub


    Private Sub LongitudeField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LongitudeField.TextChanged
        OnLongitudeChanged(EventArgs.Empty)
    End Sub

#End Region

#Region "Latitude"

    Private Sub InitializeLatitude()
        Me.LatitudeLabel.Text = My.Resources.LabelLatitude
        Dim dragAndDropAdapter As Common.Controls.IDragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject()
        Me.LatitudeField.DragAndDropAdaptor = dragAndDropAdapter
    End Sub

    ''' <summary>
    ''' Behaves like Address and Longitude, for the latitude field.
    ''' </summary>
    Public Property Latitude() As String
        Get
            If Not Me.LatitudeField Is Nothing Then
                Return Me.LatitudeField.Text
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.LatitudeField Is Nothing Then
                If Not (Me.LatitudeField.Text = value) Then
                    RemoveHandler Me.LatitudeField.TextChanged, AddressOf LatitudeField_TextChanged
                    Me.LatitudeField.Text = value
                    AddHandler Me.LatitudeField.TextChanged, AddressOf LatitudeField_TextChanged
                    OnLatitudeChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes any Latitude binding before raising LatitudeChanged, as the other two notify methods
    ''' do.
    ''' </summary>
    Private Sub OnLatitudeChanged(ByVal e As EventArgs)
        If Not DataBindings("Latitude") Is Nothing Then
            DataBindings("Latitude").WriteValue()
        End If

        RaiseEvent LatitudeChanged(Me, e)
    End Sub

    Private Sub LatitudeField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LatitudeField.TextChanged
        OnLatitudeChanged(EventArgs.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' The same list object is assigned to all three fields, so each field offers the same
    ''' keywords.
    ''' </summary>
    Public Sub SetKeywordList(ByVal keywords As System.Collections.Generic.IList(Of String)) Implements Common.Controls.IKeywordControlContainer.SetKeywordList
        Me.AddressFields.Keywords = keywords
        Me.LongitudeField.Keywords = keywords
        Me.LatitudeField.Keywords = keywords
    End Sub

    Public Function GetDefaultKeywordControl() As Common.Controls.IKeywordControl Implements Common.Controls.IKeywordControlContainer.GetDefaultKeywordControl
        Return Me.AddressFields
    End Function

    ''' <summary>
    ''' Shadows the base Visible only to satisfy the interface; it reports the base value unchanged
    ''' and adds no setter.
    ''' </summary>
    Public Shadows ReadOnly Property Visible() As Boolean Implements Common.Controls.IKeywordControlContainer.Visible
        Get
            Return MyBase.Visible
        End Get
    End Property

    Private Sub LongitudeField_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LongitudeField.Leave

    End Sub
End Class
End Namespace
