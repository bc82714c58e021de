Imports IBM.Data.Db2.iSeries
Imports SequelParserInterop
Imports VPConnector
Imports PGMRX120Lib
Imports System.Runtime.InteropServices
Imports SEQUEL.Common.images.Common.Images
Imports System.Threading

Imports SEQUEL.Data.Ado
<ComClass(SEQUELconnection.ClassId, SEQUELconnection.InterfaceId, SEQUELconnection.EventsId)>
Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject
    'Note that these GUIDs are referenced in code ----> SequelParserInterop.dll
    Public Const ClassId = "e00cd1f7-06c2-4158-b831-863247dedab1" ' expose into Com Objects for .ocx and .net
    ''' <summary>
    ''' Changing this or the other two GUIDs breaks COM clients and the interop code that refer to
    ''' them.
    ''' </summary>
    Public Const InterfaceId = "9550d491-b607-4145-994e-193de93ba661" ' expose into Com Objects for .ocx and .net
    Public Const EventsId = "bcfae6ea-78d3-4a32-8314-3af8316d9df8" ' expose into Com Objects for .ocx and .net
    Private mvarSwsRepository As cSwsRepository
    Public Property SwsRepository As cSwsRepository
        Get
            Return mvarSwsRepository
        End Get
        Set(value As cSwsRepository)
            mvarSwsRepository = value
            ' Every assignment refreshes the host file, even when the same repository is assigned
            ' again.
            UpdateSequelHostFile()
        End Set
    End Property

#Region "EW Fields"

    Private hCOSystemHandle As Integer 'Handle to the AS400 Command Object
    Private hRCSystemHandle As Integer 'Handle to the AS400 RC Interface Object
    Private hRCProgramHandle As Integer ' handle for retrieving attributes for fields of PF's and record format names of files
    Private hVPTJMSG As Integer
    Private sDQName As String 'Data QUeue Name
    Private sDQLibr As String 'Data Qeue Library
    Private hDQHandle As Integer ' handle to data queue - for writing
    Private hDQData As Integer ' handle - for reading
    Private mvarHostCCSID As Integer 'CCSID bring used on the AS400
    Private mvarClientCCSID As Integer 'CCSID of Workstation
    Private hNLAtoEConverter As Integer 'Converter to trnaslate Ascii to EBCDIC
    Private hNLEtoAConverter As Integer 'Converter to trnaslate EBCDIC to Ascii
    Private mvarSystemLCID As Integer
    Private mvarUserLCID As Integer
    Private sProdLib As String
    Private mvarEmailLib As String
    Private mvarDBCS As Boolean
    Private mvarSEQUELproductLibrary As String
