' Describes a SQL-style query as lists of clause entries, one interface for each kind of clause,
' plus the full query text. Select entries carry field, file, type, edit and heading metadata.
' From entries and join entries refer to each other. Where, group-by, having and order-by entries
' each expose their text.
Imports SEQUEL.Data
''' <summary>
''' Distinct is the only modifier, so SelectModifiers holds zero or more Distinct values.
''' </summary>
Public Enum SelectModifier
    Distinct
End Enum

<CLSCompliant(False)>
Public Interface IQueryInformation
    Property SelectClause As IList(Of ISelectClauseInformation)
    Property SelectModifiers As IList(Of SelectModifier)
    Property FromClause As IList(Of IFromClauseInformation)
    ''' <summary>
    ''' This query-level string is separate from the JoinType that each join entry carries.
    ''' </summary>
    Property JoinType As String
    Property JoinClause As IList(Of IJoinClauseInformation)
    Property WhereClause As IList(Of IWhereClauseInformation)
    Property GroupByClause As IList(Of IGroupByInformation)
    Property HavingClause As IList(Of IHavingClauseInformation)
    Property OrderByClause As IList(Of IOrderByClauseInformation)
    Property QueryText As String
End Interface

<CLSCompliant(False)>
Public Interface ISelectClauseInformation
    Property Derived As String
    Property FieldAlias As String
    Property AlternateName As String
    Property DisplayName As String
    Property FileName As String
    Property FileCorrelation As String
    Property Required As Boolean
    Property Grouping As Boolean
    Property FieldName As String
    Property FieldType As SEQUELcolumn.ColumnDataTypes
    Property EditCode As String
    Property FieldLength As String
    Property Header1 As String
    Property Header2 As String
    Property Header3 As String
    ''' <summary>
    ''' The two copy directions take different types: CopyTo writes into another select entry, while
    ''' CopyFrom fills this entry from a SEQUELcolumn.
    ''' </summary>
    Sub CopyTo(newSelectFields As ISelectClauseInformation)
    Sub CopyFrom(newSelectFields As SEQUELcolumn)
    Function ToString() As String
    ''' <summary>
    ''' There are two Equals overloads: one takes any object, and the other takes another select
    ''' entry.
    ''' </summary>
    Overloads Function Equals(obj As [Object]) As Boolean
    Function GetHashCode() As Integer
    Overloads Function Equals(compareClause As ISelectClauseInformation) As Boolean

End Interface

Public Interface IFromClauseInformation
    Property Correlation As String
    Property Format As String
    Property GotFields As Boolean
    Property Include As Boolean
    Property Library As String
    Property File As String
    Property Number As Integer
    Property Member As String
    ''' <summary>
    ''' Points to the join this from entry takes part in, while the join points back to its LeftFrom
    ''' and RightFrom entries.
    ''' </summary>
    Property JoinClause As IJoinClauseInformation
    Function ToString() As String
    Overloads Function Equals(obj As [Object]) As Boolean
    Function GetHashCode() As Integer

End Interface

Public Interface IJoinClauseInformation
    Property LeftFrom As IFromClauseInformation
    Property RightFrom As IFromClauseInformation

    Property LeftFileName As String
    Property RightFileName As String
    Property LeftFileNumber As Integer
    Property RightFileNumber As Integer

    Property RightFieldName As String
    Property Include As Boolean
    Property JoinOperator As String

    ''' <summary>
    ''' These UseFile numbers are kept apart from LeftFileNumber and RightFileNumber above.
    ''' </summary>
    Property LeftUseFileNumber As Integer ' Join.File::UseFile
    Property RightUseFileNumber As Integer
    Property LeftFieldName As String
    Property JoinType As String
    Function ToString() As String
    Overloads Function Equals(obj As [Object]) As Boolean
    Function GetHashCode() As Integer
End Interface

Public Interface IWhereClauseInformation
    Property IsJoin As Boolean
    Property WhereText As String

#Region " VIEW.DLL Interfaces "
    Function ToString() As String

#End Region
End Interface

<CLSCompliant(False)>
Public Interface IGroupByInformation
    Property GroupByText As String
    ''' <summary>
    ''' Links a group-by entry to the select entry it refers to.
    ''' </summary>
    Property ColumnInfo As ISelectClauseInformation
End Interface

Public Interface IOrderByClauseInformation
    Property FileName As String
    Property FieldName As String
    Property OrderByText As String
End Interface

Public Interface IHavingClauseInformation
    Property HavingText As String
End Interface

''' <summary>
''' The text of a where, having or order-by entry, as the expression helper reads and renumbers it.
''' </summary>
Public Interface IExpressionClause
    Property ExpressionText As String
End Interface
