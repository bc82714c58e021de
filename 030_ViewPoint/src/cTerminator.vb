' Hooks the shared ActiveConnections Notify event to debug logging. On termination it releases
' that hook, forces a collection and terminates the active connections.
Option Strict Off
Option Explicit On
Friend Class cTerminator
    Public WithEvents NotifyConnections As SEQUEL.Data.SEQUELconnections

    Public Sub New()
        Class_Initialize()
    End Sub

    Private Sub Class_Initialize()
        NotifyConnections = ActiveConnections
    End Sub
    Private Sub Class_Terminate()
        ' Errors are ignored so each shutdown step still runs.
        On Error Resume Next
        NotifyConnections = Nothing
        CursorWait()
        Call GC.Collect()
        Call ActiveConnections.Terminate()
    End Sub
    Private Sub NotifyConnections_Notify(ByRef sMsg As String) Handles NotifyConnections.Notify
        Call DebugPrint("SEQUEL_Data: " & sMsg)
    End Sub
End Class
