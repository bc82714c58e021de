' Stores one category column of a table: its name, a position number and four calculated figures
' kept as strings. Each property is a plain get/set over its own field, with no validation or
' conversion. TableCatCols builds these in Add, where the column name becomes the key, or accepts
' ready-made ones through AddObj.
Imports System.Windows.Forms
<ComClass(TableCatCol.ClassId, TableCatCol.InterfaceId, TableCatCol.EventsId)> Public Class TableCatCol
	Inherits System.MarshalByRefObject

	Public Const ClassId As String = "ab4d6f77-216b-447c-ac1a-b6a087249afc"
	Public Const InterfaceId As String = "ee4d34b2-9388-49b1-bd35-4cdd4d7cb533"
	Public Const EventsId As String = "79cd10fb-a2de-44bd-8f9a-396f0860a679"
	
	'member variables for each LLCol object
	Private mvarColName As String
	
	''' <summary>
	''' The figures are held as text, so formatting and parsing are left to whoever sets and reads
	''' them. Fields that were never set read back as Nothing.
	''' </summary>
	Private mvarCalcTotal As String 'Calculated Value
	Private mvarCalcRank As String 'Calculated Value
	Private mvarCalcRankOrder As String 'When rank order is reversed, order by difference of total from max (0 is highest implied rank)
	Private mvarCalcCumulative As String 'Calculated Value
	Private mvarCalcPercentTotal As String 'Calculated Value
	
	''' <summary>
	''' As a Short this position cannot exceed 32767. Nothing here keeps it in step with the
	''' collection, so callers must set it.
	''' </summary>
	Private mvarSeqNum As Short 'local copy 'Used to maintain the position of the catcol in the Columns collection

    ''' <summary>
    ''' Only the base constructor runs, so every field starts as Nothing or zero.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
	
    Public Property SeqNum() As Short
        Get
            SeqNum = mvarSeqNum
        End Get
        Set(ByVal Value As Short)
            mvarSeqNum = Value
        End Set
    End Property

    Public Property CalcPercentTotal() As String
        Get
            CalcPercentTotal = mvarCalcPercentTotal
        End Get
        Set(ByVal Value As String)
            mvarCalcPercentTotal = Value
        End Set
    End Property

    Public Property CalcCumulative() As String
        Get
            CalcCumulative = mvarCalcCumulative
        End Get
        Set(ByVal Value As String)
            mvarCalcCumulative = Value
        End Set
    End Property

    Public Property CalcRankOrder() As String
        Get
            CalcRankOrder = mvarCalcRankOrder
        End Get
        Set(ByVal Value As String)
            mvarCalcRankOrder = Value
        End Set
    End Property

    Public Property CalcRank() As String
        Get
            CalcRank = mvarCalcRank
        End Get
        Set(ByVal Value As String)
            mvarCalcRank = Value
        End Set
    End Property

    Public Property CalcTotal() As String
        Get
            CalcTotal = mvarCalcTotal
        End Get
        Set(ByVal Value As String)
            mvarCalcTotal = Value
        End Set
    End Property

    Public Property ColName() As String
        Get
            ColName = mvarColName
        End Get
        Set(ByVal Value As String)
            mvarColName = Value
        End Set
    End Property
End Class
