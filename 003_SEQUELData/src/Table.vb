Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Module UpgradeSupport
	
	
	' Returns the length of the passed string in bytes.
	Public Function lenb(ByRef s As String) As Integer
		' This counts two bytes for every character, so "abc" gives 6. Len(Nothing) is 0, so
		' Nothing gives 0.
		lenb = Len(s) * 2
	End Function
	
	' Returns an integer value that can be used to uniquely identify the
	' Object o. VB6 code used the ObjPtr system function to provide this
	' unique value. Since .NET has no equivalent, we simply return the
	' HashCode for the passed object.
	' NOTE: This value can be different in the 32 bit and 64 bit environments.
	Public Function ObjPtr(ByRef o As Object) As Integer
		' o.GetHashCode raises an error when o is Nothing.
		ObjPtr = o.GetHashCode()
	End Function
	
	Public Function AscB(ByRef s As String) As Integer
		' Asc raises an error for an empty string or Nothing. Otherwise only the first character
		' is read.
		AscB = Asc(s)
	End Function
	
	Public Function TextWidth(ByRef s As String, ByVal ctl As System.Windows.Forms.Control) As Single
		Dim g As System.Drawing.Graphics
		Dim r(1) As Region
		Dim f As New StringFormat
		' The string is laid out inside this 5000 by 5000 box, so text wider than 5000 wraps and
		' is not measured as one line.
		Dim rect As New RectangleF(0, 0, 5000, 5000)
		Dim ranget(0) As CharacterRange
		'Set the ranges for the string
		ranget(0) = New CharacterRange(0, s.Length)
		
		' s.Length is read before this Try, so a Nothing string raises an error to the caller.
		' Errors inside the Try are swallowed, and the width then comes back as 0.
		Try
			'Get graphics object for the control
			g = ctl.CreateGraphics()
			'Set the format flags
			f.SetMeasurableCharacterRanges(ranget)
			' Without this flag trailing spaces measure as zero width. With it, "ab  " measures
			' wider than "ab".
			f.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
			'Measure the word
			r = g.MeasureCharacterRanges(s, ctl.Font, rect, f)
			' Only one character range is set, covering the whole string, so r(0) holds the region
			' for all of s.
			rect = r(0).GetBounds(g)
			
			'Return width
			TextWidth = CSng(rect.Width)
		Catch
		Finally
			If Not g Is Nothing Then g.Dispose()
			For Each rg As Region In r
				If Not rg Is Nothing Then rg.Dispose()
			Next
			f.Dispose()
		End Try
		
	End Function
	
	Public Function TextHeight(ByRef s As String, ByVal ctl As System.Windows.Forms.Control) As Integer
		Dim g As System.Drawing.Graphics
		
		
		g = ctl.CreateGraphics
		' MeasureString returns a Single height, which is rounded to Integer on return. VB rounds
		' halves to even, so 12.5 becomes 12 and 13.5 becomes 14. Errors are not caught here, so
		' they reach the caller.
		Try
			TextHeight = g.MeasureString(s, ctl.Font).Height
		Finally
			g.Dispose()
		End Try
	End Function
	
