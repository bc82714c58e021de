Option Strict Off
Option Explicit On
Imports SEQUEL.Data.SEQUELcolumn
''' <summary>
''' Column definition of a report table. ColumnType, ColumnDataLength and ColumnDataPrecision are
''' read-only and change only when FieldLen is set.
''' </summary>
<ComClass(TableColumn.ClassId, TableColumn.InterfaceId, TableColumn.EventsId)> Public Class TableColumn
	Inherits MarshalByRefObject

	Public Const ClassId As String = "09dc4492-b8a1-4dd9-985c-5fe082b5f89a"
	Public Const InterfaceId As String = "6305cb55-f589-4d0c-87a1-2e2a68e4858d"
	Public Const EventsId As String = "fd3701b2-0179-46d7-a42b-4db9dc3f5222"

	Private mvarColumnName As String 'local copy
	Private mvarColumnType As ColumnDataTypes 'local copy
	Private mvarColumnLength As String 'local copy
	Private mvarColumnDataLength As Short 'local copy
	Private mvarColumnDataPrecision As Short 'local copy
	Private mvarColumnLengthLock As String
	Private mvarHeading1 As String 'local copy
	Private mvarHeading2 As String 'local copy
	Private mvarHeading3 As String 'local copy
	Private mvarHeadingLock As String 'local copy
	Private mvarEditCode As String 'local copy
	Private mvarEditSymbol As String 'local copy
	Private mvarEditWord As String 'local copy
	Private mvarFunctionStatement As String 'local copy
	
	'used only in Catwork for flagging indicating whether or not a column is used;
	'not to be stored with the table
	Private mvarUsed As String

	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Property ColName() As String
		Get
			
			ColName = mvarColumnName
		End Get
		Set(ByVal Value As String)
			
			'used when assigning a value to the property, on the left side of an assignment.
			'Syntax: X.ColName = Form1.ColName
			mvarColumnName = Value
		End Set
	End Property
	
	
	Public ReadOnly Property ColumnType() As ColumnDataTypes
		Get
			
			ColumnType = mvarColumnType
		End Get
	End Property
	
	
	Public Property EditCode() As String
		Get
			
			EditCode = mvarEditCode
		End Get
		Set(ByVal Value As String)
			
			mvarEditCode = Value
		End Set
	End Property
	
	
	Public Property EditSymbol() As String
		Get
			
			EditSymbol = mvarEditSymbol
		End Get
		Set(ByVal Value As String)
			
			mvarEditSymbol = Value
		End Set
	End Property
	
	
	Public Property EditWord() As String
		Get
			
			EditWord = mvarEditWord
		End Get
		Set(ByVal Value As String)
			
			mvarEditWord = Value
		End Set
	End Property
	
	
	Public Property FieldLen() As String
		Get
			
			FieldLen = mvarColumnLength
		End Get
		Set(ByVal Value As String)
			
			Dim iPos As Short
			' When we set the field length, set the data type and the length/prec.
			mvarColumnLength = Value
			' A comma means packed: "9,2" gives length 9 and precision 2. Non-numeric parts or
			' values outside the Short range throw after the raw text has already been stored.
			iPos = InStr(mvarColumnLength, ",")
			If iPos > 0 Then
				mvarColumnType = ColumnDataTypes.COLUMN_PACKED
				mvarColumnDataLength = CShort(Left(mvarColumnLength, iPos - 1))
				mvarColumnDataPrecision = CShort(Mid(mvarColumnLength, iPos + 1))
			Else
				' Only the exact text "SINGLE" or "DOUBLE" gives float, and it leaves the previous
				' length and precision unchanged.
				If mvarColumnLength = "SINGLE" Or mvarColumnLength = "DOUBLE" Then
					mvarColumnType = ColumnDataTypes.COLUMN_FLOAT
				Else
					' Any other text must convert to a Short: "10" gives length 10, while ""
					' throws. Precision keeps whatever it was before.
					mvarColumnType = ColumnDataTypes.COLUMN_CHAR
					' Note C1 defaults to 1 only if assigning character value (1) to file len
					mvarColumnDataLength = CShort(mvarColumnLength)
				End If
			End If
		End Set
	End Property
	
	
	Public ReadOnly Property ColumnDataLength() As Short
		Get
			
			ColumnDataLength = mvarColumnDataLength
		End Get
	End Property
	
	
	Public ReadOnly Property ColumnDataPrecision() As Short
		Get
			
			ColumnDataPrecision = mvarColumnDataPrecision
		End Get
	End Property
	
	
	Public Property FieldLenLock() As String
		Get
			
			FieldLenLock = mvarColumnLengthLock
		End Get
		Set(ByVal Value As String)
			
			mvarColumnLengthLock = Value
		End Set
	End Property
	
	
	Public Property FunctionStatement() As String
		Get
			
			FunctionStatement = mvarFunctionStatement
		End Get
		Set(ByVal Value As String)
			
			mvarFunctionStatement = Value
		End Set
	End Property
	
	
	Public Property Heading1() As String
		Get
			
			Heading1 = mvarHeading1
		End Get
		Set(ByVal Value As String)
			
			mvarHeading1 = Value
		End Set
	End Property
	
	
	Public Property Heading2() As String
		Get
			
			Heading2 = mvarHeading2
		End Get
		Set(ByVal Value As String)
			
			mvarHeading2 = Value
		End Set
	End Property
	
	
	Public Property Heading3() As String
		Get
			
			Heading3 = mvarHeading3
		End Get
		Set(ByVal Value As String)
			
			mvarHeading3 = Value
		End Set
	End Property
	
	
	Public Property HeadingLock() As String
		Get
			
			HeadingLock = mvarHeadingLock
		End Get
		Set(ByVal Value As String)
			
			mvarHeadingLock = Value
		End Set
	End Property
	
	
	Public Property Used() As String
		Get
			
			Used = mvarUsed
		End Get
		Set(ByVal Value As String)
			
			mvarUsed = Value
		End Set
	End Property
End Class
