Option Strict Off
Option Explicit On

''' <summary>
''' Holds only constants and native entry points, no state. As a Module, its members are reachable
''' without a qualifier wherever SEQUEL.Data is in scope. None of the Declare statements names a
''' character set, so VB marshals their String arguments as ANSI text.
''' </summary>
Module Communication
	
	' constants used for call to cwbCO_SetDebug
	' indicate the level of debugging to do
	Public Const CWB_FALSE As Short = 0
	''' <summary>
	''' CWB_FALSE is the same number as CWB_OK, so a 0 result alone does not say which meaning
	''' applies.
	''' </summary>
	Public Const CWB_TRUE As Short = 1
	
	' Return codes
	
	' -- OK   --
	Public Const CWB_OK As Short = 0
	
	' -- ERROR CODE BELOW 4000 ARE STANDARD WIN32 ERROR CODE --
	Public Const CWB_INVALID_FUNCTION As Short = 1
	''' <summary>
	''' The numbers skip values, so test against the named constants rather than a range.
	''' </summary>
	Public Const CWB_FILE_NOT_FOUND As Short = 2
	Public Const CWB_PATH_NOT_FOUND As Short = 3
	Public Const CWB_TOO_MANY_OPEN_FILES As Short = 4
	Public Const CWB_ACCESS_DENIED As Short = 5
	Public Const CWB_INVALID_HANDLE As Short = 6
	Public Const CWB_NOT_ENOUGH_MEMORY As Short = 8
	Public Const CWB_INVALID_DRIVE As Short = 15
	Public Const CWB_NO_MORE_FILES As Short = 18
	Public Const CWB_DRIVE_NOT_READY As Short = 21
	Public Const CWB_GENERAL_FAILURE As Short = 31
	Public Const CWB_SHARING_VIOLATION As Short = 32
	Public Const CWB_LOCK_VIOLATION As Short = 33
	Public Const CWB_END_OF_FILE As Short = 38
	Public Const CWB_NOT_SUPPORTED As Short = 50
	Public Const CWB_BAD_NETWORK_PATH As Short = 53
	Public Const CWB_NETWORK_BUSY As Short = 54
	Public Const CWB_DEVICE_NOT_EXIST As Short = 55
	Public Const CWB_UNEXPECTED_NETWORK_ERROR As Short = 59
	Public Const CWB_NETWORK_ACCESS_DENIED As Short = 65
	Public Const CWB_FILE_EXISTS As Short = 80
	Public Const CWB_ALREADY_ASSIGNED As Short = 85
	Public Const CWB_INVALID_PARAMETER As Short = 87
	Public Const CWB_NETWORK_WRITE_FAULT As Short = 88
	Public Const CWB_OPEN_FAILED As Short = 110
	''' <summary>
	''' The name calls document a needed argument for buffer overflow. When one of them returns this
	''' code, needed holds the length required: grow the buffer to that size and call again.
	''' </summary>
	Public Const CWB_BUFFER_OVERFLOW As Short = 111
	Public Const CWB_DISK_FULL As Short = 112
	Public Const CWB_PROTECTION_VIOLATION As Short = 115
	Public Const CWB_INVALID_LEVEL As Short = 124
	Public Const CWB_BUSY_DRIVE As Short = 142
	Public Const CWB_INVALID_FSD_NAME As Short = 252
	Public Const CWB_INVALID_PATH As Short = 253
	
	' -- ERROR CODES STARTING AT 4000 ARE CA SPECIFIC CODES --
	Public Const CWB_START As Short = 4000
	''' <summary>
	''' Codes 4000 through 5999 form the product range. CWB_USER_CANCELLED_COMMAND shares the value
	''' 4000 with CWB_START, so a test such as rc &gt;= CWB_START also catches a user cancel. Check
	''' for the cancel code before treating anything in the range as a failure.
	''' </summary>
	Public Const CWB_LAST As Short = 5999
	
	' If the user takes the [Cancel] button from a cwbCO_IsSystemConnected command,
	' then we should prevent a retry with a message like this:
	Public Const CWB_USER_CANCELLED_COMMAND As Short = 4000
	' A cwbCO_* command set returns this code when
	' it reports an improper environment setup
	Public Const CWB_CONFIG_ERROR As Integer = 4001
	' If an ACS component's runtime environment was not setup,
	' then that component will return this code when used.
	Public Const CWB_LICENSE_ERROR As Integer = 4002
	''' <summary>
	''' From 4001 onward the codes are Integer, while 4000 and below are Short. Every function here
	''' returns Integer and a Short widens without loss, so equality tests against either kind
	''' behave the same.
	''' </summary>
	Public Const CWB_PROD_OR_COMP_NOT_SET As Integer = 4003
	Public Const CWB_SECURITY_ERROR As Integer = 4004
	Public Const CWB_GLOBAL_CFG_FAILED As Integer = 4005
	Public Const CWB_PROD_RETRIEVE_FAILED As Integer = 4006
	Public Const CWB_COMP_RETRIEVE_FAILED As Integer = 4007
	Public Const CWB_COMP_CFG_FAILED As Integer = 4008
	Public Const CWB_COMP_FIX_LEVEL_UPDATE_FAILED As Integer = 4009
	Public Const CWB_INVALID_API_HANDLE As Integer = 4010
	Public Const CWB_INVALID_API_PARAMETER As Integer = 4011
	Public Const CWB_HOST_NOT_FOUND As Integer = 4012
	Public Const CWB_NOT_COMPATIBLE As Integer = 4013
	Public Const CWB_INVALID_POINTER As Integer = 4014
	Public Const CWB_SERVER_PROGRAM_NOT_FOUND As Integer = 4015
	Public Const CWB_API_ERROR As Integer = 4016
	Public Const CWB_CA_NOT_STARTED As Integer = 4017
	Public Const CWB_FILE_IO_ERROR As Integer = 4018
	Public Const CWB_COMMUNICATIONS_ERROR As Integer = 4019
	Public Const CWB_RUNTIME_CONSTRUCTOR_FAILED As Integer = 4020
	Public Const CWB_DIAGNOSTIC As Integer = 4021
	Public Const CWB_COMM_VERSION_ERROR As Integer = 4022
	Public Const CWB_NO_VIEWER As Integer = 4023
	Public Const CWB_MODULE_NOT_LOADABLE As Integer = 4024
	Public Const CWB_ALREADY_SETUP As Integer = 4025
	' A win32 app could spawn a child process using Win32 API CreateProcess().
	Public Const CWB_CANNOT_START_PROCESS As Integer = 4026
	
	''' <summary>
	''' Codes 6000 to 6099 belong to the connection calls. 6100 upward is reserved, so a return
	''' there matches none of the names in this module.
	''' </summary>
	Public Const CWBCO_START As Integer = 6000
	Public Const CWBCO_END_OF_LIST As Integer = 6001
	Public Const CWBCO_DEFAULT_SYSTEM_NOT_DEFINED As Integer = 6002
	Public Const CWBCO_DEFAULT_SYSTEM_NOT_CONFIGURED As Integer = 6003
	Public Const CWBCO_SYSTEM_NOT_CONNECTED As Integer = 6004
	Public Const CWBCO_SYSTEM_NOT_CONFIGURED As Integer = 6005
	Public Const CWBCO_NO_USER_ID As Integer = 6006
	Public Const CWBCO_INTERNAL_ERROR As Integer = 6007
	Public Const CWBCO_NO_SUCH_ENVIRONMENT As Integer = 6008
	' Return Codes reserved for future releases of Client Access
	Public Const CWBCO_RESERVED_START As Integer = 6100
	
	'-- User ID Constants --
	'-- DEFAULT = use the default user 'id' associated with the logged on user.
	'-- CURRENT = ask the OS for the current logon 'id' -- may or may not actually
	'--           be the user's AS400 user id.
	Public Const CWBCO_DEFAULT_USER_ID As Short = 0
	Public Const CWBCO_CURRENT_USER_ID As Short = 1
	
	' For cwbCO_Connect & cwbCO_Disconnect
	Public Const CWBCO_SERVICE_CENTRAL As Short = 1
	Public Const CWBCO_SERVICE_NETFILE As Short = 2
	Public Const CWBCO_SERVICE_NETPRINT As Short = 3
	Public Const CWBCO_SERVICE_DATABASE As Short = 4
	Public Const CWBCO_SERVICE_ODBC As Short = 5
	Public Const CWBCO_SERVICE_DATAQUEUES As Short = 6
	Public Const CWBCO_SERVICE_REMOTECMD As Short = 7
	Public Const CWBCO_SERVICE_SECURITY As Short = 8
	Public Const CWBCO_SERVICE_DDM As Short = 9
	Public Const CWBCO_SERVICE_MAPI As Short = 10
	Public Const CWBCO_SERVICE_USF As Short = 11
	Public Const CWBCO_SERVICE_WEB_ADMIN As Short = 12
	Public Const CWBCO_SERVICE_TELNET As Short = 13
	Public Const CWBCO_SERVICE_MGMT_CENTRAL As Short = 14
	''' <summary>
	''' ANY (100) and ALL (101) sit apart from the single services 1 through 14. Code that loops or
	''' range-checks over individual services must not step into them.
	''' </summary>
	Public Const CWBCO_SERVICE_ANY As Short = 100
	Public Const CWBCO_SERVICE_ALL As Short = 101
	
	' PromptMode values for cwbCO_SetPromptMode & cwbCO_GetPromptMode
	Public Const CWBCO_PROMPT_IF_NECESSARY As Short = 0
	Public Const CWBCO_PROMPT_ALWAYS As Short = 1
	Public Const CWBCO_PROMPT_NEVER As Short = 2
	''' <summary>
	''' Each DEFAULT in these setting groups equals that group's 0 value. Here that is
	''' prompt-if-necessary; in the groups below it is validate-if-necessary, default-user-not-set,
	''' IP lookup always, port lookup from the server, may make persistent, and no secure sockets.
	''' </summary>
	Public Const CWBCO_PROMPT_DEFAULT As Short = 0
	
	' CheckConnectivity values for cwbCO_SetConnectOptions & cwbCO_GetConnectOptions
	Public Const CWBCO_VALIDATE_IF_NECESSARY As Short = 0
	Public Const CWBCO_VALIDATE_ALWAYS As Short = 1
	Public Const CWBCO_VALIDATE_DEFAULT As Short = 0
	
	' DefaultUserMode values for cwbCO_SetDefaultUserMode & cwbCO_GetDefaultUserMode
	Public Const CWBCO_DEFAULT_USER_MODE_NOT_SET As Short = 0
	Public Const CWBCO_DEFAULT_USER_USE As Short = 1
	Public Const CWBCO_DEFAULT_USER_IGNORE As Short = 2
	Public Const CWBCO_DEFAULT_USER_USEWINLOGON As Short = 3
	Public Const CWBCO_DEFAULT_USER_USE_KERBEROS As Short = 4
	''' <summary>
	''' DEFAULT shares 0 with NOT_SET, so a mode read back as 0 cannot tell "never set" from "left
	''' at default".
	''' </summary>
	Public Const CWBCO_DEFAULT_USER_DEFAULT As Short = 0
	
	' IPAddrLookup values for cwbCO_SetIPAddrLookup & cwbCO_GetIPAddrLookup
	Public Const CWBCO_IPADDR_LOOKUP_ALWAYS As Short = 0
	''' <summary>
	''' These are codes, not durations: 1HOUR is 1 and 1DAY is 2. AFTER_STARTUP (5) comes after
	''' NEVER (4), so the numbers do not order lookups by frequency and should not be compared with
	''' &lt; or &gt;.
	''' </summary>
	Public Const CWBCO_IPADDR_LOOKUP_1HOUR As Short = 1
	Public Const CWBCO_IPADDR_LOOKUP_1DAY As Short = 2
	Public Const CWBCO_IPADDR_LOOKUP_1WEEK As Short = 3
	Public Const CWBCO_IPADDR_LOOKUP_NEVER As Short = 4
	Public Const CWBCO_IPADDR_LOOKUP_AFTER_STARTUP As Short = 5
	Public Const CWBCO_IPADDR_LOOKUP_DEFAULT As Short = 0
	
	' PortLookup values for cwbCO_SetPortLookup & cwbCO_GetPortLookup
	Public Const CWBCO_PORT_LOOKUP_SERVER As Short = 0
	Public Const CWBCO_PORT_LOOKUP_LOCAL As Short = 1
	Public Const CWBCO_PORT_LOOKUP_STANDARD As Short = 2
	Public Const CWBCO_PORT_LOOKUP_DEFAULT As Short = 0
	
	' Persistent values for cwbCO_SetPersistence & cwbCO_GetPersistence
	Public Const CWBCO_MAY_MAKE_PERSISTENT As Short = 0
	Public Const CWBCO_MAY_NOT_MAKE_PERSISTENT As Short = 1
	Public Const CWBCO_PERSISTENCE_DEFAULT As Short = 0
	
	' SecureSockets values for cwbCO_SetSSLActive & cwbCO_GetSSLActive
	Public Const CWBCO_USE_SECURE_SOCKETS As Short = 1
	Public Const CWBCO_DO_NOT_USE_SECURE_SOCKETS As Short = 0
	''' <summary>
	''' USE is 1 and DO_NOT_USE is 0, so the default of 0 means plain sockets, not secure ones.
	''' </summary>
	Public Const CWBCO_SECURE_SOCKETS_DEFAULT As Short = 0
	
	' Lengths used by various APIs
	'-- Max User ID Length --
	Public Const CWBCO_MAX_USER_ID As Short = 10
	'-- Max System Name Length --
	Public Const CWBCO_MAX_SYS_NAME As Short = 255
	'-- Max System Description Length --
	Public Const CWBCO_MAX_SYS_DESCRIPTION As Short = 256
	'-- Max Environment Name Length --
	Public Const CWBCO_MAX_ENV_NAME As Short = 50
	'-- Max Service Name Length --
	Public Const CWBCO_MAX_SERVICE_NAME As Short = 32
	''' <summary>
	''' 15 is the longest dotted IPv4 text, four groups of up to three digits plus three dots (4 × 3
	''' + 3 = 15). IPv6 text does not fit.
	''' </summary>
	Public Const CWBCO_MAX_IP_ADDRESS As Short = 15
	'-- Max SSL Password Length --
	Public Const CWBCO_MAX_SSL_PASSWORD As Short = 128
	'-- Max generic password length --
	Public Const CWBCO_MAX_PASSWORD As Short = 256
	
	'-- Constants that define the number of minutes that you want to wait
	'-- before you have cwbCO_Connect return an error if the server is not
	'-- started
	'-- Min:    1 minute wait before return
	'-- Max:    3600 minutes (60 hours) wait before return
	'-- Default: 30 minutes wait before return
	'-- None:  0 minute wait: return error immediately
	Public Const CWBCO_CONNECT_TIMEOUT_MIN As Short = 1
	Public Const CWBCO_CONNECT_TIMEOUT_MAX As Short = 3600
	Public Const CWBCO_CONNECT_TIMEOUT_DEFAULT As Short = 30
	''' <summary>
	''' NONE (0) lies below MIN (1), so a bounds check from MIN to MAX rejects the no-wait setting.
	''' Allow 0 separately if it is to be offered.
	''' </summary>
	Public Const CWBCO_CONNECT_TIMEOUT_NONE As Short = 0
	
	'-- Constants used to determine how cwbUN_DisplayCommandPrompter behaves --
	
	'-- Prompt Mode --
	Public Const CWBUN_PROMPT_INTERACTIVE As Short = 1 'Running in interactive mode
	''' <summary>
	''' INTERACTIVE is 1 and NO_PROGRAMS is 2, separate bits, so Or-ing both gives 3 for the
	''' promptFlags argument.
	''' </summary>
	Public Const CWBUN_PROMPT_NO_PROGRAMS As Short = 2 ' Disables program parameter value assistance
	
	'-- Date Format --
	Public Const CWBUN_PROMPT_NODATES As Short = 0
	Public Const CWBUN_PROMPT_DAYMONTHYEAR As Short = 1
	Public Const CWBUN_PROMPT_JULIAN As Short = 2
	Public Const CWBUN_PROMPT_MONTHDAYYEAR As Short = 3
	Public Const CWBUN_PROMPT_YEARMONTHDAY As Short = 4
	
	' -- cwbCO API Prototypes --
	
	'*-------------------------------------------------------------*
	'* cwbCO_CreateSysListHandle                                   *
	'* createSysListHandle                                         *
	'*-------------------------------------------------------------*
	'* Create a system-list handle to be used with the             *
	'* cwbCO_GetNextSysName APIs.  Typically, provides the         *
	'* the ability to get a list of System names.                  *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_CreateSysListHandle Lib "cwbco.dll" (ByRef cwbCO_SysListHandle As Integer, ByVal errorHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_DeleteSysListHandle                                   *
	'* DeleteSysListHandle                                         *
	'*-------------------------------------------------------------*
	'* Delete a system-list handle that was used with the          *
	'* cwbCO_GetNextSysName APIs.                                  *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_DeleteSysListHandle Lib "cwbco.dll" (ByVal cwbCO_SysListHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetDefaultSysName                                     *
	'* getDefaultSysName                                           *
	'*-------------------------------------------------------------*
	'* Returns the name of the system designated as the default   *
	'* system.                                                     *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetDefaultSysName Lib "CWBCO" (ByVal defaultSystemName As String, ByVal bufferSize As Integer, ByRef needed As Integer, ByVal errorHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetNextSysName                                        *
	'* getNextSysName                                              *
	'*-------------------------------------------------------------*
	'* Obtain the names of i5/OS systems that are defined in the  *
	'* Client Access configuration.  This       *
	'* function can be called repeatedly to walk through the list *
	'* of systems.                                                 *
	'*                                                             *
	'* Parameters passed are:                                      *
	'*       systemListHandle -                                    *
	'*           pointer to a handle for retrieving a list of     *
	'*           systems.  This parameter is allocated by the     *
	'*           initial call to cwbCO_CreateSysListHandle.       *
	'*       sysName - returned pointer to the system name       *
	'*       bufferSize - sizeof (sysName) used by this function *
	'*          to determine whether overflow occurred.          *
	'*       needed - returned parameter that gives "length       *
	'*          needed" value when a buffer overflow occurs.     *
	'*          This allows you to get the needed length     *
	'*          and reallocate a buffer of the proper size.      *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetNextSysName Lib "cwbco.dll" (ByVal cwbCO_SysListHandle As Integer, ByRef sysName As Byte, ByVal bufferSize As Integer, ByRef needed As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetSysListSize                                        *
	'* getSysListSize                                              *
	'*-------------------------------------------------------------*
	'* Returns count of i5/OS systems enumerated by the list,     *
	'* i.e. the number of systems that would be returned by a      *
	'* series of calls to cwbCO_GetNextSysName.                    *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetSysListSize Lib "cwbco.dll" (ByVal cwbCO_SysListHandle As Integer, ByRef listSize As Integer) As Integer
	'-------------------------------------------------------------*
	' cwbCO_IsSystemConnected -- isSystemConnected                *
	'                                                            *
	' Parameters are:                                        *
	'      systemName - IP name or IP address of system to query.*
	'   Returned integer value will be:                          *
	'      CWB_OK             - if system is connected              *
	'      CWBCO_SYSTEM_NOT_CONNECTED - if system is not connected  *
	'-------------------------------------------------------------*
	Declare Function cwbCO_IsSystemConnected Lib "cwbco.dll" (ByRef systemName As String) As Integer
	'-------------------------------------------------------------*
	' cwbCO_GetActiveConversations -- getActiveConversations     *
	'                                                            *
	' Parameters are:                                        *
	'     systemName     - String parameter that names a system. *
	'-------------------------------------------------------------*
	Declare Function cwbCO_GetActiveConversations Lib "cwbco.dll" (ByRef systemName As String) As Integer
	
	'*-------------------------------------------------------------*
	'* cwbCO_CreateSystem                                          *
	'* CreateSystem                                                *
	'*-------------------------------------------------------------*
	'* Obtain an i5/OS system handle.                        *
	'* Parameters passed are:                                      *
	'*    systemName - String parameter that names a system.       *
	'*       The format of the systemName parameter is <name>      *
	'* where <name> is the configured name of the system           *
	'* to communicate with.                            *
	'* Short name and FQDN are equiv                               *
	'*       NULL string causes the system to use the default      *
	'*       configured system for the specific product.           *
	'*                                                             *
	'* You are required to get a system handle with this function *
	'* before you call other CWB functions, such as cwbCO_Connect. *
	'* You may wish to set user characteristics with functions    *
	'* like, cwbCO_SetUserIDEx before connecting.                  *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_CreateSystem Lib "cwbco.dll" (ByVal systemName As String, ByRef cwbCO_SysHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_DeleteSystem                                          *
	'* DeleteSystem                                                *
	'*-------------------------------------------------------------*
	'* Delete an i5/OS system handle.                 *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_DeleteSystem Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_Connect                                               *
	'* connect                                                     *
	'*-------------------------------------------------------------*
	'* Form a connection to i5/OS system service.              *
	'*                                                             *
	'* Parameters passed are:                                      *
	'*       cwbCO_Handle - i5/OS system handle related to     *
	'*          an i5/OS system obtained by cwbCO_CreateSystem.  *
	'*       Service -                                             *
	'*           System service identifier.  Service identifiers  *
	'*           are defined as follows:                           *
	'*                                                             *
	'*            CWBCO_SERVICE_CENTRAL,                         *
	'*            CWBCO_SERVICE_NETFILE,                         *
	'*            CWBCO_SERVICE_NETPRINT,                        *
	'*            CWBCO_SERVICE_ODBC,                            *
	'*            CWBCO_SERVICE_REMOTECMD,                       *
	'*            CWBCO_SERVICE_ANY,                             *
	'*            CWBCO_SERVICE_ALL                              *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_Connect Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByVal cwbCO_Service As Integer, ByVal cwbSV_ErrHandle As Integer) As Integer
	
	'-------------------------------------------------------------*
	' cwbCO_Disconnect -- disconnect                              *
	'                                                             *
	' Parameters are:                                        *
	'    cwbCO_SysHandle - The system handle that was created     *
	'       previously with cwbCO_CreateSystem                    *
	'    Service -                                                *
	'       System service identifier.  Service identifiers are  *
	'       defined as follows:                                   *
	'                                                             *
	'        CWBCO_SERVICE_CENTRAL,                      *
	'        CWBCO_SERVICE_NETFILE,                      *
	'        CWBCO_SERVICE_NETPRINT,                     *
	'        CWBCO_SERVICE_ODBC,                         *
	'        CWBCO_SERVICE_REMOTECMD,                    *
	'        CWBCO_SERVICE_ANY,                          *
	'        CWBCO_SERVICE_ALL                           *
	'-------------------------------------------------------------*
	Declare Function cwbCO_Disconnect Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByVal cwbCO_Service As Integer, ByVal cwbSV_ErrHandle As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_SetUserIDEx                                           *
	'* cwbCO_SetUserIDEx                                           *
	'*-------------------------------------------------------------*
	'* Set the User ID associated with the system handle.         *
	'*                                                             *
	'* Parameters passed are:                                      *
	'*       User ID - string containing a valid user ID that is *
	'*          associated with the current end user.              *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_SetUserIDEx Lib "cwbco.dll" (ByVal System_Renamed As Integer, ByVal userID As String) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetUserIDEx                                           *
	'* cwbCO_GetUserIDEx                                           *
	'*-------------------------------------------------------------*
	'* Returns current User ID.                                    *
	'* Able to see if User ID set                                  *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetUserIDEx Lib "cwbco.dll" (ByVal System_Renamed As Integer, ByRef userID As String, ByRef Length As Integer) As Integer
	'-------------------------------------------------------------*
	' cwbCO_SetPassword -- setPassword                            *
	'                                                             *
	' Parameters are:                                        *
	'      password -- String parameter containing the new        *
	'                  password to set.                           *
	'-------------------------------------------------------------*
	Declare Function cwbCO_SetPassword Lib "cwbco.dll" (ByVal System_Renamed As Integer, ByVal password As String) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetDefaultUserMode                                    *
	'* getDefaultUserMode                                          *
	'*-------------------------------------------------------------*
	'* Determine if the user name and password that are provided   *
	'* are used for the connection.                                *
	'* Parameters passed are:                                      *
	'*       cwbCO_Handle - i5/OS system handle related to  *
	'*           an i5/OS system obtained by cwbCO_CreateSystem.  *
	'*       cwbCO_DefaultUserMode -                           *
	'*           Points to a long in which the function places the    *
	'*           default user mode if the function is successful.  *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetDefaultUserMode Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByRef cwbCO_DefaultUserMode As Integer) As Integer
	'-------------------------------------------------------------*
	' cwbCO_SetPromptMode -- setPromptMode                        *
	'                                                             *
	' Parameters are:                                        *
	'      mode - Integer parameter indicating the mode to set    *
	'             the user to.  Legal values are:                 *
	'            CWBCO_PROMPT_IF_NECESSARY,                *
	'            CWBCO_PROMPT_ALWAYS,                      *
	'            CWBCO_PROMPT_NEVER                        *
	'-------------------------------------------------------------*
	Declare Function cwbCO_SetPromptMode Lib "cwbco.dll" (ByVal System_Renamed As Integer, ByVal mode As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_GetPromptMode                                        *
	'* cwbCO_GetPromptMode                                        *
	'*-------------------------------------------------------------*
	'* Determine when the user is prompted for a user ID and       *
	'* password.                                                   *
	'* Parameters passed are:                                      *
	'*       cwbCO_Handle - i5/OS system handle related to  *
	'*           an i5/OS system obtained by cwbCO_CreateSystem.  *
	'*       mode -                                                *
	'*           Points to a long in which the function places the    *
	'*           prompt mode if the function is successful.        *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_GetPromptMode Lib "cwbco.dll" (ByVal System_Renamed As Integer, ByRef mode As Integer) As Integer
	'*-------------------------------------------------------------*
	'* cwbCO_Signon                                                *
	'* signon                                                      *
	'*-------------------------------------------------------------*
	'* Sign the user on to the system, using the current userid   *
	'* and password.                                               *
	'*-------------------------------------------------------------*
	Declare Function cwbCO_Signon Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByVal cwbSV_ErrHandle As Integer) As Integer
	
	'-------------------------------------------------------------*
	' cwbCO_VerifyUserIDPassword -- VerifyUserID                  *
	'                                                             *
	' Parameters are:                                        *
	'		userID   - pointer to a string containing the name of  *
	'                  the user ID whose password to verify       *
	'		password - pointer to a string containing the password*
	'                  to be verified.                            *
	'-------------------------------------------------------------*
	Declare Function cwbCO_VerifyUserIDPassword Lib "cwbco.dll" (ByVal cwbCO_SysHandle As Integer, ByRef userID As String, ByRef password As String, ByVal cwbSV_ErrHandle As Integer) As Integer
	''' <summary>
	''' The alias is the x86 stdcall decorated export name, where the number after the @ counts
	''' argument bytes. Five 4-byte arguments, two passed by value and three by reference as
	''' pointers, give 20. Adding, removing or widening a parameter changes that count, so the alias
	''' must change with it or the entry point will not be found.
	''' </summary>
	Declare Function DisplayCommandPrompter Lib "cwbunapi.dll" Alias "_cwbUN_DisplayCommandPrompter@20" (ByVal cwbCO_SysHandle As Integer, ByVal cwbUN_promptFlags As Integer, ByVal commandString As String, ByRef cwbUN_dateFormat As Integer, ByRef cwbUN_batchCommand As Integer) As Integer
	
	
	''' <summary>
	''' Same decoration rule as the prompter call: three by-reference arguments, each a 4-byte
	''' pointer, give 12.
	''' </summary>
	Declare Function GetSystemHandle Lib "cwbunapi.dll" Alias "_cwbUN_GetSystemHandle@12" (ByVal systemName As String, ByVal appName As String, ByRef cwbCO_SysHandle As Integer) As Integer
	
	
End Module
