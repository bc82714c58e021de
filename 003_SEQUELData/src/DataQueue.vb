Option Explicit On 

Imports System.Runtime.InteropServices

'<summary>
'DataQueue - Functions to work with AS/400 Data Queues.
'All names the same as those documented in IBM Toolbox for Java.
'</summary>

Module DataQueue

    '<summary>
    '   CWBDQ_ALL - Order by which queue entries are retrieved.
    '</summary>
    Public Const CWBDQ_ALL As Short = 0

    '<summary>
    '   CWBDQ_EXCLUDE - Scope of user authority.
    '</summary>
    Public Const CWBDQ_EXCLUDE As Short = 1

    '<summary>
    '   CWBDQ_CHANGE - Scope of user authority.
    '</summary>
    Public Const CWBDQ_CHANGE As Short = 2

    '<summary>
    '   CWBDQ_USE - Scope of user authority.
    '</summary>
    Public Const CWBDQ_USE As Short = 3

    '<summary>
    '   CWBDQ_LIBCRTAUT - Scope of user authority.
    '</summary>
    Public Const CWBDQ_LIBCRTAUT As Short = 4

    '<summary>
    '   CWBDQ_SEQ_LIFO - Data queue sequence.
    '</summary>
    Public Const CWBDQ_SEQ_LIFO As Short = 0

    '<summary>
    '   CWBDQ_SEQ_FIFO - Data queue sequence.
    '</summary>
    Public Const CWBDQ_SEQ_FIFO As Short = 1

    '<summary>
    '   CWBDQ_SEQ_KEYED - Data queue sequence.
    '</summary>
    Public Const CWBDQ_SEQ_KEYED As Short = 2

    '<summary>
    '   CWBDQ_NONE - Search order.
    '</summary>
    Public Const CWBDQ_NONE As Short = 0

    '<summary>
    '   CWBDQ_EQUAL - Search order.
    '</summary>
    Public Const CWBDQ_EQUAL As Short = 1

    '<summary>
    '   CWBDQ_NOT_EQUAL - Search order.
    '</summary>
    Public Const CWBDQ_NOT_EQUAL As Short = 2

    '<summary>
    '   CWBDQ_GT_OR_EQUAL - Search order
    '</summary>
    Public Const CWBDQ_GT_OR_EQUAL As Short = 3

    '<summary>
    '   CWBDQ_GREATER - Search order
    '</summary>
    Public Const CWBDQ_GREATER As Short = 4

    '<summary>
    '   CWBDQ_LT_OR_EQUAL - Search order.
    '</summary>
    Public Const CWBDQ_LT_OR_EQUAL As Short = 5

    '<summary>
    '   CWBDQ_LESS - Search order.
    '</summary>
    Public Const CWBDQ_LESS As Short = 6

    '<summary>
    '   CWBDQ_START - Starting error code.
    '</summary>
    Public Const CWBDQ_START As Integer = 6000

    '<summary>
    '  CWBDQ_INVALID_ATTRIBUTE_HANDLE - Invalid data queue attribute handle.
    '</summary>
    Public Const CWBDQ_INVALID_ATTRIBUTE_HANDLE As Integer = 6000

    '<summary>
    '  CWBDQ_INVALID_DATA_HANDLE - Invalid data queue entry handle.
    '</summary>
    Public Const CWBDQ_INVALID_DATA_HANDLE As Integer = 6001

    '<summary>
    '  CWBDQ_INVALID_QUEUE_HANDLE - Invalid data queue handle.
    '</summary>
    Public Const CWBDQ_INVALID_QUEUE_HANDLE As Integer = 6002

    '<summary>
    '  CWBDQ_INVALID_READ_HANDLE - Invalid asynchronous read handle.
    '</summary>
    Public Const CWBDQ_INVALID_READ_HANDLE As Integer = 6003

    '<summary>
    '  CWBDQ_INVALID_QUEUE_LENGTH - The queue length is not valid.
    '</summary> 
    Public Const CWBDQ_INVALID_QUEUE_LENGTH As Integer = 6004

    '<summary>
    '  CWBDQ_INVALID_KEY_LENGTH - Invalid key length.
    '</summary>
    Public Const CWBDQ_INVALID_KEY_LENGTH As Integer = 6005

    '<summary>
    '  CWBDQ_INVALID_ORDER - Specified order is not valid.
    '</summary>
    Public Const CWBDQ_INVALID_ORDER As Integer = 6006

    '<summary>
    '  CWBDQ_INVALID_AUTHORITY - Invalid authority specified.
    '</summary>
    Public Const CWBDQ_INVALID_AUTHORITY As Integer = 6007

    '<summary>
    '  CWBDQ_INVALID_QUEUE_TITLE - Invalid data queue description.
    '</summary>
    Public Const CWBDQ_INVALID_QUEUE_TITLE As Integer = 6008

    '<summary>
    '  CWBDQ_BAD_QUEUE_NAME - Name of data queue is not valid.
    '</summary>
    Public Const CWBDQ_BAD_QUEUE_NAME As Integer = 6009

    '<summary>
    '  CWBDQ_BAD_LIBRARY_NAME - Library name is not valid or was not specified.
    '</summary>
    Public Const CWBDQ_BAD_LIBRARY_NAME As Integer = 6010

    '<summary>
    '  CWBDQ_BAD_SYSTEM_NAME - Name of the system on which this data queue is located is not valid.
    '</summary>
    Public Const CWBDQ_BAD_SYSTEM_NAME As Integer = 6011

    '<summary>
    '  CWBDQ_BAD_KEY_LENGTH - Key length must be >= 0 and <= MAX_KEY_LENGTH.
    '</summary>
    Public Const CWBDQ_BAD_KEY_LENGTH As Integer = 6012

    '<summary>
    '  CWBDQ_BAD_DATA_LENGTH - Length of data is not valid.
    '</summary>
    Public Const CWBDQ_BAD_DATA_LENGTH As Integer = 6013

    '<summary>
    '  CWBDQ_INVALID_TIME - Invalid time specified.
    '</summary>
    Public Const CWBDQ_INVALID_TIME As Integer = 6014

    '<summary>
    '  CWBDQ_INVALID_SEARCH - Invalid search criteria.
    '</summary>
    Public Const CWBDQ_INVALID_SEARCH As Integer = 6015

    '<summary>
    '  CWBDQ_DATA_TRUNCATED - Only part of the information returned was placed in the data handle.
    '</summary>
    Public Const CWBDQ_DATA_TRUNCATED As Integer = 6016

    '<summary>
    '  CWBDQ_TIMED_OUT - No data found within time specified.
    '</summary>
    Public Const CWBDQ_TIMED_OUT As Integer = 6017

    '<summary>
    '  CWBDQ_REJECTED_USER_EXIT - User exit program rejected this data queue entry.
    '</summary>
    Public Const CWBDQ_REJECTED_USER_EXIT As Integer = 6018

    '<summary>
    '  CWBDQ_USER_EXIT_ERROR - User exit program returned an error; queue entry unchanged.
    '</summary>
    Public Const CWBDQ_USER_EXIT_ERROR As Integer = 6019

    '<summary>
    '  CWBDQ_LIBRARY_NOT_FOUND - Library not found.
    '</summary>
    Public Const CWBDQ_LIBRARY_NOT_FOUND As Integer = 6020

    '<summary>
    '  CWBDQ_QUEUE_NOT_FOUND - Queue not found.
    '</summary>
    Public Const CWBDQ_QUEUE_NOT_FOUND As Integer = 6021

    '<summary>
    '  CWBDQ_NO_AUTHORITY - Not authorized to operate on this Data Queue.
    '</summary>
    Public Const CWBDQ_NO_AUTHORITY As Integer = 6022

    '<summary>
    '  CWBDQ_DAMAGED_QUEUE - Data queue object is damaged.
    '</summary>
    Public Const CWBDQ_DAMAGED_QUEUE As Integer = 6023

    '<summary>
    '  CWBDQ_QUEUE_EXISTS - Queue already exists.  
    '</summary>
    Public Const CWBDQ_QUEUE_EXISTS As Integer = 6024

    '<summary>
    '  CWBDQ_INVALID_MESSAGE_LENGTH - The length of data is not valid.
    '</summary> 
    Public Const CWBDQ_INVALID_MESSAGE_LENGTH As Integer = 6025

    '<summary>
    '  CWBDQ_QUEUE_DESTROYED - The Data Queue has been destroyed.
    '</summary> 
    Public Const CWBDQ_QUEUE_DESTROYED As Integer = 6026

    '<summary>
    '  CWBDQ_NO_DATA - The Data Queue has no data in it.
    '</summary> 
    Public Const CWBDQ_NO_DATA As Integer = 6027

    '<summary>
    '  CWBDQ_CANNOT_CONVERT - Unable to convert data queue entry to system code page.
    '</summary> 
    Public Const CWBDQ_CANNOT_CONVERT As Integer = 6028

    '<summary>
    '  CWBDQ_QUEUE_SYNTAX - Syntax error in queue name.
    '</summary> 
    Public Const CWBDQ_QUEUE_SYNTAX As Integer = 6029

    '<summary>
    '  CWBDQ_LIBRARY_SYNTAX - Syntax error in library name.
    '</summary> 
    Public Const CWBDQ_LIBRARY_SYNTAX As Integer = 6030

    '<summary>
    '  CWBDQ_ADDRESS_NOT_SET - An address associated with a C parameter to a DQ API is NULL.
    '</summary> 
    Public Const CWBDQ_ADDRESS_NOT_SET As Integer = 6031

    '<summary>
    '  CWBDQ_HOST_ERROR - Unable to connect to sockets function.  Connection environment error.
    '</summary> 
    Public Const CWBDQ_HOST_ERROR As Integer = 6032

    '<summary>
    '  CWBDQ_INVALID_SYSTEM_HANDLE - The passed system handle is not valid.
    '</summary> 
    Public Const CWBDQ_INVALID_SYSTEM_HANDLE As Integer = 6033

    '<summary> 
    '  CWBDQ_UNEXPECTED_ERROR - An unexpected exception was returned by the Java code.
    '  Contact your service representative for help.
    '</summary> 
    Public Const CWBDQ_UNEXPECTED_ERROR As Integer = 6099

    '<summary>
    '          cwbDQ_AsyncRead - Function to start, or restart, an asynchronous read operation. [cwbdqasyncread.htm]
    '                int cwbDQ_AsyncRead (queueHandle int, Data int, WaitTime int, 
    '                                        *readHandle int, errorHandle int); ] </>
    'Parameters: Data Queue queue handle.(Handle to DataQueue.)                         [queueHandle]
    '            Data Queue data handle.  This is where the data retrieved  
    '               from the Data Queue will be placed.                                [Data]
    '            Wait time, in seconds or -1, wait forever.                            [WaitTime]
    '            Asynchronous read handle.                                             [*readHandle]
    '            The implicit error handle that returns error information.             [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_AsyncRead Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer,
                                    ByVal WaitTime As Integer, ByRef readHandle As Integer,
                                    ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Cancel - Function to Cancel the asynchronous read operation
    '               previously issued using cwbDQ_AsyncRead().        [cwbdqcancel.htm]
    '                int cwbDQ_Cancel (int readHandle, int errorHandle); ] </>
    'Parameters: Handle to the Data Queue asynchronous read.          [readHandle]
    '            The implicit error handle that returns error information.
    '</summary>
    Public Declare Function cwbDQ_Cancel Lib "CWBDQ" (ByVal readHandle As Integer,
                                 ByVal errorHandle As Integer) As Integer

    '<summary>
    '  cwbDQ_CheckData - Function to determine if there is data available
    '              on this asynchronous read operation.       [cwbdqcheckdata.htm]
    '                 int cwbDQ_CheckData (int readHandle, int errorHandle); ] </>
    'Parameters: Handle to the Data Queue asynchronous read.          [readHandle]
    '            The implicit error handle that returns error information.
    '</summary>
    Public Declare Function cwbDQ_CheckData Lib "CWBDQ" (ByVal readHandle As Integer,
                                    ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Clear -                                             [cwbdqclear.htm]
    '                int cwbDQ_Clear (int queueHandle, byte[] key, short keyLength,
    '                             int errorHandle); ] </>
    'Parameters: Handle to the Data Queue.(Handle to DataQueue.)      [queueHandle]
    '            Key, part of the entry to be matched, if it is part
    '               of the key.                                            [key]
    '            Length of key or 0.                                     [keyLength]
    '            The implicit error handle that returns error information.
    '</summary>         
    Public Declare Function cwbDQ_Clear Lib "CWBDQ" (ByVal queueHandle As Integer, ByRef key As Byte,
                                ByVal keyLength As Short, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Close - Function to close this Data Queue.          [cwbdqclose.htm]
    '                int cwbDQ_Close (int queueHandle);                        ] </>
    'Parameters: Handle to the Data Queue.                            [queueHandle]
    '</summary>
    Public Declare Function cwbDQ_Close Lib "CWBDQ" (ByVal queueHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Create - Function to create a Data Queue on the IBM i.    [cwbdqcreatehtm]
    '                 int cwbDQ_Create (String queue, String library, String systemName,
    '                               int queueAttributes, int errorHandle); ] </>
    'Parameters: The name of the data queue.                                [queue]
    '           The name of the library which holds the queue.             [library]
    '           The hostname or IP of IBM i.                               [systemName]
    '           Data queue attribute handle.                               [queueAttributes]
    '           The implicit error handle that returns error information.  [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_Create Lib "CWBDQ" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                                 <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String,
                                 <MarshalAs(UnmanagedType.VBByRefStr)> ByRef systemName As String,
                                 ByVal queueAttributes As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_CreateEx - Function to create a Data Queue on the IBM i.    [cwbCreateEx.htm] 
    '                 int cwbDQ_CreateEx (int sysHandle, String queue, String library,
    '                                 int queueAttributes, int errorHandle); ] </>
    'Parameters: System Handle.                                           [sysHandle]
    '           The name of the data queue.                               [queue]
    '           The name of the library which holds the queue.            [library]
    '           Data queue attribute handle.                              [queueAttributes]
    '           The implicit error handle that returns error information. [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_CreateEx Lib "CWBDQ" (ByVal sysHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                                   <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String,
                                   ByVal queueAttributes As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_CreateAttr - Function to create a Data Queue Attributes Handle.  [cwbDQCreateAttr.htm]
    '                cwbDQ_CreateAttr (void);                                              ] </>
    'Parameters: <NONE>
    '</summary>
    Public Declare Function cwbDQ_CreateAttr Lib "CWBDQ" () As Integer

    '<summary>
    '    cwbDQ_CreateData - Function to create a data handle.             [cwbDQCreateData.htm]
    '                int cwbDQ_CreateData (void);                               ] </>
    'Parameters: <NONE>
    '</summary>
    Public Declare Function cwbDQ_CreateData Lib "CWBDQ" () As Integer

    '<summary>
    '    cwbDQ_Delete - Function to delete a Data Queue from the IBM i.   [cwbDQdelete.htm]
    '                 int cwbDQ_Delete (String queue, String library, String systemName, 
    '                              int errorHandle); ] </>
    'Parameters: The name of the data queue.                                   [queue]
    '           The name of the library which holds the queue.                [library]
    '           The hostname or IP address of the IBM i.                      [systemName]
    '           The implicit error handle that returns error information.     [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_Delete Lib "CWBDQ" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                                 <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String,
                                 <MarshalAs(UnmanagedType.VBByRefStr)> ByRef systemName As String,
                                 ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_DeleteEx - Function to delete a Data Queue from the AS/400.[cwbDQDeleteEx.htm]
    '                 int cwbDQ_DeleteEx (int sysHandle, String queue, String library, 
    '                                 int errorHandle); ] </>
    'Parameters: System Handle.                                                [sysHandle]
    '           The name of the data queue.                                   [queue]
    '           The name of the library which holds the queue.                [library]
    '           The implicit error handle that returns error information.     [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_DeleteEx Lib "CWBDQ" (ByVal sysHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                                   <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_DeleteAttr - Function to delete a Data Queue Attribute Handles. [cwbDQDelAttr.htm]
    '                 int cwbDQ_DeleteAttr (int queueAttributes); ] </>
    'Parameters: Data queue attribute handle.                    [queueAttributes]
    '</summary>
    Public Declare Function cwbDQ_DeleteAttr Lib "CWBDQ" (ByVal queueAttributes As Integer) As Integer

    '<summary>
    '    cwbDQ_DeleteData - to delete a handle.                               [cwbDQDelData.htm]
    '                 int cwbDQ_DeleteData (int data); ] </>
    'Parameters: Data Queue data handle.   [Data]
    '</summary>
    Public Declare Function cwbDQ_DeleteData Lib "CWBDQ" (ByVal Data As Integer) As Integer

    '<summary>
    '  cwbDQ_GetAuthority - Function to retrieve the level of authority to
    '                   the specified Data Queue.                 [cwbDQgetauth.htm]
    '                 int cwbDQ_GetAuthority (int queueAttributes, *authority short); ] </>
    'Parameters:  Data queue attribute Handle.                          [queueAttributes]
    '             The value to retrieve.
    '                    1 - CWBDQ_EXCLUDE Do not allow anyone access.
    '                    2 - CWBDQ_CHANGE  Change the Data Queue.
    '                    3 - CWBDQ_USE     Use this Data Queue.
    '                    4 - CWBDQ_LIBCRTAUT Use the CRTAUT of the library.     [authority]
    '</summary>
    Public Declare Function cwbDQ_GetAuthority Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                       ByRef authority As Short) As Integer

    '<summary>
    '    cwbDQ_GetConvert -                                     [cwbDQgetconvert.htm]
    '                int cwbDQ_GetConvert (int Data, *convert int); ] </>
    'Parameters: Data Queue data handle.                    [Data]
    '             Value to retrieve.                        [*convert]
    '</summary>
    Public Declare Function cwbDQ_GetConvert Lib "CWBDQ" (ByVal Data As Integer, ByRef convert As Integer) As Integer

    '<summary>
    '    cwbDQ_GetData - Function to retrieve the data.             [cwbdqgetdata.htm]
    '                 int cwbDQ_GetData (int Data, *DataBuffer String); ] </>
    'Parameters: Data Queue data handle.                                   [Data]
    '             The string now holds the returned data.                  [*DataBuffer]     
    '</summary>
    Public Declare Function cwbDQ_GetData Lib "CWBDQ" (ByVal Data As Integer,
                                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef DataBuffer As String) As Integer

    '<summary>
    '    cwbDQ_GetDataB - Function to retrieve the data into a byte buffer.  [cwbdqgetdata.htm]
    '                 int cwbDQ_GetData (int Data, *DataBuffer byte); ] </>
    'Parameters: Data Queue data handle.                              [Data]
    '             The byte array now holds the returned data.            [*DataBuffer]
    '</summary>
    Public Declare Function cwbDQ_GetDataB Lib "CWBDQ" Alias "cwbDQ_GetData" (ByVal Data As Integer, ByRef DataBuffer As Byte) As Integer

    '<summary>
    '    cwbDQ_GetDataAddr -                                     [cwbdqgetdataaddr.htm]
    '                 int cwbDQ_GetDataAddr (int Data, int* DataAddress); ] </>
    'Parameters: Data Queue data handle.                                [Data]
    '             Depending upon the language,                          [*DataBuffer]    
    '</summary>
    Public Declare Function cwbDQ_GetDataAddr Lib "CWBDQ" (ByVal Data As Integer, ByRef DataBuffer As Integer) As Integer

    '<summary>
    '  cwbDQ_GetDataLen - Function to retrieve the length of the data.    [cwbDQgetdatalen.htm]
    '                 int cwbDQ_GetDataLen (int Data, *dataLength int); ] </>
    'Parameters: Data Queue data handle.                                     [Data]
    '             Length of data.                                           [*dataLength]
    '</summary>
    Public Declare Function cwbDQ_GetDataLen Lib "CWBDQ" (ByVal Data As Integer, ByRef dataLength As Integer) As Integer

    '<summary>
    '  cwbDQ_GetDesc - Function to retrieve the description of the
    '              data queue.                              [cwbdqGetDesc.htm]
    '                int cwbDQ_GetDesc (int queueAttributes, byte[] Description); ] </>
    'Parameters: Data Queue attributes handle.                         [queueAttributes]
    '           An array of bytes that holds the description.       [Description]
    '</summary>
    Public Declare Function cwbDQ_GetDesc Lib "CWBDQ" (ByVal queueAttributes As Integer, ByRef Description As Byte) As Integer

    '<summary>
    '  cwbDQ_GetForceToStorage - Gets a flag to determine whether contents of        [cwbDQGetForce.htm]
    '                        the Data Queue will be forced to storage specified.
    '                   int cwbDQ_GetForceToStorage (int queueAttributes, int* forceToStorage);] </>
    'Parameters: Data Queue attributes handle.                         [queueAttributes]
    '            Gets a flag to determine whether contents of
    '               the Data Queue will be forced storage specified. [*forceToStorage]
    '                   0 - Queue will not be forced to storage.
    '                   1 - Queue will be forced to storage.
    '</summary>
    Public Declare Function cwbDQ_GetForceToStorage Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                            ByRef forceToStorage As Integer) As Integer

    '<summary>
    '  cwbDQ_GetKey - Function to get the key of this data queue      [cwbdqgetkey.htm]
    '                entry.                                      [int cwbDQ_GetKey (int Data, *Key byte); ] </>
    'Parameters: Data Queue data handle.                     [Data]
    '           Key of the data queue.                       [*Key]
    '</summary>
    Public Declare Function cwbDQ_GetKey Lib "CWBDQ" (ByVal Data As Integer, ByRef key As Byte) As Integer

    '<summary>
    '  cwbDQ_GetKeyLen - Function to retrieve the length of the key.      [cwbDQgetkeylen.htm]
    '                 int cwbDQ_GetKeyLen (int Data, *keyLength short); ] </>
    'Parameters: Data Queue data handle.                                 [Data]
    '           Length of key.                                           [*keyLength]
    '</summary>
    Public Declare Function cwbDQ_GetKeyLen Lib "CWBDQ" (ByVal Data As Integer, ByRef keyLength As Short) As Integer

    '<summary>
    '  cwbDQ_GetKeySize - Function to retrieve the key size value from the   [cwbDQgetkeysize.htm]
    '                 Data Queue attributes handle.
    '                    int cwbDQ_GetKeySize (int queueAttributes, *keySize short); ] </>
    'Parameters: Data Queue attributes handle.                         [queueAttributes]
    '           Key size.                                              [*keySize]
    '</summary>
    Public Declare Function cwbDQ_GetKeySize Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                     ByRef keySize As Short) As Integer

    '<summary>
    '  cwbDQ_GetLibName - Function to retrieve the Data Queue library.  [cwbdqgetlib.htm]
    '                 int cwbDQ_GetLibName (int queueHandle, *libName byte ); ] </>
    'Parameters: Data Queue queue handle.                              [queueHandle]
    '           Library name.                                          [*libName]
    '</summary>
    Public Declare Function cwbDQ_GetLibName Lib "CWBDQ" (ByVal queueHandle As Integer, ByRef libName As Byte) As Integer

    '<summary>
    '  cwbDQ_GetLibNameS - Function to retrieve the Data Queue library.      [cwbdqgetlib.htm]
    '                 int cwbDQ_GetLibName (int queueHandle, *libName String ); ] </>
    'Parameters: Data Queue queue handle.                                  [queueHandle]
    '           Library name.                                              [*libName]
    '</summary>
    Public Declare Function cwbDQ_GetLibNameS Lib "CWBDQ" Alias "cwbDQ_GetLibName" (ByVal queueHandle As Integer,
                                      <MarshalAs(UnmanagedType.VBByRefStr)> ByRef libName As String) As Integer

    '<summary>
    '  cwbDQ_GetMaxRecLen - Function to retrieve the maximum record length. [cwbDQgetmaxreclen.htm]
    '                 int cwbDQ_GetMaxRecLen (int queueAttributes, *maxRecordLength int); ] </>
    'Parameters: Data Queue attributes handle.  [queueAttributes]
    '           Maximum record length.          [*maxRecordLength]
    '</summary>
    Public Declare Function cwbDQ_GetMaxRecLen Lib "CWBDQ" (ByVal queueAttributes As Integer, ByRef maxRecordLength As Integer) As Integer

    '<summary>
    '    cwbDQ_GetOrder -                                              [cwbdqgetord.htm]
    '                int cwbDQ_GetOrder (int queueAttributes, *order short); ] </>
    'Parameters:  Data Queue attributes handle.                             [queueAttributes]
    '            Retrieves the one of the queue orders.                   [*order]
    '                 0 - CWBDQ_SEQ_LIFO Entries are accessed Last In First Out.
    '                 1 - CWBDQ_SEQ_FIFO Entries are accessed First In First Out.
    '                 2 - CWBDQ_SEQ_KEYED Entries are accessed by key.
    '</summary>
    Public Declare Function cwbDQ_GetOrder Lib "CWBDQ" (ByVal queueAttributes As Integer, ByRef order As Short) As Integer

    '<summary>
    '  cwbDQ_GetQueueAttr - Function to retrieve the attributes of this Data     [cwbdqgetattr.htm]
    '                   Queue.
    '                 int cwbDQ_GetQueueAttr (int queueHandle, int queueAttributes, int errorHandle); ] </>
    '  Parameters: Data Queue queue handle.                                [queueHandle]
    '            Data Queue attribute handle filled in by DCQ Server.      [queueAttributes]
    '            Implicit error handle.                                    [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_GetQueueAttr Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal queueAttributes As Integer,
                                       ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_GetQueueName -                                         [cwbdqgetqn.htm]
    '                int cwbDQ_GetQueueName (int queueHandle, byte[] queueName); ] </>
    'Parameters: Data Queue queue handle.                               [queueHandle]
    '            Queue name.                                            [queueName]
    '</summary>
    Public Declare Function cwbDQ_GetQueueName Lib "CWBDQ" (ByVal queueHandle As Integer, ByRef queueName As Byte) As Integer

    '<summary>
    '   cwbDQ_GetRetDataLen - Function to retrieve the length of the data      [cwbDQgtretdtln.htm]
    '                  set.
    '                 int cwbDQ_GetRetDataLen (int Data, int* retDataLength); ] </>
    'Parameters: Data Queue data handle.                                    [Data]
    '           Length of returned data.                                    [*retDataLength]
    '</summary>
    Public Declare Function cwbDQ_GetRetDataLen Lib "CWBDQ" (ByVal Data As Integer,
                                        ByRef retDataLength As Integer) As Integer

    '<summary>
    '    cwbDQ_GetRetKey - Function to get the returned key.              [cwbdqgetkeyr.htm]
    '                 int cwbDQ_GetRetKey (int Data, byte* key); ] </>
    'Parameters: Data Queue data handle.                               [Data]
    '           key of the data queue.                               [*key]
    '</summary>
    Public Declare Function cwbDQ_GetRetKey Lib "CWBDQ" (ByVal Data As Integer,
                                    ByRef key As Byte) As Integer

    '<summary>
    '  cwbDQ_GetRetKeyLen - Function to retrieve the length of the      [cwbDQgtretkyln.htm]
    '                 returned key.
    '                 int cwbDQ_GetRetKeyLen (int Data, *retKeyLength short); ] </>
    'Parameters: Data Queue data handle.                                 [Data]
    '           Length of the returned key.                              [*retKeyLength]
    '</summary>
    Public Declare Function cwbDQ_GetRetKeyLen Lib "CWBDQ" (ByVal Data As Integer,
                                       ByRef retKeyLength As Short) As Integer

    '<summary>
    '  cwbDQ_GetSearchOrder - Function to retrieve the search order.       [cwbDQgetsearchorder.htm]
    '                 int cwbDQ_GetSearchOrder (int Data, *searchOrder short); ] </>
    'Parameters: Data Queue data handle.     [Data]
    '            Search order.                [*searchOrder]
    '</summary>
    Public Declare Function cwbDQ_GetSearchOrder Lib "CWBDQ" (ByVal Data As Integer,
                                         ByRef searchOrder As Short) As Integer

    '<summary>
    '  cwbDQ_GetSenderID - Function to retrieve the sender ID flag.    [cwbDQgetsndrid.htm]
    '                 int cwbDQ_GetSenderID (int queueAttributes, *senderID int); ] </>
    'Parameters: Data Queue attributes handle.  [queueAttributes]
    '           Sender ID flag.                 [*senderID]
    '</summary>
    Public Declare Function cwbDQ_GetSenderID Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                      ByRef senderID As Integer) As Integer

    '<summary>
    '  cwbDQ_GetSenderInfo - Function to retrieve the information         [cwbdqgetsndrinf.htm]
    '                about the sender of this data queue entry.
    '                  int cwbDQ_GetSenderInfo (int Data, byte[] senderInfo); ] </>
    'Parameters: Data Queue data handle.                                 [Data]
    '            Information about the sender.                           [senderInfo]
    '</summary>
    Public Declare Function cwbDQ_GetSenderInfo Lib "CWBDQ" (ByVal Data As Integer,
                                        ByRef senderInfo As Byte) As Integer

    '<summary>
    '    cwbDQ_GetSysName -                                        [cwbdqgetsys.htm]
    '                int cwbDQ_GetSysName (int queueHandle, byte[] systemName); ] </>
    'Parameters: Data Queue queue handle.                              [queueHandle]
    '            System name.                                          [systemName]
    '</summary>
    Public Declare Function cwbDQ_GetSysName Lib "CWBDQ" (ByVal queueHandle As Integer,
                                     ByRef systemName As Byte) As Integer

    '<summary>
    '    cwbDQ_Open - Function to open this data queue.             [cwbDQopen.htm]
    '                 int cwbDQ_Open (String queue, String library, String systemName,
    '                             int queueHandle, int errorHandle); ] </>
    'Parameters: The name of the data queue.                           [queue]
    '           The name of the library.                           [library]
    '           The hostname or IP address of the IBM i.           [systemName]
    '           Data Queue queue handle.  This handle represents   [queueHandle]
    '           this Data Queue after it is opened for processing.
    '           The implicit error handle that returns error info. [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_Open Lib "CWBDQ" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                               <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String,
                               <MarshalAs(UnmanagedType.VBByRefStr)> ByRef systemName As String,
                               ByRef queueHandle As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_OpenEx - Function to open this data queue.        [cwbDQOpenEx.htm]
    '                 int cwbDQ_OpenEx (int sysHandle, String queue, String library,
    '                               int queueHandle, int errorHandle); ] </>
    'Parameters: System Handle.                                      [sysHandle]
    '           The name of the data queue.                            [queue]
    '           The name of the library.                               [library]
    '           Data Queue queue handle.  This handle represents       [queueHandle]
    '           this Data Queue after it is opened for processing.
    '           The implicit error handle that returns error info.     [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_OpenEx Lib "CWBDQ" (ByVal sysHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef queue As String,
                                 <MarshalAs(UnmanagedType.VBByRefStr)> ByRef library As String,
                                 ByRef queueHandle As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Peek - Function to peek on the Data Queue, but not remove the      [cwbdqpeek.htm]
    '             entry from the Data Queue.
    '                 int cwbDQ_Peek (int queueHandle, int Data, int WaitTime, int errorHandle); ] </>
    'Parameters: Data Queue queue handle.                                     [queueHandle]
    '           Data Queue data handle.                                       [Data]
    '           Wait time, in seconds or -1, wait forever.                    [WaitTime]
    '           The implicit error handle that returns error information.     [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_Peek Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer,
                               ByVal WaitTime As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '    cwbDQ_Read - Function to read information from the Data Queue.          [cwbDQread.htm]
    '                 int cwbDQ_Read (int queueHandle, int Data, int WaitTime, int errorHandle); ] </>
    'Parameters: Data Queue queue handle.                                    [queueHandle]
    '           Data Queue data handle.                                      [Data]
    '           Wait time, in seconds or -1, wait forever.                   [WaitTime]
    '           The implicit error handle that returns error information.    [errorHandle]
    '</summary>
    Public Declare Function cwbDQ_Read Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer,
                               ByVal WaitTime As Integer, ByVal errorHandle As Integer) As Integer

    '<summary>
    '  cwbDQ_SetAuthority - Function to set the level of authority to the       [cwbDQsetauth.htm]
    '                  specified Data Queue.
    '                 int cwbDQ_SetAuthority (int queueAttributes, short authority); ] </>
    'Parameters:  Data Queue attributes handle.                              [queueAttributes]
    '            The value to set.                                         [authority]
    '                    1 - CWBDQ_EXCLUDE Do not allow anyone access.
    '                    2 - CWBDQ_CHANGE Change the Data Queue.
    '                    3 - CWBDQ_USE Use this Data Queue.
    '                    4 - CWBDQ_LIBCRTAUT Use the CRTAUT of the library.
    '</summary>
    Public Declare Function cwbDQ_SetAuthority Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                       ByVal authority As Short) As Integer

    '<summary>
    '  cwbDQ_SetConvert - Function to Set convert.                        [cwbDQsetconvert.htm]
    '                 int cwbDQ_SetConvert (int Data, int convert); ] </>
    'Parameters: Data Queue data handle.  [Data]
    '            Value to set.             [convert]
    '</summary>
    Public Declare Function cwbDQ_SetConvert Lib "CWBDQ" (ByVal Data As Integer, ByVal convert As Integer) As Integer

    '<summary>
    '    cwbDQ_SetData - Function to set data.                         [cwbdqsetdata.htm]
    '                int cwbDQ_SetData (int Data, *DataBuffer String, int dataLength); ] </>
    'Parameters: Data Queue data handle.                              [Data]
    '            Data.                                                [*DataBuffer]
    '            Length of data.                                      [dataLength]
    '</summary>
    Public Declare Function cwbDQ_SetData Lib "CWBDQ" (ByVal Data As Integer,
                                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef DataBuffer As String,
                                  ByVal dataLength As Integer) As Integer

    '<summary>
    '    cwbDQ_SetDataB - Function to set data from a byte buffer.     [cwbdqsetdata.htm]
    '                 int cwbDQ_SetData (int Data, *DataBuffer byte, int dataLength); ] </>
    'Parameters: Data Queue data handle.                              [Data]
    '            Data.                                                [*DataBuffer]
    '            Length of data.                                      [dataLength]
    '</summary>
    Public Declare Function cwbDQ_SetDataB Lib "CWBDQ" Alias "cwbDQ_SetData" (ByVal Data As Integer, ByRef DataBuffer As Byte,
                                  ByVal dataLength As Integer) As Integer

    '<summary>
    '  cwbDQ_SetDataAddr - Function to set data.                     [cwbdqsetdata.htm]
    '                int cwbDQ_SetDataAddr (int Data, byte[] DataBuffer, int dataLength); ] </>
    'Parameters: Data Queue data handle.                              [Data]
    '            Data.                                                [*DataBuffer]
    '            Length of data.                                      [dataLength]
    '</summary>
    Public Declare Function cwbDQ_SetDataAddr Lib "CWBDQ" (ByVal Data As Integer, ByRef DataBuffer As Byte,
                                      ByVal dataLength As Integer) As Integer

    '<summary>
    ' To set a String.                                         
    '       int cwbDQ_SetDataAddr (int Data, [string DataBuffer, ByVal dataLength As Integer) As Integer
    ' For C / C++ programmers, prototype is -
    '    int   cwbDQ_SetDataAddr (int Data, void* DataBuffer, int dataLength); ] </>
    'Parameters: Data Queue data handle.                             
    '            Data.                                            [*DataBuffer]
    '            Length of data.                                  [dataLength]
    '</summary> 
    Public Declare Function cwbDQ_SetDataAddrS Lib "CWBDQ" Alias "cwbDQ_SetDataAddr" (ByVal Data As Integer,
                                       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef DataBuffer As String,
                                       ByVal dataLength As Integer) As Integer

    '<summary>
    '    cwbDQ_SetDesc - Function to set the description of the Data      [cwbdqsetdesc.htm]
    '                 Queue.
    '                 int cwbDQ_SetDesc (int queueAttributes, *Description String); ] </>
    'Parameters: Data Queue attributes handle.                          [queueAttributes]
    '           Data Queue description.                                 [*Description]
    '</summary>
    Public Declare Function cwbDQ_SetDesc Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Description As String) As Integer

    '<summary>
    '  cwbDQ_SetForceToStorage - Sets a flag to determine whether contents  [cwbDQSetForce.htm]
    '                       of the Data Queue will be forced to storage specified.
    '               int cwbDQ_SetForceToStorage (int queueAttributes, int forceToStorage);] </>
    ' Parameters: Data queue attributes handle.                           [queueAttributes]
    '              Flag to determine whether contents of the 
    '                 Data Queue will be forced storage.                  [forceToStorage]
    '</summary>
    Public Declare Function cwbDQ_SetForceToStorage Lib "CWBDQ" (ByVal queueAttributes As Integer, ByVal forceToStorage As Integer) As Integer

    '<summary>
    '    cwbDQ_SetKey - Function to set the key of this data queue       [cwbdqsetkey.htm]
    '                 entry.
    '                 int cwbDQ_SetKey (int Data, *Key byte, short keyLength); ] </>
    'Parameters: Data Queue data handle.                                 [Data]
    '           Key, part of the entry to be matched.                    [*Key]
    '           Length of key or 0.                                      [keyLength]
    '</summary>
    Public Declare Function cwbDQ_SetKey Lib "CWBDQ" (ByVal Data As Integer, ByRef key As Byte,
                                 ByVal keyLength As Short) As Integer

    '<summary>
    '    cwbDQ_SetKeyS - Function to set the key of this data queue     [cwbdqsetkey.htm]
    '                 entry.
    '                 int cwbDQ_SetKey (int Data, *Key String, short keyLength); ] </>
    ' Parameters: Data Queue data handle.                                [Data]
    '            Key, part of the entry to be matched.                   [*Key]
    '            Length of key or 0.                                     [keyLength]
    '</summary>
    Public Declare Function cwbDQ_SetKeyS Lib "CWBDQ" Alias "cwbDQ_SetKey" (ByVal Data As Integer,
                                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef key As String,
                                  ByVal keyLength As Short) As Integer

    '<summary>
    '  cwbDQ_SetKeySize - Function to set the key size value in this        [cwbDQsetkeysize.htm]
    '                 Data Queue attributes handle.
    '                 int cwbDQ_SetKeySize (int queueAttributes, short keySize); ] </>
    'Parameters: Data Queue attributes handle.                       [queueAttributes]
    '           Key size.                                            [keySize]
    '</summary>
    Public Declare Function cwbDQ_SetKeySize Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                     ByVal keySize As Short) As Integer

    '<summary>
    '  cwbDQ_SetMaxRecLen - Function to set the maximum record length.     [cwbDQsetmaxreclen.htm]
    '                 int cwbDQ_SetMaxRecLen (int queueAttributes, int maxRecordLength); ] </>
    '  Parameters: Data Queue attributes handle.                 [queueAttributes]
    '              Maximum record length.                        [maxRecordLength]
    '</summary>
    Public Declare Function cwbDQ_SetMaxRecLen Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                       ByVal maxRecordLength As Integer) As Integer

    '<summary>
    '    cwbDQ_SetOrder - Function to set the order to access entries for    [cwbdqsetord.htm]
    '                 this Data Queue.
    '                 int cwbDQ_SetOrder (int queueAttributes, short order); ] </>
    'Parameters:  Data Queue attributes handle.                          [queueAttributes]
    '             Retrievals.                                            [order]
    '                 0 - CWBDQ_SEQ_LIFO Entries are accessed Last In First Out.
    '                 1 - CWBDQ_SEQ_FIFO Entries are accessed First In First Out.
    '                 2 - CWBDQ_SEQ_KEYED Entries are accessed by key.
    '</summary>
    Public Declare Function cwbDQ_SetOrder Lib "CWBDQ" (ByVal queueAttributes As Integer, ByVal order As Short) As Integer

    '<summary>
    '  cwbDQ_SetSearchOrder - Function to set the search order.             [cwbDQsetsearchorder.htm]
    '                 int cwbDQ_SetSearchOrder (int Data, short searchOrder); ] </>
    'Parameters: Data Queue data handle.                                 [Data]
    '            Search order.                                           [searchOrder]
    '</summary>
    Public Declare Function cwbDQ_SetSearchOrder Lib "CWBDQ" (ByVal Data As Integer,
                                          ByVal searchOrder As Short) As Integer

    '<summary>
    '  cwbDQ_SetSenderID - Function to set the sender ID flag.         [cwbdqsetsnrid.htm]
    '                 int cwbDQ_SetSenderID (int queueAttributes, int senderID); ] </>
    'Parameters: Data Queue attributes handle.                           [queueAttributes]
    '            Sender ID flag.                                         [senderID]
    '</summary>
    Public Declare Function cwbDQ_SetSenderID Lib "CWBDQ" (ByVal queueAttributes As Integer,
                                      ByVal senderID As Integer) As Integer

    '<summary>
    '   cwbDQ_StartSystem - Function to start an Data Queue system.          [cwbStartSystem.htm]
    '                 int cwbDQ_StartSystem (*systemName String, *systemHandle int, int errorHandle); ] </>
    ' Parameters:  Name of the system.                                     [systemName]
    '             System Handle.                                          [systemHandle]
    '             The implicit error handle that returns error            [errorHandle]
    '                    information.
    ' </summary>
    Public Declare Function cwbDQ_StartSystem Lib "CWBDQ" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef systemName As String, ByRef systemHandle As Integer,
                                      ByVal errorHandle As Integer) As Integer

    '<summary>
    '   cwbDQ_StopSystem - Function to stop a Data Queue system.               [cwbStoptSystem.htm]
    '                 int cwbDQ_StopSystem (int systemHandle); ] </>
    ' Parameters: System Handle.                                              [systemHandle]
    '</summary>
    Public Declare Function cwbDQ_StopSystem Lib "CWBDQ" (ByVal systemHandle As Integer) As Integer

    '<summary>
    '   cwbDQ_Write - Function to write information to a Data Queue.      [cwbdqwrite.htm]
    '                 int cwbDQ_Write (int queueHandle, int Data, int commit, 
    '                               int errorHandle); ] </>
    'Parameters:  Data Queue queue handle.                              [queueHandle]
    '             Data Queue data handle.                           [Data]
    '             Commit control boolean, unused.                   [commit]
    '             The implicit error handle that returns error      [errorHandle]
    '                 information.
    '</summary>
    Public Declare Function cwbDQ_Write Lib "CWBDQ" (ByVal queueHandle As Integer, ByVal Data As Integer,
                                ByVal commit As Integer, ByVal errorHandle As Integer) As Integer


End Module
