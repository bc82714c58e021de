' Reads a view's query from the wrapped SEQUEL format object. Each clause comes back either as
' text or as the clause-entry lists from the query interfaces. Select fields are available in
' plain and expanded forms, as text, as name lists or as select entries.
Imports SEQUEL.Data
<CLSCompliant(False)>
Public Interface IViewFormatAdaptor
#Region "viewfmt.dll Interfaces"

    Property FormatObject As SEQUELobject ' oPMXViewFmt
    Function GetSelectClause() As String
    Function GetSelectFields() As String
    Function GetSelectField(fieldName As String, fileName As String) As ISelectClauseInformation
    Function GetExpandedSelectFields() As String
    Function GetExpandedFieldNames() As IList(Of String)
    Function GetExpandedSelectInfo() As IList(Of ISelectClauseInformation)
    ''' <summary>
    ''' Returns the select entries for the columns an expression refers to.
    ''' </summary>
    Function GetColumnReferences(expression As String, checkFlag As Boolean) As IList(Of ISelectClauseInformation)
    Function GetFromClause() As IList(Of IFromClauseInformation)
    Function GetFileFields(fromClause As IFromClauseInformation) As IList(Of ISelectClauseInformation)
    Function GetJoinClause() As IList(Of IJoinClauseInformation)
    Function GetUnresolvedFieldFile(fieldName As String) As String
    Function CountFieldNameInFiles(fieldName As String) As Integer
    Function GetJoinType() As String
    Function GetWhereClause() As IList(Of IWhereClauseInformation)
    Function GetGroupByFields() As IList(Of IGroupByInformation)
    ''' <summary>
    ''' Compares a select entry against a SEQUELcolumn, the same type that CopyFrom accepts.
    ''' </summary>
    Function ColumnMatches(columnInfo As ISelectClauseInformation, queryInfo As SEQUELcolumn) As Boolean
    Function GetHavingClause() As IList(Of IHavingClauseInformation)
    Function GetOrderByFields() As IList(Of IOrderByClauseInformation)
    Function GetRegroupSelectionFields() As IList(Of ISelectClauseInformation)

#End Region
End Interface
