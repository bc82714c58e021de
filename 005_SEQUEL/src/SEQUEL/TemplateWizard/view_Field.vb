' Holds one wizard column's state: its column name, display label, aggregate function, select and
' sort positions, the raw select SQL, and a nested filter describing one WHERE condition on it.
' Setting DataType resets the filter's placeholder test value, its default variable name and its
' prompt. Because those defaults are built from FieldName and FieldDisplayName, both must be
' assigned before DataType is set, or the defaults come from empty strings.
Namespace SEQUEL.TemplateWizard
Friend Class view_field
    Public Enum enum_dataType As Integer
        COLUMN_BINARY = 1
        COLUMN_FLOAT = 2
        COLUMN_ZONED = 3
        COLUMN_PACKED = 4
        COLUMN_CHAR = 5
        COLUMN_VCHAR = -32763
        COLUMN_GRAPHIC = 6
        COLUMN_OPEN = 7
        COLUMN_VGRAPHIC = -32761
        COLUMN_DATE = 12
        COLUMN_TIME = 13
        COLUMN_TIMESTAMP = 14

    End Enum

    Public Enum enum_valueType
        Unknown = -1
        Literal = 0
        Variable = 1
        Column = 2
    End Enum

    Public FieldName As String = ""
    Public FieldDisplayName As String = ""
    Public AggFunction As String = ""
    Public SqColIndex As Integer = -1

    Public Filter As view_filter = New view_filter


    Public Class view_filter
        Public Selected As Boolean = False
        Public AndOr As String = "AND"

        ''' <summary>
        ''' Starts as the numeric placeholder; the DataType setter later overwrites it with the
        ''' placeholder for the column's type.
        ''' </summary>
        Dim mvarTestValue As String = "<number>"
        Public TestValueDataType As String = "<number>"

        Public Property TestValue As String
            Get
                Return mvarTestValue
            End Get
            Set(value As String)
                mvarTestValue = value
            End Set
        End Property

        Public Condition As String = "="

        ''' <summary>
        ''' An upper bound of 2 gives three slots (indices 0 to 2); the DataType setter fills only
        ''' index 0 of VariableName and VariablePrompt.
        ''' </summary>
        Public ValueType(2) As enum_valueType

        Public VariableName(2) As String
        Public VariablePrompt(2) As String

    End Class

    Private mvarDataType As enum_dataType

    Public Property DataType As enum_dataType
        Get
            Return mvarDataType
        End Get
        Set(value As enum_dataType)
            mvarDataType = value
            ' For example, COLUMN_DATE yields "'<date>'", quoted like character data, while
            ' binary, float, zoned, packed, graphic and open fall through to an unquoted
            ' "<number>".
            Select Case DataType
                Case enum_dataType.COLUMN_VCHAR,
                enum_dataType.COLUMN_CHAR
                    Filter.TestValueDataType = "'<character>'"
                Case enum_dataType.COLUMN_DATE
                    Filter.TestValueDataType = "'<date>'"
                Case enum_dataType.COLUMN_TIME
                    Filter.TestValueDataType = "'<time>'"
                Case enum_dataType.COLUMN_TIMESTAMP
                    Filter.TestValueDataType = "'<timestamp>'"
                Case Else
                    Filter.TestValueDataType = "<number>"
            End Select
            'set the default of the filter testvalue to this datatype.
            Filter.TestValue = Filter.TestValueDataType
            'set the default of the variable name (1).  It can be deleted or customized
            'once the user views the variable screen and the variable routine runs.
            Filter.VariableName(0) = "&" & FieldName
            Filter.VariablePrompt(0) = "Enter value for " & FieldDisplayName
        End Set
    End Property

    Public Selected As Boolean = False
    ''' <summary>
    ''' A value of -1 means the column is unplaced. Select positions are matched from 0 upward, but
    ''' sort positions are matched from 1.
    ''' </summary>
    Public SelectOrder As Integer = -1

    Public SortOrder As Integer = -1
    Public SortType As String = "Ascending"

    Public SelectSql As String = ""
    ''' <summary>
    ''' Returns the raw column name rather than the display label.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return FieldName
    End Function

End Class
End Namespace
