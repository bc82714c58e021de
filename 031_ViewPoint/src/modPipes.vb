Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Text

Module modPipes
    'Anonymous pipe> http://support.microsoft.com/kb/q190351/
    'must be on the same machine.

    'named pipes: http://msdn.microsoft.com/en-us/library/aa365590(v=vs.85).aspx
    'http://www.codeproject.com/KB/dotnet/NamedPipeComm.aspx
    'http://www.codeproject.com/KB/print/PrintAuditor.aspx
    ' http://support.microsoft.com/kb/127010

    Private Const pipeName As String = "\\.\pipe\ViewPoint"   ' ANSI based names  must start with \\.\ or \\server\   don't use ":\" if local
    Private Const BUFFSIZE As Short = 10000
    Private hPipe As Integer

    Public Const FILE_ATTRIBUTE_NORMAL As Short = &H80
    Public Const FILE_FLAG_NO_BUFFERING As Integer = &H20000000
    Public Const FILE_FLAG_WRITE_THROUGH As Integer = &H80000000

    Public Const PIPE_ACCESS_DUPLEX As Short = &H3
    Public Const PIPE_READMODE_MESSAGE As Short = &H2
    Public Const PIPE_TYPE_MESSAGE As Short = &H4
    Public Const PIPE_WAIT As Short = &H0
    Public Const INVALID_HANDLE_VALUE As Short = -1

    Declare Function CreateNamedPipe Lib "kernel32" Alias "CreateNamedPipeA" _
        (ByVal lpName As String, _
        ByVal dwOpenMode As Integer, _
        ByVal dwPipeMode As Integer, _
        ByVal nMaxInstances As Integer, _
        ByVal nOutBufferSize As Integer, _
        ByVal nInBufferSize As Integer, _
        ByVal nDefaultTimeOut As Integer, _
        ByVal lpSecurityAttributes As IntPtr) As Integer

    'kernel32
    Declare Function ConnectNamedPipe Lib "kernel32" (ByVal hNamedPipe As Integer, _
                        ByVal lpOverlapped As Integer) As Integer

    Declare Function DisconnectNamedPipe Lib "kernel32" (ByVal hNamedPipe As Integer) As Integer

    Declare Function WriteFile Lib "kernel32" (ByVal hFile As Integer, _
                        ByRef lpBuffer() As Byte, _
                        ByVal nNumberOfBytesToWrite As Integer, _
                        ByRef lpNumberOfBytesWritten As Integer, _
                        ByVal lpOverlapped As Integer) As Integer

    Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, _
                        ByVal lpBuffer() As Byte, _
                        ByVal nNumberOfBytesToRead As Integer, _
                        ByRef lpNumberOfBytesRead As Integer, _
                        ByVal lpOverlapped As Integer) As Integer

    Declare Function FlushFileBuffers Lib "kernel32" (ByVal hFile As Integer) As Integer


    Declare Function CloseHandle Lib "kernel32" _
                        (ByVal hObject As Integer) As Integer

    Private Buffer(BUFFSIZE) As Byte

    'Server monitoring windows to bring them to the front
    Public Sub startNamedPipeListener()

        Dim lOpenMode As Integer = PIPE_ACCESS_DUPLEX Or FILE_FLAG_WRITE_THROUGH
        Dim lPipeMode As Integer = PIPE_TYPE_MESSAGE Or PIPE_READMODE_MESSAGE Or PIPE_WAIT
        Dim bytesRead As Integer
        Dim byteCount As Integer
        Dim Message As String

        'socket was returning 2007 to the server when try to write to the socket

        '   /// Creates instance of the named pipe
        ' If we want to allow more than one instance(connection) of the Service to run
        ' we should create (support) one more Named Pipe
        hPipe = CreateNamedPipe(pipeName, lOpenMode, lPipeMode, 10, BUFFSIZE, 2000, 10000, IntPtr.Zero)
        Do
            '   /// Establish connection between Server and Client
            Call ConnectNamedPipe(hPipe, 0)

            'first 4 bytes contains the length
            Call ReadFile(hPipe, Buffer, 4, bytesRead, 0)  '   /// Reads 4 bytes from the Client
            Integer.TryParse(Encoding.UTF8.GetString(Buffer, 0, 4), byteCount)
            If byteCount < 0 OrElse byteCount > Buffer.Length Then
                byteCount = 0
            End If

            '   /// Reads recieved from Client strings
            Call ReadFile(hPipe, Buffer, byteCount, bytesRead, 0)

            'writing breaks the server 
            '   /// Elimination of the connection between Server and Client
            Call DisconnectNamedPipe(hPipe)

            Message = Encoding.UTF8.GetString(Buffer, 0, byteCount)

            ProcessCommandLineArgs(Message)

        Loop Until Message = "EXIT"

        'close pipe
        CloseHandle(hPipe)

    End Sub


    Declare Function CallNamedPipe Lib "kernel32" _
        Alias "CallNamedPipeA" (ByVal lpNamedPipeName As String, _
            ByRef lpInBuffer As Byte, _
            ByVal nInBufferSize As Integer, _
            ByRef lpOutBuffer As Byte, _
            ByVal nOutBufferSize As Integer, _
            ByRef lpBytesRead As Integer, _
            ByVal nTimeOut As Integer) As Integer

    Public Sub CallNamedPipe(ByVal sMsg As String)

        Dim bytesRead As Integer
        Dim arrReturn(1) As Byte
        Dim outBytes() As Byte
        Dim sMsgLength As String = Format(Encoding.UTF8.GetByteCount(sMsg), "0000")


        outBytes = Encoding.UTF8.GetBytes(sMsgLength & sMsg)

        'server could not read when a null was sent 
        ' VB adds null to the end of Strings when sending 
        CallNamedPipe(pipeName, outBytes(0), outBytes.Length, arrReturn(0), 1, bytesRead, 3000)


    End Sub
End Module