#End Region

    Protected mvarHideProgress As Boolean
    Protected skipConnectRecovery As Boolean
    Protected mvarJobNbr As String ' added to support embedded form calls to print
    Protected sCurrentSystem As String ' added to support embedded form calls to print
    Protected sCurrentDatabase As String ' added to support embedded form calls to print
    Protected mvarUID As String ' added to support embedded form calls to print
    Protected mvarPWD As String ' added to support embedded form calls to print

    Private mvarSEQUELobjects As SEQUELobjects 'local copy


    Protected mvarADOConnection2 As Ado.Connection
    Protected sDQKey As String


    Public Event GotLibrary As GotLibraryEventHandler
    Public Event GotLibraries As GotLibrariesEventHandler
    Public Event GotAS400object As GotAS400objectEventHandler
    Public Event GotAS400objects As GotAS400objectsEventHandler

    Public Event GotFileField As GotFileFieldEventHandler
    Public Event GotFileFieldS As GotFileFieldSEventHandler
    Public Event GotFileMember As GotFileMemberEventHandler
    Public Event GotFileFormat As GotFileFormatEventHandler

    Public Event GotIFSItem As GotIFSItemEventHandler
    Public Event GotFolder As GotFolderEventHandler
    Public Event GotFolderDoc As GotFolderDocEventHandler

    Public Event sqlAppDesignerEvent As sqlAppDesignerEventEventHandler
    Public Event designerEvent As designerEventEventHandler
    Public Event pdfOverlayEvent As pdfOverlayEventEventHandler

    '    ------------------------------------------------------------


    Protected mvarUserID As String
    Protected mvarAllowUFI As Boolean
    Protected mvarAllowTBL As Boolean
    Protected mvarAllowRW As Boolean
    Protected mvarAllowAudit As Boolean
    Protected mvarClientRWLicenseType As Data.ClientRWLicenseType
    Protected mvarAllowAdmin As Boolean
    Protected mvarAllowESend As Boolean
    Protected mvarAllowUsrSpcDash As Boolean
    Protected mvarAllowSWI As Boolean
    Private mvarJobDateFmt As SEQUELobject.ExecDateFormatEnum ' Job date Fmt        
    Private mvarJobDateSep As SEQUELobject.ExecDateSepEnum ' Job date separator
    Private mvarJobTimeSep As SEQUELobject.ExecTimeSepEnum 'Job time separator
    Protected mvarSQVersion As String ' Sequel version where logged in
    Protected mvarSRLNbr As String ' Sequel Serial Number where logged in
    Protected mvarmultiPlatformCapable As Boolean ' version supports multi-Platform connectonn
    Protected mvarSyntaxEnabled As Boolean

    ''' <summary>
    ''' The parameter buffer of the host program calls.
    ''' </summary>
    <ThreadStatic> Private aDataParm(lParmLength) As Byte
    Protected Const lParmLength As Short = 1024
    ''' <summary>
    ''' The return buffer of the host program calls.
    ''' </summary>
    <ThreadStatic> Private aReturn(lReturnLength) As Byte
    Protected Const lReturnLength As Short = 19



#Region "Common_Declares"

#End Region



#Region "Public Type Declarations"

#End Region

#Region "Enumerations"



#End Region

#Region "Private Type Declarations"


    ' user defaults
    Public UserDefault As SQDFT


#End Region

#Region "Module Declarations"
#End Region


    '----------------------


    Private mvarPCFmtName() As String
    Private mvarPCFmtDesc() As String
    Private mvarSEQUELdialog As SEQUELdialog
    Private mvarSEQUELdialogIFS As SEQUELdialogIFS
    ' store dbms version on WSP
    Protected mvarDBMSVersion As String
    Private mvarSEQUELnewRepoFolder As SEQUELnewRepoFolder
    Private mvarDynamicFilterFields() As String
    Private mvarFunctionNames() As String
    Private mvarSEQUELdialogLIB As SEQUELdialogLIB
    Private mvarConnectedDatabases() As dataBaseInfoType
    Friend _callPrmLock As New Object
    Private _callPgmLockNew As New Object
    Private mvarSequelHosts As List(Of HostStruct) 'local copy

    Public ReadOnly Property UseExtendedText As Boolean
        Get
            ' SEQUELVersion is compared as text, so versions must keep the zero-padded
            ' "NN.NN.NNNNNN" form. For example, "11.05.160913" is greater than "11.05.160912", so
            ' extended text is used from that build onward.
            If SEQUELVersion > "11.05.160912" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ParseOnClient As Boolean
        Get
            Return modParser.ParseLocal
        End Get
    End Property

    Public ReadOnly Property DQDataLength As Short
        Get
            ' Both ends of the range are inclusive. "10.19.000000" gets 8192 bytes, but
            ' "10.19.000001" falls back to 2048, as do all versions outside 10.13 to 10.19.
            If SEQUELVersion >= "10.13.000000" And SEQUELVersion <= "10.19.000000" Then
                Return 8192
            Else
                Return 2048
            End If
        End Get
    End Property

    Public ReadOnly Property Tooltip As System.Windows.Forms.ToolTip
        Get
            Return VPConnector.Connections.Tooltip
        End Get
    End Property

End Class
