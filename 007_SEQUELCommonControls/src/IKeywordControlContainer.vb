''' <summary>
''' Declares a container that hands out its default keyword control and accepts a keyword list.
''' </summary>
<CLSCompliant(False)> _
Public Interface IKeywordControlContainer
    Function GetDefaultKeywordControl() As IKeywordControl
    Sub SetKeywordList(ByVal keywords As System.Collections.Generic.IList(Of String))
    ReadOnly Property Visible() As Boolean
End Interface
