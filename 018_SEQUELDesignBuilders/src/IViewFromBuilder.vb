' One build step taking view information and the query it fills.
Option Strict On
Option Explicit On

Public Interface IViewFromBuilder

    Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation)

End Interface
