' Build step that ShowDetailsViewBuilder runs first on each query.
Option Strict On
Option Explicit On

Public Interface IViewSelectBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
