''' <summary>
''' Wraps a table SEQUEL object and builds a dictionary of formatted columns keyed by column name.
''' The constructor validates the object, loads table data when no dimensions are present yet, then
''' wraps each column. Columns whose names match a table dimension field get the RankDimension flag
''' added to their existing special format flags. The dimension names are collected once, on the
''' first check, and reused for the remaining columns.
''' </summary>
Public Class FormattedTable
    Implements IFormattedObject

    Private _columns As Dictionary(Of String, IFormattedColumn)
    Private _tableObject As Data.SEQUELobject
    Private _dimensionNames As List(Of String)

    Friend Sub New(ByVal setObject As Data.SEQUELobject)
        validateNewParameters(setObject)
        _tableObject = setObject
        _columns = New Dictionary(Of String, IFormattedColumn)
        ' Runs before SetColumnFormats, so the column and dimension lists are walked only after
        ' any load and column reset.
        LoadTable()
        SetColumnFormats()
    End Sub

    Private Sub validateNewParameters(ByVal setView As Data.SEQUELobject)
        If setView Is Nothing Then
            Throw New ArgumentNullException("Table cannot be null.")
        End If

        If setView.ObjectType <> Data.SEQUELobject.ObjectTypeEnum.Table Then
            Throw New ArgumentException("Object must be a table.")
        End If
    End Sub

    Public ReadOnly Property SEQUELObject() As Data.SEQUELobject Implements IFormattedObject.SEQUELObject
        Get
            Return _tableObject
        End Get
    End Property

    Public ReadOnly Property Columns() As Dictionary(Of String, IFormattedColumn) Implements IFormattedObject.Columns
        Get
            Return _columns
        End Get
    End Property

    Private Sub LoadTable()
        ' Loads only when the table has no dimensions yet; a table that already carries dimensions
        ' keeps its current columns untouched.
        If _tableObject.TableDimensions.count = 0 Then
            _tableObject.LoadTable()
            _tableObject.SEQUELColumnsReset()
        End If
    End Sub

    Private Sub SetColumnFormats()
        Dim sequelColumn As Data.SEQUELcolumn
        Dim formattedColumn As FormattedColumn

        For Each sequelColumn In _tableObject.SEQUELcolumns
            formattedColumn = New FormattedColumn(_tableObject, sequelColumn)
            Data.VPConnector.DebugPrint(String.Format("AltName: {0} Alias: {1} Name: {2}", sequelColumn.ColumnAltName, sequelColumn.ColumnAlias, sequelColumn.ColumnName), True)
            If IsDimension(formattedColumn) Then
                formattedColumn.SpecialFormatFlag = formattedColumn.SpecialFormatFlag Or SpecialFormatFlags.RankDimension
            End If
            ' Dictionary.Add throws ArgumentException if two columns share a ColumnName, which
            ' stops construction partway through.
            _columns.Add(sequelColumn.ColumnName, formattedColumn)
        Next
    End Sub

    Private Function IsDimension(ByVal checkColumn As IFormattedColumn) As Boolean
        Dim dimension As Data.TableDimension

        If _dimensionNames Is Nothing Then
            _dimensionNames = New List(Of String)
            For Each dimension In _tableObject.TableDimensions
                _dimensionNames.Add(dimension.fieldName)
            Next
        End If

        ' Exact, case-sensitive match on the column name; when it is not found the function falls
        ' off the end and returns False.
        If _dimensionNames.IndexOf(checkColumn.SEQUELColumn.ColumnName) > -1 Then
            Return True
        End If
    End Function
End Class
