' 030's own data-queue calls over the IBM i host stand-in (stubs/ClientAccess).
Public Class DataQueueTests
    Private Declare Function cwbCO_CreateSystem Lib "cwbco.dll" (ByVal systemName As String, ByRef systemHandle As Integer) As Integer
    Private Declare Function cwbCO_DeleteSystem Lib "cwbco.dll" (ByVal systemHandle As Integer) As Integer

    ' A call that has ended leaves no system object on the host: the next one made takes the same handle.
    <Fact>
    Public Sub DqconnectLeavesNoSystemObjectBehind()
        Dim before, after As Integer
        cwbCO_CreateSystem("LOCALHOST", before)
        cwbCO_DeleteSystem(before)
        GetType(ParseParameters).Assembly.GetType("ViewPoint.DQ").GetMethod("dqconnect").Invoke(Nothing, Nothing)
        cwbCO_CreateSystem("LOCALHOST", after)
        cwbCO_DeleteSystem(after)
        Assert.Equal(before, after)
    End Sub
End Class