End Module
	
	
''' <summary>
''' The three GUIDs here must stay equal to ClassId, InterfaceId and EventsId below. COM clients
''' bind to these values, so changing them breaks registered callers. Because of MarshalByRefObject,
''' the instance crosses application domains by reference instead of being copied.
''' </summary>
<ComClass("beb917ee-fbef-43a2-bac3-18112a006505", "3082c060-8e3e-4e53-acb5-563ebe816d36", "ee339cef-f92c-4add-b455-ced85b83fc04")> Public Class TableDimension
    Inherits MarshalByRefObject
    Public Const ClassId As String = "beb917ee-fbef-43a2-bac3-18112a006505"
    Public Const InterfaceId As String = "3082c060-8e3e-4e53-acb5-563ebe816d36"
    Public Const EventsId As String = "ee339cef-f92c-4add-b455-ced85b83fc04"
    '------------------------------------------------------------------------------
    '--- STATIC DATA
    '------------------------------------------------------------------------------
	Private mvarFieldName As String 
	''' <summary>
	''' The length is held as text. No numeric check is made when it is set.
	''' </summary>
	Private mvarFieldLen As String
	Private mvarFieldLenLock As String 
	Private mvarEditCode As String
	Private mvarEditSymbol As String 
	Private mvarEditWord As String
	Private mvarFieldType As Short
	Private mvarHeading1 As String
	Private mvarHeading2 As String
	Private mvarHeading3 As String
	Private mvarHeadingLock As String 
	Private mvarCompareAssigns As TableCompareAssigns
	Private mvarBreak As String
	Private mvarBreakText As String
	Private mvarNumberIntervals As Short
	Private mvarIntervalSize As Integer
	Private mvarIntervalBase As Integer
    Private mvarIntervalAssignment As String
    Private mvarGenerateOutsideRange As String
	Private mvarSeqNum As Short
    ' ------------------------------------------------------------------------------
    '--- PUBLIC PROPERTIES
    ' ------------------------------------------------------------------------------
Public Property [Break]() As String
    Get
        '--- Returns the value of the Break Text assigned to this table dimension
        [Break] = mvarBreak
    End Get
    Set(ByVal Value As String)
        '--- Assigns a Break Text value to this table dimension, collected from
        '    buttons 15 (Accumulate), 16 (Average), and 20 (No Break Page)
        '    in the Table Dimension data entry screen.
        mvarBreak = Value
    End Set
End Property
Public Property BreakText() As String
    Get
        '--- Gets the value of user text at page breaks for this table dimension.
        BreakText = mvarBreakText
    End Get
    Set(ByVal Value As String)
        '--- Sets the value of user text at page breaks for this table dimension,
        '    collected from button 19 (User Text at Break) in the Table Dimension
        '    data entry screen.
        mvarBreakText = Value
    End Set
End Property
Public Property CompareAssigns() As TableCompareAssigns
    Get
        '--- Creates a new instance of a Table Compare Assignment
        If mvarCompareAssigns Is Nothing Then
            ' The object is created on demand, so CompareAssigns never returns Nothing, even after
            ' it has been set to Nothing.
            mvarCompareAssigns = New TableCompareAssigns
        End If
        CompareAssigns = mvarCompareAssigns
    End Get
    Set(ByVal Value As TableCompareAssigns)
        '--- Assigns variables for Compare Assignments for this table dimension,
        '    collected in the Table Compare Assigns data entry screen.
        mvarCompareAssigns = Value
    End Set
End Property
Public Property EditCode() As String
    Get
        '--- Gets the Edit Code value assigned by the user for this dimension.
        EditCode = mvarEditCode
    End Get
    Set(ByVal Value As String)
        '--- Sets the Edit Code value assigned by the user for this dimension,
        '    collected in the screen for defining table dimensions.
        mvarEditCode = Value
    End Set
End Property
Public Property EditSymbol() As String
    Get
        '--- Gets the Edit Symbol value assigned by the user for this dimension.
        EditSymbol = mvarEditSymbol
    End Get
    Set(ByVal Value As String)
        '--- Sets the Edit Symbol value assigned by the user for this dimension,
        '    collected in the screen for defining table dimensions.
        mvarEditSymbol = Value
    End Set
End Property
Public Property EditWord() As String
    Get
        '--- Gets the Edit Word value assigned by the user for this dimension.
        EditWord = mvarEditWord
    End Get
    Set(ByVal Value As String)
        '--- Sets the Edit Word value assigned by the user for this dimension,
        '    collected in the screen for defining table dimensions.
        mvarEditWord = Value
    End Set
End Property
Public Property FieldLen() As String
    Get
        '--- Gets the number describing the length of a variable.
        FieldLen = mvarFieldLen
    End Get
    Set(ByVal Value As String)
        '--- Sets the number describing the length of a variable.
        mvarFieldLen = Value
    End Set
