' Declares the application's event codes, the user and syntax types, and a Friend module that
' binds the native CWBSV library through Declare statements, together with the numeric and
' one-character constants those functions take or return. The functions work through Integer
' handles: a Create function writes a new handle into its ByRef argument, later calls pass that
' handle by value, and a matching Delete function releases it. The signatures imply a fixed order
' for reading a service file. First open the file to get its handle and create a record handle and
' an error handle. Then call a Read function to fill the record, and then call Get functions on
' that record. Option Strict Off permits implicit narrowing conversions and late binding
' throughout.
Option Strict Off
Option Explicit On

Imports SEQUEL.Common.Images
Imports SEQUEL.Common.Utilities
Imports System.Data.Odbc

''' <summary>
''' Codes start at 1, so a sqlAppEvent variable left at its default value of 0 matches none of the
''' named members, and a Select Case on it needs a branch for that case.
''' </summary>
Public Enum sqlAppEvent
    sqlAppEnd = 1
    sqlAppDisplayView = 2
    sqlAppObjectUpdated = 3
    sqlAppDisplayProperties = 4
    sqlAppDisplayAbout = 5
    sqlAppShowErrorMessage = 6
End Enum

''' <summary>
''' Dim fields in a Structure are Public, and both strings start as Nothing. Because this is a value
''' type, assigning it copies both fields, so changing the copy's username or role leaves the
''' original unchanged.
''' </summary>
Public Structure userStruct
    Dim username As String
    Dim role As String
End Structure

''' <summary>
''' The bracketed members are ordinary identifiers with the values 0 and 1, so an unassigned Syntax
''' variable reads as SEQUEL.
''' </summary>
Public Enum Syntax
    [SEQUEL]
    [SERVER]
End Enum

''' <summary>
''' Friend limits every Public member below to this assembly. Because this is a Module, callers in
''' the assembly can use its constants and functions without qualifying them with Services.
''' </summary>
Friend Module Services
    ' Constants
    ' *******************************************************************
    Public Const CWBSV_HISTORY_LOG As Short = 0
    Public Const CWBSV_PROBLEM_LOG As Short = 1
    Public Const CWBSV_DETAIL_TRACE_FILE As Short = 2
    Public Const CWBSV_ENTRY_EXIT_TRACE_FILE As Short = 3

    ' Trace or History Event Types
    Public Const CWBSV_MESSAGE_REC As Short = 0
    Public Const CWBSV_PROBLEM_REC As Short = 1
    Public Const CWBSV_DATA_TRACE_REC As Short = 2
    Public Const CWBSV_API_TRACE_REC As Short = 3
    Public Const CWBSV_SPI_TRACE_REC As Short = 4
    ''' <summary>
    ''' These reuse 0 and 1 from the record types above, so a returned number only means something
    ''' within the group of the function that returned it.
    ''' </summary>
    Public Const CWBSV_ENTRY_POINT As Short = 0
    Public Const CWBSV_EXIT_POINT As Short = 1

    ' Entry by User or Application
    Public Const CWBSV_APP_DETECTED As Short = 0
    Public Const CWBSV_USER_DETECTED As Short = 1

    ''' <summary>
    ''' This and the two status constants are one-character Strings, while cwbSV_GetCreatedBy and
    ''' cwbSV_GetProblemStatus fill a single Byte. Turn that byte into a character, for example with
    ''' Chr, before comparing. Under Option Strict Off, comparing the Byte directly with "P" makes
    ''' the string convert to a number and throws.
    ''' </summary>
    Public Const CWBSV_OWNER_CLIENTACCESS As String = "P"

    ' Severity Levels
    Public Const CWBSV_SEV_HIGH As Short = 1
    ''' <summary>
    ''' Severity runs from 1 for high to 4 for none, so a smaller value from cwbSV_GetSeverity is
    ''' more severe, and 0 matches no level.
    ''' </summary>
    Public Const CWBSV_SEV_MEDIUM As Short = 2
    Public Const CWBSV_SEV_LOW As Short = 3
    Public Const CWBSV_SEV_NONE As Short = 4

    ' Status for Problem Log records
    Public Const CWBSV_STATUS_READY As String = "R"
    Public Const CWBSV_STATUS_SENT As String = "S"


    ''' <summary>
    ''' CWBSV_CLASS_ERROR_RETRY and CWBSV_CLASS_ERROR_ABORT below reuse 1 and 2, so a class value of
    ''' 2 equals both CWBSV_CLASS_ERROR and CWBSV_CLASS_ERROR_ABORT.
    ''' </summary>
    Public Const CWBSV_CLASS_INFORMATIONAL As Short = 0
    Public Const CWBSV_CLASS_WARNING As Short = 1
    Public Const CWBSV_CLASS_ERROR As Short = 2

    ' Operations Support error classifications. Same as for CWB. 
    Public Const CWBSV_CLASS_ERROR_RETRY As Short = 1
    Public Const CWBSV_CLASS_ERROR_ABORT As Short = 2

    ' Host Error Classifications. Same as for CWBSV. 
    Public Const CWBSV_CLASS_HOST_WARNING As Short = 10
    ''' <summary>
    ''' Host classes step by 10 from 10 to 90, with 99 last. None of them overlaps the 0 to 2
    ''' classes above, so a value of 10 or more can be told apart from those.
    ''' </summary>
    Public Const CWBSV_CLASS_HOST_ERROR As Short = 20
    Public Const CWBSV_CLASS_HOST_SEV_ERROR As Short = 30
    Public Const CWBSV_CLASS_HOST_SEV_ERROR_ABEND As Short = 40
    Public Const CWBSV_CLASS_HOST_JOB_ABEND As Short = 50
    Public Const CWBSV_CLASS_HOST_SYS_STATUS As Short = 60
    Public Const CWBSV_CLASS_HOST_DEVICE_INTEGRITY As Short = 70
    Public Const CWBSV_CLASS_HOST_SYS_ALERT As Short = 80
    Public Const CWBSV_CLASS_HOST_SYS_INTEGRITY As Short = 90
    Public Const CWBSV_CLASS_HOST_ACTION_REQUIRED As Short = 99

    ' Max sizes for Service Functions
    Public Const CWBSV_MAX_FILE_PATH As Short = 260
    ''' <summary>
    ''' These are buffer lengths for the Get functions that take a Byte buffer and a length. VB
    ''' array bounds are upper indexes, not counts, so New Byte(CWBSV_MAX_PROBLEM_ID - 1) {} gives
    ''' exactly 11 bytes to pass with a length of 11.
    ''' </summary>
    Public Const CWBSV_MAX_PRODUCT_ID As Short = 33
    Public Const CWBSV_MAX_COMP_ID As Short = 33
    Public Const CWBSV_MAX_DATE_VALUE As Short = 25
    Public Const CWBSV_MAX_TIME_VALUE As Short = 25
    Public Const CWBSV_MAX_PROBLEM_ID As Short = 11
    Public Const CWBSV_MAX_PROBLEM_TEXT As Short = 8
    Public Const CWBSV_MAX_FAIL_PRODUCT_ID As Short = 65
    Public Const CWBSV_MAX_FAIL_VERSION As Short = 65
    Public Const CWBSV_MAX_CURRENT_FIX As Short = 9
    Public Const CWBSV_MAX_PREVIOUS_FIX As Short = 9
    Public Const CWBSV_MAX_FAIL_PATH As Short = 1025
    Public Const CWBSV_MAX_FAIL_MODULE As Short = 65
    Public Const CWBSV_MAX_FAIL_METHOD As Short = 33
    Public Const CWBSV_MAX_SYMPTOM_STRING As Short = 257
    Public Const CWBSV_MAX_ORIGIN_SYS_ID As Short = 257
    Public Const CWBSV_MAX_ORIGIN_IP_ADDR As Short = 16
    Public Const CWBSV_MAX_MSGFILE_NAME As Short = 11
    Public Const CWBSV_MAX_MSGFILE_LIBR As Short = 11

    ' Error Messages
    Public Const CWBSV_START As Integer = 6000
    ''' <summary>
    ''' CWBSV_START equals the first code, so these codes occupy 6000 to 6006, and a test such as rc
    ''' &gt;= CWBSV_START And rc &lt;= CWBSV_LOG_NOT_STARTED picks them out of other return values.
    ''' </summary>
    Public Const CWBSV_INVALID_FILE_TYPE As Integer = 6000
    Public Const CWBSV_INVALID_RECORD_TYPE As Integer = 6001
    Public Const CWBSV_INVALID_EVENT_TYPE As Integer = 6002
    Public Const CWBSV_NO_ERROR_MESSAGES As Integer = 6003
    Public Const CWBSV_ATTRIBUTE_NOT_SET As Integer = 6004
    Public Const CWBSV_INVALID_MSG_CLASS As Integer = 6005
    Public Const CWBSV_LOG_NOT_STARTED As Integer = 6006

    ' Access Services Prototypes
    ' ************************************************************
    Public Declare Function cwbSV_ClearServiceFile Lib "CWBSV" (ByVal serviceFile As Integer, ByVal errorHandle As Integer) As Integer
    ''' <summary>
    ''' Each Declare binds lazily, so the CWBSV library is loaded on the first call. A missing
    ''' library or entry point surfaces at that call as DllNotFoundException or
    ''' EntryPointNotFoundException, not at startup. Every function here returns an Integer status.
    ''' </summary>
    Public Declare Function cwbSV_CloseServiceFile Lib "CWBSV" (ByVal serviceFile As Integer, ByVal errorHandle As Integer) As Integer
    ''' <summary>
    ''' Each Create function writes the new handle into its ByRef Integer argument. The productID
    ''' and componentID strings are ByRef, which a Declare passes as a writable ANSI buffer and
    ''' copies back into the string after the call.
    ''' </summary>
    Public Declare Function cwbSV_CreateErrHandle Lib "CWBSV" (ByRef errorHandle As Integer) As Integer
    Public Declare Function cwbSV_CreateMessageTextHandle Lib "CWBSV" (ByRef productID As String, ByRef componentD As String, ByRef messageTextHandle As Integer) As Integer
    Public Declare Function cwbSV_CreateServiceRecHandle Lib "CWBSV" (ByRef serviceRecHandle As Integer) As Integer
    Public Declare Function cwbSV_CreateTraceAPIHandle Lib "CWBSV" (ByRef productID As String, ByRef componentID As String, ByRef traceAPIHandle As Integer) As Integer
    Public Declare Function cwbSV_CreateTraceDataHandle Lib "CWBSV" (ByRef productID As String, ByRef componentID As String, ByRef traceDataHandle As Integer) As Integer
    Public Declare Function cwbSV_CreateTraceSPIHandle Lib "CWBSV" (ByRef productID As String, ByRef componentID As String, ByRef traceSPIHandle As Integer) As Integer

    ''' <summary>
    ''' The Delete functions take the handle by value, so the caller's Integer still holds the old
    ''' number afterwards and has to be cleared by the caller if it must not be reused.
    ''' </summary>
    Public Declare Function cwbSV_DeleteErrHandle Lib "CWBSV" (ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_DeleteMessageTextHandle Lib "CWBSV" (ByVal messageTextHandle As Integer) As Integer
    Public Declare Function cwbSV_DeleteServiceRecHandle Lib "CWBSV" (ByVal serviceRecHandle As Integer) As Integer
    Public Declare Function cwbSV_DeleteTraceAPIHandle Lib "CWBSV" (ByVal traceAPIHandle As Integer) As Integer
    Public Declare Function cwbSV_DeleteTraceDataHandle Lib "CWBSV" (ByVal traceDataHandle As Integer) As Integer
    Public Declare Function cwbSV_DeleteTraceSPIHandle Lib "CWBSV" (ByVal traceSPIHandle As Integer) As Integer

    ''' <summary>
    ''' In getters of this shape the Byte is passed ByRef, so callers hand over the first element of
    ''' a Byte array, buffer(0). The native side then writes into the array from that element on,
    ''' and the next Integer gives the buffer's length. returnLength comes back ByRef.
    ''' </summary>
    Public Declare Function cwbSV_GetComponent Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef componentIDchar As Byte, ByVal componentID As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetCreatedBy Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef createdBy As Byte) As Integer
    Public Declare Function cwbSV_GetCurrentFix Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef currentFix As Byte, ByVal currentFixLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetErrClass Lib "CWBSV" (ByVal errorHandle As Integer, ByRef errorClass As Integer) As Integer
    Public Declare Function cwbSV_GetErrClassIndexed Lib "CWBSV" (ByVal errorHandle As Integer, ByVal errorIndex As Integer, ByRef errorClass As Integer) As Integer
    Public Declare Function cwbSV_GetErrCount Lib "CWBSV" (ByVal errorHandle As Integer, ByRef errorCount As Integer) As Integer
    Public Declare Function cwbSV_GetErrText Lib "CWBSV" (ByVal errorHandle As Integer, ByRef errorText As Byte, ByVal errorTextLength As Integer, ByRef returnLength As Integer) As Integer
    ''' <summary>
    ''' This binds the same native entry point as cwbSV_GetErrText, but with a String buffer instead
    ''' of a Byte buffer. The string must already be at least errorTextLength characters long, for
    ''' example from Space(n), because the native code writes into it.
    ''' </summary>
    Public Declare Function cwbSV_GetErrTextA Lib "CWBSV" Alias "cwbSV_GetErrText" (ByVal errorHandle As Integer, ByVal errorText As String, ByVal errorTextLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetErrTextIndexed Lib "CWBSV" (ByVal errorHandle As Integer, ByVal errorIndex As Integer, ByRef errorText As Byte, ByVal errorTextLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetFailMethod Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef failMethod As Byte, ByVal failMethodLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetFailModule Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef failModule As Byte, ByVal failModuleLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetFailPathName Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef failPath As Byte, ByVal failPathLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetFailProductID Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef failProductID As Byte, ByVal failProductIDLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetFailVersion Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef failVersion As Byte, ByVal failVersionLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetMaxRecordSize Lib "CWBSV" (ByVal serviceFile As Integer, ByRef maxRecordSize As Integer) As Integer
    Public Declare Function cwbSV_GetMessageText Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef messageText As Byte, ByVal messageTextLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetOriginSystemID Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef originSystemID As Byte, ByVal originSystemIDLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetOriginSystemIPAddr Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef originIPAddr As Byte, ByVal originIPAddrLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetPreviousFix Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef previousFix As Byte, ByVal previousFixLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetProblemID Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef problemID As Byte, ByVal problemIDLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetProblemStatus Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef problemStatus As Byte) As Integer
    Public Declare Function cwbSV_GetProblemText Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef problemText As Byte, ByVal problemTextLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetProblemType Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef problemType As Integer) As Integer
    Public Declare Function cwbSV_GetProduct Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef productID As Byte, ByVal productIDLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetRecordCount Lib "CWBSV" (ByVal serviceFile As Integer, ByRef recordCount As Integer) As Integer
    ''' <summary>
    ''' serviceFileType takes one of the file constants, CWBSV_HISTORY_LOG through
    ''' CWBSV_ENTRY_EXIT_TRACE_FILE, which run from 0 to 3. A Short constant widens to this Integer
    ''' parameter without a cast.
    ''' </summary>
    Public Declare Function cwbSV_GetServiceFileName Lib "CWBSV" (ByVal serviceFileType As Integer, ByRef fileName As Byte, ByVal fileNameLength As Integer, ByRef returnLength As Integer) As Integer
    ''' <summary>
    ''' This getter and the two Trace type getters also take an error handle. They return the type
    ''' through a ByRef Integer, to be compared with the record or event-type constants above.
    ''' </summary>
    Public Declare Function cwbSV_GetServiceType Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef serviceType As Integer, ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_GetSeverity Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef severity As Integer) As Integer
    Public Declare Function cwbSV_GetSymptomString Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef symptomString As Byte, ByVal symptomStringLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetTimeStamp Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef timeStamp As Byte, ByVal timeStampLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetTraceAPIData Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef apiData As Byte, ByVal apiDataLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetTraceAPIID Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef apiID As Byte) As Integer
    Public Declare Function cwbSV_GetTraceAPIType Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef eventType As Integer, ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_GetTraceData Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef traceData As Byte, ByVal traceDataLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetTraceSPIData Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef spiData As Byte, ByVal spiDataLength As Integer, ByRef returnLength As Integer) As Integer
    Public Declare Function cwbSV_GetTraceSPIID Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef spiID As Byte) As Integer
    Public Declare Function cwbSV_GetTraceSPIType Lib "CWBSV" (ByVal serviceRecHandle As Integer, ByRef eventType As Integer, ByVal errorHandle As Integer) As Integer

    ''' <summary>
    ''' The entry call passes its data as a ByRef String, while cwbSV_LogAPIExit takes a Byte
    ''' buffer. Entry and exit data are therefore supplied in different forms, each with its length
    ''' alongside. The ID is a single Byte passed by value.
    ''' </summary>
    Public Declare Function cwbSV_LogAPIEntry Lib "CWBSV" (ByVal traceAPIHandle As Integer, ByVal apiID As Byte, ByRef apiData As String, ByVal apiDataLength As Integer) As Integer
    Public Declare Function cwbSV_LogAPIExit Lib "CWBSV" (ByVal traceAPIHandle As Integer, ByVal apiID As Byte, ByRef apiData As Byte, ByVal apiDataLength As Integer) As Integer
    Public Declare Function cwbSV_LogMessageText Lib "CWBSV" (ByVal messageTextHandle As Integer, ByRef messageText As String, ByVal messageTextLength As Integer) As Integer
    Public Declare Function cwbSV_LogSPIEntry Lib "CWBSV" (ByVal traceSPIHandle As Integer, ByVal spiID As Byte, ByRef spiData As String, ByVal spiDataLength As Integer) As Integer
    Public Declare Function cwbSV_LogSPIExit Lib "CWBSV" (ByVal traceSPIHandle As Integer, ByVal spiID As Byte, ByRef spiData As String, ByVal spiDataLength As Integer) As Integer
    Public Declare Function cwbSV_LogTraceData Lib "CWBSV" (ByVal traceDataHandle As Integer, ByRef traceData As Byte, ByVal traceDataLength As Integer) As Integer

    ''' <summary>
    ''' The file handle comes back through serviceFileHandle and is the first argument to the Read
    ''' functions below and to the close and clear functions above.
    ''' </summary>
    Public Declare Function cwbSV_OpenServiceFile Lib "CWBSV" (ByRef serviceFileName As String, ByRef serviceFileHandle As Integer, ByVal errorHandle As Integer) As Integer

    ''' <summary>
    ''' The record handle goes in by value, so it must already come from
    ''' cwbSV_CreateServiceRecHandle before the first read, and each read fills that same record.
    ''' </summary>
    Public Declare Function cwbSV_ReadNewestRecord Lib "CWBSV" (ByVal serviceFileHandle As Integer, ByVal serviceRecHandle As Integer, ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_ReadNextRecord Lib "CWBSV" (ByVal serviceFileHandle As Integer, ByVal serviceRecHandle As Integer, ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_ReadOldestRecord Lib "CWBSV" (ByVal serviceFileHandle As Integer, ByVal serviceRecHandle As Integer, ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbSV_ReadPrevRecord Lib "CWBSV" (ByVal serviceFileHandle As Integer, ByVal serviceRecHandle As Integer, ByVal errorHandle As Integer) As Integer

    ''' <summary>
    ''' Each Set function takes a handle made by the matching Create function above, with the ID
    ''' passed as a ByRef String.
    ''' </summary>
    Public Declare Function cwbSV_SetMessageComponent Lib "CWBSV" (ByVal messageTextHandle As Integer, ByRef componentID As String) As Integer
    Public Declare Function cwbSV_SetMessageProduct Lib "CWBSV" (ByVal messageTextHandle As Integer, ByRef productID As String) As Integer
    Public Declare Function cwbSV_SetAPIComponent Lib "CWBSV" (ByVal traceAPIHandle As Integer, ByRef componentID As String) As Integer
    Public Declare Function cwbSV_SetAPIProduct Lib "CWBSV" (ByVal traceAPIHandle As Integer, ByRef productID As String) As Integer
    Public Declare Function cwbSV_SetSPIComponent Lib "CWBSV" (ByVal traceSPIHandle As Integer, ByRef componentID As String) As Integer
    Public Declare Function cwbSV_SetSPIProduct Lib "CWBSV" (ByVal traceSPIHandle As Integer, ByRef productID As String) As Integer
    Public Declare Function cwbSV_SetTraceComponent Lib "CWBSV" (ByVal traceDataHandle As Integer, ByRef componentID As String) As Integer
    Public Declare Function cwbSV_SetTraceProduct Lib "CWBSV" (ByVal traceDataHandle As Integer, ByRef productID As String) As Integer

End Module
