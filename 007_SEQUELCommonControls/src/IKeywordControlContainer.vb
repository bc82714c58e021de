<CLSCompliant(False)> _
Public Interface IKeywordControlContainer
    ''' <summary>
    ''' Each container hands out one default keyword control and reports its own visibility.
    ''' </summary>
    Function GetDefaultKeywordControl() As IKeywordControl
    ReadOnly Property Visible() As Boolean
End Interface
