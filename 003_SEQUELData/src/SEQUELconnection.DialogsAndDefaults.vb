Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class SEQUELconnection
	Inherits MarshalByRefObject
#Region "declarations"

    '** SEQUEL Options

    ''' <summary>
    ''' The SEQUEL Dialog object provides access to the SEQUEL dialogs that prompt the user for information
    ''' </summary>
    ''' <value>Read-only</value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 7/9/2004 - added as part of the 2nd re-write of the API
    ''' </history>
    Public ReadOnly Property SEQUELdialog() As SEQUELdialog
        Get
            ' The dialog is built on first use and then reused. It keeps a reference back to this
            ' connection.
            If mvarSEQUELdialog Is Nothing Then
                mvarSEQUELdialog = New SEQUELdialog
                mvarSEQUELdialog.dlgConnection = Me
            End If

            SEQUELdialog = mvarSEQUELdialog
        End Get
    End Property

    ''' <summary>
    ''' The SEQUEL Dialog IFS object provides access to the SEQUEL dialogs that prompt the user for stream file information
    ''' </summary>
    ''' <value>Read-only</value>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property SEQUELdialogIFS() As SEQUELdialogIFS
        Get
            ' The dialog is built once and reused, with a reference back to this connection.
            If mvarSEQUELdialogIFS Is Nothing Then
                mvarSEQUELdialogIFS = New SEQUELdialogIFS
                mvarSEQUELdialogIFS.dlgConnection = Me
            End If

            SEQUELdialogIFS = mvarSEQUELdialogIFS
        End Get
    End Property

    ''' <summary>
    ''' The SEQUEL Dialog LIB object provides access to the SEQUEL dialogs that prompt the user for library member information
    ''' </summary>
    ''' <value>Read-only</value>
    Public ReadOnly Property SEQUELdialogLIB() As SEQUELdialogLIB
        Get
            ' The dialog is built once and reused, with a reference back to this connection.
            If mvarSEQUELdialogLIB Is Nothing Then
                mvarSEQUELdialogLIB = New SEQUELdialogLIB
                mvarSEQUELdialogLIB.dlgConnection = Me
            End If

            SEQUELdialogLIB = mvarSEQUELdialogLIB
        End Get
    End Property


    ''' <summary>
    ''' The SEQUEL new repo folder dialog provides user with ability to create new virtual folders inside the server
    ''' </summary>
    ''' <value>Read-only</value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 09/06/2011 - Created
    ''' </history>
    Public ReadOnly Property SEQUELnewRepoFolder() As SEQUELnewRepoFolder
        Get
            ' The dialog is built once and reused, with a reference back to this connection.
            If mvarSEQUELnewRepoFolder Is Nothing Then
                mvarSEQUELnewRepoFolder = New SEQUELnewRepoFolder
                mvarSEQUELnewRepoFolder.dlgConnection = Me
            End If

            Return mvarSEQUELnewRepoFolder
        End Get
    End Property

    Private Sub StartAdoConnection()
        Dim msg As String
        Try
            msg = "StartAdoConnection create sequel ado connection object"
            VPConnector.DebugPrint(msg, True)
            ' The existing connection object is reused, and it is opened only when its state is
            ' Closed.
            If mvarADOConnection2 Is Nothing Then mvarADOConnection2 = New SEQUEL.Data.Ado.Connection
            msg = "StartAdoConnection open ado connection"
            VPConnector.DebugPrint(msg, True)
            'if the connection is already open don't re-open it

            If mvarADOConnection2.State = ConnectionState.Closed Then
                mvarADOConnection2.Open(sCurrentSystem, mvarUID, mvarPWD)
            End If
            msg = "StartAdoConnection complete"
            VPConnector.DebugPrint(msg, True)
        Catch ex As Exception
            msg = "SEQUEL_Data: Error in StartAdoConnection" & vbCrLf & ex.Message
            VPConnector.DebugPrint(msg, True)
            Throw
        End Try
    End Sub

