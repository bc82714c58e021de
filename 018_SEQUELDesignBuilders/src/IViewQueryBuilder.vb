' Build step that ShowDetailsViewBuilder runs last, before printing QueryText.
Option Strict On
Option Explicit On

Public Interface IViewQueryBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
