Option Strict Off
Option Explicit On

Imports SEQUEL.Common.Utilities

''' <summary>
''' State and helpers shared by every connection of the data layer: the one SEQUELconnections
''' object, the debug log, the cancel list of asynchronous requests and the byte copies of the
''' host buffers.
''' </summary>
Public Module VPConnector

    ''' <summary>The SEQUELconnections object constructed last (set by its constructor).</summary>
    Public Connections As SEQUELconnections

    ''' <summary>Return code of the last host API call.</summary>
    Public rc As Integer

    ''' <summary>Message of a failed command; SEQUELconnections.errorText reports it first when set.</summary>
    Friend sCmdErrMsg As String

    ''' <summary>Event targets of the asynchronous requests the user has cancelled; 0 is a free slot.</summary>
    Public CancelEventArray(10) As Integer

    ''' <summary>
    ''' Writes one line to the ViewPoint debug log. SEQUELconnections.DebugLogging switches the
    ''' log on for the data layer as well.
    ''' </summary>
    Public Sub DebugPrint(ByVal debugMsg As String, Optional ByVal bShow As Boolean = True)
        If gbDebugLogging Then Utility.gbDebugLogging = True
        Utility.DebugPrint(debugMsg, bShow)
    End Sub

    ''' <summary>Logs the creation (loaded True) or release of a data-layer object.</summary>
    Public Sub ObjectLoaded(ByVal className As String, ByVal objectId As Integer, ByVal loaded As Boolean)
        DebugPrint(String.Format("{0} {1} {2}", className, objectId, If(loaded, "loaded", "unloaded")), False)
    End Sub

    Public Sub RemoveFromCancelArray(ByVal EventTarget As Integer)
        For i As Integer = 0 To UBound(CancelEventArray)
            If CancelEventArray(i) = EventTarget Then CancelEventArray(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Copies length bytes from source onwards to destination onwards, as RtlMoveMemory did; pass
    ''' array elements, e.g. CopyMemory(target(10), buffer(0), 50).
    ''' </summary>
    Public Sub CopyMemory(ByRef destination As Byte, ByRef source As Byte, ByVal length As Integer)
        If length > 0 Then System.Runtime.CompilerServices.Unsafe.CopyBlockUnaligned(destination, source, CUInt(length))
    End Sub

    ''' <summary>Puts the first length characters of text, one byte each, into buffer from offset on.</summary>
    Public Sub CopyMemoryString(ByRef buffer() As Byte, ByVal offset As Integer, ByVal text As String, ByVal length As Integer)
        System.Text.Encoding.Default.GetBytes(text, 0, length, buffer, offset)
    End Sub

End Module
