''' <summary>
''' Holds one script line: its kind (host command, comment or empty line), a numeric ID, the command
''' text and a variable count. The kind can be read and set either as the enum through CmdType or as
''' a one-character marker through CmdTypeA, and both share the same field. The constructor reports
''' the new instance to VPConnector.ObjectLoaded with True, and Class_Terminate_Renamed reports it
''' with False.
''' </summary>
<ComClass(ScriptStatement.ClassId, ScriptStatement.InterfaceId, ScriptStatement.EventsId)>
Public Class ScriptStatement
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' These GUIDs are the class, interface and events IDs that ComClass uses to register the type
    ''' with COM, so they must stay fixed once clients depend on them.
    ''' </summary>
    Public Const ClassId As String = "2cc74c31-69dc-47b5-96e6-7d9e90487686"
    Public Const InterfaceId As String = "68afb2fd-9ef4-45a1-b2a3-46529004c166"
    Public Const EventsId As String = "0db19922-4656-40f1-b912-e9bb54b5978f"

    ''' <summary>
    ''' The numeric values are part of the public enum, so changing them changes what callers pass
    ''' as CmdType.
    ''' </summary>
    Public Enum StmtTypeEnum
        Hostcommand = 0
        Comment = 1
        EmptyLine = 2
    End Enum

    Private mvarStmtType As StmtTypeEnum
    Private mvarStmtID As Short
    Private mvarStmtCmd As String
    Private mvarStmtVars As Short

    Public Property Command_Renamed() As String
        Get
            Command_Renamed = mvarStmtCmd
        End Get
        Set(ByVal Value As String)
            mvarStmtCmd = Value
        End Set
    End Property

    Public Property CmdTypeA() As String
        Get
            ' EmptyLine matches no case here, so the getter returns Nothing for it rather than a
            ' marker.
            Select Case mvarStmtType
                Case StmtTypeEnum.Hostcommand
                    CmdTypeA = " "
                Case StmtTypeEnum.Comment
                    CmdTypeA = "*"
            End Select

        End Get
        Set(ByVal Value As String)
            Dim vXValue As String

            ' Trimming turns a lone " " into "", so the next line restores a single space and a
            ' blank marker still selects Hostcommand. Padded input such as " * " trims to "*" and
            ' selects Comment. Any other value, including several spaces, leaves the kind
            ' unchanged.
            vXValue = Trim(UCase(Value))
            If vXValue = "" And Value = " " Then vXValue = " "
            Select Case vXValue
                Case " "
                    mvarStmtType = StmtTypeEnum.Hostcommand
                Case "*"
                    mvarStmtType = StmtTypeEnum.Comment
            End Select

        End Set
    End Property
    Public Property CmdType() As StmtTypeEnum
        Get
            CmdType = mvarStmtType
        End Get
        Set(ByVal Value As StmtTypeEnum)
            mvarStmtType = Value
        End Set
    End Property

    Public Property CmdID() As Short
        Get
            CmdID = mvarStmtID
        End Get
        Set(ByVal Value As Short)
            mvarStmtID = Value
        End Set
    End Property

    Public Property CmdVarCnt() As Short
        Get
            CmdVarCnt = mvarStmtVars
        End Get
        Set(ByVal Value As Short)
            mvarStmtVars = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the creation to VPConnector with the object's pointer and True; the matching call
    ''' below passes False.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Call VPConnector.ObjectLoaded("ScriptStatement", UpgradeSupport.ObjPtr(Me), True)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        Call VPConnector.ObjectLoaded("ScriptStatement", UpgradeSupport.ObjPtr(Me), False)
    End Sub

End Class
