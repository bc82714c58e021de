' Keeps SEQUELcolumn objects in an ordered, keyed Collection. Add keys each column by its trimmed
' name, sets its 1-based ColumnIndex and gives it a reference back to this collection, and Remove
' renumbers the columns that remain. By default, Item and count skip HIDDEN columns, so numeric
' lookups count only visible columns unless IncludeHidden is True. Enumeration and key lookups see
' every column.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<ComClass(SEQUELcolumns.ClassId, SEQUELcolumns.InterfaceId, SEQUELcolumns.EventsId)>
Public Class SEQUELcolumns
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Public Const ClassId As String = "ab436bf4-1620-4dd0-b003-7ce5594a1f99"
    Public Const InterfaceId As String = "8ef37f27-f3c7-4cbe-89b9-b1f6adedc639"
    Public Const EventsId As String = "a429227a-5467-4454-b30b-792f49d60ce7"

    ''' <summary>
    ''' 1-based VB Collection, created in the constructor and replaced by Clear.
    ''' </summary>
    Private mCol As Collection
    Public Function Add(ByRef ColumnName As String) As SEQUELcolumn
        Dim objNewMember As New SEQUELcolumn


        'set the properties passed into the method
        objNewMember.ColumnName = Trim(ColumnName)
        ' A key already in the collection makes Collection.Add throw ArgumentException here,
        ' before the index and owner are set.
        mCol.Add(objNewMember, validKey(Trim(ColumnName)))
        ' Add always appends, so the count after insertion equals the new column's position.
        objNewMember.ColumnIndex = mCol.Count
        objNewMember.SEQUELColumns = Me
        Add = objNewMember
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' Columns that were already handed out keep their ColumnIndex and their reference to this
    ''' collection.
    ''' </summary>
    Public Sub Clear()
        mCol = New Collection
    End Sub

    Public Function Exists(ByRef key As String) As Boolean
        Dim dummy As Object

        ' A failed lookup raises an error that is trapped here and turned into False, and
        ' Err.Clear keeps that error from reaching the caller.
        On Error Resume Next
        dummy = mCol.Item(validKey(key))
        Exists = CBool(IIf(Err.Number = 0, True, False))
        Err.Clear()

    End Function


    ''' <summary>
    ''' A non-numeric key is looked up directly; a numeric one is a raw position when IncludeHidden
    ''' is True, or otherwise the Nth visible column. With A visible, B hidden and C visible,
    ''' Item(2) returns C and Item(2, True) returns B. An empty collection, a number past the end or
    ''' any exception gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object, Optional ByVal IncludeHidden As Boolean = False) As SEQUELcolumn
        Get
            Dim S As Short
            Dim cnt As Integer
            Dim col As SEQUELcolumn
            Dim colToFind As Object

            If mCol.Count = 0 Then
                Item = Nothing
                Exit Property
            End If

            Try
                colToFind = validKey(vntIndexKey)
                If IsNumeric(colToFind) Then
                    If IncludeHidden Then
                        Item = mCol.Item(colToFind)
                    Else
                        For S = 1 To mCol.Count
                            col = mCol.Item(S)
                            If col.ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                                'DO NOTHING
                            Else
                                cnt = cnt + 1
                            End If

                            If cnt = colToFind Then
                                Item = col
                                Exit For
                            End If
                        Next S
                    End If
                Else
                    Item = mCol.Item(colToFind)
                End If

            Catch ex As Exception
                Item = Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Counts visible columns by default; IncludeHidden returns the raw Collection count.
    ''' </summary>
    Public ReadOnly Property count(Optional ByVal IncludeHidden As Boolean = False) As Integer
        Get

            '---------------------------------------------------------------------------------------
            ' Short         Index
            ' Integer       ColCount
            ' SEQUELcolumn  col
            '
            ' Purpose:  Summary
            ' Allow users to get the column count
            '---------------------------------------------------------------------------------------
            Dim Index As Short
            Dim ColCount As Integer
            Dim col As SEQUELcolumn

            If IncludeHidden Then
                count = mCol.Count
            Else
                For Index = 1 To mCol.Count
                    col = mCol.Item(Index)
                    If col.ColumnIOAttribute = SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then
                        'DO NOTHING
                    Else
                        ColCount = ColCount + 1
                    End If

                Next Index

                count = ColCount
            End If

        End Get
    End Property

    ''' <summary>
    ''' Enumerates the underlying Collection in insertion order, hidden columns included.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function


    ''' <summary>
    ''' Accepts a key or a raw position; removing position 2 of 4 renumbers the former columns 3 and
    ''' 4 as 2 and 3, which keeps ResultIndex correct.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        Dim S As Integer
        Dim col As SEQUELcolumn
        ' A missing key or position throws from Collection.Remove, so the renumbering after it
        ' does not run.
        mCol.Remove(validKey(vntIndexKey))
        For S = 1 To mCol.Count
            col = mCol.Item(S)
            col.ColumnIndex = S
        Next S
    End Sub

    ''' <summary>
    ''' Creates the backing Collection before anything can call Add, and reports the load with True.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
        VPConnector.ObjectLoaded("SEQUELcolumns", ObjPtr(Me), True)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Reports the unload with False and drops the backing Collection.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        VPConnector.ObjectLoaded("SEQUELcolumns", ObjPtr(Me), False)
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
