''' <summary>
''' Declares an editable text item that exposes its focus, selection and drop setting, and that
''' accepts added keywords.
''' </summary>
Public Interface IKeywordExtenderItem

    Property AllowDrop() As Boolean
    ReadOnly Property ContainsFocus() As Boolean
    Property SelectionStart() As Integer
    Property Text() As String
    Property SelectedText() As String

    Sub AddKeyword(ByVal newKeyword As String)

End Interface
