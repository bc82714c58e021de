''' <summary>
''' The add-in's trace: each message goes to the ViewPoint debug log that SEQUEL.Data keeps (on while
''' SEQUELconnections.DebugLogging is set), followed by the exception's text when one is given.
''' </summary>
Public Module TraceLog
    Public Sub DebugPrint(ByVal message As String, Optional ByVal show As Boolean = True, Optional ByVal ex As Exception = Nothing)
        SEQUEL.Data.VPConnector.DebugPrint(message, show)
        If ex IsNot Nothing Then SEQUEL.Data.VPConnector.DebugPrint(ex.ToString(), show)
    End Sub
End Module
