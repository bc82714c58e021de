' Keeps a module-wide connections collection and a debug helper that writes messages through
' Viewpoint.Logging.
Imports SEQUEL.Data
Module modUtility
    Public allConnections As SEQUELconnections

    ' Logging to Viewpoint.Logging
    Dim loggerInitialized As Boolean = False
    Public Sub DebugPrint(message As String)
        ' The logger is set up lazily on the first call, and later calls skip straight to Debug.
        If Not loggerInitialized Then
            Viewpoint.Logging.Logger.Initialize("SCPlugInMigration")
            loggerInitialized = True
        End If
        Viewpoint.Logging.Logger.Debug(message)
    End Sub
End Module