#End Region

    Public ReadOnly Property ADOConnection2() As SEQUEL.Data.Ado.Connection
        Get
            ' This is Nothing until StartAdoConnection has created the connection, and the two
            ' properties below read its State.
            Return mvarADOConnection2
        End Get
    End Property

    Public ReadOnly Property ADOcommand2() As SEQUEL.Data.Ado.Command
        Get
            ' A new command is built on each call and is not kept. It is Nothing unless the
            ' connection is open.
            If ADOConnection2.State = ConnectionState.Open Then
                ADOcommand2 = New SEQUEL.Data.Ado.Command
                ADOcommand2.ActiveConnection = mvarADOConnection2
            End If
        End Get
    End Property
    Public ReadOnly Property ADORecordSet2() As SEQUEL.Data.Ado.Recordset
        Get
            ' A new recordset is built on each call. It is Nothing unless the connection is open.
            If ADOConnection2.State = ConnectionState.Open Then
                ADORecordSet2 = New SEQUEL.Data.Ado.Recordset
                ADORecordSet2.ActiveConnection = mvarADOConnection2
            End If
        End Get
    End Property

    ''' <summary>
    ''' To support ADO Pro in the Enterprise Plug-In.
    ''' </summary>
    ''' <value>IBM.Data.DB2.iSeries Object as an object</value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 02/16/2010 - changed to return IBM.Data.DB2.iSeries.iDB2Connection object
    ''' </history>
    <ComVisible(False)> _
    Public ReadOnly Property IbmAdoConnection() As Object
        Get
            ' This fails if ADOConnection2 has not been created yet.
            Return Me.ADOConnection2.IbmAdoConnection
        End Get
    End Property

    Public ReadOnly Property AllowUFI() As Boolean
        Get
            Return mvarAllowUFI
        End Get
    End Property

    Public ReadOnly Property AllowTBL() As Boolean
        Get
            Return mvarAllowTBL
        End Get
    End Property

    Public ReadOnly Property AllowRW() As Boolean
        Get
            Return mvarAllowRW
        End Get
    End Property

    ''' <summary>
    ''' Return TRUE if the user is allowed to perform Audit Functions.
    ''' </summary>
    Public ReadOnly Property AllowAudit() As Boolean
        Get
            Return mvarAllowAudit
        End Get
    End Property

    Public ReadOnly Property AllowUsrSpcDash() As Boolean
        Get
            Return mvarAllowUsrSpcDash
        End Get
    End Property

    Friend ReadOnly Property ShowTrayIcon() As Boolean
        Get
            '1/21/2015 Removed this feature
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tests if the user is admin of the system (authorized to add or remove users).
    ''' </summary>
    ''' <value>bool</value>
    ''' <remarks>
    ''' This method uses CHKOBJ to ensure the user has access to the default file
    ''' </remarks>
    ''' <history>
    ''' 09/01/2011 Completed more accurate test with CHKOBJ default file
    ''' </history>
    ''' <example>
    '''  'Check access to Default file (SQ#DFT)
    '''  if objConnection.allowAdmin then
    ''' 
    '''  end if
    ''' </example>
    Public ReadOnly Property AllowAdmin() As Boolean
        Get
            Static cr As Boolean
            ' The CHKOBJ check runs once per connection. After that, the stored result is returned
            ' even if authority changes later. A zero result means the user has *CHANGE authority
            ' to the SQ#DFT data area, and any other result means not admin.
            If cr = False Then
                Dim defaultfile As String = ConvertName("SQ#DFT")
                mvarAllowAdmin = RunAS400Command("CHKOBJ " & defaultfile & " *DTAARA AUT(*CHANGE)", False) = 0
            End If
            cr = True
            Return mvarAllowAdmin
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string if the user is allowed to create and edit objects that use the Crystal Reports source dialects, otherwise the reason why not.
    ''' </summary>
    Public ReadOnly Property AllowClientReport() As String
        Get
            Dim strReturn As String
            ' While a debugger is attached, every licence and authority check is skipped and
            ' access is granted.
            If System.Diagnostics.Debugger.IsAttached Then Return ""
            strReturn = "unknown reason"

            ' An empty string means allowed. Any other value is a reason that can be shown to the
            ' user.
            If DftAllowDesign Then
                If SEQUELconnections.CrystalReportOptionInstalled Then
                    ' A licence type not listed here leaves the "unknown reason" text in place.
                    Select Case ClientRWLicenseType
                        Case ClientRWLicenseType.Named, ClientRWLicenseType.UserBased
                            strReturn = ""
                        ' With no licence, creating and editing is still allowed when the XI
                        ' designer is on the PC. AllowClientReportDesign refuses this case
                        ' outright.
                        Case ClientRWLicenseType.None
                            If SEQUELconnections.CrystalReportsXIdesignerInstalled Then
                                strReturn = ""
                            Else
                                strReturn = "the Crystal Reports Option is not licensed on " & Me.SystemName
                            End If

                    End Select
                Else
                    strReturn = "the Crystal Reports Option is not installed on the PC"
                End If
            Else
                strReturn = "you are not authorized to design SEQUEL objects"
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string if the user is allowed to design objects that use the Crystal Reports source dialects, otherwise the reason why not.
    ''' </summary>
    Public ReadOnly Property AllowClientReportDesign() As String
        Get
            Dim strReturn As String
            If System.Diagnostics.Debugger.IsAttached Then Return ""
            Dim msg As String = "*******  AllowClientReportDesign check...."
            VPConnector.DebugPrint(msg, True)

            strReturn = "unknown reason"

            If DftAllowDesign Then
                If SEQUELconnections.CrystalReportOptionInstalled Then
                    ' The design check is stricter than AllowClientReport. Named licences need
                    ' Crystal Reports 2011, user-based licences need the XI designer, and no
                    ' licence is always refused.
                    Select Case ClientRWLicenseType
                        Case ClientRWLicenseType.Named
                            If SEQUELconnections.CrystalReports2011Installed Then
                                strReturn = ""
                            Else
                                strReturn = "a licensed copy of Crystal Reports 2011 is not installed on the PC"
                            End If

                        Case ClientRWLicenseType.UserBased
                            msg = "***** User Based License ...."
                            VPConnector.DebugPrint(msg, True)

                            If SEQUELconnections.CrystalReportsXIdesignerInstalled Then
                                msg = "***** sequelconnections.crystalreportsxidesignerinstalled returned TRUE"
                                VPConnector.DebugPrint(msg, True)
                                strReturn = ""
                            Else
                                msg = "***** sequelconnections.crystalreportsxidesignerinstalled returned FALSE"
                                VPConnector.DebugPrint(msg, True)
                                strReturn = "the Crystal Reports XI designer is not installed on the PC"
                            End If

                        Case ClientRWLicenseType.None
                            strReturn = "the Crystal Reports Option is not licensed on " & Me.SystemName

                    End Select
                Else
                    strReturn = "the Crystal Reports Option is not installed on the PC"
                End If
            Else
                strReturn = "you are not authorized to design SEQUEL objects"
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ClientRWLicenseType() As ClientRWLicenseType
        Get
            Return mvarClientRWLicenseType
        End Get
    End Property

    Public ReadOnly Property AllowEsend() As Boolean
        Get
            Return mvarAllowESend
        End Get
    End Property

    Public ReadOnly Property DftAllowCmd() As Boolean
        Get
            Return (UserDefault.AlwCmd = "Y")
        End Get
    End Property
    Public Property DftIgnDecErr() As Boolean
        Get
            Return (UserDefault.Dec1 = "*YES")
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                UserDefault.Dec1 = "*YES"
            Else
                ' The trailing blank keeps the value four characters wide, the same as "*YES". The
                ' getter compares the exact text.
                UserDefault.Dec1 = "*NO "
            End If
        End Set

    End Property
    Public Property DftUniqueKey() As String
        Get
            ' Getters drop trailing blanks from the stored field, and setters trim both ends
            ' before storing.
            Return RTrim(UserDefault.Uniq1)
        End Get
        Set(ByVal Value As String)
            UserDefault.Uniq1 = Trim(Value)
        End Set
    End Property
    Public Property DftJoinType() As String
        Get
            Return RTrim(UserDefault.Jtyp1)
        End Get
        Set(ByVal Value As String)
            UserDefault.Jtyp1 = Trim(Value)
        End Set
    End Property
    Public Property DftJoinOrder() As String
        Get
            Return RTrim(UserDefault.Jord1)
        End Get
        Set(ByVal Value As String)
            UserDefault.Jord1 = Trim(Value)
        End Set
    End Property
    Public Property DftPubAut() As String
        Get
            Return RTrim(UserDefault.PAut1)
        End Get
        Set(ByVal Value As String)
            ' *SAME is never stored. It is saved as *LIBCRTAUT.
            If Trim(Value) = "*SAME" Then
                Value = "*LIBCRTAUT"
            End If
            UserDefault.PAut1 = Trim(Value)
        End Set
    End Property
    Public Property DftMbrReplace() As Boolean
        Get
            Return (UserDefault.MbrOpt = "*REPLACE")
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                UserDefault.MbrOpt = "*REPLACE"
            Else
                ' This is padded to eight characters, the width of "*REPLACE".
                UserDefault.MbrOpt = "*ADD    "
            End If
        End Set
    End Property

    Public Property DftNbrRcds() As String
        Get
            Return RTrim(UserDefault.NbrRcd)
        End Get
        Set(ByVal Value As String)
            ' The record count is stored upper-cased.
            UserDefault.NbrRcd = UCase(Trim(Value))
        End Set
    End Property
    Public Property DftViewCrtLib() As String
        Get
            Return RTrim(UserDefault.DCrtLb)
        End Get
        Set(ByVal Value As String)
            UserDefault.DCrtLb = Trim(Value)
        End Set
    End Property
    Public Property DftRepositoryLib() As String
        Get
            Return RTrim(UserDefault.RepositoryLib)
        End Get
        Set(ByVal Value As String)
            UserDefault.RepositoryLib = Trim(Value)
        End Set
    End Property
    Public Property DftTemplateLib() As String
        Get
            Return RTrim(UserDefault.TemplateLib)
        End Get
        Set(ByVal Value As String)
            UserDefault.TemplateLib = Trim(Value)
        End Set
    End Property

    Public Property DftAuthChk() As String
        Get
            Return RTrim(UserDefault.ObjAut)
        End Get
        Set(ByVal Value As String)
            UserDefault.ObjAut = Trim(Value)
        End Set
    End Property
    Public ReadOnly Property DftChgDft() As Boolean
        Get
            Return UserDefault.DChgDf = "Y"
        End Get
    End Property
    Public Property DftOutFileCrtLib() As String
        Get
            Return RTrim(UserDefault.DOutLb)
        End Get
        Set(ByVal Value As String)
            UserDefault.DOutLb = Trim(Value)
        End Set
    End Property
    Public Property DftFromLib() As String
        Get
            Return RTrim(UserDefault.DFrmLb)
        End Get
        Set(ByVal Value As String)
            UserDefault.DFrmLb = Trim(Value)
        End Set
    End Property
    Public Property DftPrintSummary() As Boolean
        Get
            Return (UserDefault.Summry = "*YES")
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                UserDefault.Summry = "*YES"
            Else
                UserDefault.Summry = "*NO "
            End If
        End Set
    End Property

    Public Property DftPrintCopies() As Short
        Get
            ' Val reads the leading digits, so "012" gives 12 and a blank field gives 0.
            Return Val(UserDefault.CpyCnt)
        End Get
        Set(ByVal Value As Short)
            ' Str puts a blank in front of positive numbers, and Mid drops it. Then the value is
            ' zero-padded to three digits, so 5 becomes "005". Values over 999 keep only the last
            ' three digits (1234 becomes "234"), and a negative sign is lost.
            UserDefault.CpyCnt = Right("000" & Mid(Str(Value), 2), 3)
        End Set
    End Property

    Public Property DftPrintHold() As Boolean
        Get
            Return (UserDefault.Hold = "Y")
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                UserDefault.Hold = "Y"
            Else
                UserDefault.Hold = "N"
            End If
        End Set
    End Property

    Public Property DftPrintSave() As Boolean
        Get
            Return (UserDefault.Save = "Y")
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                UserDefault.Save = "Y"
            Else
                UserDefault.Save = "N"
            End If
        End Set
    End Property

    Public Property DftPrintFormType() As String
        Get
            Return RTrim(UserDefault.FormTyp)
        End Get
        Set(ByVal Value As String)
            UserDefault.FormTyp = Trim(Value)
        End Set
    End Property
    Public Property DftFormLength() As Short
        Get
            Return Val(UserDefault.FormL)
        End Get
        Set(ByVal Value As Short)
            ' This is the same three-digit encoding as DftPrintCopies, so 66 is stored as "066".
            UserDefault.FormL = Right("000" & Mid(Str(Value), 2), 3)
        End Set
    End Property
    Public Property DftFormWidth() As Short
        Get
            Return Val(UserDefault.FormW)
        End Get
        Set(ByVal Value As Short)
            UserDefault.FormW = Right("000" & Mid(Str(Value), 2), 3)
        End Set
    End Property
    Public Property DftFormOverFlow() As Short
        Get
            Return Val(UserDefault.OverFL)
        End Get
        Set(ByVal Value As Short)
            UserDefault.OverFL = Right("000" & Mid(Str(Value), 2), 3)
        End Set
    End Property

    
    Public Property DftLPI() As Short
        Get
            Return Val(UserDefault.LPI)
        End Get
        Set(ByVal Value As Short)
            ' Unlike the other numeric defaults, LPI is stored without zero padding, so 6 is
            ' stored as "6".
            UserDefault.LPI = Mid(Str(Value), 2)
        End Set
    End Property

    Public Property DftCPI() As Short
        Get
            DftCPI = Val(UserDefault.CPI)
            ' A stored value of 67 is reported as 16. Setting 16 stores "16", not 67.
            If DftCPI = 67 Then
                DftCPI = 16
            End If
        End Get
        Set(ByVal Value As Short)
            ' CPI is zero-padded to two digits, so 5 becomes "05" and 100 becomes "00".
            UserDefault.CPI = Right("00" & Mid(Str(Value), 2), 2)
        End Set
    End Property

	Public Property DftDataBase() As String
		Get
			DftDataBase = RTrim(UserDefault.DataBase)
		End Get
		Set(ByVal value As String)
			UserDefault.DataBase = Ucase400(value)
		End Set
	End Property

	Public Property DftSyntax() As String
		Get
			DftSyntax = RTrim(UserDefault.Syntax)
		End Get
		Set(ByVal value As String)
			UserDefault.Syntax = Ucase400(value)
		End Set
	End Property

   'PTR 542
    Public Property DftDateFmt() As String
        Get
            ' The date and time format fields are returned as stored, without the trailing trim
            ' the other defaults get.
            Return UserDefault.DatFmt
        End Get
        Set(ByVal Value As String)
            UserDefault.DatFmt = Trim(Value)
        End Set
    End Property

    Public Property DftDateSep() As String
        Get
            Return UserDefault.DatSep
        End Get
        Set(ByVal Value As String)
            UserDefault.DatSep = Trim(Value)
        End Set
    End Property

    Public Property DftTimeFmt() As String
        Get
            Return UserDefault.TimFmt
        End Get
        Set(ByVal Value As String)
            UserDefault.TimFmt = Trim(Value)
        End Set
    End Property

    Public Property DftTimeSep() As String
        Get
            Return UserDefault.TimSep
        End Get
        Set(ByVal Value As String)
            UserDefault.TimSep = Trim(Value)
        End Set
    End Property
    ' END PTR 542

    'supports NEXTDFT
    Public Property DftOutQname() As String
        Get
            Return RTrim(UserDefault.OutQNM)
        End Get
        Set(ByVal Value As String)
            UserDefault.OutQNM = Trim(Value)
        End Set
    End Property


    'supports NEXTDFT
    Public Property DftOutQLibrary() As String
        Get
            Return RTrim(UserDefault.OutQLB)
        End Get
        Set(ByVal Value As String)
            UserDefault.OutQLB = Trim(Value)
        End Set
    End Property

    'supports NEXTDFT
    Public Property DftJobQname() As String
        Get
            Return RTrim(UserDefault.JobQNm)
        End Get
        Set(ByVal Value As String)
            UserDefault.JobQNm = Trim(Value)
        End Set
    End Property


    'supports NEXTDFT
    Public Property DftJobQLibrary() As String
        Get
            Return RTrim(UserDefault.JobQLb)
        End Get
        Set(ByVal Value As String)
            UserDefault.JobQLb = Trim(Value)
        End Set
    End Property

    'supports NEXTDFT
    Public Property DftJobDName() As String
        Get
            Return RTrim(UserDefault.CHDJbN)
        End Get
        Set(ByVal Value As String)
            UserDefault.CHDJbN = Trim(Value)
        End Set
    End Property


    'supports NEXTDFT
    Public Property DftJobDLibrary() As String
        Get
            Return RTrim(UserDefault.CHDJbL)
        End Get
        Set(ByVal Value As String)
            UserDefault.CHDJbL = Trim(Value)
        End Set
    End Property

    'supports NEXTDFT
    Public Property DftOptFileName() As String
        Get
            Return RTrim(UserDefault.CHDOpF)
        End Get
        Set(ByVal Value As String)
            UserDefault.CHDOpF = Trim(Value)
        End Set
    End Property


    'supports NEXTDFT
    Public Property DftOptFileLibrary() As String
        Get
            Return RTrim(UserDefault.CHDOpL)
        End Get
        Set(ByVal Value As String)
            UserDefault.CHDOpL = Trim(Value)
        End Set
    End Property

    Public Property DftOptFileMember() As String
        Get
            Return RTrim(UserDefault.CHDOpM)
        End Get
        Set(ByVal Value As String)
            UserDefault.CHDOpM = Trim(Value)
        End Set
    End Property

    'new to 410 version (PTFS need to be applied to usrdfn before it can be shipped)
    Public ReadOnly Property DftAllowDesign() As Boolean
        Get
            Return UserDefault.AllowDesign = "Y"
        End Get
    End Property


    ''' <summary>
    ''' Return PC file format names.
    ''' </summary>
    ''' <remarks>This an array of names of the pc file formats.</remarks>
    Friend ReadOnly Property GetPCFormatNames() As String()
        Get
            Dim array As String()
            Dim Max As Short

            'Return the mvarPCFmtName array which is created by
            'the first call to this property.
            'To call the first time: objectreference.GetPCFileFormats
            On Error GoTo GetFiles
            Max = UBound(mvarPCFmtName)
            'Need to declare the output var to be the size of the 
            'input var available here for assignment.
            On Error GoTo 0
            ReDim array(Max)
            array = VB6.CopyArray(mvarPCFmtName)
            Return array