End Property
Public Property FieldLenLock() As String
    '--- Gets the fieldlength entry
    Get
        FieldLenLock = mvarFieldLenLock
    End Get
    '--- Sets the field member with the entry.
    Set(ByVal Value As String)
        ' VB names are not case-sensitive, so mvarfieldLenLock here is the same field as
        ' mvarFieldLenLock declared above.
        mvarfieldLenLock = Value
    End Set
End Property
Public Property fieldName() As String
    '--- Gets the name of a member.
    Get
        fieldName = mvarFieldName
    End Get
    '--- Sets the field member with the passed in name.
    Set(ByVal Value As String)
        mvarFieldName = Value
    End Set
End Property
Public Property FieldType() As Short
    Get
        '--- Gets data type (Numeric (3), Character (2)) of this file field.
        FieldType = mvarFieldType
    End Get
    Set(ByVal Value As Short)
        '--- Sets the value for data type for this table dimension, collected
        '    in the Table Dimensions data entry screen, button 4 (Type Code).
        mvarFieldType = Value
    End Set
End Property
Public Property GenerateOutsideRange() As String
    '--- Gets the value for generating outside of range conditions for this dimension.
    Get
        GenerateOutsideRange = mvarGenerateOutsideRange
    End Get
    '--- Sets the member variable for generating outside of range intervals.
    Set(ByVal Value As String)
        mvarGenerateOutsideRange = Value
    End Set
End Property
Public Property Heading1() As String
    Get
        '--- Gets the value of the first report heading for this dimension.
        Heading1 = mvarHeading1
    End Get
    Set(ByVal Value As String)
        '--- Sets the value of the first report heading for this dimension,
        '    collected in the Table DImension data entry screen, button 6
        '    (Report Heading 1).
        mvarHeading1 = Value
    End Set
End Property
Public Property Heading2() As String
    Get
        '--- Gets the value of the second report heading for this dimension.
        Heading2 = mvarHeading2
    End Get
    Set(ByVal Value As String)
        '--- Sets the value of the second report heading for this dimension,
        '    collected in the Table Dimension data entry screen, button 7
        '    (Report Heading 2).
        mvarHeading2 = Value
    End Set
End Property
Public Property Heading3() As String
    Get
        '--- Gets the value of the third report heading for this dimension.
        Heading3 = mvarHeading3
    End Get
    Set(ByVal Value As String)
        '--- Sets the value of the third report heading for this dimension,
        '    collected in the Table Dimension data entry screen, button 8
        '    (Report Heading 3).
        mvarHeading3 = Value
    End Set
End Property
Public Property HeadingLock() As String
    '--- Gets the heading lock entry
    Get
        HeadingLock = mvarHeadingLock
    End Get
    '--- Sets the heading lock member with the entry.
    Set(ByVal Value As String)
        mvarHeadingLock = Value
    End Set
End Property
Public Property IntervalAssignment() As String
    Get
        '--- Gets the method used to assign intervals.
        IntervalAssignment = mvarIntervalAssignment
    End Get
    Set(ByVal Value As String)
        '--- Sets the method for assigning intervals, collected in the Table Dimension
        '    data entry screen, button 13 (Interval Pick List)
        mvarIntervalAssignment = Value
    End Set
End Property
Public Property IntervalBase() As Integer
    Get
        '--- Gets the number of intervals ignored before assigning the default intervals.
        IntervalBase = mvarIntervalBase
    End Get
    Set(ByVal Value As Integer)
        '--- Sets the number of intervals ignored before assigning the default intervals.
        mvarIntervalBase = Value
    End Set
End Property
Public Property IntervalSize() As Integer
    Get
        '----Returns the number of data elements collected within an intervals
        IntervalSize = mvarIntervalSize
    End Get
    Set(ByVal Value As Integer)
        '----Sets the number of data elements collected within an intervals
        mvarIntervalSize = Value
    End Set
End Property
Public Property NumberIntervals() As Short
    Get
        '--- Gets the number of intervals for this table dimension.
        NumberIntervals = mvarNumberIntervals
    End Get
    Set(ByVal Value As Short)
        '--- Sets the number of intervals for this table dimension.
        mvarNumberIntervals = Value
    End Set
