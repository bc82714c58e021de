Option Strict Off
Option Explicit On

Imports IBM.Data.DB2.iSeries
Imports System.Runtime.InteropServices
Imports PGMRX120Lib
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images
Imports System.Security.Cryptography
Imports System.Web

Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject


#Region "FileInfoClass"
    ''' <summary>
    ''' Forward is 0, so it is also the default for an unset field of this type.
    ''' </summary>
    Public Enum JobLogSequence
        Forward
        Backward
    End Enum

    ''' <summary>
    ''' The values are 0, 1 and 2 in declaration order. CONTINUE is bracketed because it is a Visual
    ''' Basic keyword.
    ''' </summary>
    Public Enum GetFieldListType
        abbrev
        EXTENDED
        [CONTINUE]
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so an unset variable of this type (0) matches no member. Later
    ''' members follow on, so GetLibrariesA is 2 and GettablesBatchA is 12. Inserting a member
    ''' shifts every value after it.
    ''' </summary>
    Public Enum AsyncFunctionsEnum
        GetAS400objectsA = 1
        GetLibrariesA
        GetFileMembersA
        GetFileFormatsA
        GetFileFieldsA
        GetIFSListA
        GetSchemasA
        GettablesA
        GetColumnsA
        GetFileFieldsBatchA
        GetSchemasBatchA
        GettablesBatchA
        ' Object functions run by SEQUELobject: the run actions keep their ObjectActionEnum values,
        ' the others those of its former timer actions.
        RunObject = SEQUELobject.ObjectActionEnum.RunObject
        PCSave = SEQUELobject.ObjectActionEnum.PCSave
        PCSaveExcelAddIn = SEQUELobject.ObjectActionEnum.PCSaveExcelAddIn
        SetClause = 10
        LoadReportDB = 11
        INSRT = 12
    End Enum

    ''' <summary>
    ''' The values are 0 to 3 in declaration order, so stored or passed numbers change if members
    ''' are reordered.
    ''' </summary>
    Public Enum DBinfoEnum
        DB_databaseName
        DB_platformType
        DB_schemaTerm
        DB_caseMatters
    End Enum

    ' Structure for the information related to each object
    Structure OS400ObjDesc
        Dim SzRtn As Integer  ' Bytes returned
        Dim SzAvl As Integer  ' Bytes available
        <MarshalAs(UnmanagedType.BStr)> Public Name As String     ' Object name
        <MarshalAs(UnmanagedType.BStr)> Public library As String  ' Library name
        <MarshalAs(UnmanagedType.BStr)> Public Type As String     ' Object type
        <MarshalAs(UnmanagedType.BStr)> Public RtnLib As String   ' Path (?)
        ''' <summary>
        ''' Dim fields in a Structure are Public, just like the fields marked Public.
        ''' </summary>
        Dim ASP As Integer      ' Basic/secondary user space (0 or 1)
        <MarshalAs(UnmanagedType.BStr)> Public Owner As String    ' Object owner
        <MarshalAs(UnmanagedType.BStr)> Public Domain As String   ' Object domain (usr/sys)
        <MarshalAs(UnmanagedType.BStr)> Public CrtDateTime As String  ' Date/time created
        <MarshalAs(UnmanagedType.BStr)> Public ChgDateTime As String  ' Date/time last chgd
        <MarshalAs(UnmanagedType.BStr)> Public Attribute As String    ' Object attrib (PF-DTA,etc)
        <MarshalAs(UnmanagedType.BStr)> Public Text As String         ' Text description
        ' Objd0400 stuff
        <MarshalAs(UnmanagedType.BStr)> Public SrcFile As String      ' Source file
        <MarshalAs(UnmanagedType.BStr)> Public SrcLib As String       ' Source library
        <MarshalAs(UnmanagedType.BStr)> Public SrcMbr As String       ' Source member
        <MarshalAs(UnmanagedType.BStr)> Public SrcDateTime As String  ' Date/time source file
        <MarshalAs(UnmanagedType.BStr)> Public SaveDateTime As String      ' Date/time last save
        <MarshalAs(UnmanagedType.BStr)> Public RestoreDateTime As String   ' Date/time last restore
        <MarshalAs(UnmanagedType.BStr)> Public Creator As String     ' Create command used
        <MarshalAs(UnmanagedType.BStr)> Public CreatorSystem As String   ' System create cmd run on
        <MarshalAs(UnmanagedType.BStr)> Public ResetDate As String  ' Object's date reset flg (0/1) ???
        Dim SaveSize As Integer
        Dim SaveSequence As Integer
        <MarshalAs(UnmanagedType.BStr)> Public Storage As String            ' Storage freed (0/1)
        <MarshalAs(UnmanagedType.BStr)> Public SaveCommand As String         ' Save command used
        <MarshalAs(UnmanagedType.BStr)> Public SaveVolume As String         ' Save volume
        <MarshalAs(UnmanagedType.BStr)> Public SaveDevice As String            ' Save device
        <MarshalAs(UnmanagedType.BStr)> Public SaveFile As String            ' Save file
        <MarshalAs(UnmanagedType.BStr)> Public SaveFLib As String         ' Save file's library
        <MarshalAs(UnmanagedType.BStr)> Public SaveLabel As String
        <MarshalAs(UnmanagedType.BStr)> Public SystemLevel As String 'AS/400 Release in "V#R#M#" format
        <MarshalAs(UnmanagedType.BStr)> Public Compiler As String
        <MarshalAs(UnmanagedType.BStr)> Public ObjectLevel As String 'Version, release and modification level of the OS/400 licensed p
        <MarshalAs(UnmanagedType.BStr)> Public UserChanged As String 'whether object has been changed since it was restored
        <MarshalAs(UnmanagedType.BStr)> Public LicenseProgram As String    ' License program number
        <MarshalAs(UnmanagedType.BStr)> Public PTF As String               ' PTF number
        <MarshalAs(UnmanagedType.BStr)> Public APAR As String   ' APAR number
        <MarshalAs(UnmanagedType.BStr)> Public LastUsedDate As String 'yyyymm
        <MarshalAs(UnmanagedType.BStr)> Public UsageUpdated As String 'whether usage information is collected: y or n
        Dim DaysUsed As Integer ' Number of days program has been used
        Dim ObjSizeUnit As Integer 'Size of object - not used at the moment
        Dim ObjSizeMult As Integer 'Size of object - not used at the moment
        <MarshalAs(UnmanagedType.BStr)> Public Compressed As String 'Format 400 only - whether the object is compressed or not
        <MarshalAs(UnmanagedType.BStr)> Public AllowPgmChange As String 'Format 0400 only  - whether object can be changed or not
        <MarshalAs(UnmanagedType.BStr)> Public PgmChanged As String 'Format 0400 only - whether object has been changed or not
        <MarshalAs(UnmanagedType.BStr)> Public UserAttribute As String 'Format 0400 only - User-defined attribute
        <MarshalAs(UnmanagedType.BStr)> Public ASPOverflow As String 'Format 0400 only - whether the allocated user space has overflowe
        <MarshalAs(UnmanagedType.BStr)> Public SaveActiveDateTime As String 'Format 0400 only - Date and time the object was last saved w
        <MarshalAs(UnmanagedType.BStr)> Public ObjAudit As String   'object auditing to be used (not used in SEQUEL)
        <MarshalAs(UnmanagedType.BStr)> Public PrimaryGroup As String 'primary group user profile
        <MarshalAs(UnmanagedType.BStr)> Public JrnStatus As String 'Format 0400 only - object journaled or not
        <MarshalAs(UnmanagedType.BStr)> Public JrnName As String 'Format 0400 only - journal name
        <MarshalAs(UnmanagedType.BStr)> Public JrnLibrary As String 'Format 0400 only - journal library
        <MarshalAs(UnmanagedType.BStr)> Public JrnImages As String 'Format 0400 only - whether journal images recorded
        <MarshalAs(UnmanagedType.BStr)> Public JrnOmit As String 'Format 0400 only - whether journal omits open and close
        <MarshalAs(UnmanagedType.BStr)> Public JrnDateTime As String 'Format 0400 only - Date/time when object journaling started
        <MarshalAs(UnmanagedType.BStr)> Public Signed_Renamed As String 'Format 0400 only - signature status of object
        Dim SaveSizeUnit As Integer 'Format 0400 only - Size of object when saved expressed in units
        Dim SaveSizeMult As Integer 'Format 0400 only - the multiplier for above value
    End Structure

#End Region

#Region "DataStructures"
    ''' <summary>
    ''' objd0100 is pinned to 0 and the others follow as 1, 2 and 3.
    ''' </summary>
    Public Enum ObjectDetail
        objd0100 = 0
        objd0200
        objd0300
        objd0400
    End Enum

