' Holds one runnable option of a SEQUELobject and runs its command text step by step, reporting
' each step through RequestComplete. ParentSystem and ParentID must be set before Run, since
' RplTokens and the timer handler use them to find the owning connection and object. Run has the
' host resolve the &-tokens in the command, then starts a timer and returns. The tick handler
' splits the resolved text on "; " and, for each step, either passes it to the client, rewrites a
' RUNSCRIPT into a host request, or runs it through the object and drains any follow-on script
' steps.
Imports SEQUEL.Common.Utilities
<ComClass(SEQUELoption.ClassId, SEQUELoption.InterfaceId, SEQUELoption.EventsId)> _
Public Class SEQUELoption
  Inherits System.MarshalByRefObject
#Region "Constant declarations"
  Public Const ClassId As String = "06246830-92e9-4a77-8ceb-c3778a80bc73"
  Public Const InterfaceId As String = "dde569c4-f599-487c-b46c-c344be3ec39c"
  Public Const EventsId As String = "b1b7cbad-af04-402c-929c-dd96044c1c03"
#End Region
#Region "Class implementation"

  Private mvarDescription As String
  Private mvarCommand As String
  Private mvarAction As String
  Private mvarOptionCode As String
  Private mvarParentID As String
  Private mvarParentSystem As String
  Private WithEvents AsyncTimer As SEQUEL_Timer.XTimer
  ''' <summary>
  ''' ReturnCode tells what ReturnData holds, and EventTarget echoes the value given to Run.
  ''' </summary>
  Public Event RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer)

  Public Property Command_Renamed() As String
    Get
      Command_Renamed = mvarCommand
    End Get
    Set(ByVal Value As String)
      mvarCommand = Value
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
  Friend WriteOnly Property ParentID() As String
    Set(ByVal Value As String)
      mvarParentID = Value
    End Set
  End Property
  Friend WriteOnly Property ParentSystem() As String
    Set(ByVal Value As String)
      mvarParentSystem = Value
    End Set
  End Property
  Public Property OptionCode() As String
    Get
      OptionCode = mvarOptionCode
    End Get
    Set(ByVal Value As String)
      mvarOptionCode = Value
    End Set
  End Property
  ''' <summary>
  ''' Only the last character is read: C makes the tick handler pass every step to the client
  ''' instead of running it.
  ''' </summary>
  Public Property RunAction() As String
    Get
      RunAction = mvarAction
    End Get
    Set(ByVal Value As String)
      mvarAction = Value
    End Set
  End Property
  Public Sub Run(Optional ByRef EventTarget As Integer = 0)
    'Execute this option
    Dim sFilter As String
    sFilter = mvarCommand
    RplTokens(sFilter)
    AsyncTimer = New SEQUEL_Timer.XTimerClass
    ' The steps run later in AsyncTimer_Tick; the timer carries the resolved command and
    ' EventTarget there.
    AsyncTimer.Interval = 10
    AsyncTimer.EventTarget = EventTarget
    AsyncTimer.Filter = sFilter
    AsyncTimer.AsyncFunction = SEQUEL_Timer.AsyncFunctions.xFilter
    AsyncTimer.Enabled = True
  End Sub
  Private Sub AsyncTimer_Tick(ByRef aTimer As SEQUEL_Timer.XTimer) Handles AsyncTimer.Tick
    Dim sPgm As String
    Dim X As SEQUELconnection
    Dim Z As SEQUELobject
    Dim M As Short
    Dim Y As RequestReturnCodes
    Dim N As Short
    Dim P As Short
    aTimer.Enabled = False
    sPgm = aTimer.Filter
    X = Connections.Item(mvarParentSystem)
    Z = X.SEQUELobjects(mvarParentID)
    Do
      ' InStr gives 0 when there is no "; ", and a separator at position 1 also leaves N at 0, so
      ' in both cases N takes the whole remainder. E.g. "A1; B2" gives N = 2, step "A1", and
      ' Mid(sPgm, 5) leaves "B2".
      N = InStr(sPgm, "; ") - 1
      If N <= 0 Then
        N = CType(Len(sPgm), Short)
      End If
      Dim sCmd As String = Left(sPgm, N)
      If Trim(sCmd) = "RETURN" Then
        Try
          'This will prevent a failure after an exit due to raising and event with no handler.
          RaiseEvent_(RequestCompleteEvent, New Object() {RequestReturnCodes.ExitInvocation, "", aTimer.EventTarget})
        Catch ex As Exception

        End Try
        Exit Do
      End If
      ' For client actions each step goes out as ClientRequest; sPgm is advanced here, so the jump
      ' skips the shared advance and event below.
      If Right(mvarAction, 1) = "C" Then 'Client request
        sPgm = Mid(sPgm, N + 3)
        Try
          'This will prevent a failure after an exit due to raising and event with no handler.
          RaiseEvent_(RequestCompleteEvent, New Object() {RequestReturnCodes.ClientRequest, sCmd, aTimer.EventTarget})
        Catch ex As Exception

        End Try
        GoTo LSDLpc
      End If
      ' E.g. RUNSCRIPT SCRIPT(LIB/S1) becomes RUNVIEW   LIB/S1) , loses its first ) and gets the
      ' RNP2000000000000 prefix; it is reported as a HostRequest without being run here.
      If sCmd.StartsWith("RUNSCRIPT", StringComparison.CurrentCultureIgnoreCase) Then
        sCmd = sCmd.Replace("RUNSCRIPT SCRIPT(", "RUNVIEW   ")
        sCmd = String.Concat(sCmd.Substring(0, sCmd.IndexOf(")")), sCmd.Substring(sCmd.IndexOf(")") + 1))
        sCmd = sCmd.Replace("SETVAR(", "/SETVAR(")
        sCmd = "RNP2000000000000" & sCmd
        Y = RequestReturnCodes.HostRequest
      Else
        ' The step's return code is read from Y after this call; for UnIdentified, the step text
        ' is replaced by the exit message for characters 8 to 16 of the command.
        Z.RunVPCommand(Y, sCmd, 0)
        If Y = RequestReturnCodes.UnIdentified Then
          sCmd = X.GetExitMsg(Mid(sCmd, 8, 9), "")
        End If
        ' Follow-on host requests for this step are reported before the step's own event.
        ResigRunRQS(aTimer.EventTarget)
      End If
      sPgm = Mid(sPgm, N + 3)
      Try
        'This will prevent a failure after an exit due to raising and event with no handler.
        RaiseEvent_(RequestCompleteEvent, New Object() {Y, sCmd, aTimer.EventTarget})
      Catch ex As Exception

      End Try

LSDLpc:
    Loop While lenb(sPgm)
    If lenb(sPgm) = 0 Then
      Try
        'This will prevent a failure after an exit due to raising and event with no handler.
        RaiseEvent_(RequestCompleteEvent, New Object() {RequestReturnCodes.EndOfList, "", aTimer.EventTarget})
      Catch ex As Exception

      End Try
    End If
    aTimer = Nothing
  End Sub
  ''' <summary>
  ''' Sends the 16-character RUNRQS request until an empty reply comes back, raising each reply as a
  ''' ScriptStep. A reply holding SETVAR(( is cut one character after the first )) that follows it,
  ''' e.g. "X SETVAR((A B)) tail" keeps "X SETVAR((A B)) ". A reply starting with VPSHELL has its
  ''' first 16 characters sent back in the request's place, and that answer is prefixed with
  ''' VPSHELL.
  ''' </summary>
  Private Sub ResigRunRQS(ByRef EventTarget As Integer)
    Dim sBuff As String
    Dim sCmd As String
    Dim sDta As String
    Dim N As Short
    Dim X As SEQUELconnection
    X = Connections.Item(mvarParentSystem)
    sCmd = Space(10) & "RUNRQS"
    X.DQSndRcv("R", sCmd, sDta, False)
    While lenb(sDta) > 0
      N = InStr(sDta, "SETVAR((")
      If N > 0 Then
        sBuff = Mid(sDta, N)
        sBuff = Left(sBuff, InStr(sBuff, "))") + 2)
        sDta = Left(sDta, N - 1) & sBuff
      Else
        If Left(sDta, 7) = "VPSHELL" Then
          X.DQSndRcv("R", Left(sDta, 16), sDta, False)
          sDta = "VPSHELL " & sDta
        End If
      End If
      Try
        'This will prevent a failure after an exit due to raising and event with no handler.
        RaiseEvent_(RequestCompleteEvent, New Object() {RequestReturnCodes.ScriptStep, sDta, EventTarget})
      Catch ex As Exception

      End Try
      X.DQSndRcv("R", sCmd, sDta, False)
    End While
  End Sub
  ''' <summary>
  ''' Has the host find the &amp;-tokens and replaces them in sCmd. The command goes to the object's
  ''' GETTOK queue in 2000-character chunks, e.g. 4500 characters as 2000, 2000 and 500; the GETTOK
  ''' program is then called and its answer read from the RTNTOK queue.
  ''' </summary>
  Private Sub RplTokens(ByRef sCmd As String)

    Dim H As Short
    Dim L As Short
    Dim O As Short
    Dim P As Short
    Dim Q As Short
    Dim V As Short
    Dim X As SEQUELconnection
    Dim Y As SEQUELobject
    Dim Z As SEQUELcolumn
    Dim sCol As String
    Dim sBuff As String
    Dim sTmp As String
    Dim sNam As String
    Dim iLen As Integer

    X = Connections.Item(mvarParentSystem)
    Y = X.SEQUELobjects(mvarParentID)
    sNam = "V" & Y.ObjectMRK & "GETTOK"
    X.DQFlush(sNam)
    'Write tokenized command to OutQ
    L = Len(sCmd) : For O = 1 To L Step 2000
      If L - O < 2000 Then H = L - O + 1 Else H = 2000
      sBuff = Mid(sCmd, O, H)
      X.DQSndRcv("S", sNam, sBuff, False)
    Next


    sBuff = "GETTOK    V" & Y.ObjectMRK
    X.PgmParm = sBuff
    X.CallPgm("Missing")
    'Read tokens from replaceable parms from OutQ
    sNam = "V" & Y.ObjectMRK & "RTNTOK"
    X.DQSndRcv("R", sNam, sBuff, False)
    iLen = Len(sBuff)
    ' The reply holds a 4-character value, then 18-character entries from position 5: a
    ' 4-character start, a 4-character length and a 10-character column name.
    If iLen > 0 Then
      V = CType(Mid(sBuff, 1, 4), Short)
      ' Entries are applied from last to first, so a value of a different length does not move
      ' tokens still to be replaced; e.g. a 40-character reply has entries at 23 and 5.
      For O = iLen - 17 To 5 Step -18
        P = CType(Mid(sBuff, O, 4), Short)
        ' A token preceded by _ is escaped and left as written.
        If P > 1 Then
          If Mid(sCmd, P - 1, 2) = "_&" Then GoTo NextStep
        End If
        Q = CType(Mid(sBuff, O + 4, 4), Short)
        sCol = RTrim(Mid(sBuff, O + 8, 10))
        ' From here on, runtime errors in this method are skipped and execution continues with the
        ' next statement.
        On Error Resume Next
        Z = Y.SEQUELcolumns.Item(sCol, False)
        If Not Z Is Nothing Then
          sTmp = Z.ColumnValue
          ' Types below 5 are unformatted as numbers; other values are trimmed and quoted, and an
          ' all-blank value becomes one space.
          If Z.ColumnType < 5 Then
            sTmp = unformatNumericVal(sTmp)
          Else
            sTmp = RTrim(sTmp)
            If sTmp = "" Then
              sTmp = " "
            Else
              sTmp = QuoteDouble(sTmp)
            End If
          End If
        Else
          ' For a name that is not a column, L gives the object's library, N its name, and
          ' anything else is put back as &name.
          Select Case sCol
            Case "L"
              sTmp = Y.ObjectLibrary
            Case "N"
              sTmp = Y.ObjectName
            Case Else
              sTmp = "&" & sCol
          End Select
        End If
        ' Replaces Q characters at P, e.g. P = 3 and Q = 2 in "A &X B" give "A " & value & " B".
        sCmd = Left(sCmd, P - 1) & sTmp & Mid(sCmd, CType(P + Q, Short))
NextStep:
      Next O
      ' A && not preceded by _ has its first & blanked; then every _& loses its _, so an escaped
      ' token ends as a plain &.
      O = InStr(sCmd, "&&")
      While O > 0
        If O > 1 Then
          If Mid(sCmd, O - 1, 1) <> "_" Then Mid(sCmd, O, 1) = " "
        End If
        O = InStr(O + 1, sCmd, "&&")
      End While
      O = InStr(sCmd, "_&")
      While O > 0
        sCmd = Left(sCmd, O - 1) & Mid(sCmd, O + 1)
        O = InStr(O + 1, sCmd, "_&")
      End While
    End If

  End Sub

  Private Sub Class_Initialize_Renamed()

    ObjectLoaded("SEQUELoption", UpgradeSupport.ObjPtr(Me), True)

  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
  Private Sub Class_Terminate_Renamed()

    ObjectLoaded("SEQUELoption", UpgradeSupport.ObjPtr(Me), False)

  End Sub
  Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
  End Sub
#End Region

End Class
