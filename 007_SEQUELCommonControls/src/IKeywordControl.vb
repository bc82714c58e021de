' Declares a control that accepts columns, can clear them, and reports visibility.
Imports SEQUEL.Data

<CLSCompliant(False)> _
Public Interface IKeywordControl
    Sub AddColumns(ByVal columns As System.Collections.Generic.IList(Of SEQUELcolumn))
    Sub RemoveAllColumns()
    ReadOnly Property Visible() As Boolean
End Interface
