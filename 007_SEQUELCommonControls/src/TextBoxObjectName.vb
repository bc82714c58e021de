''' <summary>
''' Text box for an IBM i object name: an ObjectNameProvider uppercases what is typed and holds it
''' to 10 characters, or 12 within quotes.
''' </summary>
Public Class TextBoxObjectName
    Inherits TextBox
    Implements IObjectNameControl

    ''' <summary>
    ''' Created in the constructor with this box as its control and owned by it. Dispose releases it
    ''' once and clears the field.
    ''' </summary>
    Private _objectNameProvider As ObjectNameProvider

    Public Sub New()
        MyBase.New()
        _objectNameProvider = New ObjectNameProvider(Me)
    End Sub

    ''' <summary>
    ''' Text, SelectionStart, SelectionLength and DesignMode are declared again only so they can
    ''' implement IObjectNameControl. Each one passes straight through to the TextBox base.
    ''' </summary>
    Public Overloads Property Text() As String Implements IObjectNameControl.Text
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Overloads Property SelectionStart() As Integer Implements IObjectNameControl.SelectionStart
        Get
            Return MyBase.SelectionStart
        End Get
        Set(ByVal value As Integer)
            MyBase.SelectionStart = value
        End Set
    End Property

    Public Overloads Property SelectionLength() As Integer Implements IObjectNameControl.SelectionLength
        Get
            Return MyBase.SelectionLength
        End Get
        Set(ByVal value As Integer)
            MyBase.SelectionLength = value
        End Set
    End Property

    Public Shadows ReadOnly Property DesignMode() As Boolean Implements IObjectNameControl.DesignMode
        Get
            Return MyBase.DesignMode
        End Get
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The first Dispose sets the field to Nothing, so a second call skips the provider. The
        ' base Dispose runs last in every case.
        If disposing AndAlso _objectNameProvider IsNot Nothing Then
            _objectNameProvider.Dispose()
            _objectNameProvider = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
