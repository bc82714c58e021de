' Declares the contract for adapting drag-and-drop input. An implementation tests whether dragged
' data is acceptable, then passes the strings it extracts to the caller's callback, from either
' the drag event or a column list.
Imports SEQUEL.Data

<CLSCompliant(False)> _
Public Interface IDragAndDropAdaptor
    Delegate Sub FoundDataCallback(ByVal sender As Object, ByVal dataFound As String)

    Function IsAcceptableData(ByVal e As System.Windows.Forms.DragEventArgs) As Boolean
    Sub GetDropData(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs, ByVal foundData As FoundDataCallback)
    Sub GetDropData(ByVal sender As Object, ByVal columns As System.Collections.Generic.IList(Of SEQUELcolumn), ByVal foundData As FoundDataCallback)

    ReadOnly Property StartString() As String
    ReadOnly Property EndString() As String

End Interface
