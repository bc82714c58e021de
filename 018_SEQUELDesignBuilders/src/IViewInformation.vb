' Carries what a view build reads: a template flag and template object, plus lists of columns,
' select modifiers and extra WHERE clauses.
Option Strict On
Option Explicit On

Imports SEQUEL.iSeries
Imports SEQUEL.Data

Public Interface IViewInformation

    Property UseTemplate As Boolean
    Property TemplateView As SEQUELobject
    Property ViewColumns As IList(Of ISelectClauseInformation)
    Property SelectModifiers As IList(Of SelectModifier)
    Property AddWhereClauses As IList(Of IWhereClauseInformation)

End Interface
