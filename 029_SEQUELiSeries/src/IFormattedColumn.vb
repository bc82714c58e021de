Imports SEQUEL.Data

''' <summary>
''' Values are distinct powers of two, so several can be combined with Or in one SpecialFormatFlag.
''' For example, Percent Or RankTotal = 9.
''' </summary>
Public Enum SpecialFormatFlags
    None = 0
    Percent = 1
    PercentTotal = 2
    PercentDimension = 4
    RankTotal = 8
    RankDimension = 16
    TotalColumn = 32
    PercentColumn = 64       ' This column is used to create add'l columns in the report
    RankColumn = 128         ' This column is used to create add'l columns in the report
    ''' <summary>
    ''' With this bit clear, ranking is descending.
    ''' </summary>
    RankAscending = 256      ' This column is ranked in ascending order; Default is descending
    Dimension = 512          ' Sub-total
End Enum

Public Interface IFormattedColumn
    Property DataType As Type
    Property EditWord As String
    Property FormatMask As String
    Property IsRightAlign As Boolean
    Property Length As Integer
    ReadOnly Property ParentView As SEQUELobject
    Property ParentColumn As IFormattedColumn
    Property Precision As Integer
    ReadOnly Property SEQUELColumn As SEQUELcolumn
    Property SpecialFormatFlag As SpecialFormatFlags
    ''' <summary>
    ''' Callers need a display name even when some name properties are empty.
    ''' </summary>
    Function GetBestColumnName() As String


#Region " view.dll Properties/Methods "
    Property CurrencySymbol As String

#End Region
End Interface
