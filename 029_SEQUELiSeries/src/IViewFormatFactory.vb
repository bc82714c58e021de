' Declares two interfaces: one checks the references in an expression clause against query
' information and a view formatter, and one resolves column names from a file and field pair, a
' column object or select-clause information.
Imports SEQUEL.Data

Public Interface IExpressionHelper
	Sub CheckReferences(ByVal expressionClause As IExpressionClause, ByVal queryInfo As IQueryInformation, ByVal viewFormatter As IViewFormatAdaptor)
End Interface

<CLSCompliant(False)> _
Public Interface IColumnFormatAdaptor
	Function GetColumnName(ByVal fileName As String, ByVal fieldName As String) As String
	Function GetColumnName(ByVal SEQUELColumn As SEQUEL.Data.SEQUELcolumn) As String
	Function GetColumnName(ByVal infoColumn As ISelectClauseInformation) As String
	Function GetColumnInfo(ByVal field As String) As ISelectClauseInformation
End Interface
