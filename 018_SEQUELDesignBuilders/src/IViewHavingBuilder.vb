' Build step that ShowDetailsViewBuilder runs after the group by step.
Option Strict On
Option Explicit On

Public Interface IViewHavingBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
