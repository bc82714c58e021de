' Describes one result column through properties backed by private fields: names, type, I/O
' attribute, headings, edit settings, grid flags and SQL text. Each column holds a reference back
' to its owning SEQUELcolumns, and ResultIndex walks that collection to turn the column's raw
' position into its position among non-hidden columns. ColumnDisplayName and ColumnTypeA derive
' text from the stored fields. The constructor reports the object's load through
' VPConnector.ObjectLoaded with True, and finalization reports it again with False.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' ComClass exposes the class to COM under these three GUIDs, so changing any of them changes the
''' class, interface or event identity that COM callers see.
''' </summary>
<ComClass(SEQUELcolumn.ClassId, SEQUELcolumn.InterfaceId, SEQUELcolumn.EventsId)>
Public Class SEQUELcolumn
    Inherits System.MarshalByRefObject

    Public Const ClassId As String = "bff70e6a-2428-4a6a-a115-24f48b47c3eb"
    Public Const InterfaceId As String = "b3a50060-72b6-480a-950c-2ad62389c8cc"
    Public Const EventsId As String = "3cf9bbd6-7433-43fc-9011-ef98469b9de7"

    ''' <summary>
    ''' Owning collection, set by SEQUELcolumns.Add, which ResultIndex walks to count hidden columns
    ''' that come before this one.
    ''' </summary>
    Private mvarSEQUELColumns As SEQUELcolumns 'local copy

    ''' <summary>
    ''' This public field is separate from mvarColumnType; ColumnType and ColumnTypeA read and write
    ''' only the private field, never this one.
    ''' </summary>
    Public ColumnDataType As ColumnDataTypes
    ''' <summary>
    ''' Type codes stored in ColumnType; ColumnTypeA maps each member to its text name, and any
    ''' value outside this list maps to "UNKNOWN".
    ''' </summary>
    Public Enum ColumnDataTypes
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
    ''' <summary>
    ''' HIDDEN columns are skipped by the collection's default Item and count, and ResultIndex gives
    ''' 0 for them and -1 for UNKNOWN.
    ''' </summary>
    Public Enum ColumnIOAttributes
        COLUMN_UNKNOWN = 0
        COLUMN_INPUT = 1
        COLUMN_OUTPUT = 2
        COLUMN_BOTH = 3
        COLUMN_HIDDEN = 4
    End Enum
    Private mvarColumnName As String
    Private mvarColumnType As ColumnDataTypes
    Private mvarColumnIOAtr As ColumnIOAttributes
    Private mvarColumnTypeUDT As String
    Private mvarColumnValue As String
    Private mvarColumnIndex As Short
    Private mvarColumnAltName As String
    Private mvarColumnAlias As String
    ''' <summary>
    ''' Held as text, while ColumnDataLength and ColumnDataPrecision are held as Short.
    ''' </summary>
    Private mvarColumnLength As String
    Private mvarColumnDataLength As Short
    Private mvarColumnDataPrecision As Short
    Private mvarColumnFile As String
    Private mvarColumnHeading1 As String
    Private mvarColumnHeading2 As String
    Private mvarColumnHeading3 As String
    Private mvarColumnSubtotal As Boolean
    Private mvarColumnEditCode As String
    Private mvarColumnEditCurSym As String
    Private mvarColumnEditWord As String
    Private mvarColumnCCSID As Integer
    Private mvarColumnText As String
    Private mvarColumnDefault As String
    Private mvarGridAutoSizeCol As Boolean
    Private mvarGridFrozen As Boolean
    Private mvarSubtotalFunction As String
    Private mvarSql As String
    ''' <summary>
    ''' A column that was never given an owner gets a new, empty collection on first read, and keeps
    ''' that collection from then on.
    ''' </summary>
    Public Property SEQUELColumns() As SEQUELcolumns
        Get
            If mvarSEQUELColumns Is Nothing Then
                mvarSEQUELColumns = New SEQUELcolumns
            End If
            SEQUELColumns = mvarSEQUELColumns
        End Get
        Set(value As SEQUELcolumns)
            mvarSEQUELColumns = value
        End Set
    End Property

    Public Property ColumnEditWord() As String
        Get
            ColumnEditWord = mvarColumnEditWord
        End Get
        Set(value As String)
            mvarColumnEditWord = value
        End Set
    End Property

    Public Property ColumnEditCurSym() As String
        Get
            ColumnEditCurSym = mvarColumnEditCurSym
        End Get
        Set(value As String)
            mvarColumnEditCurSym = value
        End Set
    End Property

    Public Property ColumnEditCode() As String
        Get
            ColumnEditCode = mvarColumnEditCode
        End Get
        Set(value As String)
            mvarColumnEditCode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own; nothing in this class links it to SubtotalFunction.
    ''' </summary>
    Public Property ColumnSubtotal() As Boolean
        Get
            ColumnSubtotal = mvarColumnSubtotal
        End Get
        Set(value As Boolean)
            mvarColumnSubtotal = value
        End Set
    End Property

    ''' <summary>
    ''' The three heading lines are stored independently, and no property combines them.
    ''' </summary>
    Public Property ColumnHeading3() As String
        Get
            ColumnHeading3 = mvarColumnHeading3
        End Get
        Set(value As String)
            mvarColumnHeading3 = value
        End Set
    End Property

    Public Property ColumnHeading2() As String
        Get
            ColumnHeading2 = mvarColumnHeading2
        End Get
        Set(value As String)
            mvarColumnHeading2 = value
        End Set
    End Property

    Public Property ColumnHeading1() As String
        Get
            ColumnHeading1 = mvarColumnHeading1
        End Get
        Set(value As String)
            mvarColumnHeading1 = value
        End Set
    End Property

    Public Property ColumnFile() As String
        Get
            ColumnFile = mvarColumnFile
        End Get
        Set(value As String)
            mvarColumnFile = value
        End Set
    End Property

    Public Property ColumnLength() As String
        Get
            ColumnLength = mvarColumnLength
        End Get
        Set(value As String)
            mvarColumnLength = value
        End Set
    End Property

    Public Property ColumnDataLength() As Short
        Get
            ColumnDataLength = mvarColumnDataLength
        End Get
        Set(value As Short)
            mvarColumnDataLength = value
        End Set
    End Property

    Public Property ColumnDataPrecision() As Short
        Get
            ColumnDataPrecision = mvarColumnDataPrecision
        End Get
        Set(value As Short)
            mvarColumnDataPrecision = value
        End Set
    End Property

    Public Property ColumnAlias() As String
        Get
            ColumnAlias = mvarColumnAlias
        End Get
        Set(value As String)
            mvarColumnAlias = value
        End Set
    End Property

    Public Property ColumnAltName() As String
        Get
            ColumnAltName = mvarColumnAltName
        End Get
        Set(value As String)
            mvarColumnAltName = value
        End Set
    End Property

    ''' <summary>
    ''' Picks the first non-empty name in this order: alternate name, then alias, then column name;
    ''' for example, an empty alternate name with alias "CUST" gives "CUST".
    ''' </summary>
    Public ReadOnly Property ColumnDisplayName() As String
        Get
            If lenb(mvarColumnAltName) > 0 Then
                ColumnDisplayName = mvarColumnAltName
            ElseIf lenb(mvarColumnAlias) > 0 Then
                ColumnDisplayName = (mvarColumnAlias)
            Else
                ColumnDisplayName = (mvarColumnName)
            End If
        End Get
    End Property


    Public Property ColumnText() As String
        Get
            ColumnText = mvarColumnText
        End Get
        Set(value As String)
            mvarColumnText = value
        End Set
    End Property

    ''' <summary>
    ''' This is the 1-based position in the owning collection, counting hidden columns. Add sets it
    ''' from the count after insertion. Remove renumbers the columns that remain.
    ''' </summary>
    Public Property ColumnIndex() As Short
        Get
            ColumnIndex = mvarColumnIndex
        End Get
        Set(value As Short)
            mvarColumnIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Position of this column among non-hidden columns, found by starting at ColumnIndex and
    ''' subtracting one for each hidden column before it; with columns 1 visible, 2 hidden and 3
    ''' visible, column 3 gives 3 - 1 = 2. It depends on ColumnIndex matching the column's real
    ''' position, which Add and Remove keep up to date.
    ''' </summary>
    Public ReadOnly Property ResultIndex() As Integer
        Get
            Dim I As Object

            Select Case mvarColumnIOAtr
                Case ColumnIOAttributes.COLUMN_UNKNOWN
                    ResultIndex = -1
                    Exit Property
                Case ColumnIOAttributes.COLUMN_HIDDEN
                    ResultIndex = 0
                    Exit Property
            End Select

            ResultIndex = mvarColumnIndex
            For I = 1 To mvarColumnIndex - 1
                If SEQUELColumns.Item(I, True).ColumnIOAttribute = ColumnIOAttributes.COLUMN_HIDDEN Then
                    ResultIndex = ResultIndex - 1
                End If
            Next I

        End Get
    End Property

    Public Property ColumnName() As String
        Get
            ColumnName = mvarColumnName
        End Get
        Set(value As String)
            mvarColumnName = value
        End Set
    End Property

    Public Property ColumnType() As ColumnDataTypes
        Get
            ColumnType = mvarColumnType
        End Get
        Set(value As ColumnDataTypes)
            mvarColumnType = value
        End Set
    End Property

    ''' <summary>
    ''' Text name of the stored type code, for display.
    ''' </summary>
    Public ReadOnly Property ColumnTypeA() As String
        Get
            Select Case mvarColumnType
                Case ColumnDataTypes.COLUMN_BINARY
                    ColumnTypeA = "BINARY"
                Case ColumnDataTypes.COLUMN_CHAR
                    ColumnTypeA = "CHAR"
                Case ColumnDataTypes.COLUMN_DATE
                    ColumnTypeA = "DATE"
                Case ColumnDataTypes.COLUMN_FLOAT
                    ColumnTypeA = "FLOAT"
                Case ColumnDataTypes.COLUMN_GRAPHIC
                    ColumnTypeA = "GRAPHIC"
                Case ColumnDataTypes.COLUMN_OPEN
                    ColumnTypeA = "OPEN"
                Case ColumnDataTypes.COLUMN_PACKED
                    ColumnTypeA = "PACKED"
                Case ColumnDataTypes.COLUMN_TIME
                    ColumnTypeA = "TIME"
                Case ColumnDataTypes.COLUMN_TIMESTAMP
                    ColumnTypeA = "TIMESTAMP"
                Case ColumnDataTypes.COLUMN_VCHAR
                    ColumnTypeA = "VCHAR"
                Case ColumnDataTypes.COLUMN_VGRAPHIC
                    ColumnTypeA = "VGRAPHIC"
                Case ColumnDataTypes.COLUMN_ZONED
                    ColumnTypeA = "ZONED"
                ' A new column's type field starts at 0, which no member uses, so it reads
                ' "UNKNOWN" until ColumnType is set.
                Case Else
                    ColumnTypeA = "UNKNOWN"
            End Select
        End Get
    End Property

    Public Property ColumnIOAttribute() As ColumnIOAttributes
        Get
            ColumnIOAttribute = mvarColumnIOAtr
        End Get
        Set(value As ColumnIOAttributes)
            mvarColumnIOAtr = value
        End Set
    End Property


    Public Property ColumnTypeUDT() As String
        Get
            ColumnTypeUDT = mvarColumnTypeUDT
        End Get
        Set(value As String)
            mvarColumnTypeUDT = value
        End Set
    End Property


    Public Property ColumnValue() As String
        Get
            ColumnValue = mvarColumnValue
        End Get
        Set(value As String)
            mvarColumnValue = value
        End Set
    End Property


    Public Property ColumnCCSID() As Integer
        Get
            ColumnCCSID = mvarColumnCCSID
        End Get
        Set(value As Integer)
            mvarColumnCCSID = value
        End Set
    End Property

    Public Property ColumnDefault() As String
        Get
            ColumnDefault = mvarColumnDefault
        End Get
        Set(value As String)
            mvarColumnDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Reports this column as loaded, passing the class name and ObjPtr(Me).
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        VPConnector.ObjectLoaded("SEQUELcolumn", ObjPtr(Me), True)
    End Sub
    ''' <summary>
    ''' Sets only the grid flags and Sql; the other string fields stay Nothing until they are
    ''' assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarGridAutoSizeCol = False
        mvarGridFrozen = False
        mvarSql = ""
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        VPConnector.ObjectLoaded("SEQUELcolumn", ObjPtr(Me), False)
    End Sub
    ''' <summary>
    ''' Runs when the garbage collector finalizes the object, so the unload report with False comes
    ''' at collection time, not when the last reference is dropped.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Grid option that the constructor sets to False; this class does not read it.
    ''' </summary>
    Public Property GridAutoSizeCol() As Boolean
        Get
            GridAutoSizeCol = mvarGridAutoSizeCol
        End Get
        Set(value As Boolean)
            mvarGridAutoSizeCol = value
        End Set
    End Property


    Public Property GridFrozen() As Boolean
        Get
            GridFrozen = mvarGridFrozen
        End Get
        Set(value As Boolean)
            mvarGridFrozen = value
        End Set
    End Property


    Public Property SubtotalFunction() As String
        Get
            SubtotalFunction = mvarSubtotalFunction
        End Get
        Set(value As String)
            mvarSubtotalFunction = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string, unlike the other string fields, which start as Nothing.
    ''' </summary>
    Public Property Sql() As String
        Get
            Sql = mvarSql
        End Get
        Set(value As String)
            mvarSql = value
        End Set
    End Property
End Class
