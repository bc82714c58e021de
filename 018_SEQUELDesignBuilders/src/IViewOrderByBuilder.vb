' Build step that ShowDetailsViewBuilder runs right after the from step.
Option Strict On
Option Explicit On

Public Interface IViewOrderByBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
