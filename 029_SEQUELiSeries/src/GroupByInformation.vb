' Holds one GROUP BY item as its text plus an ISelectClauseInformation entry. Both are stored
' exactly as set, with no validation, so either may be Nothing until a caller assigns it.
Option Strict On
Option Explicit On

<CLSCompliant(False)> _
Public Class GroupByInformation
    Implements IGroupByInformation

    Private _groupByText As String
    Private _columnInfo As ISelectClauseInformation

    Public Property GroupByText() As String Implements IGroupByInformation.GroupByText
        Get
            Return _groupByText
        End Get
        Set(ByVal value As String)
            _groupByText = value
        End Set
    End Property


    Public Property ColumnInfo() As ISelectClauseInformation Implements IGroupByInformation.ColumnInfo
        Get
            Return _columnInfo
        End Get
        Set(ByVal value As ISelectClauseInformation)
            _columnInfo = value
        End Set
    End Property
End Class
