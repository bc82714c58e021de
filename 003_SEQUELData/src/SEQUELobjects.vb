''' <summary>
''' Keeps the SEQUELobject instances that belong to one connection, keyed by a counter that each
''' collection keeps for itself. Parent must be set first, because Add and the Parent getter look
''' the connection up in Connections by the stored system name. Add asks that connection for a new
''' object, copies the connection's default settings onto it and stores it. Item and Remove pass
''' keys through validKey just as Add does, so callers use the counter value the object also holds
''' as its ObjectID.
''' </summary>
<ComClass(SEQUELobjects.ClassId, SEQUELobjects.InterfaceId, SEQUELobjects.EventsId)> _
Public Class SEQUELobjects
  Inherits System.MarshalByRefObject
  Implements System.Collections.IEnumerable
#Region "Constant declarations"
  Public Const ClassId As String = "3d98d75e-5c1c-4e52-b250-76abd0dcedec"
  Public Const InterfaceId As String = "652228b6-563b-4b6e-91e7-4572a6d34f23"
  Public Const EventsId As String = "1bf2ab7f-dbd6-4abf-b325-3ca3fb2c2c67"
#End Region
#Region "Class implementation"
  Private mCol As Collection
  ''' <summary>
  ''' System name of the owning connection, used as the key into Connections.
  ''' </summary>
  Private sConnectionItem As String
  Public Function Add( _
  ByRef ObjectLibrary As String, _
  ByRef ObjectName As String, _
  Optional ByRef ObjectType As SEQUELobject.ObjectTypeEnum = SEQUELobject.ObjectTypeEnum.Unknown) As SEQUELobject

    ' Static in an instance method, so each collection counts its own adds, and keys keep rising
    ' after Remove and are not reused.
    Static keyCounter As Integer

    On Error GoTo LocalError

    Dim X As SEQUELconnection
    Dim Y As SEQUELobject
    Dim Z As SEQUELobject
    X = Connections.Item(sConnectionItem)
    Y = X.newSequelView(ObjectLibrary, ObjectName, ObjectType)
    Z = Y
    With Z
      .ObjectSystem = X.SystemName
      .ObjectLibrary = Trim(ObjectLibrary)
      .ObjectType = ObjectType
      .ObjectName = Trim(ObjectName)

      .OptFileLibrary = X.DftOptFileLibrary
      .OptFileName = X.DftOptFileName
      .OptFileMember = X.DftOptFileMember
      ' The connection default *SAME is stored on the object as *LIBCRTAUT; any other value is
      ' copied unchanged.
      If X.DftPubAut = "*SAME" Then
        .PublicAuthority = "*LIBCRTAUT"
      Else
        .PublicAuthority = X.DftPubAut
      End If
      ' An empty name or *CREATE marks a new object: a view gets fresh variables tied back to it,
      ' the default database and *SEQUEL syntax, while tables and reports get *CREATE names in
      ' *LIBL.
      If String.IsNullOrEmpty(ObjectName) Or ObjectName = "*CREATE" Then
        Select Case Z.ObjectType
          Case SEQUELobject.ObjectTypeEnum.View
            Z.SEQUELvariables = New SEQUELvariables()
            Z.SEQUELvariables.SEQUELObject = Y
            Z.DataBase = X.DftDataBase
            Z.Syntax = "*SEQUEL"

          Case SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.ClientTable
            Z.TableName = "*CREATE"
            Z.TableLibrary = "*LIBL"

          Case SEQUELobject.ObjectTypeEnum.HostReport, SEQUELobject.ObjectTypeEnum.ClientReport
            Z.ReportName = "*CREATE"
            Z.ReportLibrary = "*LIBL"
        End Select
      End If
      ' Identity, option-file and create-mode values are set before this call, and output and
      ' print values after it, so the connection defaults below win over anything GetObjectDef
      ' puts in those fields.
      .GetObjectDef(False)
      ' A library qualifies the queue as LIB/NAME, e.g. QGPL and PRT01 give QGPL/PRT01, and with
      ' no library the bare name is used; the job description follows the same rule.
      If X.DftOutQLibrary <> vbNullString Then
        .ASoutQueue = String.Format("{0}/{1}", X.DftOutQLibrary, X.DftOutQname)
      Else
        .ASoutQueue = X.DftOutQname
      End If
      If X.DftJobDLibrary <> vbNullString Then
        .ASoutJobDescription = String.Format("{0}/{1}", X.DftJobDLibrary, X.DftJobDName)
      Else
        .ASoutJobDescription = X.DftJobDName
      End If
      .ASoutReplaceRecords = X.DftMbrReplace
      .ASoutLibraryName = X.DftOutFileCrtLib
      .ASprintLinesPerInch = X.DftLPI
      .ASprintChrsPerInch = X.DftCPI
      .ASprintPageLength = X.DftFormLength
      .ASprintPagewidth = X.DftFormWidth
      .ASprintOverflowLine = X.DftFormOverFlow
      .ASprintSummary = X.DftPrintSummary
      .mvarASoutRptCopies = X.DftPrintCopies
      .mvarASoutRptHoldOnOutQueue = X.DftPrintHold
      .mvarASoutRptSaveAfterPrint = X.DftPrintSave
      .ASoutKeyCount = "*ALL"
    End With
    keyCounter = keyCounter + 1
    ' Str puts a leading space before positive numbers, so the third add stores " 3" as ObjectID,
    ' and the same text goes through validKey as the collection key.
    Z.ObjectID = Str(keyCounter)
    Z = Nothing
    mCol.Add(Y, validKey(Str(keyCounter)))
    DebugPrint(String.Format("SEQUELObjects Add key: {0} ({1}/{2})  mCol.count: {3}", keyCounter, Trim(ObjectLibrary), Trim(ObjectName), mCol.Count), True)
    Return Y
    '
LocalError:
    ' If a step before mCol.Add fails, the new object is not stored and the caller gets the
    ' original error.
    Y = Nothing
    Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

  End Function

  Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As SEQUELobject
    Get
      Item = mCol.Item(validKey(vntIndexKey))
    End Get
  End Property
  Public ReadOnly Property count() As Integer
    Get
      If mCol Is Nothing Then
        count = 0
      Else
        count = mCol.Count
      End If
    End Get
  End Property
  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    If mCol Is Nothing Then
      GetEnumerator = Nothing
    Else
      GetEnumerator = mCol.GetEnumerator
    End If
  End Function
  Public Property Parent() As SEQUELconnection
    Get
      Parent = Connections.Item(sConnectionItem)
    End Get
    Set(ByVal Value As SEQUELconnection)
      ' Only the first connection assigned is kept; later assignments are ignored once a system
      ' name is stored.
      If sConnectionItem = "" Then sConnectionItem = Value.SystemName
    End Set
  End Property
  Public Sub Remove(ByRef vntIndexKey As Object)
    Dim msg As String
    Try
      ' The object is cleared before it leaves the collection; an unknown key or a failure in
      ' clearObject is only logged, and after a clearObject failure the object stays in the
      ' collection.
      Me.Item(vntIndexKey).clearObject()
      mCol.Remove(validKey(vntIndexKey))
      msg = "SEQUELObjects Remove key: " & vntIndexKey & " SEQUELObjects count: " & mCol.Count
      DebugPrint(msg, True)
    Catch ex As Exception
      msg = String.Format("SEQUELObjects Remove key: {0}{1}FAILED", vntIndexKey, vbCrLf)
      DebugPrint(msg, True)
    End Try
    '
  End Sub
  Private Sub Class_Initialize_Renamed()
    mCol = New Collection
    ObjectLoaded("SEQUELobjects", UpgradeSupport.ObjPtr(Me), True)
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
  Private Sub Class_Terminate_Renamed()
    ObjectLoaded("SEQUELobjects", UpgradeSupport.ObjPtr(Me), False)
    mCol = Nothing
  End Sub
  Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
  End Sub
#End Region

End Class
