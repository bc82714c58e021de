Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
''' <summary>
''' Declarations for CWBRC, the remote command and program call API. Handles are passed as Integer.
''' A system handle comes from cwbRC_StartSys or cwbRC_StartSysEx and is released with
''' cwbRC_StopSys. A program handle comes from cwbRC_CreatePgm and is released with cwbRC_DeletePgm.
''' </summary>
Module RemoteCommand
    '==================================================================;
    '==================================================================;
    '    CwbResourceErrors                   Listed in CwbError.h    ;
    '                                                                ;
    '        CWBRC_START 6000    Start of remote command codes;
    '        IllegalSystemHandle    Invalid PLATFORM object handle;
    '        IllegalProgram        Invalid REMOTE_COMMAND object handle;
    '        IllegalSystemName    Unknown system name;
    '        IllegalCommandString    Unknown command name(s); can be caused by case sensitivity;
    '        IllegalProgramName    IllegalLibraryName    Library is not a library name;
    '        InvalidParameterType     EFAULT  Method specified an illegal type for a parameter;
    '        InvalidParameterLen      EFAULT  Method specified an illegal length for a parameter;
    '        InvalidParameter         EFAULT  Method specified an illegal or unknown parameter;
    '        TooManyParms             EFAULT  Method specified too many parameters;
    '        ParameterBadIndexRange   EFAULT  Method specified a bad index into parameters list;
    '        ExitRequestDenied        EPERM       User exist rejected request;
    '        ExitRequestFailed        EPERM       An error occurred while processing a user exit;
    '        CMDFailed        EPERM       Host command failed;
    '        PgmNotFound      ENOEN       No such host program;
    '        PgmError                     Program error; cwbSV_GetPgmMsg;
    '        CmdTooLong       EIO         Command string too long;
    '        RC_Last              Last remote command error;
    '                                                                ;
    '==================================================================;
    '==================================================================;

    Public Const CWBRC_START As Integer = 6000
    ' Start of remote command codes
    Public Const CWBRC_INVALID_SYSTEM_HANDLE As Integer = 6000
    ' Invalid PLATFORM or REMOTE_COMMAND object handle
    Public Const CWBRC_INVALID_PROGRAM As Integer = 6001
    ''' <summary>
    ''' Codes 6002 to 6016 follow the table above in order, one per entry from IllegalSystemName to
    ''' CmdTooLong, with the program name and library name taking one code each. CWBRC_START has the
    ''' same value as CWBRC_INVALID_SYSTEM_HANDLE, so a test for 6000 cannot tell the base apart
    ''' from that error.
    ''' </summary>
    Public Const CWBRC_SYSTEM_NAME As Integer = 6002
    Public Const CWBRC_COMMAND_STRING As Integer = 6003
    Public Const CWBRC_PROGRAM_NAME As Integer = 6004
    Public Const CWBRC_LIBRARY_NAME As Integer = 6005
    Public Const CWBRC_INVALID_TYPE As Integer = 6006
    Public Const CWBRC_INVALID_PARM_LENGTH As Integer = 6007
    Public Const CWBRC_INVALID_PARM As Integer = 6008
    Public Const CWBRC_TOO_MANY_PARMS As Integer = 6009
    Public Const CWBRC_INDEX_RANGE_ERROR As Integer = 6010
    Public Const CWBRC_REJECTED_USER_EXIT As Integer = 6011
    Public Const CWBRC_USER_EXIT_ERROR As Integer = 6012
    ' An error occurred while processing a user exit
    Public Const CWBRC_COMMAND_FAILED As Integer = 6013
    Public Const CWBRC_PROGRAM_NOT_FOUND As Integer = 6014
    ' No such host program
    Public Const CWBRC_PROGRAM_ERROR As Integer = 6015
    ' Unexpected failure during program execution
    Public Const CWBRC_COMMAND_TOO_LONG As Integer = 6016
    ''' <summary>
    ''' 6099 lies outside the 6000 to 6016 run, so a range test that ends at CWBRC_COMMAND_TOO_LONG
    ''' does not catch it.
    ''' </summary>
    Public Const CWBRC_UNEXPECTED_ERROR As Integer = 6099

    ' Added for SEQUELCMD
    Public Const CWBRC_INPUT As Short = 1
    ''' <summary>
    ''' Direction values, declared Short to match the typeParameter argument of cwbRC_AddParm and
    ''' cwbRC_SetParm. cwbRC_SetParm takes its length as a Short, so it cannot describe more than
    ''' 32767 bytes, while cwbRC_AddParm takes an Integer.
    ''' </summary>
    Public Const CWBRC_OUTPUT As Short = 2
    ''' <summary>
    ''' 3 is INPUT Or OUTPUT (1 Or 2).
    ''' </summary>
    Public Const CWBRC_INOUT As Short = 3


    ' Add a parameter to a program call.;
    Declare Function cwbRC_AddParm Lib "CWBRC" (ByVal program As Integer, ByVal typeParameter As Short, ByVal length As Integer, ByRef parameter As Byte) As Integer

    ' Call the program created by cwbRC_CreatePgm.;
    Declare Function cwbRC_CallPgm Lib "CWBRC" (ByVal system_Renamed As Integer, ByVal program As Integer, ByVal msgHandle As Integer) As Integer

    ' Create a command to execute on a RUN400 server.;
    Declare Function cwbRC_CreatePgm Lib "CWBRC" (ByVal programName As String, ByVal libraryName As String, ByRef program As Integer) As Integer

    ' Delete the program created by cwbRC_CreatePgm.;
    Declare Function cwbRC_DeletePgm Lib "CWBRC" (ByVal program As Integer) As Integer

    ' Get the client CCSID of an object.;
    Declare Function cwbRC_GetClientCCSID Lib "CWBRC" (ByVal system_Renamed As Integer, ByRef clientCCSID As Integer) As Integer

    ' Get the host CCSID of an object.;
    Declare Function cwbRC_GetHostCCSID Lib "CWBRC" (ByVal system_Renamed As Integer, ByRef hostCCSID As Integer) As Integer

    ' Get the size of the library name buffer.;
    Declare Function cwbRC_GetLibNameS Lib "CWBRC" (ByVal program As Integer, ByVal libraryName As String) As Integer
    ''' <summary>
    ''' Byte-reference variant: pass the first element of a byte array sized by the caller to
    ''' receive the library name.
    ''' </summary>
    Declare Function cwbRC_GetLibName Lib "CWBRC" (ByVal program As Integer, ByRef libraryName As Byte) As Integer

    ' Get the parameter(s) associated with the program  created by the cwbRC_CreatePgm method.;
    ' Modified for SEQUELCMD
    Declare Function cwbRC_GetParm Lib "CWBRC" (ByVal program As Integer, ByVal index As Short, ByRef typeParameter As Short, ByRef length As Integer, ByRef parameterAddr As Integer) As Integer

    ' Get the number of parameter(s) associated with the program created by the cwbRC_CreatePgm method. ;
    Declare Function cwbRC_GetParmCount Lib "CWBRC" (ByVal program As Integer, ByRef count As Short) As Integer

    ' Get the size of the program name buffer.;
    Declare Function cwbRC_GetPgmNameS Lib "CWBRC" (ByVal program As Integer, ByVal programName As String) As Integer
    ''' <summary>
    ''' Byte-reference variant: pass the first element of a byte array sized by the caller to
    ''' receive the program name.
    ''' </summary>
    Declare Function cwbRC_GetPgmName Lib "CWBRC" (ByVal program As Integer, ByRef programName As Byte) As Integer

    ' Get the size of the system name buffer.;
    Declare Function cwbRC_GetSysNameS Lib "CWBRC" (ByVal system_Renamed As Integer, ByVal systemName As String) As Integer
    ''' <summary>
    ''' Byte-reference variant: pass the first element of a byte array sized by the caller to
    ''' receive the system name.
    ''' </summary>
    Declare Function cwbRC_GetSysName Lib "CWBRC" (ByVal system_Renamed As Integer, ByRef systemName As Byte) As Integer

    ' Remotely execute a command.;
    Declare Function cwbRC_RunCmd Lib "CWBRC" (ByVal system_Renamed As Integer, ByVal commandString As String, ByVal msgHandle As Integer) As Integer

    ' Set the name of the library in which the program created by cwbRC_CreatePgm resides.;
    Declare Function cwbRC_SetLibName Lib "CWBRC" (ByVal program As Integer, ByVal libraryName As String) As Integer

    ' Adds a parameter to the parameter list of the program created by cwbRC_CreatePgm.;
    ' Modified for SEQUELCMD
    Declare Function cwbRC_SetParm Lib "CWBRC" (ByVal program As Integer, ByVal index As Short, ByVal typeParameter As Short, ByVal length As Short, ByRef parameter As Byte) As Integer

    ' Set the name of a program to execute. ;
    Declare Function cwbRC_SetPgmName Lib "CWBRC" (ByVal program As Integer, ByVal programName As String) As Integer

    ' Start the system object.;
    ' In Visual Basic, use this method instead of the cwbSV_Start method.  This is required because of the set mb0ptionFunc(s).;
    Declare Function cwbRC_StartSys Lib "CWBRC" (ByVal systemName As String, ByVal appName As String, ByRef system_Renamed As Integer) As Integer

    ''' <summary>
    ''' Builds the remote command system handle from an existing cwbCO system handle instead of from
    ''' a system name.
    ''' </summary>
    Declare Function cwbRC_StartSysEx Lib "CWBRC" (ByVal cwbCO_SysHandle As Integer, ByRef cwbRC_SysHandle As Integer) As Integer

    ' Stops the system object.;
    Declare Function cwbRC_StopSys Lib "CWBRC" (ByVal system_Renamed As Integer) As Integer

End Module