End Property
Public Property SeqNum() As Short
    Get
        '--- Gets the table dimension number.
        SeqNum = mvarSeqNum
    End Get
    Set(ByVal Value As Short)
        '--- Sets the table dimension number, collected in the Table Dimension
        '    data entry screen, button 1 (Dimension).
        mvarSeqNum = Value
    End Set
End Property
	
	' ------------------------------------------------------------------------------
    '--- INITIALIZATION
    ' ------------------------------------------------------------------------------
Private Sub Class_Initialize_Renamed()
    '----Instantitates and new instance of a table dimension compare assigns.
    mvarCompareAssigns = New TableCompareAssigns
End Sub
Public Sub New()
	MyBase.New()
	' The compare-assigns object exists from construction onward, so it is set before any read.
	Class_Initialize_Renamed()
End Sub
	
	' ------------------------------------------------------------------------------
    '--- TERMINATION
    ' ------------------------------------------------------------------------------
Private Sub Class_Terminate_Renamed()
    '----Clear all settings.
    mvarCompareAssigns = Nothing
End Sub
	
	' ------------------------------------------------------------------------------
    '--- FACTORY
    ' ------------------------------------------------------------------------------
    Public Sub New(ByVal InitialArg1 As Object)
		MyBase.New()
	' This runs the same initialization as New().
	Class_Initialize_Renamed()
End Sub
End Class

