' Holds the settings of one table category (name, key, comparison, description, prefix and suffix,
' interval and value limits, ordering) together with a collection of category columns. The
' constructor creates the empty column collection, and the Columns getter recreates it if it has
' been set to Nothing. The two Clone overloads copy every setting except SeqNum into a target
' under a caller-supplied name and key. They then rebuild each column as a new TableCatCol, so the
' target shares no column objects with the source.
Option Strict Off
Option Explicit On
<ComClass(TableCategory.ClassId, TableCategory.InterfaceId, TableCategory.EventsId)> _
Public Class TableCategory
	Inherits MarshalByRefObject

	''' <summary>
	''' These GUIDs are the COM class, interface and events identities named in the ComClass
	''' attribute; changing any of them changes the identity COM clients see.
	''' </summary>
	Public Const ClassId As String = "65b95147-26d8-4a26-9f45-3b5bc8ca42db"
	Public Const InterfaceId As String = "b8b6b666-f31e-417d-b2f1-f9f0ce6720db"
	Public Const EventsId As String = "981d99da-9ea4-4df6-846e-6786af07d6e4"
	
	Private mvarCatName As String
	Private mvarComparison As String
	Private mvarDescription As String
	Private mvarPrefix As String
	Private mvarSuffix As String
	''' <summary>
	''' Set to a new collection by the constructor; the Clone loops read this field directly rather
	''' than going through the Columns getter.
	''' </summary>
	Private mvarColumns As TableCatCols
	Private mvarMaxValues As Integer
	Private mvarMinValues As Integer
	Private mvarOrderFields As String
	Private mvarIntervalSize As Integer
	Private mvarIntervalBase As Integer
	Private mvarIntervalAssignment As String
	Private mvarGenerateOutsideRange As String
	''' <summary>
	''' Neither Clone overload copies this value, so a fresh clone keeps 0 and a supplied recipient
	''' keeps its own.
	''' </summary>
	Private mvarSeqNum As Short
	Private mvarCatKey As String 'local copy
	' Used in Report Modification. Otherwise this value is blank
	Public Function Clone(ByVal sCatName As String, ByVal sCatIndex As String) As TableCategory
		Dim gCategory As TableCategory

		gCategory = New TableCategory
		With gCategory
			.CatKey = sCatIndex
			.CatName = sCatName
			.Comparison = mvarComparison
			.Description = mvarDescription
			.GenerateOutsideRange = mvarGenerateOutsideRange
			.IntervalAssignment = mvarIntervalAssignment
			.IntervalBase = mvarIntervalBase
			.IntervalSize = mvarIntervalSize
			.MaxValues = mvarMaxValues
			.MinValues = mvarMinValues
			.OrderFields = mvarOrderFields
			.Prefix = mvarPrefix
			.Suffix = mvarSuffix

			Dim sCol As TableCatCol
			Dim sObj As TableCatCol
			' Each source column gives one new TableCatCol keyed by its ColName: a source with
			' columns A and B yields a clone whose Columns holds two new objects keyed A and B,
			' each with SeqNum 0.
			For	Each sCol In	mvarColumns
				sObj = New TableCatCol
				With sObj
					.CalcCumulative = sCol.CalcCumulative
					.CalcPercentTotal = sCol.CalcPercentTotal
					.CalcRank = sCol.CalcRank
					.CalcRankOrder = sCol.CalcRankOrder
					.CalcTotal = sCol.CalcTotal
					.ColName = sCol.ColName
					.SeqNum = 0
				End With
				' The inner With has ended, so .Columns here is the clone's collection, not the
				' new column's.
				.Columns.AddObj(sObj, sObj.ColName)
			Next sCol
			
			Clone = gCategory
			sCol = Nothing
			sObj = Nothing
		End With
	End Function
	
	''' <summary>
	''' Same copy as the other overload but written into an existing catRecipient, which is changed
	''' in place and also returned; its current columns are not cleared, so the copied columns are
	''' appended after any it already has.
	''' </summary>
	Public Function Clone(ByRef catRecipient As TableCategory, ByVal sCatName As String, ByVal sCatIndex As String) As TableCategory

		With catRecipient
			.CatKey = sCatIndex
			.CatName = sCatName
			.Comparison = mvarComparison
			.Description = mvarDescription
			.GenerateOutsideRange = mvarGenerateOutsideRange
			.IntervalAssignment = mvarIntervalAssignment
			.IntervalBase = mvarIntervalBase
			.IntervalSize = mvarIntervalSize
			.MaxValues = mvarMaxValues
			.MinValues = mvarMinValues
			.OrderFields = mvarOrderFields
			.Prefix = mvarPrefix
			.Suffix = mvarSuffix
			
			Dim sCol As TableCatCol
			Dim sObj As TableCatCol
			For	Each sCol In	mvarColumns
				sObj = New TableCatCol
				With sObj
					.CalcCumulative = sCol.CalcCumulative
					.CalcPercentTotal = sCol.CalcPercentTotal
					.CalcRank = sCol.CalcRank
					.CalcRankOrder = sCol.CalcRankOrder
					.CalcTotal = sCol.CalcTotal
					.ColName = sCol.ColName
					.SeqNum = 0
				End With
				.Columns.AddObj(sObj, sObj.ColName)
			Next sCol
			
			Clone = catRecipient
			sCol = Nothing
			sObj = Nothing
		End With
	End Function
	
	Public Property CatKey() As String
		Get
			CatKey = mvarCatKey
		End Get
		Set(ByVal Value As String)
			mvarCatKey = Value
		End Set
	End Property
	
	
	Public Property CatName() As String
		Get
			CatName = mvarCatName
		End Get
		Set(ByVal Value As String)
			mvarCatName = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Recreates an empty collection if the field has been set to Nothing, so callers reading
	''' Columns never get Nothing.
	''' </summary>
	Public Property Columns() As TableCatCols
		Get
			If mvarColumns Is Nothing Then
				mvarColumns = New TableCatCols
			End If
			Columns = mvarColumns
		End Get
		Set(ByVal Value As TableCatCols)
			mvarColumns = Value
		End Set
	End Property
	
	
	Public Property Comparison() As String
		Get
			Comparison = mvarComparison
		End Get
		Set(ByVal Value As String)
			mvarComparison = Value
		End Set
	End Property
	
	
	Public Property Description() As String
		Get
			Description = mvarDescription
		End Get
		Set(ByVal Value As String)
			mvarDescription = Value
		End Set
	End Property
	
	
	Public Property GenerateOutsideRange() As String
		Get
			GenerateOutsideRange = mvarGenerateOutsideRange
		End Get
		Set(ByVal Value As String)
			mvarGenerateOutsideRange = Value
		End Set
	End Property
	
	
	Public Property IntervalAssignment() As String
		Get
			IntervalAssignment = mvarIntervalAssignment
		End Get
		Set(ByVal Value As String)
			mvarIntervalAssignment = Value
		End Set
	End Property
	
	
	Public Property IntervalBase() As Integer
		Get
			IntervalBase = mvarIntervalBase
		End Get
		Set(ByVal Value As Integer)
			mvarIntervalBase = Value
		End Set
	End Property
	
	
	Public Property IntervalSize() As Integer
		Get
			IntervalSize = mvarIntervalSize
		End Get
		Set(ByVal Value As Integer)
			mvarIntervalSize = Value
		End Set
	End Property
	
	
	Public Property MaxValues() As Integer
		Get
			MaxValues = mvarMaxValues
		End Get
		Set(ByVal Value As Integer)
			mvarMaxValues = Value
		End Set
	End Property
	
	
	Public Property MinValues() As Integer
		Get
			MinValues = mvarMinValues
		End Get
		Set(ByVal Value As Integer)
			mvarMinValues = Value
		End Set
	End Property
	
	
	Public Property OrderFields() As String
		Get
			OrderFields = mvarOrderFields
		End Get
		Set(ByVal Value As String)
			mvarOrderFields = Value
		End Set
	End Property
	
	
	Public Property Prefix() As String
		Get
			Prefix = mvarPrefix
		End Get
		Set(ByVal Value As String)
			mvarPrefix = Value
		End Set
	End Property
	
	
	Public Property SeqNum() As Short
		Get
			SeqNum = mvarSeqNum
		End Get
		Set(ByVal Value As Short)
			mvarSeqNum = Value
		End Set
	End Property
	
	
	Public Property Suffix() As String
		Get
			Suffix = mvarSuffix
		End Get
		Set(ByVal Value As String)
			mvarSuffix = Value
		End Set
	End Property

	
	Private Sub Class_Initialize_Renamed()
		mvarColumns = New TableCatCols
	End Sub
	''' <summary>
	''' Creating the column collection here lets Clone enumerate mvarColumns on a fresh instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		mvarColumns = Nothing
	End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
End Class
