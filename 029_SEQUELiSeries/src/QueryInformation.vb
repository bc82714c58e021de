' Aggregates the parsed parts of one query: select items and modifiers, FROM entries, joins,
' WHERE, GROUP BY, HAVING and ORDER BY items, a join type string and the full query text. Each
' clause is a list created empty with the instance, so callers can add items at once without null
' checks. List order follows the order in which items are added. The class only stores these
' parts; nothing here builds or checks query text.
Option Strict On
Option Explicit On
Imports System
Imports System.Collections.Generic

<CLSCompliant(False)> _
Public Class QueryInformation
    Implements IQueryInformation

    ''' <summary>
    ''' The getters return these lists themselves, not copies, so items added through a getter are
    ''' stored here directly.
    ''' </summary>
    Private _selectClause As IList(Of ISelectClauseInformation) = New List(Of ISelectClauseInformation)
    Private _selectModifiers As IList(Of SelectModifier) = New List(Of SelectModifier)
    ''' <summary>
    ''' List.Contains and IndexOf on this list use each entry's Equals; for
    ''' FromClauseInformationBase entries, that compares only file, library and correlation.
    ''' </summary>
    Private _fromClause As IList(Of IFromClauseInformation) = New List(Of IFromClauseInformation)
    ''' <summary>
    ''' _joinText backs the JoinType property.
    ''' </summary>
    Private _joinText As String
    Private _joinClause As IList(Of IJoinClauseInformation) = New List(Of IJoinClauseInformation)
    Private _whereClause As IList(Of IWhereClauseInformation) = New List(Of IWhereClauseInformation)
    Private _groupByClause As IList(Of IGroupByInformation) = New List(Of IGroupByInformation)
    Private _havingClause As IList(Of IHavingClauseInformation) = New List(Of IHavingClauseInformation)
    Private _orderByClause As IList(Of IOrderByClauseInformation) = New List(Of IOrderByClauseInformation)

    Private _queryText As String

    ''' <summary>
    ''' Nothing to set up here, because every list field is initialised at its declaration.
    ''' </summary>
    Public Sub New()
        'Do Nothing
    End Sub

    Public Property FromClause() As IList(Of IFromClauseInformation) Implements IQueryInformation.FromClause
        Get
            Return _fromClause
        End Get
        Set(ByVal value As IList(Of IFromClauseInformation))
            ' Setters store the given list reference as is, Nothing included; after that the
            ' getter returns Nothing, and adding through it throws NullReferenceException.
            _fromClause = value
        End Set
    End Property

    Public Property QueryText() As String Implements IQueryInformation.QueryText
        Get
            Return _queryText
        End Get
        Set(ByVal value As String)
            _queryText = value
        End Set
    End Property

    Public Property SelectClause() As IList(Of ISelectClauseInformation) Implements IQueryInformation.SelectClause
        Get
            Return _selectClause
        End Get
        Set(ByVal value As IList(Of ISelectClauseInformation))
            _selectClause = value
        End Set
    End Property

    ''' <summary>
    ''' Modifiers are kept in a list, so their order and any repeats are preserved as added.
    ''' </summary>
    Public Property SelectModifiers() As IList(Of SelectModifier) Implements IQueryInformation.SelectModifiers
        Get
            Return _selectModifiers
        End Get
        Set(ByVal value As IList(Of SelectModifier))
            _selectModifiers = value
        End Set
    End Property

    Public Property JoinType() As String Implements IQueryInformation.JoinType
        Get
            Return _joinText
        End Get
        Set(ByVal value As String)
            _joinText = value
        End Set
    End Property

    Public Property JoinClause() As IList(Of IJoinClauseInformation) Implements IQueryInformation.JoinClause
        Get
            Return _joinClause
        End Get
        Set(ByVal value As IList(Of IJoinClauseInformation))
            _joinClause = value
        End Set
    End Property

    Public Property WhereClause() As IList(Of IWhereClauseInformation) Implements IQueryInformation.WhereClause
        Get
            Return _whereClause
        End Get
        Set(ByVal value As IList(Of IWhereClauseInformation))
            _whereClause = value
        End Set
    End Property

    Public Property GroupByClause() As IList(Of IGroupByInformation) Implements IQueryInformation.GroupByClause
        Get
            Return _groupByClause
        End Get
        Set(ByVal value As IList(Of IGroupByInformation))
            _groupByClause = value
        End Set
    End Property

    Public Property HavingClause() As IList(Of IHavingClauseInformation) Implements IQueryInformation.HavingClause
        Get
            Return _havingClause
        End Get
        Set(ByVal value As IList(Of IHavingClauseInformation))
            _havingClause = value
        End Set
    End Property

    Public Property OrderByClause() As IList(Of IOrderByClauseInformation) _
                                     Implements IQueryInformation.OrderByClause
        Get
            Return _orderByClause
        End Get
        Set(ByVal value As IList(Of IOrderByClauseInformation))
            _orderByClause = value
        End Set
    End Property
End Class
