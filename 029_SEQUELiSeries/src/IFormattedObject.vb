' Pairs a SEQUEL object with its formatted columns, keyed by string.
Imports SEQUEL.Data
Public Interface IFormattedObject

    ReadOnly Property SEQUELObject As SEQUELobject
    ReadOnly Property Columns As Dictionary(Of String, IFormattedColumn)

End Interface
