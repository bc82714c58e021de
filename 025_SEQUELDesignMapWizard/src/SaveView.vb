' A user control that holds a library name and a view name, keeps them in step with two text
' boxes, and lets the user pick both from a save-view dialog supplied by the system adaptor. Typed
' edits reach the fields through the TextChanged handlers, while property sets push values into
' the text boxes. Either path ends in a change notifier that writes any data binding back and then
' raises the matching change event. Browsing is wrapped in ShowBusy and ShowFree, and whatever
' SystemInfo holds at click time is handed to the dialog.
Imports SEQUEL.iSeries

Public Class SaveView

#Region "Private Variables"

    ''' <summary>
    ''' Obtained once in the constructor and used only to show the browse dialog.
    ''' </summary>
    Private _systemAdaptor As ISystemAdaptor
    Private _systemInfo As ISystemInfo

    Private _libraryName As String
    Private _viewName As String

#End Region

#Region "Public Events"

    Public Event ShowBusy As EventHandler(Of MessageEventArgs)
    Public Event ShowFree As EventHandler

    Public Event LibraryNameChanged As EventHandler
    Public Event ViewNameChanged As EventHandler

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' change all labels and buttons with global resources
        Me.ViewLabel.Text = My.Resources.LabelView
        Me.BrowseButton.Text = My.Resources.ButtonBrowse

        Me.LibraryNameLabel.Text = My.Resources.LabelSelectLibrary

        ' and save for later use
        _systemAdaptor = SystemFactory.GetSystemAdaptor()

    End Sub

#End Region

#Region "Public Properties"

    Public Property LibraryName() As String
        Get
            Return _libraryName
        End Get
        Set(ByVal value As String)
            ' Assigning the text box normally fires TextChanged, whose handler does the notifying;
            ' the direct call covers the case where the text box already showed this value, so no
            ' TextChanged fires but listeners still hear of the change.
            If _libraryName <> value Then
                _libraryName = value
                Dim previousText As String = Me.LibraryNameText.Text
                Me.LibraryNameText.Text = _libraryName
                If Me.LibraryNameText.Text = previousText Then
                    OnLibraryNameChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Public Property ViewName() As String
        Get
            Return _viewName
        End Get
        Set(ByVal value As String)
            If _viewName <> value Then
                _viewName = value
                Dim previousText As String = Me.ViewText.Text
                Me.ViewText.Text = _viewName
                If Me.ViewText.Text = previousText Then
                    OnViewNameChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Public Property SystemInfo() As ISystemInfo
        Get
            Return _systemInfo
        End Get
        Set(ByVal value As ISystemInfo)
            _systemInfo = value
        End Set
    End Property

    Public ReadOnly Property InitialControl() As Control
        Get
            Return Me.ViewText
        End Get
    End Property

#End Region

#Region "Protected Methods"

    Private Sub OnLibraryNameChanged(ByVal e As EventArgs)

        ' The bound source is updated before the event is raised, so handlers reading the data
        ' source see the new value.
        If Not (Me.DataBindings("LibraryName") Is Nothing) Then
            Me.DataBindings("LibraryName").WriteValue()
        End If

        RaiseEvent LibraryNameChanged(Me, e)
    End Sub

    Private Sub OnViewNameChanged(ByVal e As EventArgs)

        If Not (Me.DataBindings("ViewName") Is Nothing) Then
            Me.DataBindings("ViewName").WriteValue()
        End If

        RaiseEvent ViewNameChanged(Me, e)
    End Sub

    Private Sub OnShowBusy(ByVal e As MessageEventArgs)
        RaiseEvent ShowBusy(Me, e)
    End Sub

    Private Sub OnShowFree(ByVal e As EventArgs)
        RaiseEvent ShowFree(Me, e)
    End Sub

#End Region

#Region "Private Event Handlers"

    Private Sub LibraryNameText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LibraryNameText.TextChanged
        ' Typed edits bypass the property setter, so the field is refreshed here to keep the
        ' getter in step.
        _libraryName = Me.LibraryNameText.Text
        OnLibraryNameChanged(e)
    End Sub

    Private Sub ViewText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewText.TextChanged
        _viewName = Me.ViewText.Text
        OnViewNameChanged(e)
    End Sub

    Private Sub ShowBrowseDialog(ByVal systemInfo As ISystemInfo)
        Dim library As String = ""
        Dim name As String = ""

        ' The control's help keyword is converted with CInt and passed to the dialog along with
        ' this control.
        Dim result As DialogResult = _systemAdaptor.ShowSaveViewDialog(systemInfo, library, name, CInt(HelpProvider1.GetHelpKeyword(Me)), Me)

        ' Only an OK result is applied, and it goes through the properties so the text boxes and
        ' change events follow.
        If (result = System.Windows.Forms.DialogResult.OK) Then
            Me.LibraryName = library
            Me.ViewName = name
        End If
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        OnShowBusy(New MessageEventArgs("Browsing views..."))

        ' display the file open dialog box

        Try
            ShowBrowseDialog(_systemInfo)
        Finally
            OnShowFree(EventArgs.Empty)
        End Try
    End Sub

#End Region

End Class