#End Region

#Region "EventDeclarations"

    ''' <summary>
    ''' These values are explicit and not contiguous, so they cannot be renumbered freely. They also
    ''' cannot be combined as flags: IFS_DIR Or IFS_FILE is 4 Or 8 = 12, which is IFS_SOCKET.
    ''' </summary>
    Public Enum IFSListType
        IFS_DIR = 4
        IFS_FILE = 8
        IFS_SYMLNK = 10
        IFS_SOCKET = 12
        IFS_NATIVE = 16
    End Enum


#Region "FileObjects"
    ''' <summary>
    ''' Every parameter is ByRef, so a handler that assigns to one changes the variable the raising
    ''' code passed in.
    ''' </summary>
    Public Delegate Sub GotFileMemberEventHandler(ByRef library As String, ByRef file As String, ByRef member As String, ByRef MemberText As String, ByRef EventTarget As Integer)
    Public Delegate Sub GotFileFormatEventHandler(ByRef Format As String, ByRef EventTarget As Integer)
    Public Delegate Sub GotFileFieldEventHandler(ByRef Field As String, ByRef FieldAttribute As String, ByRef Text As String,
                              ByRef ColHdg As String, ByRef EditCode As String, ByRef EditWord As String,
                              ByRef Alias_Renamed As String, ByRef EventTarget As Integer)
    ''' <summary>
    ''' This has the same signature as GotFileFieldEventHandler but is a separate delegate type. A
    ''' variable of one type cannot be assigned to the other without wrapping it.
    ''' </summary>
    Public Delegate Sub GotFileFieldSEventHandler(ByRef Field As String, ByRef FieldAttribute As String, ByRef Text As String,
                              ByRef ColHdg As String, ByRef EditCode As String, ByRef EditWord As String,
                              ByRef Alias_Renamed As String, ByRef EventTarget As Integer)
    Public Delegate Sub GotFolderEventHandler(ByRef Foldername As String, ByRef EventTarget As Integer)
    Public Delegate Sub GotFolderDocEventHandler(ByRef Documentname As String, ByRef EventTarget As Integer)
    Public Delegate Sub GotIFSItemEventHandler(ByRef IFSName As String, ByRef IFSType As String, ByRef IFSSize As Integer, ByRef IFSModDate As String, ByRef EventTarget As Integer)
#End Region

#Region "Library/Catalog Object Retrieval"
    ''' <summary>
    ''' This single-object form mirrors GotAS400objectsEventHandler, which passes each value as an
    ''' array.
    ''' </summary>
    Public Delegate Sub GotAS400objectEventHandler(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)
    ''' <summary>
    ''' The arrays are passed ByRef, so a handler can replace any of them with a different array.
    ''' </summary>
    Public Delegate Sub GotAS400objectsEventHandler(ByRef library As String(), ByRef ObjectName As String(), ByRef ObjectType As String(), ByRef ObjectSubtype As String(), ByRef ObjectText As String(), ByRef EventTarget As Integer)
    Public Delegate Sub GotLibraryEventHandler(ByRef LibraryName As String, ByRef EventTarget As Integer)
    ''' <summary>
    ''' This is the array form of GotLibraryEventHandler.
    ''' </summary>
    Public Delegate Sub GotLibrariesEventHandler(ByRef LibraryName As String(), ByRef EventTarget As Integer)
#End Region
#End Region

End Class
