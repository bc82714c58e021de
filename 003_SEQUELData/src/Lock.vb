' Acquires a monitor on the given object within a timeout, throwing TimeoutException when it
' fails, and releases that monitor when Dispose is called.
Imports System.Threading

Public Structure Lock
    Private lockedObject As Object

    Public Sub New(ByVal onObject As Object, ByVal timeoutMillisecond As Integer)
        If Monitor.TryEnter(onObject, timeoutMillisecond) Then
            Me.lockedObject = onObject
        Else
            Me.lockedObject = Nothing
            Throw New TimeoutException("Did not aquire lock in specified time.")
        End If
    End Sub

    Public Sub Dispose()
        Monitor.Exit(Me.lockedObject)
    End Sub
End Structure
