' Build step that ShowDetailsViewBuilder runs after the having step.
Option Strict On
Option Explicit On

Imports SEQUEL.iSeries

Public Interface IViewWhereBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)

End Interface
