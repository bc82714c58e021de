''' <summary>
''' A text box that hands its keyword, column and drag-and-drop behaviour to a KeywordExtender
''' created with a reference to itself. It exposes the base TextBox members the extender's
''' interfaces need through thin Overloads wrappers. It also keeps the Tab key as input when
''' AcceptsTab is off.
''' </summary>
<System.CLSCompliant(False)> _
Public Class TextBoxShowKeywords
    Inherits TextBox
    Implements IKeywordControl
    Implements IKeywordExtenderItem

#Region " Variables "

    ''' <summary>
    ''' Built during field initialisation, before the constructor body runs, and given Me so the
    ''' extender can work through the IKeywordExtenderItem members below.
    ''' </summary>
    Private _keywordExtender As New KeywordExtender(Me)

#End Region

#Region " Constructor "
    Public Sub New()
        ' Starts with an empty list, so Keywords never returns Nothing unless a caller assigns it.
        _keywordExtender.Keywords = New List(Of String)
    End Sub

#End Region

#Region " Overrides "
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim keyHandled As Boolean
        ' With AcceptsTab off, Tab is still reported as an input key, so it reaches this control
        ' instead of being used only to move focus; every other key is left to the base rule.
        If Me.AcceptsTab = False AndAlso keyData = Keys.Tab Then
            keyHandled = True
        Else
            keyHandled = MyBase.IsInputKey(keyData)
        End If
        Return keyHandled
    End Function
#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates whether the selected text in the control will be 
    ''' highlighted when the control loses the focus.
    ''' </summary>
    Public Property ControlHideSelection() As Boolean
        Get
            Return _keywordExtender.ControlHideSelection
        End Get
        Set(ByVal value As Boolean)
            _keywordExtender.ControlHideSelection = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the keywords of the control.
    ''' </summary>
    Public Property Keywords() As IList(Of String)
        Get
            Return _keywordExtender.Keywords
        End Get
        Set(ByVal value As IList(Of String))
            _keywordExtender.Keywords = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid, IntelliSense and designer serialization, so it is set only
    ''' from code at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DragAndDropAdaptor() As IDragAndDropAdaptor
        Get
            ' Guards against a missing extender and returns Nothing instead of throwing.
            If _keywordExtender IsNot Nothing Then
                Return _keywordExtender.DragAndDropAdaptor
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As IDragAndDropAdaptor)
            If _keywordExtender IsNot Nothing Then
                _keywordExtender.DragAndDropAdaptor = value
            End If
        End Set
    End Property

    Public Sub AddColumns(ByVal columns As IList(Of SEQUEL.Data.SEQUELcolumn)) Implements IKeywordControl.AddColumns
        _keywordExtender.AddColumns(columns)
    End Sub

    ''' <summary>
    ''' Clearing the text is the whole effect here; the extender is not called.
    ''' </summary>
    Public Sub RemoveAllColumns() Implements IKeywordControl.RemoveAllColumns
        MyBase.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Read-only wrapper so the interface can read base visibility without changing it.
    ''' </summary>
    Public ReadOnly Overloads Property Visible() As Boolean Implements IKeywordControl.Visible
        Get
            Return MyBase.Visible
        End Get
    End Property

    ''' <summary>
    ''' Forwards the single name to the extender's AddKeywords.
    ''' </summary>
    Public Sub AddKeyword(ByVal newKeyword As String) Implements IKeywordExtenderItem.AddKeyword
        _keywordExtender.AddKeywords(newKeyword)
    End Sub

    ''' <summary>
    ''' The remaining members pass straight through to TextBox so the extender can read and edit
    ''' text, selection, focus and drop state through its interface.
    ''' </summary>
    Public Overloads Property AllowDrop() As Boolean Implements IKeywordExtenderItem.AllowDrop
        Get
            Return MyBase.AllowDrop
        End Get
        Set(ByVal Value As Boolean)
            MyBase.AllowDrop = Value
        End Set
    End Property

    Public Overloads ReadOnly Property ContainsFocus() As Boolean Implements IKeywordExtenderItem.ContainsFocus
        Get
            Return MyBase.ContainsFocus
        End Get
    End Property

    Public Overloads Property SelectionStart() As Integer Implements IKeywordExtenderItem.SelectionStart
        Get
            Return MyBase.SelectionStart
        End Get
        Set(ByVal value As Integer)
            MyBase.SelectionStart = value
        End Set
    End Property

    Public Overloads Property Text() As String Implements IKeywordExtenderItem.Text
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    Public Overloads Property SelectedText() As String Implements IKeywordExtenderItem.SelectedText
        Get
            Return MyBase.SelectedText
        End Get
        Set(ByVal Value As String)
            MyBase.SelectedText = Value
        End Set
    End Property
#End Region

End Class
