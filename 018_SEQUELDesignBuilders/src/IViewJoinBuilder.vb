' Build step that ShowDetailsViewBuilder runs after the where step.
Option Strict On
Option Explicit On

Public Interface IViewJoinBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