GetFiles:
            Call GetPCFileFormats()
            ' Resume returns to the statement that failed, which here is the UBound call, not the
            ' line after it.
            Resume
        End Get
    End Property
    ''' <summary>
    ''' Return PC file format descriptions.
    ''' </summary>
    ''' <remarks>This an array of descriptions of the pc file formats.</remarks>
    Friend ReadOnly Property GetPCFormatDesc() As String()
        Get
            Dim array As String()
            Dim Max As Short

            'Return the mvarPCFmtDesc array which is created by
            'the first call to this property.
            'To call the first time: objectreference.GetPCFileFormats
            On Error GoTo GetFiles
            Max = UBound(mvarPCFmtDesc)
            'Need to declare the output var to be the size of the 
            'input var available here for assignment.
            On Error GoTo 0
            ReDim array(Max)
            array = VB6.CopyArray(mvarPCFmtDesc)
            Return array

GetFiles:
            Call GetPCFileFormats()
            Resume

        End Get
    End Property
    ''' <summary>
    ''' data area that contains SEQUEL function to execute 
    ''' </summary>
    ''' <remarks>The data area will be created if it does not exist.</remarks>
    Public WriteOnly Property PgmParm() As String
        Set(ByVal Value As String)
            Dim msg As String
            msg = String.Format("VPTROUTER in{0}{1}", vbTab, Value)
            VPConnector.DebugPrint(msg, True)

            ' The parameter is always exactly 256 characters before conversion. "GETPCFMTS " gets
            ' 246 trailing spaces, and anything past 256 characters is dropped.
            Value = Left(Value & Space(256), 256)
            ConvertToEBCDICBytes(Value, aDataParm, 0)
        End Set
    End Property
    '5250 Job to process the SEQUEL command

    '5250 Job to return a Message back to the Adit Module
    Public ReadOnly Property PgmReturn() As String
        Get
            ' Only the first 19 characters of the return area are read.
            PgmReturn = ConvertEBCDICToString(aReturn(0), 19)
            Dim msg As String
            msg = String.Format("VPTROUTER out{0} {1}", vbTab, PgmReturn)
            VPConnector.DebugPrint(msg, True)
        End Get
    End Property


    '** Miscellaneous

    ''' <summary>
    ''' Returns the SEQUELobjects The collection of SEQUEL objects for the current System.
    ''' </summary>
    ''' <value>read-only SEQUELobjects</value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 7/9/2004 - added as part of the 2nd re-write of the API
    ''' </history>
    ''' <example>
    '''	Dim objConnection As SEQUEL.Data.SEQUELconnection
    '''	Dim objSEQUELobjects As SEQUEL.Common.Utilities.SEQUELobjects
    '''	Dim objSEQUELobject As SEQUEL.Common.Utilities.SEQUELobject
    '''	
    '''	objConnection = CreateObject("SEQUEL.SEQUELconnection")
    '''	objConnection.SystemName = CURLIB
    '''	'connect to AS/400 and check signon
    '''	objConnection.ConnectAS400()
    ''' objConnection.SignOn()
    '''
    '''	set objSEQUELobjects = objConnection.SEQUELobjects()
    '''	objSEQUELobject = objSEQUELobjects.AddItem("EVENTCATG")
    ''' 
    ''' Set objConnection = Nothing
    ''' Set objSEQUELobjects = Nothing
    ''' Set objSEQUELobject = Nothing
    ''' </example>
    Public ReadOnly Property SEQUELobjects() As SEQUELobjects
        Get
            ' The collection is built on first use and reused on later calls. Parent links it to
            ' this connection.
            If mvarSEQUELobjects Is Nothing Then
                mvarSEQUELobjects = New SEQUELobjects
                mvarSEQUELobjects.Parent = Me
            End If

            SEQUELobjects = mvarSEQUELobjects
        End Get
    End Property

    Public Property SystemName() As String
        Get
            SystemName = sCurrentSystem

        End Get
        Set(ByVal Value As String)
            ' Only the first assignment takes effect and starts Connect. Later assignments are
            ' ignored, even with a different system name. Assigning an empty string while none is
            ' set leaves it empty and still calls Connect.
            If sCurrentSystem = "" Then
                sCurrentSystem = Value
                Connect()

            End If
        End Set
    End Property

    Public ReadOnly Property JobNumber() As String
        Get
            JobNumber = mvarJobNbr
        End Get
    End Property


    Public Property userIDa() As String
        Get
            userIDa = mvarUID
        End Get
        Set(ByVal Value As String)
            mvarUID = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Password = mvarPWD
        End Get
        Set(ByVal Value As String)
            mvarPWD = Value
        End Set
    End Property


    'Returns the version of SEQUEL running on the AS/400
    Public ReadOnly Property SEQUELVersion() As String
        Get
            SEQUELVersion = mvarSQVersion
        End Get
    End Property

    'Returns the serial number of SEQUEL running on the AS/400
    Public ReadOnly Property QSRLNbr() As String
        Get
            QSRLNbr = mvarSRLNbr
        End Get
    End Property

    Public ReadOnly Property DBMSVersion() As String
        Get
            DBMSVersion = mvarDBMSVersion
        End Get
    End Property

    Public ReadOnly Property UserID() As String
        Get
            UserID = mvarUserID
        End Get
    End Property

    Public ReadOnly Property JobDateFormat() As SEQUELobject.ExecDateFormatEnum
        Get
            JobDateFormat = mvarJobDateFmt
        End Get
    End Property

    Public Property JobDateFmtA() As String
        Get
            ' A stored format other than these four returns Nothing.
            Select Case mvarJobDateFmt
                Case SEQUELobject.ExecDateFormatEnum.MDY
                    JobDateFmtA = "*MDY"
                Case SEQUELobject.ExecDateFormatEnum.YMD
                    JobDateFmtA = "*YMD"
                Case SEQUELobject.ExecDateFormatEnum.DMY
                    JobDateFmtA = "*DMY"
                Case SEQUELobject.ExecDateFormatEnum.JUL
                    JobDateFmtA = "*JUL"
            End Select
        End Get
        Set(ByVal Value As String)
            ' Unrecognised text leaves the current format unchanged.
            Select Case Value
                Case "*MDY"
                    mvarJobDateFmt = SEQUELobject.ExecDateFormatEnum.MDY
                Case "*YMD"
                    mvarJobDateFmt = SEQUELobject.ExecDateFormatEnum.YMD
                Case "*DMY"
                    mvarJobDateFmt = SEQUELobject.ExecDateFormatEnum.DMY
                Case "*JUL"
                    mvarJobDateFmt = SEQUELobject.ExecDateFormatEnum.JUL
            End Select
        End Set
    End Property

    Public ReadOnly Property JobDateSep() As SEQUELobject.ExecDateSepEnum
        Get
            JobDateSep = mvarJobDateSep
        End Get
    End Property

    Public Property JobDateSepA() As String
        Get

            Select Case mvarJobDateSep
                Case SEQUELobject.ExecDateSepEnum.SLASH
                    JobDateSepA = "/"
                Case SEQUELobject.ExecDateSepEnum.HYPHEN
                    JobDateSepA = "-"
                Case SEQUELobject.ExecDateSepEnum.PERIOD
                    JobDateSepA = "."
                Case SEQUELobject.ExecDateSepEnum.COMMA
                    JobDateSepA = ","
                Case SEQUELobject.ExecDateSepEnum.BLANK
                    JobDateSepA = " "
            End Select
        End Get
        Set(ByVal Value As String)

            Select Case Value
                Case "/"
                    mvarJobDateSep = SEQUELobject.ExecDateSepEnum.SLASH
                Case "-"
                    mvarJobDateSep = SEQUELobject.ExecDateSepEnum.HYPHEN
                Case "."
                    mvarJobDateSep = SEQUELobject.ExecDateSepEnum.PERIOD
                Case ","
                    mvarJobDateSep = SEQUELobject.ExecDateSepEnum.COMMA
                ' Both "*BLANK" and " " set the blank separator, but the getter gives back " ", so
                ' "*BLANK" does not read back the same.
                Case "*BLANK", " "
                    mvarJobDateSep = SEQUELobject.ExecDateSepEnum.BLANK
            End Select
        End Set
    End Property

    Public ReadOnly Property JobTimeSep() As SEQUELobject.ExecTimeSepEnum
        Get
            JobTimeSep = mvarJobTimeSep
        End Get
    End Property

    Protected WriteOnly Property JobTimeSepA() As String
        'don't know if this exists in JOBUP or not.
        'so for now I'm not going to change these unless we need to.
        '2014 - This was basically always broken if we ever used a decimal point
        Set(ByVal Value As String)
            ' Unrecognised separators are ignored and leave the previous value.
            Select Case Value
                Case ":"
                    mvarJobTimeSep = SEQUELobject.ExecTimeSepEnum.COLON
                Case "."
                    mvarJobTimeSep = SEQUELobject.ExecTimeSepEnum.PERIOD
                Case ","
                    mvarJobTimeSep = SEQUELobject.ExecTimeSepEnum.COMMA
                Case "*BLANK"
                    mvarJobTimeSep = SEQUELobject.ExecTimeSepEnum.BLANK
                Case "*NONE"
                    mvarJobTimeSep = SEQUELobject.ExecTimeSepEnum.none
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Returns the assistance level that is set based on settings made on the AST Enablement screen.
    ''' </summary>
    ''' <value>Read Only value. Possible values are: 1,2,128</value>
    ''' <history>
    ''' 8/16/2007 Got it working
    ''' 4/5/2007 Created
    ''' </history>
    ''' <remarks>The value set in the "Set assistance level" field on the
    ''' AST Enablement screen can set this value</remarks>
    Public ReadOnly Property AssistanceLevel() As Integer
        Get
            ' CInt raises an error if the stored level is blank or not numeric.
            AssistanceLevel = CInt(UserDefault.AstLvl)
        End Get
    End Property

    Public ReadOnly Property SEQUELconnections() As SEQUELconnections
        Get
            SEQUELconnections = VPConnector.Connections
        End Get
    End Property

    Public ReadOnly Property multiPlatformCapable() As Boolean
        Get
            multiPlatformCapable = mvarmultiPlatformCapable
        End Get
    End Property


    Public ReadOnly Property SyntaxEnabled() As Boolean
        Get
            SyntaxEnabled = mvarSyntaxEnabled
        End Get
    End Property


    ''' <summary>Returns database information.</summary>
    Public ReadOnly Property DatabaseInfo(ByVal databaseName As String, _
                                          ByVal infoType As DBinfoEnum) As Object
        Get
            Dim returndbinfo As Object
            Dim dbKey As Short
            Dim found As Boolean
            Dim dbname As String

            ' The name is trimmed and converted before the lookup, and the comparison also ignores
            ' case. Only databases already present in mvarConnectedDatabases are found.
            dbname = Ucase400(Trim(databaseName))
            'for now, just loop thru the array to find the database name -
            'only find if query has already successfully run
            For dbKey = 0 To UBound(mvarConnectedDatabases)
                'ignore case
                If StrComp(mvarConnectedDatabases(dbKey).databaseName, dbname, _
                         CompareMethod.Text) = 0 Then
                    found = True
                    ' Exit For leaves dbKey on the matching entry, and the Select below reads from
                    ' that entry.
                    Exit For
                End If
            Next

            If found = True Then
                Select Case infoType
                    Case DBinfoEnum.DB_databaseName
                        returndbinfo = mvarConnectedDatabases(dbKey).databaseName
                    Case DBinfoEnum.DB_platformType
                        returndbinfo = mvarConnectedDatabases(dbKey).platformType
                    Case DBinfoEnum.DB_schemaTerm
                        returndbinfo = mvarConnectedDatabases(dbKey).schemaTerm
                    Case DBinfoEnum.DB_caseMatters
                        returndbinfo = mvarConnectedDatabases(dbKey).caseMatters
                End Select
            End If

            ' An unknown database, or an infoType not handled above, returns Nothing.
            DatabaseInfo = returndbinfo
        End Get
    End Property


    'Retrieve the list of PC file formats and the descriptions.  Support create output file steps (more list than type in).
    Private Sub GetPCFileFormats()
        Dim idx As Short
        Dim ptr As Object
        Dim S As String
        Dim sDelim As String
        Dim PCFMTcnt As Short
        Dim iPCFmtCnt As Short

        S = "GETPCFMTS "
        ' The request is placed in the parameter area before the program call, because PgmParm
        ' pads and stores it there for the host side to read.
        Me.PgmParm = S

        Call CallPgm("Missing")
        Call DQSndRcv("R", "          PCFNAM", S, False)

        'Count how many formats there are.
        idx = 1
        ptr = Len(S)
        sDelim = Microsoft.VisualBasic.Right(S, 1)
        idx = 1
        ' The delimiter is the last character of the reply, so the list must end with one. Each
        ' pass counts one delimiter and moves past it, and a miss (InStr gives 0, so idx is 1)
        ' stops the count.
        Do While idx < ptr
            idx = InStr(idx, S, sDelim) + 1
            If idx = 1 Then
                Exit Do
            End If
            iPCFmtCnt = iPCFmtCnt + 1
        Loop
        ' The delimiter count becomes an upper bound. For "A;B;" two delimiters are found, so
        ' iPCFmtCnt is 1 and each array holds indexes 0 and 1. An empty reply gives -1 and
        ' zero-length arrays, and the loops below then do nothing.
        iPCFmtCnt = iPCFmtCnt - 1

        'reset arrays to PCFmtCnt count.
        ReDim mvarPCFmtName(iPCFmtCnt)
        ReDim mvarPCFmtDesc(iPCFmtCnt)

        'Extract the names.
        idx = 1
        For PCFMTcnt = 0 To iPCFmtCnt
            ptr = InStr(idx, S, sDelim)
            ' Each name is the text between the current position and the next delimiter, without
            ' the delimiter itself.
            mvarPCFmtName(PCFMTcnt) = Mid(S, idx, ptr - idx)
            idx = ptr + 1
        Next PCFMTcnt

        ' This second read reuses S and replaces the names reply. The descriptions are split with
        ' the delimiter and the count taken from the names, so this reply must hold at least as
        ' many delimiters as there were names.
        Call DQSndRcv("R", "          PCFTXT", S, False)

        'Extract the descriptions.
        idx = 1
        For PCFMTcnt = 0 To iPCFmtCnt
            ptr = InStr(idx, S, sDelim)
            mvarPCFmtDesc(PCFMTcnt) = Mid(S, idx, ptr - idx)
            ' An empty description is replaced by the format's name, so every entry has display
            ' text.
            If lenb(mvarPCFmtDesc(PCFMTcnt)) = 0 Then
                mvarPCFmtDesc(PCFMTcnt) = mvarPCFmtName(PCFMTcnt)
            End If
            idx = ptr + 1
        Next PCFMTcnt
    End Sub
End Class
