''' <summary>
''' Keeps ScriptStatement objects in a Visual Basic Collection keyed by the text of their CmdID. The
''' typed Add builds a statement from its four field values, stores it and returns it. Item and
''' Remove accept either a 1-based position or that key, and enumeration walks the stored statements
''' in insertion order. The collection is created in the constructor, and Clear replaces it with an
''' empty one.
''' </summary>
<ComClass(ScriptStatements.ClassId, ScriptStatements.InterfaceId, ScriptStatements.EventsId)>
Public Class ScriptStatements
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    Public Const ClassId As String = "28c847f5-ab44-4ba5-a9f4-baeb5a088517"
    Public Const InterfaceId As String = "3dcfd2ec-d715-4105-bd1c-27bb8e664731"
    Public Const EventsId As String = "c80a1c8a-5cb1-421a-8201-7df0a2415e01"

    'local variable to hold collection
    Private mCol As Collection
    Public Function Add(ByVal objNewMember As Object) As Object

    End Function

    ''' <summary>
    ''' The arguments are passed ByRef but only read, so callers' variables are never changed.
    ''' </summary>
    Public Function Add(ByRef CmdID As Short, ByRef CmdText As String, ByRef CmdType As ScriptStatement.StmtTypeEnum, ByRef CmdVarCnt As Short) As ScriptStatement
        'create a new object
        Dim objNewMember As ScriptStatement
        objNewMember = New ScriptStatement

        objNewMember.Command_Renamed = CmdText
        objNewMember.CmdID = CmdID
        objNewMember.CmdType = CmdType
        objNewMember.CmdVarCnt = CmdVarCnt

        ' The key is CStr(CmdID), so CmdID 5 is stored under "5". A second statement with the same
        ' ID makes Collection.Add throw. A lookup by ID must pass the string "5", because the
        ' number 5 means the fifth position.
        mCol.Add((objNewMember), CStr(CmdID))

        'return the object created
        Add = objNewMember
        ' Clearing the local variable does not affect the reference already assigned as the
        ' result.
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' An integer argument selects by 1-based position, and a string argument selects by CmdID key.
    ''' An unknown key or an out-of-range position makes the Collection throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As ScriptStatement
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property count() As Integer
        Get
            count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the inner Collection, so For Each yields ScriptStatement objects in the order
    ''' they were added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub


    ''' <summary>
    ''' mCol must exist before Add, Item or count are used, which is why the constructor calls this
    ''' first.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
        Call VPConnector.ObjectLoaded("ScriptStatements", UpgradeSupport.ObjPtr(Me), True)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        Call VPConnector.ObjectLoaded("ScriptStatements", UpgradeSupport.ObjPtr(Me), False)
        mCol = Nothing
    End Sub

    ''' <summary>
    ''' Swaps in a fresh Collection instead of removing items one by one. Any exception is caught
    ''' and ignored.
    ''' </summary>
    Public Sub Clear()
        Try
            mCol = New Collection
        Catch exc As Exception

        End Try
    End Sub
End Class
