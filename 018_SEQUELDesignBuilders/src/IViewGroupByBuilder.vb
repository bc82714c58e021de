' Build step that ShowDetailsViewBuilder runs after the order by step.
Option Strict On
Option Explicit On

Public Interface IViewGroupByBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
