' Contract for running a given view builder over view information and a query.
Option Strict On
Option Explicit On

Public Interface IViewDirector

    Sub Buildup(ByVal viewBuilder As IViewBuilder, ByVal viewInfo As IViewInformation, ByVal query As iSeries.IQueryInformation)

End Interface
