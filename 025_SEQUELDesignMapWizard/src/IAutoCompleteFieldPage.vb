' Contract for a page that exposes a condition column and handles auto-complete loaded events.
Imports SEQUEL.Data
Imports SEQUEL.Data.Address

Public Interface IAutoCompleteFieldPage

    ReadOnly Property ConditionField() As SEQUELcolumn

    Sub AutoCompleteLoaded(ByVal sender As Object, ByVal e As AutoCompleteEventArgs)

End Interface
