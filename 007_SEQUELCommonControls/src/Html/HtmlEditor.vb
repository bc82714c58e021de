Namespace Html

    ''' <summary>
    ''' Editor for a piece of HTML (the source text), with the keyword handling of
    ''' TextBoxShowKeywords: dropped columns and added keywords go into the text at the caret.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Class HtmlEditor
        Inherits UserControl
        Implements IKeywordControl
        Implements IKeywordExtenderItem

        ''' <summary>
        ''' The inner TextBoxShowKeywords holds all of this control's state. Every property and
        ''' interface member below reads or writes it, so the text, keywords, drop handling and
        ''' caret are all the inner box's. WithEvents lets the TextChanged handler be wired with
        ''' Handles.
        ''' </summary>
        Private WithEvents _editor As New TextBoxShowKeywords()

        Public Event HtmlChanged As EventHandler

        ''' <summary>
        ''' Sets the inner box up as a multi-line source editor that fills the whole control.
        ''' Without AcceptsReturn, Enter would go to the form instead of starting a new line.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            _editor.Multiline = True
            _editor.AcceptsReturn = True
            _editor.ScrollBars = ScrollBars.Both
            _editor.Dock = DockStyle.Fill
            Controls.Add(_editor)
        End Sub

        ''' <summary>
        ''' Html and TextKeywordExtenderItem read and write the same inner text, so a change made
        ''' through either one goes through the same TextChanged handler and HtmlChanged.
        ''' </summary>
        Public Property Html() As String
            Get
                Return _editor.Text
            End Get
            Set(ByVal value As String)
                _editor.Text = value
            End Set
        End Property

        Public Property Keywords() As IList(Of String)
            Get
                Return _editor.Keywords
            End Get
            Set(ByVal value As IList(Of String))
                _editor.Keywords = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the designer and not serialized, so the adaptor can only be set in code at
        ''' run time.
        ''' </summary>
        <System.ComponentModel.Browsable(False), _
            System.ComponentModel.DesignerSerializationVisibility( _
                System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property DragAndDropAdaptor() As IDragAndDropAdaptor
            Get
                Return _editor.DragAndDropAdaptor
            End Get
            Set(ByVal value As IDragAndDropAdaptor)
                _editor.DragAndDropAdaptor = value
            End Set
        End Property

        ''' <summary>
        ''' Passes the inner box's text change on as HtmlChanged, with this control as sender and
        ''' the original event arguments.
        ''' </summary>
        Private Sub _editor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _editor.TextChanged
            RaiseEvent HtmlChanged(Me, e)
        End Sub

        Public Sub AddColumns(ByVal columns As IList(Of SEQUEL.Data.SEQUELcolumn)) Implements IKeywordControl.AddColumns
            _editor.AddColumns(columns)
        End Sub

        Public Sub RemoveAllColumns() Implements IKeywordControl.RemoveAllColumns
            _editor.RemoveAllColumns()
        End Sub

        ''' <summary>
        ''' Overloads the inherited Visible with a read-only member for IKeywordControl. It reports
        ''' the UserControl's own visibility, not the inner box's.
        ''' </summary>
        Public Overloads ReadOnly Property Visible() As Boolean Implements IKeywordControl.Visible
            Get
                Return MyBase.Visible
            End Get
        End Property

        Public Sub AddKeyword(ByVal newKeyword As String) Implements IKeywordExtenderItem.AddKeyword
            _editor.AddKeyword(newKeyword)
        End Sub

        ''' <summary>
        ''' The keyword extender members carry a suffix so they don't clash with the UserControl's
        ''' own AllowDrop, ContainsFocus and Text. They expose the inner box's values instead, so
        ''' AllowDrop here and the control's own AllowDrop are separate settings.
        ''' </summary>
        Public Property AllowDropKeywordExtenderItem() As Boolean Implements IKeywordExtenderItem.AllowDrop
            Get
                Return _editor.AllowDrop
            End Get
            Set(ByVal value As Boolean)
                _editor.AllowDrop = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ContainsFocusKeywordExtenderItem() As Boolean Implements IKeywordExtenderItem.ContainsFocus
            Get
                Return _editor.ContainsFocus
            End Get
        End Property

        ''' <summary>
        ''' Caret position in the inner box's text, counted from 0.
        ''' </summary>
        Public Property SelectionStartKeywordExtenderItem() As Integer Implements IKeywordExtenderItem.SelectionStart
            Get
                Return _editor.SelectionStart
            End Get
            Set(ByVal value As Integer)
                _editor.SelectionStart = value
            End Set
        End Property

        Public Property TextKeywordExtenderItem() As String Implements IKeywordExtenderItem.Text
            Get
                Return _editor.Text
            End Get
            Set(ByVal value As String)
                _editor.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this replaces the current selection in the inner box, or inserts at the caret
        ''' when nothing is selected. It is kept out of designer serialization because it only has
        ''' meaning at run time.
        ''' </summary>
        <System.ComponentModel.Browsable(False), _
            System.ComponentModel.DesignerSerializationVisibility( _
                System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property SelectedTextKeywordExtenderItem() As String Implements IKeywordExtenderItem.SelectedText
            Get
                Return _editor.SelectedText
            End Get
            Set(ByVal value As String)
                _editor.SelectedText = value
            End Set
        End Property

    End Class

End Namespace
