' Plain data holder for IViewInformation; each property reads and writes its backing field with no
' checks.
Option Strict On
Option Explicit On

Imports SEQUEL.iSeries
Imports SEQUEL.Data

Public Class ViewInformation
    Implements IViewInformation

#Region "Fields"

    Private _useTemplate As Boolean
    Private _templateView As SEQUELobject
    Private _viewColumns As IList(Of ISelectClauseInformation)
    Private _selectModifiers As IList(Of SelectModifier)
    Private _addWhereClauses As IList(Of IWhereClauseInformation)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The three lists start empty so callers can add to them at once, while TemplateView stays
    ''' Nothing and UseTemplate False until set.
    ''' </summary>
    Public Sub New()
        _viewColumns = New List(Of ISelectClauseInformation)
        _selectModifiers = New List(Of SelectModifier)
        _addWhereClauses = New List(Of IWhereClauseInformation)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' RegroupViewFromBuilder reads this as the source of FROM entries, so it must be set before a
    ''' build that uses that builder.
    ''' </summary>
    Public Property TemplateView() As SEQUELobject Implements IViewInformation.TemplateView
        Get
            Return _templateView
        End Get
        Set(ByVal value As SEQUELobject)
            _templateView = value
        End Set
    End Property

    Public Property UseTemplate() As Boolean Implements IViewInformation.UseTemplate
        Get
            Return _useTemplate
        End Get
        Set(ByVal value As Boolean)
            _useTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the given list reference itself, so later changes through either reference
    ''' show in both; assigning Nothing makes the getter return Nothing.
    ''' </summary>
    Public Property ViewColumns() As IList(Of ISelectClauseInformation) Implements IViewInformation.ViewColumns
        Get
            Return _viewColumns
        End Get
        Set(ByVal value As IList(Of ISelectClauseInformation))
            _viewColumns = value
        End Set
    End Property

    Public Property SelectModifiers() As IList(Of SelectModifier) Implements IViewInformation.SelectModifiers
        Get
            Return _selectModifiers
        End Get
        Set(ByVal value As IList(Of SelectModifier))
            _selectModifiers = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other list properties, starts empty and holds whatever list reference is assigned.
    ''' </summary>
    Public Property AddWhereClauses() As IList(Of IWhereClauseInformation) Implements IViewInformation.AddWhereClauses
        Get
            Return _addWhereClauses
        End Get
        Set(ByVal value As IList(Of IWhereClauseInformation))
            _addWhereClauses = value
        End Set
    End Property

#End Region

End Class
