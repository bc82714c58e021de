''' <summary>
''' Reads one keyed entry from a named data queue on an IBM i host through the IBM i Access client
''' libraries, without removing it. The single routine creates a system object and connects it to
''' the data-queue service. It then builds a data object with a one-byte EBCDIC key and a receive
''' buffer, opens the queue, peeks, and copies the entry into the buffer. Each step must succeed
''' before the next one runs, and every handle obtained is freed at the end.
''' </summary>
Module DQ
    ''' <summary>
    ''' Set by cwbCO_CreateSystem and released by cwbCO_DeleteSystem at the end of each dqconnect
    ''' call.
    ''' </summary>
    Private hCOSystemHandle As Integer
    ''' <summary>
    ''' The same service number is passed to connect and to disconnect, so the service that is
    ''' closed is the one that was opened.
    ''' </summary>
    Private Const CWBCO_SERVICE_DATAQUEUES As Short = 6
    Declare Function cwbCO_CreateSystem Lib "cwbco.dll" (ByVal systemName As String, ByRef cwbCO_SysHandle As Integer) As Integer
    Declare Function cwbCO_Connect Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByVal cwbCO_Service As Integer, ByVal cwbSV_ErrHandle As Integer) As Integer
    Declare Function cwbCO_Disconnect Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByVal cwbCO_Service As Integer, ByVal cwbSV_ErrHandle As Integer) As Integer
    Declare Function cwbCO_DeleteSystem Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer) As Integer

    Declare Function cwbDQ_CreateData Lib "CWBDQ" () As Integer
    Declare Function cwbDQ_Close Lib "CWBDQ" (ByVal queueHandle As Integer) As Integer
    Declare Function cwbDQ_DeleteData Lib "CWBDQ" (ByVal Data As Integer) As Integer
    Declare Function cwbDQ_OpenEx Lib "CWBDQ" (ByVal sysHandle As Integer, ByVal queue As String, ByVal library As String, ByRef queueHandle As Integer, ByVal errorHandle As Integer) As Integer
    Declare Function cwbDQ_SetKey Lib "CWBDQ" (ByVal Data As Integer, ByRef key As Byte, ByVal keyLength As Short) As Integer
    Declare Function cwbDQ_Peek Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer, ByVal WaitTime As Integer, ByVal errorHandle As Integer) As Integer
    Declare Function cwbDQ_SetConvert Lib "CWBDQ" (ByVal Data As Integer, ByVal convert As Integer) As Integer
    Declare Function cwbDQ_SetData Lib "CWBDQ" (ByVal Data As Integer, ByVal DataBuffer As String, ByVal dataLength As Integer) As Integer
    ''' <summary>
    ''' These aliases of SetData and GetData take the first byte of an array by reference, so a byte
    ''' buffer is passed instead of a string.
    ''' </summary>
    Declare Function cwbDQ_SetDataB Lib "CWBDQ" Alias "cwbDQ_SetData" (ByVal Data As Integer, ByRef DataBuffer As Byte, ByVal dataLength As Integer) As Integer
    Declare Function cwbDQ_Read Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer, ByVal WaitTime As Integer, ByVal errorHandle As Integer) As Integer
    Declare Function cwbDQ_GetData Lib "CWBDQ" (ByVal Data As Integer, ByVal DataBuffer As String) As Integer
    Declare Function cwbDQ_GetDataB Lib "CWBDQ" Alias "cwbDQ_GetData" (ByVal Data As Integer, ByRef DataBuffer As Byte) As Integer

    Public Sub dqconnect()
        Dim rc As Integer, hDataQueue As Integer, hData As Integer
        Dim qDq As String, qLib As String, qKey As String
        Dim recSize As Short, retName() As Byte, retValue As Byte()

        qDq = "ZDTAQ"
        qLib = "QGPL"

        qKey = "A"

        recSize = 2048
        ' ReDim with 2048 gives 2049 elements, indexed 0 to 2048, so the 2048 bytes later given to
        ' SetDataB fit.
        ReDim retName(recSize)
        retName(0) = 193
        retName = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding("IBM037"), System.Text.Encoding.ASCII, retName)

        rc = cwbCO_CreateSystem("ibmi01.example", hCOSystemHandle)
        ' Nothing has been created yet if this call fails, so the routine exits directly instead
        ' of going to Release.
        If CShort(rc) <> 0 Then
            Exit Sub
        End If

        rc = cwbCO_Connect(hCOSystemHandle, CWBCO_SERVICE_DATAQUEUES, 0)
        If CShort(rc) <> 0 Then
            GoTo Release
        End If

        hData = cwbDQ_CreateData()
        rc = cwbDQ_SetConvert(hData, True)
        If CShort(rc) <> 0 Then
            GoTo Release
        End If

        rc = cwbDQ_OpenEx(hCOSystemHandle, qDq, qLib, hDataQueue, 0)
        If CShort(rc) <> 0 Then
            GoTo Release
        End If

        ' The key is encoded as EBCDIC; "A" yields a single byte, which matches the key length of
        ' 1 passed next.
        retValue = System.Text.Encoding.GetEncoding("IBM037").GetBytes(qKey)
        rc = cwbDQ_SetKey(hData, retValue(0), 1)
        If CShort(rc) <> 0 Then
            GoTo Release
        End If

        rc = cwbDQ_SetDataB(hData, retName(0), recSize)
        If CShort(rc) <> 0 Then
            GoTo Release
        End If

        'The cwbDQ_PEEK verb is used to get the length of the next message waiting on the queue, or zero if
        'there is no message.
        rc = cwbDQ_Peek(hDataQueue, hData, 0, 0)
        ' With a wait time of zero the peek returns at once instead of blocking, and a peek leaves
        ' the entry on the queue.
        If CShort(rc) <> 0 Then
            GoTo Release
        End If
        rc = cwbDQ_GetDataB(hData, retName(0))
        ' Once the system is made, every way out releases the queue, its data object and the system.
Release:
        ' Handles start at zero, so only a queue or data object that was actually obtained is
        ' closed or deleted.
        If hDataQueue <> 0 Then cwbDQ_Close(hDataQueue)
        If hData <> 0 Then cwbDQ_DeleteData(hData)
        cwbCO_Disconnect(hCOSystemHandle, CWBCO_SERVICE_DATAQUEUES, 0)
        cwbCO_DeleteSystem(hCOSystemHandle)
    End Sub

End Module
