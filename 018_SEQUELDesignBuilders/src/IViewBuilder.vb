' Contract for an object that fills a query from view information.
Option Strict On
Option Explicit On

Public Interface IViewBuilder

    Sub BuildView(ByVal viewInfo As IViewInformation, ByVal query As iSeries.IQueryInformation)

End Interface