''' <summary>
''' These GUIDs must match the three constants below, just as for TableDimension.
''' </summary>
<ComClass("dcc875c0-e027-4d07-90b5-d2b50bf0e6c1", "029dd6dc-d47d-417d-bfe4-5b73214bad91", "44238d05-e8ac-4437-915f-954dd5dc0078")> Public Class TableDimensions
    Inherits MarshalByRefObject
    Implements System.Collections.IEnumerable
    Public Const ClassId As String = "dcc875c0-e027-4d07-90b5-d2b50bf0e6c1"
    Public Const InterfaceId As String = "029dd6dc-d47d-417d-bfe4-5b73214bad91"
    Public Const EventsId As String = "44238d05-e8ac-4437-915f-954dd5dc0078"
    '------------------------------------------------------------------------------
    '--- STATIC DATA
    '------------------------------------------------------------------------------
	'------Local collection variable.
    Private mCol As Collection
    Private mvarTableDimension As TableDimension 
    '------------------------------------------------------------------------------
    '--- PUBLIC PROPERTIES AND METHODS
    '------------------------------------------------------------------------------
Public Property TableDimension() As TableDimension
    Get
        '----Returns the contents of a table dimension.
        If mvarTableDimension Is Nothing Then
            ' This member is created on demand and kept apart from mCol. It is never added to the
            ' collection, and Count does not include it.
            mvarTableDimension = New TableDimension
        End If
        TableDimension = mvarTableDimension
    End Get
    Set(ByVal Value As TableDimension)
        '----Sets the value for a table dimension.
        mvarTableDimension = Value
    End Set
End Property
	
	' ------------------------------------------------------------------------------
    '     Purpose  :Finds a member with the passed in index which is used
    '                by the calling process to access the members.
    ' ------------------------------------------------------------------------------
Public ReadOnly Property Item(ByVal vntIndexKey As Object) As TableDimension
    Get
		'------Item's index.
		Item = mCol.Item(modCommon.validKey(vntIndexKey))
    End Get
End Property
	
	' ------------------------------------------------------------------------------
    '     Purpose  : Count items in collection
    '     Outputs  : Amount of members counted
    ' ------------------------------------------------------------------------------
Public ReadOnly Property count() As Integer
    Get
		'----Returns a count of the members in the collection.
		count = mCol.Count
    End Get
End Property
	
	' ------------------------------------------------------------------------------
    '     Member   :GetEnumerator
    ' ------------------------------------------------------------------------------
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' The enumerator yields the stored members in the order they were added.
    GetEnumerator = mCol.GetEnumerator
End Function
	
	' ------------------------------------------------------------------------------
    '     Purpose  :Makes a new instance of a TableDimension object and adds it
    '                to the collection.
    ' ------------------------------------------------------------------------------
Public Function Add(ByRef sKey As String) As TableDimension
    Dim objNewMember As TableDimension
    objNewMember = New TableDimension
    ' Collection.Add raises an error when the key is already present, and keys match without
    ' regard to case. In that case the new member is dropped and nothing is added.
    mCol.Add(objNewMember, CStr(modCommon.validKey(sKey)))
    Add = objNewMember
End Function
	
	' ------------------------------------------------------------------------------
    '     Purpose  :Adds a defined instance of a table dimension object to the
    '                 collection collection with the given key
    ' ------------------------------------------------------------------------------
Public Function Add(ByVal newDim As Object, ByVal sKey As String) As Object
    If Len(sKey) = 0 Then
        ' Len gives 0 for both an empty string and Nothing, so either one stores the member with
        ' no key. It can then be reached only by position or by enumeration, never through Exists
        ' or Remove with a key.
        mCol.Add(newDim)
    Else
        mCol.Add(newDim, CStr(modCommon.validKey(sKey)))
    End If
    ' newDim is not type-checked here, but Item converts what it finds to TableDimension. A member
    ' of any other type makes Item fail with an invalid cast.
    Add = newDim
End Function
	
	' ------------------------------------------------------------------------------
    '     Inputs   : 1 string value to be compared.
    '     Outputs  : True or False statement.
    '     Purpose  : Returns true or false as to whether the Key is part of a
    '                current key in the collection.
    ' ------------------------------------------------------------------------------
Public Function Exists(ByRef key As String) As Boolean
    Dim objTemp As Object
    '---------------------------------------------------------------------------
    On Error Resume Next
    objTemp = mCol.Item(modCommon.validKey(key))
    ' On Error Resume Next turns any error from validKey or from the lookup into False, so a key
    ' that fails validKey reads as absent.
    Exists = IIf(Err.Number = 0, True, False)
    ' Clearing stops the swallowed lookup error from staying in Err, where the caller would see
    ' it.
    Err.Clear()
End Function
	
	' ------------------------------------------------------------------------------
    '     Inputs   : 1 key
    '     Purpose  : Removes a member of the collection from existance by key.
    ' ------------------------------------------------------------------------------
Public Sub Remove(ByRef vntIndexKey As Object)
    ' The key goes through the same validKey as in Add, so a key removes what it added. A key that
    ' is not in the collection raises an error; it is not ignored.
    mCol.Remove((modCommon.validKey(vntIndexKey)))
End Sub
	
	' ------------------------------------------------------------------------------
    '     Purpose  : Removes all members from the collection object.
    ' ------------------------------------------------------------------------------
Public Sub RemoveAll()
    '----Loop through each of the members and remove them.
	While mCol.Count <> 0
		' Collection positions start at 1 and close up after each removal, so taking position 1
		' until Count is 0 empties it. Stepping an index upward instead would skip every other
		' member. mvarTableDimension is not touched.
		mCol.Remove(1)
	End While
End Sub
	
	' ------------------------------------------------------------------------------
    '--- INITIALIZATION
    ' ------------------------------------------------------------------------------
Private Sub Class_Initialize_Renamed()
    '----Creates a new instance of the collection.
    mCol = New Collection
End Sub
Public Sub New()
	MyBase.New()
	' mCol must exist before any member is used, so every constructor calls this.
	Class_Initialize_Renamed()
End Sub
	
	' ------------------------------------------------------------------------------
    '--- TERMINATION
    ' ------------------------------------------------------------------------------
Private Sub Class_Terminate_Renamed()
    '----Clears all class member settings.
    mvarTableDimension = Nothing
    mCol = Nothing
End Sub
	
	' ------------------------------------------------------------------------------
    '--- FACTORY
    ' ------------------------------------------------------------------------------
    Public Sub New(ByVal InitialArg1 As Object)
		MyBase.New()
	Class_Initialize_Renamed()
End Sub
End Class
