Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

' What only a connected IBM i host tells about a 003 object (a view's described columns, its SQL
' split into clauses): the calls named here get these answers, every other call goes to the real
' object.
Friend Class HostAnswers
    Inherits RealProxy

    Private ReadOnly target As MarshalByRefObject
    Private ReadOnly answers As Dictionary(Of String, Func(Of Object(), Object))

    Private Sub New(target As MarshalByRefObject, answers As Dictionary(Of String, Func(Of Object(), Object)))
        MyBase.New(target.GetType())
        Me.target = target
        Me.answers = answers
    End Sub

    Public Shared Function Wrap(Of T As MarshalByRefObject)(target As T, answers As Dictionary(Of String, Func(Of Object(), Object))) As T
        Return CType(New HostAnswers(target, answers).GetTransparentProxy(), T)
    End Function

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim answer As Func(Of Object(), Object) = Nothing
        If answers.TryGetValue(c.MethodName, answer) Then
            Return New ReturnMessage(answer(c.Args), c.Args, c.ArgCount, c.LogicalCallContext, c)
        End If
        Return RemotingServices.ExecuteMessage(target, c)
    End Function
End Class
