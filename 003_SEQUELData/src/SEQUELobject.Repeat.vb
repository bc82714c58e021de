Imports System.Data.OleDb
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports SEQUEL.Data.SEQUELobject.pvtParsers.objStmtParser

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject
#Region "Instance Properties"
    ''' <summary>
    ''' DispId fixes the dispatch ID that COM clients bind to. Changing or reusing a number here
    ''' breaks late-bound callers that were built against the old IDs.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(1)>
    Public Property RepositoryName() As String
        Get
            RepositoryName = mpvtRepositoryName
        End Get
        Set(ByVal Value As String)
            ' The name is stored upper-cased, like most name and library setters here.
            ' TableDefFile, TableDataFile, OptFileMember, PCFileName, the GALRINOR properties and the
            ' text properties keep the caller's case.
            mpvtRepositoryName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' The folder is upper-cased on set, for example "c:\repos\sales" is kept as "C:\REPOS\SALES".
    ''' RepositoryFilePathShort, RepositoryFileNameNoExt and RepositoryFileGalrinor all read this
    ''' property, so a change here shows in all three on their next read.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(2)>
    Public Property RepositoryFilePath() As String
        Get
            RepositoryFilePath = mpvtRepositoryFilePath
        End Get
        Set(ByVal Value As String)
            ' UCase changes only letters, so backslashes, digits and spaces in the path pass
            ' through unchanged.
            mpvtRepositoryFilePath = UCase(Value)
        End Set

    End Property
    ''' <summary>
    ''' No field backs this property and there is no setter. FileSysShortPath receives the already
    ''' upper-cased path, so whatever it returns is derived from that form.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(3)>
    Public ReadOnly Property RepositoryFilePathShort() As String
        Get
            ' Recomputed on every read from the current RepositoryFilePath.
            RepositoryFilePathShort = Me.FileSysShortPath(Me.RepositoryFilePath)
        End Get
    End Property
    ''' <summary>
    ''' Holds the repository file name with its extension. RepositoryFileNameNoExt and
    ''' RepositoryFileGalrinor join it to RepositoryFilePath with a single backslash, so the two
    ''' values must be set separately and together make the full path.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(4)>
    Public Property RepositoryFileName() As String
        Get
            RepositoryFileName = mpvtRepositoryFileName
        End Get
        Set(ByVal Value As String)
            '***************************************************************************
            'Everything up until now only set the object's repository path not the
            'objects repository filename. Just the path which includes the Repository
            'name but without the repository file name.
            '***************************************************************************
            mpvtRepositoryFileName = UCase(Value)
        End Set

    End Property
    ''' <summary>
    ''' Declared As Object, yet every path through the getter assigns a String. It reads both
    ''' RepositoryFilePath and RepositoryFileName, so each of them must be set before the result is
    ''' meaningful.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(5)>
    Public ReadOnly Property RepositoryFileNameNoExt() As Object
        Get
            ' The path is joined only so FileInfo can split off the file name part; the folder
            ' does not affect the result.
            Dim sFileName As String = ""
            'build the complete path to the repository file
            sFileName = Me.RepositoryFilePath & "\" & Me.RepositoryFileName
            ' Constructing a FileInfo only parses the path text. The file does not have to exist
            ' for Name to be read, and no disk access is needed for the result.
            Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(sFileName)
            ' The name is cut at the first ".", not the last: "SALES.Q1.DAT" gives "SALES". A name
            ' with no "." is returned whole.
            Dim iDot As Integer = FileInfo.Name.IndexOf(".")
            ' With no dot, iDot becomes the full length, so the Substring below copies every
            ' character: "SALES" stays "SALES".
            If iDot < 0 Then iDot = FileInfo.Name.Length
            ' UCase is applied again even though both parts were upper-cased on set. A name that
            ' starts with a dot, such as ".DAT", gives iDot 0 and so an empty result.
            RepositoryFileNameNoExt = UCase(FileInfo.Name.Substring(0, iDot))
        End Get
    End Property
    ''' <summary>
    ''' Also typed Object and rebuilt on each read. Only the text of the path is composed, and
    ''' nothing here checks that a file exists at that location.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(6)>
    Public ReadOnly Property RepositoryFileGalrinor() As Object
        Get
            Dim sFileName As String = ""
            ' Example: path "C:\REPOS\SALES" with file "SALES.DAT" gives
            ' "C:\REPOS\SALES\SALES.GALRINOR". It reads RepositoryFileNameNoExt, so the same "." rule
            ' applies here.
            sFileName = Me.RepositoryFilePath & "\" & Me.RepositoryFileNameNoExt & ".GALRINOR"
            RepositoryFileGalrinor = sFileName

        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(7)>
    Public Property DashboardHwnd() As Integer
        Get
            DashboardHwnd = mpvtDashboardHwnd
        End Get
        Set(ByVal Value As Integer)
            mpvtDashboardHwnd = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns a Boolean for COM callers, but the value carries no information about what happened.
    ''' The url is handed unchanged to RunWebReportPreviewJSON in both branches that use it.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(8)>
    Public Function PreviewResultsInBrowser(Optional url As String = "") As Boolean

        ' Select Case True runs the first case whose condition holds. The Run case must stay above
        ' the bare url case; if they were swapped, a Run request would preview without running
        ' first.
        Select Case True
            ' Desc shares the value 5 with Run, so ObjectAction = Desc also takes this branch. An
            ' empty url matches neither branch and nothing happens.
            Case Me.ObjectAction = ObjectActionEnum.Run And url <> ""
                ' The application library and definition are set before Run() so the run uses
                ' them. AppDefinition is stored upper-cased by its setter.
                Me.AppLibrary = CgetDefaultApp(Me.ObjectName)
                ' ObjectName serves as the definition name, so the run uses a definition named
                ' after the object itself. It was also the key passed to CgetDefaultApp on the
                ' line above.
                Me.AppDefinition = Me.ObjectName
                ' Run() has no handler around it here, so if it throws, the preview below never
                ' happens and the exception reaches the caller of PreviewResultsInBrowser.
                Me.Run()
                ' The preview is requested only after Run() returns, so it sees whatever state the
                ' run left behind.
                RunWebReportPreviewJSON(url)
            ' Reached for any other action (Create or Edit, Rename, Delete, Compile, Copy) when
            ' the url is not empty. The object is previewed without being run and AppLibrary and
            ' AppDefinition are left as they were.
            Case url <> ""
                RunWebReportPreviewJSON(url)

            Case Else

        End Select
        ' Always True, whether or not anything was run or previewed, so a caller cannot detect an
        ' empty url from the result.
        Return True
    End Function
    ''' <summary>
    ''' A plain stored flag, read and written without any check or conversion.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(9)>
    Public Property DisplayInAlternateViewer() As Boolean
        Get
            DisplayInAlternateViewer = mbDisplayInAlternateViewer
        End Get
        Set(ByVal Value As Boolean)
            mbDisplayInAlternateViewer = Value
        End Set
    End Property
    ''' <summary>
    ''' The backing field here is OpenedFromShortcutFlag, not an mpvt-prefixed field like most of
    ''' its neighbours, so searches for the field under the usual prefix will miss it.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(10)>
    Public Property OpenedFromShortcut() As Boolean
        Get
            OpenedFromShortcut = OpenedFromShortcutFlag
        End Get
        Set(ByVal Value As Boolean)
            OpenedFromShortcutFlag = Value
        End Set
    End Property
    ''' <summary>
    ''' The name is upper-cased on set, like the other application names. The property name starts
    ''' with a lower-case letter, which COM callers that bind by name see exactly as written.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(11)>
    Public Property appName() As String
        Get
            appName = mpvtAppName
        End Get
        Set(ByVal Value As String)
            mpvtAppName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' PreviewResultsInBrowser overwrites this with the result of CgetDefaultApp before a run,
    ''' replacing any value a caller set. The value is listed in ObjectDataUpdate under the column
    ''' APPLLIB.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(12)>
    Public Property AppLibrary() As String
        Get
            AppLibrary = mpvtAppLibrary
        End Get
        Set(ByVal Value As String)
            mpvtAppLibrary = UCase(Value)
        End Set

    End Property
    ''' <summary>
    ''' Upper-cased on set and listed in ObjectDataUpdate under APPLDEFN. PreviewResultsInBrowser
    ''' assigns ObjectName to it before a run.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(13)>
    Public Property AppDefinition() As String
        Get
            AppDefinition = mpvtAppDefinition
        End Get
        Set(ByVal Value As String)
            mpvtAppDefinition = UCase(Value)
        End Set

    End Property
    ''' <summary>
    ''' There is no setter, so COM and .NET callers can only read the flag.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(14)>
    Public ReadOnly Property AppReadOnly() As Boolean
        Get
            AppReadOnly = mpvtAppReadOnly
        End Get
    End Property
    ''' <summary>
    ''' Kept exactly as given, without upper-casing, unlike the name and library properties.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(15)>
    Public Property VPTobjectIndex() As String
        Get
            VPTobjectIndex = mpvtVPTobjectIndex
        End Get
        Set(ByVal Value As String)
            mpvtVPTobjectIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept exactly as given, so a path assigned in mixed case is returned in that case.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(16)>
    Public Property VPTfile() As String
        Get
            VPTfile = mpvtVPTfile
        End Get
        Set(ByVal Value As String)
            mpvtVPTfile = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain stored flag, read and written through Me without any check.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(17)>
    Public Property RepeatableRun() As Boolean
        Get
            RepeatableRun = Me.mpvtRepeatableRun
        End Get
        Set(ByVal Value As Boolean)
            Me.mpvtRepeatableRun = Value
        End Set
    End Property
    ''' <summary>
    ''' There is no field of its own, so anything that sets ObjectOLEDB changes what this property
    ''' returns.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(18)>
    Public Property OLEDB() As Boolean
        Get
            ' OLEDB reads and writes ObjectOLEDB, so the two always agree.
            OLEDB = Me.ObjectOLEDB
        End Get
        Set(ByVal Value As Boolean)
            Me.ObjectOLEDB = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored reference. Unlike SEQUELvariables and SEQUELcolumns, nothing creates it
    ''' on first read, so it stays Nothing until a value is assigned.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(19)>
    Public Property ScriptStatements() As ScriptStatements
        Get
            Return mpvtScriptStatements
        End Get
        Set(ByVal Value As ScriptStatements)
            mpvtScriptStatements = Value
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists the field behind it, mpvtScriptName, under
    ''' PFSCRNAM rather than the property name.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(20)>
    Public Property ScriptName() As String
        Get
            ScriptName = mpvtScriptName
        End Get
        Set(ByVal Value As String)
            mpvtScriptName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists the field mpvtScriptLibrary under PFSCRLIB.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(21)>
    Public Property ScriptLibrary() As String
        Get
            ScriptLibrary = mpvtScriptLibrary
        End Get
        Set(ByVal Value As String)
            mpvtScriptLibrary = UCase(Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(22)>
    Public Property ScriptText() As String
        Get
            ' ScriptText reads and writes ObjectText, so the two always hold the same text, with
            ' case preserved.
            ScriptText = Me.ObjectText
        End Get
        Set(ByVal Value As String)
            Me.ObjectText = Value
        End Set
    End Property
    ''' <summary>
    ''' DatabaseType is typed Object, so the comparison below is resolved at run time. The result is
    ''' recomputed on every read, so changing the database type changes this value at once.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(23)>
    Public ReadOnly Property ScriptReadOnly() As Boolean
        Get
            ScriptReadOnly = False
            ' Only the SQLserver database type makes scripts read-only; every other type,
            ' including an unset one, reads as False.
            If Me.DatabaseType = DatabaseTypeEnum.SQLserver Then ScriptReadOnly = True
        End Get
    End Property
    ''' <summary>
    ''' There is no field behind ScriptView; it mirrors ScriptViewTempViewName, so what it reports
    ''' changes only when that name is changed.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(24)>
    Public Property ScriptView() As Boolean
        Get
            ' True whenever a temporary view name is set. In VB, Nothing compares equal to "", so
            ' an unset name reads as False.
            ScriptView = (Me.ScriptViewTempViewName <> "")
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Stored as given, without upper-casing. A name made only of spaces still makes ScriptView
    ''' True, because ScriptView compares against an exact "".
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(25)>
    Public Property ScriptViewTempViewName() As String
        Get
            ScriptViewTempViewName = mpvtScriptViewTempViewName
        End Get
        Set(ByVal Value As String)
            mpvtScriptViewTempViewName = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Each row pairs a member name with a stored column name. The names are plain strings, so the
    ''' compiler does not catch a rename of the member. Entries are kept exactly as written,
    ''' including those that name private fields.
    ''' </summary>
    Public Shared ObjectDataUpdate(,) As String = {  _
            {"mpvtScriptName", "PFSCRNAM"}, _
            {"mpvtScriptLibrary", "PFSCRLIB"}, _
            {"mpvtScriptText", "PFSCRTXT"}, _
            {"mpvtScriptTextExt", "OBJTEXTEXT"}, _
            {"MaxRecords", "MAXRECORDS"}, _
            {"CrtJoinCheck", "CRTJOINCHK"}, _
            {"ExecDelete", "EXECDELETE"}, _
            {"ExecOptimize", "EXECOPTMZE"}, _
            {"ExecAllowCopy", "EXECALWCPY"}, _
            {"ExecDateFmt", "EXECDATFMT"}, _
            {"ExecDateSep", "EXECDATSEP"}, _
            {"ExecTimeFmt", "EXECTIMFMT"}, _
            {"ExecTimeSep", "EXECTIMSEP"}, _
            {"ExecJoinType", "EXECJOINTP"}, _
            {"ExecJoinOrder", "EXECJOINOR"}, _
            {"ExecIgnDecErr", "EXECIGNDEC"}, _
            {"ExecUniqueKey", "EXECUNQKEY"}, _
            {"ASprintSummary", "PRINTSUMM"}, _
            {"AccessQuery", "ACSQRYOBJ"}, _
            {"AccessRunQuery", "ACSRUNSQL"}, _
            {"AccessCreateTable", "CRTACSTBL"}, _
            {"AccessExportFlag", "EXPORTFLAG"}, _
            {"AECommSep", "AECOMMSEP"}, _
            {"AEDateSep", "AEDATESEP"}, _
            {"AEDecSep", "AEDECSEP"}, _
            {"AEMilSep", "AEMILSEP"}, _
            {"AEQuote", "AEQUOTE"}, _
            {"AEOptions", "AEOPTIONS"}, _
            {"Description", "OBJDESC"}, _
            {"XLSworksheetName", "XLSWRKSHT"}, _
            {"XLScreateTable", "XLSCRTBL"}, _
            {"XLSchgDataType", "XLSCHGTYP"}, _
            {"XLSuseColHdgs", "XLSCOLHDGS"}, _
            {"XLSaddData", "XLSADDATA"}, _
            {"XLSnoAutoFit", "XLSNOFIT"}, _
            {"XLSprotectWS", "XLSPROTECT"}, _
            {"PDFattachRecipients", "PDFSNDETR"}, _
            {"PDFallowUserPrint", "PDFPUPR"}, _
            {"PDFallowUserChng", "PDFPUCG"}, _
            {"ExtractComplete", "EXTRACTINF"}, _
            {"zCSVTABTabSepFld", "ZCSVTABTF"}, _
            {"zCSVTABTabSepLin", "ZCSVTABTL"}, _
            {"zCSVTABTComSepFld", "ZCSVTABCF"}, _
            {"zCSVTABTComSepLin", "ZCSVTABCL"}, _
            {"zCSVTABToutColHdg", "ZCSVTABOH"}, _
            {"zCSVTABTutSupQuo", "ZCSVTABUQ"}, _
            {"HTMRefField", "HTMREFFLD"}, _
            {"RobotSchedCmdLib", "EXECLIBNM"}, _
            {"RobotSchedName", "CMDNAME"}, _
            {"RobotSchedDesc", "CMDTEXT"}, _
            {"SchedDate", "SCHEDDATE"}, _
            {"Schedtime", "SCHEDTIME"}, _
            {"SchedFreq", "SCHEDFREQ"}, _
            {"SchedRetain", "SCHEDRETAN"}, _
            {"SchedRecovery", "SCHEDRECOV"}, _
            {"XMLstartTag", "XMLSTARTT"}, _
            {"XMLendTag", "XMLENDTG"}, _
            {"XMLrecordTag", "XMLRECORDT"}, _
            {"DesignView", "DESIGN"}, _
            {"HtmSpecFmt", "HTMSPECFMT"}, _
            {"HTMnoCellFmt", "HTMNOCFFMT"}, _
            {"HTMbasicFmt", "HTMBSCFMT"}, _
            {"AS400startTag", "AS400STTAG"}, _
            {"AS400endTag", "AS400ENDTG"}, _
            {"AS400recordTag", "AS400RECTG"}, _
            {"DspfColHdg", "DSPFCOLHDG"}, _
            {"DspfAutoSize", "DSPFAUTOSZ"}, _
            {"DspfSflSize", "DSPFSFLSZ"}, _
            {"DspfSflPage", "DSPFSFLPG"}, _
            {"SecurityAUTmon", "MONITORING"}, _
            {"OptFileName", "OPTVARFIL"}, _
            {"OptFileLibrary", "OPTVARLIB"}, _
            {"OptFileMember", "OPTVARMBR"}, _
            {"WebTitle", "WEBTITLE"}, _
            {"WebSubTitle", "WEBSUBTTL"}, _
            {"WebGradient", "WEBGRADNT"}, _
            {"AutoOpen", "AUTOOPEN"}, _
            {"WebAutoView", "WEBAUTOVW"}, _
            {"ReportName", "OBJNAME"}, _
            {"ReportLibrary", "REPOSLIB"}, _
            {"AppDefinition", "APPLDEFN"}, _
            {"AppLibrary", "APPLLIB"}, _
            {"PCFileName", "DOCSPREADS"}, _
            {"PCFileTypeStr", "DOCTYPESTR"}, _
            {"PCFiegdAPPEND", "DOCAPPEND"}, _
            {"PCFieldFillWS", "DOCFILLWS"}, _
            {"PCFielMSPlan", "DOCOMSPLAN"}, _
            {"PCFieldFitToSize", "DOCFITTOSZ"}, _
            {"PCFieldFitToHgt", "DOCFITTOHT"}, _
            {"PCFieldFitToWid", "DOCFITTOWD"}, _
            {"PCFieldLandscape", "DOCLANDSCP"}, _
            {"PCFieldPaperSize", "DOCPAPERSZ"}, _
            {"ReportMaster", "ASCIIMSTR"}, _
            {"ReportMasterNE", "ASCIIMSNE"}, _
            {"InterfaceMaster", "CSVDATASET"}, _
            {"ObjectAutoSignon", "AUTOSIGNON"}, _
            {"ReportFooting", "PFFOOTING"}, _
            {"ReportText", "PFTEXT"}, _
            {"SQLFrameSize", "SQLFRMSIZE"}, _
            {"mvpSQLfmtWidth", "SQLFMTWDTH"}, _
            {"checkedin", "CHECKEDIN"}, _
            {"TextField", "TEXTFIELD"}, _
            {"CheckOutBy", "ISOBJOUT"}, _
            {"Reportaction", "REPORTACTN"}, _
            {"CopyReportId", "COPIED"}, _
            {"sSMTP", "SMTPSVR"}, _
            {"ObjectSignature", "SIGNATURE"}}

    ''' <summary>
    ''' A plain stored flag. ObjectDataUpdate lists it under the column CRTJOINCHK.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(26)>
    Public Property CrtJoinCheck() As Boolean
        Get
            CrtJoinCheck = mpvtCrtJoinCheck
        End Get
        Set(ByVal Value As Boolean)
            mpvtCrtJoinCheck = Value
        End Set
    End Property
    ''' <summary>
    ''' NotUsed and Specify are both 0, so once stored they cannot be told apart and both read back
    ''' the same through ExecOptimizeA.
    ''' </summary>
    Public Enum ExecOptimizeEnum
        NotUsed = 0
        Specify = 0
        Optimize_for_1_io_operation = 1
        Optimize_for_32_io_operations = 2
        Optimize_for_allio_operations = 3
        Optimize_for_records_retrieval = 4
    End Enum
    ''' <summary>
    ''' This is the string form of ExecOptimize. The getter formats the enum value through
    ''' ExecCmdOptionA, and the setter parses one-character codes back. ObjectDataUpdate lists
    ''' ExecOptimize, not this property, under EXECOPTMZE.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(27)>
    Public Property ExecOptimizeA() As String
        Get
            ExecOptimizeA = ExecCmdOptionA(Me.ExecOptimize)
        End Get
        Set(ByVal Value As String)
            ' Any string other than "1" to "4", including "0" and "", resets ExecOptimize to 0.
            Select Case Value
                Case "1"
                    Me.ExecOptimize = ExecOptimizeEnum.Optimize_for_1_io_operation
                Case "2"
                    Me.ExecOptimize = ExecOptimizeEnum.Optimize_for_32_io_operations
                Case "3"
                    Me.ExecOptimize = ExecOptimizeEnum.Optimize_for_allio_operations
                Case "4"
                    Me.ExecOptimize = ExecOptimizeEnum.Optimize_for_records_retrieval
                Case Else
                    Me.ExecOptimize = ExecOptimizeEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stores any ExecOptimizeEnum value without a range check, so a value such as CType(9,
    ''' ExecOptimizeEnum) is kept as 9 and later given to ExecCmdOptionA as it is.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(28)>
    Public Property ExecOptimize() As ExecOptimizeEnum
        Get
            ExecOptimize = mpvtExecOptimize
        End Get
        Set(ByVal Value As ExecOptimizeEnum)
            mpvtExecOptimize = Value
        End Set
    End Property
    ''' <summary>
    ''' NotUsed and Allow_copy_of_data_into_file share 0, so the Case Else in ExecAllowCopyA also
    ''' selects the copy-into-file setting.
    ''' </summary>
    Public Enum ExecAllowCopyEnum
        NotUsed = 0
        Allow_copy_of_data_into_file = 0
        Allow_copy_of_data_only = 1
        No_copy_of_data = 2
        File_not_allowd_to_save_approvals = 3
        Data_not_allow_for_save_approvals = 4
        File_and_data_not_allowed_for_save_approvals = 5
    End Enum
    ''' <summary>
    ''' The string form of ExecAllowCopy. Codes "1" to "5" map to the enum members with the same
    ''' number, for example "3" stores File_not_allowd_to_save_approvals.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(29)>
    Public Property ExecAllowCopyA() As String
        Get
            ExecAllowCopyA = ExecCmdOptionA(Me.ExecAllowCopy)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "1"
                    Me.ExecAllowCopy = ExecAllowCopyEnum.Allow_copy_of_data_only
                Case "2"
                    Me.ExecAllowCopy = ExecAllowCopyEnum.No_copy_of_data
                Case "3"
                    Me.ExecAllowCopy = ExecAllowCopyEnum.File_not_allowd_to_save_approvals
                Case "4"
                    Me.ExecAllowCopy = ExecAllowCopyEnum.Data_not_allow_for_save_approvals
                Case "5"
                    Me.ExecAllowCopy = ExecAllowCopyEnum.File_and_data_not_allowed_for_save_approvals
                ' Matching is on exact strings. "01", " 1" and "" all fall through to here and
                ' store 0.
                Case Else
                    Me.ExecAllowCopy = ExecAllowCopyEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECALWCPY, and ExecAllowCopyA
    ''' reads and writes it.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(30)>
    Public Property ExecAllowCopy() As ExecAllowCopyEnum
        Get
            ExecAllowCopy = mpvtExecAllowCopy
        End Get
        Set(ByVal Value As ExecAllowCopyEnum)
            mpvtExecAllowCopy = Value
        End Set
    End Property
    ''' <summary>
    ''' NotUsed and YYY_MM_DD share 0, so an unrecognized string given to ExecDateFmtA stores the
    ''' same value as choosing YYY_MM_DD.
    ''' </summary>
    Public Enum ExecDateFormatEnum
        NotUsed = 0
        YYY_MM_DD = 0
        YYY_DD_MM = 1
        MM_DD_YYY = 2
        DD_MM_YYY = 3
        YYYMMDD = 4
        YYYDDMM = 5
        MMDDYYY = 6
        DDMMYYY = 7
        YY_MM_DD = 8
        YY_DD_MM = 9
        MM_DD_YY = 10
        DD_MM_YY = 11
        YYMMDD = 12
        YYDDMM = 13
        MMDDYY = 14
        DDMMYY = 15
        JULIAN = 16
    End Enum
    ''' <summary>
    ''' Two-digit codes must be given exactly. For example "10" stores MM_DD_YY, but "010" or "10 "
    ''' falls to Case Else.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(31)>
    Public Property ExecDateFmtA() As String
        Get
            ExecDateFmtA = ExecCmdOptionA(Me.ExecDateFmt)
        End Get
        Set(ByVal Value As String)
            ' Codes "1" to "16" map one to one onto the enum values with the same number. Anything
            ' else, including "0", ends up as 0.
            Select Case Value
                Case "1"
                    Me.ExecDateFmt = ExecDateFormatEnum.YYY_DD_MM
                Case "2"
                    Me.ExecDateFmt = ExecDateFormatEnum.MM_DD_YYY
                Case "3"
                    Me.ExecDateFmt = ExecDateFormatEnum.DD_MM_YYY
                Case "4"
                    Me.ExecDateFmt = ExecDateFormatEnum.YYYMMDD
                Case "5"
                    Me.ExecDateFmt = ExecDateFormatEnum.YYYDDMM
                Case "6"
                    Me.ExecDateFmt = ExecDateFormatEnum.MMDDYYY
                Case "7"
                    Me.ExecDateFmt = ExecDateFormatEnum.DDMMYYY
                Case "8"
                    Me.ExecDateFmt = ExecDateFormatEnum.YY_MM_DD
                Case "9"
                    Me.ExecDateFmt = ExecDateFormatEnum.YY_DD_MM
                Case "10"
                    Me.ExecDateFmt = ExecDateFormatEnum.MM_DD_YY
                Case "11"
                    Me.ExecDateFmt = ExecDateFormatEnum.DD_MM_YY
                Case "12"
                    Me.ExecDateFmt = ExecDateFormatEnum.YYMMDD
                Case "13"
                    Me.ExecDateFmt = ExecDateFormatEnum.YYDDMM
                Case "14"
                    Me.ExecDateFmt = ExecDateFormatEnum.MMDDYY
                Case "15"
                    Me.ExecDateFmt = ExecDateFormatEnum.DDMMYY
                Case "16"
                    Me.ExecDateFmt = ExecDateFormatEnum.JULIAN
                Case Else
                    Me.ExecDateFmt = ExecDateFormatEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECDATFMT.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(32)>
    Public Property ExecDateFmt() As ExecDateFormatEnum
        Get
            ExecDateFmt = mpvtExecDateFmt
        End Get
        Set(ByVal Value As ExecDateFormatEnum)
            mpvtExecDateFmt = Value
        End Set
    End Property
    ''' <summary>
    ''' NotUsed and Not_used are both 0. Slash to Blank are 1 to 5, matching the strings the A
    ''' setter accepts.
    ''' </summary>
    Public Enum ExecDateSepEnum
        NotUsed = 0
        Not_used = 0
        Slash = 1
        Dash = 2
        Period = 3
        Comma = 4
        Blank = 5
    End Enum
    ''' <summary>
    ''' It has the same shape as ExecTimeSepA: "1" to "5" select Slash, Dash, Period, Comma and
    ''' Blank in that order, and everything else stores 0.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(33)>
    Public Property ExecDateSepA() As String
        Get
            ExecDateSepA = ExecCmdOptionA(Me.ExecDateSep)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "1"
                    Me.ExecDateSep = ExecDateSepEnum.Slash
                Case "2"
                    Me.ExecDateSep = ExecDateSepEnum.Dash
                Case "3"
                    Me.ExecDateSep = ExecDateSepEnum.Period
                Case "4"
                    Me.ExecDateSep = ExecDateSepEnum.Comma
                Case "5"
                    Me.ExecDateSep = ExecDateSepEnum.Blank
                Case Else
                    Me.ExecDateSep = ExecDateSepEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECDATSEP.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(34)>
    Public Property ExecDateSep() As ExecDateSepEnum
        Get
            ExecDateSep = mpvtExecDateSep
        End Get
        Set(ByVal Value As ExecDateSepEnum)
            mpvtExecDateSep = Value
        End Set
    End Property
    ''' <summary>
    ''' Value 0 stands for both NotUsed and Use_job_attributes. The A setter stores it for any
    ''' string other than "1" to "4".
    ''' </summary>
    Public Enum ExecTimeFormatEnum
        NotUsed = 0
        Use_job_attributes = 0
        HMM_24_HR_Format = 1
        HHMM_24_HR_Format = 2
        HMM_12_hr_format = 3
        HHMM_12_hr_format = 4
    End Enum
    ''' <summary>
    ''' Codes "1" and "2" select the 24-hour forms and "3" and "4" the 12-hour forms. Any other
    ''' string stores 0, which is also Use_job_attributes.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(35)>
    Public Property ExecTimeFmtA() As String
        Get
            ExecTimeFmtA = ExecCmdOptionA(Me.ExecTimeFmt)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "1"
                    Me.ExecTimeFmt = ExecTimeFormatEnum.HMM_24_HR_Format
                Case "2"
                    Me.ExecTimeFmt = ExecTimeFormatEnum.HHMM_24_HR_Format
                Case "3"
                    Me.ExecTimeFmt = ExecTimeFormatEnum.HMM_12_hr_format
                Case "4"
                    Me.ExecTimeFmt = ExecTimeFormatEnum.HHMM_12_hr_format
                Case Else
                    Me.ExecTimeFmt = ExecTimeFormatEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECTIMFMT.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(36)>
    Public Property ExecTimeFmt() As ExecTimeFormatEnum
        Get
            ExecTimeFmt = mpvtExecTimeFmt
        End Get
        Set(ByVal Value As ExecTimeFormatEnum)
            mpvtExecTimeFmt = Value
        End Set
    End Property
    ''' <summary>
    ''' This enum has the same 0 to 5 layout as ExecDateSepEnum, with 0 named Use_job_attributes
    ''' instead.
    ''' </summary>
    Public Enum ExecTimeSepEnum
        NotUsed = 0
        Use_job_attributes = 0
        Slash = 1
        Dash = 2
        Period = 3
        Comma = 4
        Blank = 5
    End Enum
    ''' <summary>
    ''' The codes match ExecDateSepA one for one, so a code that means Dash for the date separator
    ''' also means Dash for the time separator.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(37)>
    Public Property ExecTimeSepA() As String
        Get
            ExecTimeSepA = ExecCmdOptionA(Me.ExecTimeSep)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "1"
                    Me.ExecTimeSep = ExecTimeSepEnum.Slash
                Case "2"
                    Me.ExecTimeSep = ExecTimeSepEnum.Dash
                Case "3"
                    Me.ExecTimeSep = ExecTimeSepEnum.Period
                Case "4"
                    Me.ExecTimeSep = ExecTimeSepEnum.Comma
                Case "5"
                    Me.ExecTimeSep = ExecTimeSepEnum.Blank
                Case Else
                    Me.ExecTimeSep = ExecTimeSepEnum.NotUsed
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECTIMSEP.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(38)>
    Public Property ExecTimeSep() As ExecTimeSepEnum
        Get
            ExecTimeSep = mpvtExecTimeSep
        End Get
        Set(ByVal Value As ExecTimeSepEnum)
            mpvtExecTimeSep = Value
        End Set
    End Property
    ''' <summary>
    ''' Value 0 is both NotUsed and the default join type. The A setter turns anything but "1" or
    ''' "2" into 0.
    ''' </summary>
    Public Enum ExecJoinTypeEnum
        NotUsed = 0
        Use_default_join_type = 0
        Force_nested_loop_join_type = 1
        Force_hash_join_type = 2

    End Enum
    ''' <summary>
    ''' Only "1" and "2" select a forced join type; any other string, including "3", stores 0, the
    ''' default join type.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(39)>
    Public Property ExecJoinTypeA() As String
        Get
            ExecJoinTypeA = ExecCmdOptionA(Me.ExecJoinType)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "1"
                    Me.ExecJoinType = ExecJoinTypeEnum.Force_nested_loop_join_type
                Case "2"
                    Me.ExecJoinType = ExecJoinTypeEnum.Force_hash_join_type
                Case Else
                    Me.ExecJoinType = ExecJoinTypeEnum.NotUsed
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECJOINTP.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(40)>
    Public Property ExecJoinType() As ExecJoinTypeEnum
        Get
            ExecJoinType = mpvtExecJoinType
        End Get
        Set(ByVal Value As ExecJoinTypeEnum)
            mpvtExecJoinType = Value
        End Set
    End Property
    ''' <summary>
    ''' Two names for 0 and a single real option at 1; a stored 0 cannot show which of the two names
    ''' was used.
    ''' </summary>
    Public Enum ExecJoinOrderEnum
        NotUsed = 0
        Use_default_join_order = 0
        Ignore_default_join_order = 1
    End Enum
    ''' <summary>
    ''' The string form of ExecJoinOrder, formatted by ExecCmdOptionA on read.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(41)>
    Public Property ExecJoinOrderA() As String
        Get
            ExecJoinOrderA = ExecCmdOptionA(Me.ExecJoinOrder)
        End Get
        Set(ByVal Value As String)
            ' Only "1" selects Ignore_default_join_order. Every other string, including "0",
            ' resets to the default order.
            Select Case Value
                Case "1"
                    Me.ExecJoinOrder = ExecJoinOrderEnum.Ignore_default_join_order
                Case Else
                    Me.ExecJoinOrder = ExecJoinOrderEnum.NotUsed
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under EXECJOINOR.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(42)>
    Public Property ExecJoinOrder() As ExecJoinOrderEnum
        Get
            ExecJoinOrder = mpvtExecJoinOrder
        End Get
        Set(ByVal Value As ExecJoinOrderEnum)
            mpvtExecJoinOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter hands the Boolean to ExecCmdOptionA rather than returning "Y" itself, so the text
    ''' that comes back is decided by that helper.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(43)>
    Public Property ExecIgnDecErrA() As String
        Get
            ExecIgnDecErrA = ExecCmdOptionA(Me.ExecIgnDecErr)
        End Get
        Set(ByVal Value As String)
            Select Case Value
                ' Only an exact upper-case "Y" sets True; "y", "YES" and "1" all store False.
                Case "Y"
                    Me.ExecIgnDecErr = True
                Case Else
                    Me.ExecIgnDecErr = False
            End Select
        End Set
    End Property
    ''' <summary>
    ''' A plain Boolean. ObjectDataUpdate lists it under EXECIGNDEC, and ExecIgnDecErrA is its
    ''' string form.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(44)>
    Public Property ExecIgnDecErr() As Boolean
        Get
            ExecIgnDecErr = mpvtExecIgnDecErr
        End Get
        Set(ByVal Value As Boolean)
            mpvtExecIgnDecErr = Value
        End Set
    End Property
    ''' <summary>
    ''' The string form of the Short ExecUniqueKey. A value written as "007" reads back as "7",
    ''' because only the number is kept.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(45)>
    Public Property ExecUniqueKeyA() As String
        Get
            ' Str puts a leading space before non-negative numbers and LTrim removes it: 5 becomes
            ' " 5" and then "5". A negative value keeps its "-".
            ExecUniqueKeyA = LTrim(Str(Me.ExecUniqueKey))
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                ' Val reads the leading number and ignores the rest, so "12AB" stores 12 and "AB"
                ' stores 0. Its Double result is converted to Short: values outside -32768 to
                ' 32767 throw OverflowException, and fractions round to even, so "2.5" gives 2.
                Me.ExecUniqueKey = Val(Value)
            Else
                ' Empty input stores 0, the same value Val gives for text that has no leading
                ' digits.
                Me.ExecUniqueKey = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Short, so it holds -32768 to 32767. ObjectDataUpdate lists it under EXECUNQKEY.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(46)>
    Public Property ExecUniqueKey() As Short
        Get
            ExecUniqueKey = mpvtExecUniqueKey
        End Get
        Set(ByVal Value As Short)
            mpvtExecUniqueKey = Value
        End Set
    End Property
#Region "Object default script folder properties"
    ''' <summary>
    ''' Upper-cased on set, so an ID given as "abc1" is stored and returned as "ABC1".
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(47)>
    Public Property ObjectID() As String
        Get
            ObjectID = mpvtObjectID
        End Get
        Set(ByVal Value As String)
            mpvtObjectID = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set, like the other names in this region.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(48)>
    Public Property ObjectSystem() As String
        Get
            ObjectSystem = mpvtObjectSystem
        End Get
        Set(ByVal Value As String)
            mpvtObjectSystem = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. DatabaseType is a separate read-only value and is not derived from this
    ''' name here.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(49)>
    Public Property DataBase() As String
        Get
            DataBase = mpvtDataBase
        End Get
        Set(ByVal Value As String)
            mpvtDataBase = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Read-only and typed Object, so COM callers receive whatever mpvtDataBaseType holds, and
    ''' comparisons such as the one in ScriptReadOnly are resolved at run time.
    ''' </summary>
    <ComVisible(True)>
    <System.ComponentModel.Category("SEQUELobject")>
    <System.ComponentModel.Description("")>
    <System.Runtime.InteropServices.DispId(50)>
    Public ReadOnly Property DatabaseType() As Object
        Get
            DatabaseType = mpvtDataBaseType
        End Get
    End Property
    ''' <summary>
    ''' Upper-cased on set. UpdateJoinStmt compares Syntax with "*SEQUEL", so "*sequel" assigned
    ''' here still matches there.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(51)>
    Public Property Syntax() As String
        Get
            Syntax = mpvtSyntax
        End Get
        Set(ByVal Value As String)
            mpvtSyntax = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Exact is 0 and Edited is 1. There are no shared values, unlike the Exec enums above.
    ''' </summary>
    Public Enum ObjectNamingEnum
        Exact = 0
        Edited = 1
    End Enum
    ''' <summary>
    ''' Stored without a range check.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(52)>
    Public Property ObjectNaming() As ObjectNamingEnum
        Get
            ObjectNaming = mpvtObjectNaming
        End Get
        Set(ByVal Value As ObjectNamingEnum)
            mpvtObjectNaming = Value
        End Set
    End Property
#End Region
#Region "Common object properties"
    ''' <summary>
    ''' Upper-cased on set. PreviewResultsInBrowser uses it both as the key for CgetDefaultApp and
    ''' as the AppDefinition value.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(53)>
    Public Property ObjectName() As String
        Get
            ObjectName = mpvtObjectName
        End Get
        Set(ByVal Value As String)
            mpvtObjectName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set, like ObjectName.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(54)>
    Public Property ObjectLibrary() As String
        Get
            ObjectLibrary = mpvtObjectLibrary
        End Get
        Set(ByVal Value As String)
            mpvtObjectLibrary = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' A plain Integer. Nothing here ties it to ObjectRunTime_Finish or checks their order.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(55)>
    Public Property ObjectRunTime_First() As Integer
        Get
            ObjectRunTime_First = Me.mpvtObjectRunTime_First
        End Get
        Set(ByVal Value As Integer)
            Me.mpvtObjectRunTime_First = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain Integer, stored as given.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(56)>
    Public Property ObjectRunTime_Finish() As Integer
        Get
            ObjectRunTime_Finish = Me.mpvtObjectRunTime_Finish
        End Get
        Set(ByVal Value As Integer)
            Me.mpvtObjectRunTime_Finish = Value
        End Set
    End Property
    ''' <summary>
    ''' A read costs one call to CurrentObjectType(), the same call ObjectReturnType makes.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(57)>
    Public Property ObjectType() As ObjectTypeEnum
        Get
            ' Every read overwrites the snapshot with CurrentObjectType(), so a value written
            ' through the setter lasts only until the next read of this property.
            ObjectTypeEnumSnapShot = CurrentObjectType()
            ObjectType = ObjectTypeEnumSnapShot
        End Get
        Set(ByVal Value As ObjectTypeEnum)
            ' Only the snapshot changes here; the next ObjectType read and ObjectReturnType both
            ' go by CurrentObjectType() instead.
            ObjectTypeEnumSnapShot = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike ObjectType, reading this leaves ObjectTypeEnumSnapShot alone. RunUsingSQL reads
    ''' ObjectType, so reading RunUsingSQL does refresh the snapshot.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(58)>
    Public ReadOnly Property ObjectReturnType() As ObjectTypeEnum
        Get
            ObjectReturnType = CurrentObjectType()
        End Get
    End Property
#End Region
#Region "Object Text"
    ''' <summary>
    ''' No upper-casing is done: descriptive text keeps the caller's case, like ViewText, ReportText
    ''' and TableText.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(60)>
    Public Property ObjectText() As String
        Get
            ObjectText = mpvtObjectText
        End Get
        Set(ByVal Value As String)
            mpvtObjectText = Value
        End Set
    End Property
#End Region
#Region "Robot scheduling"
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under EXECLIBNM.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(61)>
    Public Property RobotSchedCmdLib() As String
        Get
            RobotSchedCmdLib = mpvtRobotSchedCmdLib
        End Get
        Set(ByVal Value As String)
            mpvtRobotSchedCmdLib = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under CMDNAME.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(62)>
    Public Property RobotSchedName() As String
        Get
            RobotSchedName = mpvtRobotSchedName
        End Get
        Set(ByVal Value As String)
            mpvtRobotSchedName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' This description is upper-cased, unlike ObjectText and the other text properties, so
    ''' "Nightly run" is stored as "NIGHTLY RUN". ObjectDataUpdate lists it under CMDTEXT.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(63)>
    Public Property RobotSchedDesc() As String
        Get
            RobotSchedDesc = mpvtRobotSchedDesc
        End Get
        Set(ByVal Value As String)
            mpvtRobotSchedDesc = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' If the backing array has never been allocated, both accessors throw NullReferenceException,
    ''' because nothing here creates it.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(64)>
    Public Property RobotSchedRun(ByVal vIndex As Integer) As String
        Get
            ' The index goes straight into the array, so an out-of-range vIndex throws
            ' IndexOutOfRangeException on both get and set.
            RobotSchedRun = mpvtRobotSchedRun(vIndex)
        End Get
        Set(ByVal Value As String)
            mpvtRobotSchedRun(vIndex) = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed the same way as RobotSchedRun, but over a separate array.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(65)>
    Public Property RobotSchedTime(ByVal vIndex As Integer) As String
        Get
            RobotSchedTime = mpvtRobotSchedTime(vIndex)
        End Get
        Set(ByVal Value As String)
            ' Any exception is swallowed, so an out-of-range index is ignored silently on set. The
            ' getter and RobotSchedRun still throw for the same index.
            Try
                mpvtRobotSchedTime(vIndex) = Value
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Stored as text and upper-cased. No date parsing happens here, so any string is accepted.
    ''' ObjectDataUpdate lists it under SCHEDDATE.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(66)>
    Public Property SchedDate() As String
        Get
            SchedDate = mpvtSchedDate
        End Get
        Set(ByVal Value As String)
            mpvtSchedDate = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' The property name matches the "Schedtime" entry in ObjectDataUpdate exactly, including its
    ''' case, and the value goes to SCHEDTIME. The text is upper-cased, so "9:00 pm" is stored as
    ''' "9:00 PM".
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(67)>
    Public Property Schedtime() As String
        Get
            Schedtime = mpvtSchedTime
        End Get
        Set(ByVal Value As String)
            mpvtSchedTime = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Values run from 0 to 4 with no gaps, so Once_Only is the value that a 0 selects.
    ''' </summary>
    Public Enum ScheduleFrequency
        Once_Only = 0
        Daily = 1
        Weekly = 2
        Monthly = 3
        List_of_dates = 4
    End Enum
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under SCHEDFREQ.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(68)>
    Public Property SchedFreq() As ScheduleFrequency
        Get
            SchedFreq = mpvtSchedFreq
        End Get
        Set(ByVal Value As ScheduleFrequency)
            mpvtSchedFreq = Value
        End Set
    End Property
    ''' <summary>
    ''' Monday is 0 and Sunday is 6, unlike System.DayOfWeek where Sunday is 0. Casting a DayOfWeek
    ''' straight to this enum shifts every day by one; for example, DayOfWeek.Sunday lands on
    ''' Monday.
    ''' </summary>
    Public Enum ScheduleDay
        Monday = 0
        Tuesday = 1
        Wednesday = 2
        Thursday = 3
        Friday = 4
        Saturday = 5
        Sunday = 6
    End Enum
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(69)>
    Public Property SchedDay(ByVal vIndex As ScheduleDay) As Boolean
        Get
            ' The backing array must hold at least seven entries, one for each ScheduleDay value
            ' from 0 to 6.
            SchedDay = mpbSchedDay(vIndex)
        End Get
        Set(ByVal Value As Boolean)
            mpbSchedDay(vIndex) = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain flag. ObjectDataUpdate lists it under SCHEDRETAN.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(70)>
    Public Property SchedRetain() As Boolean
        Get
            SchedRetain = mpvtSchedRetain
        End Get
        Set(ByVal Value As Boolean)
            mpvtSchedRetain = Value
        End Set
    End Property
    ''' <summary>
    ''' Do_not_recover is 0, so a setting left at 0 means no recovery.
    ''' </summary>
    Public Enum ScheduleRecovery
        Do_not_recover = 0
        Recover_at_next_IPL = 1
    End Enum
    ''' <summary>
    ''' Stored without a range check. ObjectDataUpdate lists it under SCHEDRECOV.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(71)>
    Public Property SchedRecovery() As ScheduleRecovery
        Get
            SchedRecovery = mpvtSchedRecovery
        End Get
        Set(ByVal Value As ScheduleRecovery)
            mpvtSchedRecovery = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(72)>
    Public Property SchedWeek(ByVal vIndex As Short) As Boolean
        Get
            ' The Short index goes straight into the array, so a value outside its bounds throws
            ' on both get and set.
            SchedWeek = mpbSchedWeek(vIndex)
        End Get
        Set(ByVal Value As Boolean)
            mpbSchedWeek(vIndex) = Value
        End Set
    End Property
#End Region
#Region "View Specific properties"
    ''' <summary>
    ''' Upper-cased on set. The property name starts with a lower-case letter, which COM callers see
    ''' as written.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(73)>
    Public Property viewName() As String
        Get
            viewName = mpvtViewName
        End Get
        Set(ByVal Value As String)
            mpvtViewName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Compares the field directly rather than going through ViewLibrary; because the getter
    ''' returns the field unchanged, the two give the same answer.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(74)>
    Public ReadOnly Property ViewLibIsLibl() As Boolean
        Get
            ' This is an exact match on "*LIBL". The setter upper-cases, so "*libl" assigned
            ' through ViewLibrary still matches.
            If Not mpvtViewLibrary = "*LIBL" Then
                ViewLibIsLibl = False
            Else
                ViewLibIsLibl = True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Upper-cased on set. "*LIBL" stored here makes ViewLibIsLibl return True.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(75)>
    Public Property ViewLibrary() As String
        Get
            ViewLibrary = mpvtViewLibrary
        End Get
        Set(ByVal Value As String)
            mpvtViewLibrary = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Kept in the caller's case, like ObjectText.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(76)>
    Public Property ViewText() As String
        Get
            ViewText = mpvtViewText
        End Get
        Set(ByVal Value As String)
            mpvtViewText = Value
        End Set
    End Property
    ''' <summary>
    ''' There is no setter, so callers can only read this flag.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(77)>
    Public ReadOnly Property ViewReadOnly() As Boolean
        Get
            ViewReadOnly = mpvtViewReadOnly
        End Get
    End Property
#End Region
#Region "Report Specific properties"
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under OBJNAME.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(78)>
    Public Property ReportName() As String
        Get
            ReportName = mpvtReportName
        End Get
        Set(ByVal Value As String)
            mpvtReportName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under REPOSLIB.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(79)>
    Public Property ReportLibrary() As String
        Get
            ReportLibrary = mpvtReportLibrary
        End Get
        Set(ByVal Value As String)
            mpvtReportLibrary = UCase(Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(80)>
    Public ReadOnly Property ReportColumns() As SEQUELcolumns
        Get
            ' The collection is created once, on first read, with the connection current at that
            ' moment; later reads return the same instance.
            If mpvtReportColumns Is Nothing Then mpvtReportColumns = New SEQUELcolumns(Me, Me.SEQUELconnection)
            ReportColumns = mpvtReportColumns
        End Get

    End Property
    ''' <summary>
    ''' Kept in the caller's case. ObjectDataUpdate lists it under PFTEXT.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(81)>
    Public Property ReportText() As String
        Get
            ReportText = mpvtReportText
        End Get
        Set(ByVal Value As String)
            mpvtReportText = Value
        End Set
    End Property
    ''' <summary>
    ''' There is no setter, so callers can only read this flag.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(82)>
    Public ReadOnly Property ReportReadOnly() As Boolean
        Get
            ReportReadOnly = mpvtReportReadOnly
        End Get
    End Property
    ''' <summary>
    ''' Upper-cased on set, unlike TableDefFile.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(83)>
    Public Property ReportDefFile() As String
        Get
            ReportDefFile = mpvtReportDefFile
        End Get
        Set(ByVal Value As String)
            mpvtReportDefFile = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set, unlike TableDataFile.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(84)>
    Public Property ReportDataFile() As String
        Get
            ReportDataFile = mpvtReportDataFile
        End Get
        Set(ByVal Value As String)
            mpvtReportDataFile = UCase(Value)
        End Set
    End Property
#End Region
#Region "Table specific properties"
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(85)>
    Public Property TableDefFile() As String
        Get
            TableDefFile = mpvtTableDefFile
        End Get
        Set(ByVal Value As String)
            ' Unlike ReportDefFile and DisplayDefFile, the table definition and data file names
            ' are stored in the caller's case.
            mpvtTableDefFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, so the case the caller used is kept.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(86)>
    Public Property TableDataFile() As String
        Get
            TableDataFile = mpvtTableDataFile
        End Get
        Set(ByVal Value As String)
            mpvtTableDataFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set, like ReportDefFile.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(87)>
    Public Property DisplayDefFile() As String
        Get
            DisplayDefFile = mpvtDisplayDefFile
        End Get
        Set(ByVal Value As String)
            mpvtDisplayDefFile = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set, like the other names in this class.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(88)>
    Public Property TableName() As String
        Get
            TableName = mpvtTableName
        End Get
        Set(ByVal Value As String)
            mpvtTableName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. TableLibIsLibl tests the stored value for "*LIBL", and TableReadOnly
    ''' tests it for "POOL".
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(89)>
    Public Property TableLibrary() As String
        Get
            TableLibrary = mpvtTableLibrary
        End Get
        Set(ByVal Value As String)
            mpvtTableLibrary = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Kept in the caller's case, like the other text properties.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(90)>
    Public Property TableText() As String
        Get
            TableText = mpvtTableText
        End Get
        Set(ByVal Value As String)
            mpvtTableText = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(91)>
    Public ReadOnly Property TableReadOnly() As Boolean
        Get
            ' Like "*POOL*" matches POOL anywhere in the name, for example "MYPOOLS" or "POOL01".
            ' The setter upper-cases, so a library assigned in lower case still matches.
            If Me.TableLibrary Like "*POOL*" Then
                TableReadOnly = True
            Else
                TableReadOnly = False

            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns and stores the reference without creating one on first read, so it stays Nothing
    ''' until it is assigned.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(92)>
    Public Property TableDimensions() As TableDimensions
        Get
            TableDimensions = mpvtTableDimensions
        End Get
        Set(ByVal Value As TableDimensions)
            mpvtTableDimensions = Value
        End Set
    End Property
    ''' <summary>
    ''' The same plain reference storage as TableDimensions, with no lazy creation.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(93)>
    Public Property TableColumns() As TableColumns
        Get
            TableColumns = mpvtTableColumns
        End Get
        Set(ByVal Value As TableColumns)
            mpvtTableColumns = Value
        End Set
    End Property
    ''' <summary>
    ''' The same plain reference storage as TableDimensions, with no lazy creation.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(94)>
    Public Property TableCategories() As TableCategories
        Get
            TableCategories = mpvtTableCategories
        End Get
        Set(ByVal Value As TableCategories)
            mpvtTableCategories = Value
        End Set
    End Property
    ''' <summary>
    ''' A string kept as given, without upper-casing.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(95)>
    Public Property TableCommands() As String
        Get
            TableCommands = mpvtTableCommands
        End Get
        Set(ByVal Value As String)
            mpvtTableCommands = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(96)>
    Public ReadOnly Property TableResultColumns() As SEQUELcolumns
        Get
            ' This is the same lazy creation as ReportColumns but a separate instance, so report
            ' columns and table result columns are different objects.
            If mpvtTableResultColumns Is Nothing Then mpvtTableResultColumns = New SEQUELcolumns(Me, Me.SEQUELconnection)
            TableResultColumns = mpvtTableResultColumns
        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(97)>
    Public ReadOnly Property TableResultSequence() As String
        Get
            ' Length is read without a null check, so the field must already hold a string. An
            ' empty result from MergeIASPname(0) is not kept and is recomputed on the next read.
            If mpvtTableResultSequence.Length = 0 Then mpvtTableResultSequence = Me.MergeIASPname(0)
            TableResultSequence = mpvtTableResultSequence
        End Get

    End Property
    ''' <summary>
    ''' Held as a string rather than a number, so no numeric check happens on set.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(98)>
    Public Property TableKeyCount() As String
        Get
            TableKeyCount = mpvtTableKeyCount
        End Get
        Set(ByVal Value As String)
            mpvtTableKeyCount = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(99)>
    Public ReadOnly Property TableLibIsLibl() As String
        Get
            ' Returns "1" or "0" as a string, unlike ViewLibIsLibl, which returns a Boolean.
            If Not mpvtTableLibrary = "*LIBL" Then
                TableLibIsLibl = "0"
            Else
                TableLibIsLibl = "1"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Held as a string, like TableKeyCount, and stored as given.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(100)>
    Public Property TablePoolCount() As String
        Get
            TablePoolCount = mpvtTablePoolCount
        End Get
        Set(ByVal Value As String)
            mpvtTablePoolCount = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' No explicit values are given, so Action is 0 and each later member is one more: Access 1,
    ''' Audit 2, Create 3, Edit 4, Execute 5. Inserting a member in the middle shifts every value
    ''' after it.
    ''' </summary>
    Public Enum EventLogger
        Action
        Access
        Audit
        Create
        Edit
        Execute
    End Enum
#Region "Common descriptive info for all objects"
    ''' <summary>
    ''' Upper-cased on set, so "*use" is stored as "*USE".
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(101)>
    Public Property PublicAuthority() As String
        Get
            PublicAuthority = mpvtPublicAuthority
        End Get
        Set(ByVal Value As String)
            mpvtPublicAuthority = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Read-only, so callers cannot set it through this property.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(102)>
    Public ReadOnly Property ObjectCreateDate() As Date
        Get
            ObjectCreateDate = mpvtObjectCreateDate
        End Get
    End Property
    ''' <summary>
    ''' Typed Date, so the creation time travels in a Date value.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(103)>
    Public ReadOnly Property ObjectCreateTime() As Date
        Get
            ObjectCreateTime = mpvtObjectCreateTime
        End Get
    End Property
    ''' <summary>
    ''' Kept in the caller's case, with no conversion.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(104)>
    Public Property ObjectRemarks() As String
        Get
            ObjectRemarks = mpvtObjectRemarks
        End Get
        Set(ByVal Value As String)
            mpvtObjectRemarks = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under OPTVARFIL.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(105)>
    Public Property OptFileName() As String
        Get
            OptFileName = mpvtOptFileName
        End Get
        Set(ByVal Value As String)
            mpvtOptFileName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. ObjectDataUpdate lists it under OPTVARLIB.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(106)>
    Public Property OptFileLibrary() As String
        Get
            OptFileLibrary = mpvtOptFileLibrary
        End Get
        Set(ByVal Value As String)
            mpvtOptFileLibrary = UCase(Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(107)>
    Public Property OptFileMember() As String
        Get
            OptFileMember = mpvtOptFileMember
        End Get
        Set(ByVal Value As String)
            ' The member name keeps the caller's case, while OptFileName and OptFileLibrary are
            ' upper-cased.
            mpvtOptFileMember = Value
        End Set
    End Property
#Region "PCSS specific properties"
    ''' <summary>
    ''' Kept in the caller's case, which matters for file paths handed on unchanged.
    ''' ObjectDataUpdate lists it under DOCSPREADS.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(108)>
    Public Property PCFileName() As String
        Get
            PCFileName = mpvtPCFileName
        End Get
        Set(ByVal Value As String)
            mpvtPCFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as given, whereas ASoutFileTypeStr upper-cases. ObjectDataUpdate lists it under
    ''' DOCTYPESTR.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(109)>
    Public Property PCFileTypeStr() As String
        Get
            PCFileTypeStr = mpvtPCFileTypeStr
        End Get
        Set(ByVal Value As String)
            mpvtPCFileTypeStr = Value
        End Set
    End Property
#End Region

    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(110)>
    Public Property SEQUELvariables() As SEQUELvariables
        Get
            ' The collection is created on first read and Add() is called once. Assigning Nothing
            ' through the setter makes the next read build a fresh collection again.
            If mpvtSEQUELvariables Is Nothing Then
                mpvtSEQUELvariables = New SEQUELvariables(Me, Me.SEQUELconnection)
                mpvtSEQUELvariables.Add()
            End If
            SEQUELvariables = mpvtSEQUELvariables
        End Get
        Set(ByVal Value As SEQUELvariables)
            mpvtSEQUELvariables = Value
        End Set
    End Property
    ''' <summary>
    ''' There is no setter, so this collection cannot be replaced or reset through the property;
    ''' once created it stays for the life of the field.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(111)>
    Public ReadOnly Property SEQUELcolumns() As SEQUELcolumns
        Get
            If mpvtSEQUELcolumns Is Nothing Then
                mpvtSEQUELcolumns = New SEQUELcolumns(Me, Me.SEQUELconnection)
                ' ReturnFullLayout is set to False only when this property creates the collection;
                ' an instance assigned elsewhere keeps its own setting.
                mpvtSEQUELcolumns.ReturnFullLayout = False
            End If
            SEQUELcolumns = mpvtSEQUELcolumns
        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(112)>
    Property SEQUELoptions() As SEQUELoptions
        Get
            If mpvtSEQUELoptions Is Nothing Then
                mpvtSEQUELoptions = New SEQUELoptions(Me, Me.SEQUELconnection)
                ' The parent is assigned after construction as well as being passed to the
                ' constructor.
                mpvtSEQUELoptions.mpvtParent = Me
            End If
            SEQUELoptions = mpvtSEQUELoptions
        End Get

        Friend Set(ByVal Value As SEQUELoptions)
            ' Friend Set means only code in this assembly can replace the options object; COM
            ' clients can read it but not assign it.
            mpvtSEQUELoptions = Value
        End Set
    End Property
    ''' <summary>
    ''' A Short, stored as given. ObjectDataUpdate lists it under SQLFRMSIZE.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(113)>
    Public Property SQLFrameSize() As Short
        Get
            SQLFrameSize = mvpSQLFrameSize
        End Get
        Set(ByVal Value As Short)
            mvpSQLFrameSize = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single, stored as given. ObjectDataUpdate names the field mvpSQLfmtWidth, not this
    ''' property, for the column SQLFMTWDTH.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(114)>
    Property SQLfmtWidth() As Single
        Get
            SQLfmtWidth = mvpSQLfmtWidth
        End Get
        Set(ByVal Value As Single)
            mvpSQLfmtWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' Shares its field with SQLfmtFontCOM, so a font set from COM is returned here as a .NET Font.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(115)>
    Public Property SQLfmtFont() As Font
        Get
            SQLfmtFont = Me.mvpSQLfmtFont
        End Get
        Set(ByVal Value As Font)
            Me.mvpSQLfmtFont = Value
        End Set
    End Property
    ''' <summary>
    ''' This property is write-only for COM callers. The IFontDisp is converted to a .NET Font and
    ''' stored in the field that SQLfmtFont reads.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(116)>
    Public WriteOnly Property SQLfmtFontCOM() As stdole.IFontDisp
        Set(ByVal Value As stdole.IFontDisp)
            '** Save a reference to the .NET Font version
            Me.mvpSQLfmtFont = FontUtil.IFontDispToFont(Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(117)>
    Public Property sqlStmt() As String
        Get
            ' Every read re-parses the stored text unless syntax checking is disabled.
            ' sqlStmtFormatted and sqlStmtMerged read through here, so they see the parsed form as
            ' well.
            sqlStmt = mpvtsqlstmt
            ' With checking disabled, Exit Property returns the raw text exactly as last stored,
            ' without parsing.
            If Me.DisableSyntaxChecking Then Exit Property
            ' ParseSQLStatement receives the raw stored text. Its result is returned but not
            ' written back, so the stored text stays as it was assigned.
            sqlStmt = Me.ParseSQLStatement(sqlStmt)
        End Get
        Set(ByVal Value As String)
            ' This comparison calls the sqlStmt getter, which returns the parsed form unless
            ' syntax checking is disabled. A value equal to the parsed form of the current
            ' statement therefore leaves the stored raw text untouched, and every assignment costs
            ' one parse.
            If Value <> sqlStmt Then
                ' This is the only place the raw field is written from outside; the getter never
                ' writes it.
                mpvtsqlstmt = Value
            End If
            ' After this line the field is never Nothing, whatever was passed in, so the getter
            ' and the parser always receive a string.
            If mpvtsqlstmt Is Nothing Then mpvtsqlstmt = ""
        End Set
    End Property

    ''' <summary>
    ''' Turning this flag on or off changes what sqlStmt, sqlStmtFormatted and sqlStmtMerged return
    ''' for the same stored text, and also changes the comparison inside the sqlStmt setter.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(118)>
    Public Property DisableSyntaxChecking() As Boolean
        Get
            DisableSyntaxChecking = mpvtDisableSyntaxChecking
        End Get
        Set(ByVal Value As Boolean)
            mpvtDisableSyntaxChecking = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(119)>
    Public ReadOnly Property sqlStmtFormatted(Optional ByVal RTB As Object = Nothing) As String
        Get
            ' The formatter receives the parsed statement, and RTB is passed through untyped as
            ' Object.
            Return modFormatSQL.FormatSQLStmt(Me.sqlStmt, RTB)
        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(120)>
    Public ReadOnly Property sqlStmtMerged() As String
        Get
            ' Merging is applied to the statement as returned by sqlStmt, so it is parsed first
            ' unless syntax checking is disabled.
            sqlStmtMerged = MergeString(Me.sqlStmt, True, True)
        End Get
    End Property
    ''' <summary>
    ''' Nothing in this getter recomputes the size from sqlStmt, so it returns whatever was last
    ''' stored in mpvtsqlstmtSize.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(121)>
    Public ReadOnly Property sqlStmtSize() As Short
        Get
            sqlStmtSize = mpvtsqlstmtSize
        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(122)>
    Public ReadOnly Property sqlStmtVariables() As String()
        Get
            ' Returns the field's own array, so a caller who changes an element changes it for
            ' this object too.
            Return mvpSqlStmtVariables
        End Get
    End Property
    ''' <summary>
    ''' The getter returns True for every object type. Both accessors read ObjectType, which
    ''' refreshes ObjectTypeEnumSnapShot as a side effect.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(123)>
    Public Property RunUsingSQL() As Boolean
        Get
            Select Case Me.ObjectType
                Case ObjectTypeEnum.Table
                Case ObjectTypeEnum.View
            End Select
            Return True
        End Get
        Set(ByVal Value As Boolean)
            Select Case Me.ObjectType
                Case ObjectTypeEnum.Table
                Case ObjectTypeEnum.View
            End Select
        End Set
    End Property
    ''' <summary>
    ''' A plain Integer. ObjectDataUpdate lists it under MAXRECORDS.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(124)>
    Public Property MaxRecords() As Integer
        Get
            MaxRecords = mpvtMaxRecords
        End Get
        Set(ByVal Value As Integer)
            mpvtMaxRecords = Value
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(125)>
    Public ReadOnly Property GetPCFormatNames() As String()
        Get
            ' The two format lists differ only in the selector passed to GetFileTypeInfo: "0" here
            ' and "1" in GetPCFormatDesc.
            GetPCFormatNames = Me.GetFileTypeInfo("0")
        End Get
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(126)>
    Public ReadOnly Property GetPCFormatDesc() As String()
        Get
            GetPCFormatDesc = Me.GetFileTypeInfo("1")
        End Get
    End Property
    ''' <summary>
    ''' Kept through GetValue and SetValue under the key PRINTSUMM, the same column ObjectDataUpdate
    ''' lists for this property.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(127)>
    Public Property ASprintSummary() As Boolean
        Get
            ' The flag is stored inverted: "0" means print the summary and "1" means do not. Any
            ' other stored text, including empty, reads as False.
            Dim lval As String = Me.GetValue("PRINTSUMM")
            Return lval = "0"

        End Get
        Set(ByVal Value As Boolean)
            Dim lval As String = "1"
            If Value = True Then lval = "0"
            Me.SetValue("PRINTSUMM", lval)
        End Set
    End Property
    ''' <summary>
    ''' The value from GetValue is converted to Short on return. A stored text that is not numeric,
    ''' including "", makes the read throw InvalidCastException. The key is OVRLINE.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(128)>
    Public Property ASprintOverflowLine() As Short
        Get
            ASprintOverflowLine = Me.GetValue("OVRLINE")
        End Get
        Set(ByVal Value As Short)
            Me.SetValue("OVRLINE", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key PAGEWIDTH, with the same Short conversion on read as
    ''' ASprintOverflowLine.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(129)>
    Public Property ASprintPagewidth() As Short
        Get
            ASprintPagewidth = Me.GetValue("PAGEWIDTH")
        End Get
        Set(ByVal Value As Short)
            Me.SetValue("PAGEWIDTH", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key PAGELGTH, with the same Short conversion on read.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(130)>
    Public Property ASprintPageLength() As Short
        Get
            ASprintPageLength = Me.GetValue("PAGELGTH")
        End Get
        Set(ByVal Value As Short)
            Me.SetValue("PAGELGTH", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key CHARSPERIN, with the same Short conversion on read.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(131)>
    Public Property ASprintChrsPerInch() As Short
        Get
            ASprintChrsPerInch = Me.GetValue("CHARSPERIN")
        End Get
        Set(ByVal Value As Short)
            Me.SetValue("CHARSPERIN", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key LINESPERIN, with the same Short conversion on read.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(132)>
    Public Property ASprintLinesPerInch() As Short
        Get
            ASprintLinesPerInch = Me.GetValue("LINESPERIN")
        End Get
        Set(ByVal Value As Short)
            Me.SetValue("LINESPERIN", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key OUTQUEUE. The value is passed as given, without upper-casing.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(133)>
    Public Property ASoutQueue() As String
        Get
            ASoutQueue = Me.GetValue("OUTQUEUE")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("OUTQUEUE", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key LIB, without upper-casing.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(134)>
    Public Property ASoutLibraryName() As String
        Get
            ASoutLibraryName = Me.GetValue("LIB")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("LIB", Value)
        End Set
    End Property
    ''' <summary>
    ''' The key "IBMObject" is written in mixed case, unlike the upper-case keys around it, so any
    ''' lookup of it must use that exact text if GetValue matches case.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(135)>
    Public Property ASoutSchemaName() As String
        Get
            ASoutSchemaName = Me.GetValue("IBMObject")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("IBMObject", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key OBJNAM.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(136)>
    Public Property ASoutTableName() As String
        Get
            ASoutTableName = Me.GetValue("OBJNAM")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("OBJNAM", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key RDB.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(137)>
    Public Property ASoutDatabase() As String
        Get
            ASoutDatabase = Me.GetValue("RDB")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("RDB", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key ALTKEY, as a string.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(138)>
    Public Property ASoutKeyCount() As String
        Get
            ASoutKeyCount = Me.GetValue("ALTKEY")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("ALTKEY", Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike its neighbours, this value lives in a field rather than going through GetValue, and
    ''' it is upper-cased on set.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(139)>
    Public Property ASoutFileName() As String
        Get
            ASoutFileName = mpvtASoutFileName
        End Get
        Set(ByVal Value As String)
            mpvtASoutFileName = UCase(Value)
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased on set. No check against GetPCFormatNames is made here, so any text is accepted.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(140)>
    Public Property ASoutFileTypeStr() As String
        Get
            ASoutFileTypeStr = mpvtASoutFileTypeStr
        End Get
        Set(ByVal Value As String)
            mpvtASoutFileTypeStr = UCase(Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(141)>
    Public ReadOnly Property ASoutFileTypeExt() As String
        Get
            ASoutFileTypeExt = ""
        End Get
    End Property
    ''' <summary>
    ''' Read and written under the key FILETEXT, in the caller's case.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(142)>
    Public Property ASoutFileDescription() As String
        Get
            ASoutFileDescription = Me.GetValue("FILETEXT")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("FILETEXT", Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(143)>
    Public Property ASoutAllowNullFields() As Boolean
        Get
            ' This uses the same inverted encoding as PRINTSUMM: "0" allows null fields, and
            ' anything else reads as False.
            ASoutAllowNullFields = (Me.GetValue("ALWNULL") = "0")
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValue("ALWNULL", IIf(Value, "0", "1"))
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(144)>
    Public Property ASoutReplaceTable() As Boolean
        Get
            ' ASoutReplaceTable and ASoutReplaceRecords both read and write the REPLACEY key, so
            ' setting either one changes what the other returns.
            ASoutReplaceTable = (Me.GetValue("REPLACEY") = "Y")
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValue("REPLACEY", IIf(Value, "Y", "N"))
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(145)>
    Public Property ASoutReplaceRecords() As Boolean
        Get
            ' Only an exact "Y" reads back as True; a stored "y" or an empty value reads as False.
            ASoutReplaceRecords = (Me.GetValue("REPLACEY") = "Y")
        End Get
        Set(ByVal Value As Boolean)
            Me.SetValue("REPLACEY", IIf(Value, "Y", "N"))
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key EBCDIC. The value is stored as given, without upper-casing.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(146)>
    Public Property ASoutFormatName() As String
        Get
            ASoutFormatName = Me.GetValue("EBCDIC")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("EBCDIC", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key MEMBER.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(147)>
    Public Property ASoutMemberName() As String
        Get
            ASoutMemberName = Me.GetValue("MEMBER")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("MEMBER", Value)
        End Set
    End Property
    ''' <summary>
    ''' Returned exactly as stored under JOBDESC. No default is substituted here when the stored
    ''' value is empty.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(148)>
    Public Property ASoutJobDescription() As String
        Get
            ASoutJobDescription = Me.GetValue("JOBDESC")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("JOBDESC", Value)
        End Set
    End Property
    ''' <summary>
    ''' Read and written under the key FOLDER.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(149)>
    Public Property ASoutFolder() As String
        Get
            ASoutFolder = Me.GetValue("FOLDER")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("FOLDER", Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(150)>
    Public Property EmailMessage() As String
        Get
            ' EMAIL1 to EMAIL4 go through GetEmailText and SaveEmailText. EmailAddress (EMAIL5)
            ' and EmailFileName use GetValue and SetValue instead.
            EmailMessage = Me.GetEmailText("EMAIL1")
        End Get
        Set(ByVal Value As String)
            Me.SaveEmailText(Value, "EMAIL1")
        End Set
    End Property
    ''' <summary>
    ''' The subject is EMAIL2 and goes through GetEmailText and SaveEmailText, like the message.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(151)>
    Public Property EmailSubject() As String
        Get
            EmailSubject = Me.GetEmailText("EMAIL2")
        End Get
        Set(ByVal Value As String)
            Me.SaveEmailText(Value, "EMAIL2")
        End Set
    End Property
    ''' <summary>
    ''' Read and written through GetValue and SetValue under FILENAME, not through the email text
    ''' helpers.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(152)>
    Public Property EmailFileName() As String
        Get
            EmailFileName = Me.GetValue("FILENAME")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("FILENAME", Value)
        End Set
    End Property
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(153)>
    Public Property EmailBCC() As String
        Get
            ' BCC is EMAIL4 and CC is EMAIL3, the reverse of the order in which the two properties
            ' appear.
            EmailBCC = Me.GetEmailText("EMAIL4")
        End Get
        Set(ByVal Value As String)
            Me.SaveEmailText(Value, "EMAIL4")
        End Set
    End Property
    ''' <summary>
    ''' Read and written through the email text helpers under EMAIL3.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(154)>
    Public Property EmailCC() As String
        Get
            EmailCC = Me.GetEmailText("EMAIL3")
        End Get
        Set(ByVal Value As String)
            Me.SaveEmailText(Value, "EMAIL3")
        End Set
    End Property
    ''' <summary>
    ''' Read and written through GetValue and SetValue under EMAIL5, not through the email text
    ''' helpers used for EMAIL1 to EMAIL4.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(155)>
    Public Property EmailAddress() As String
        Get
            EmailAddress = Me.GetValue("EMAIL5")
        End Get
        Set(ByVal Value As String)
            Me.SetValue("EMAIL5", Value)
        End Set

    End Property
    ''' <summary>
    ''' Create and Edit share 0, and Run and Desc share 5, so a stored action cannot tell the
    ''' members of either pair apart.
    ''' </summary>
    Public Enum ObjectActionEnum
        Create = 0
        Edit = 0
        Rename = 1
        Delete = 2
        Compile = 3
        Copy = 4
        Run = 5
        Desc = 5
    End Enum
    ''' <summary>
    ''' Stored without a range check. PreviewResultsInBrowser reads it to decide whether to call
    ''' Run() before the preview.
    ''' </summary>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(156)>
    Public Property ObjectAction() As ObjectActionEnum
        Get
            ObjectAction = mpvtObjectAction
        End Get
        Set(ByVal Value As ObjectActionEnum)
            mpvtObjectAction = Value
        End Set
    End Property
    '*********************************************
    '** Query run-time returned in milliseconds **
    '*********************************************
    Private mpvtQueryTime As Integer                                         '** DB2/400 Query response time
    ''' <summary>
    ''' Retrieval of the time in milliseconds of the last query execution.
    ''' </summary>
    ''' <value>Integer value indicating the millisecond counts the query engine took to process the script or query.</value>
    ''' <returns>
    '''    Example:
    '''        20)  response =  objSchema.QueryTime
    '''        21)  response =  txtMessage.text &  " " &  CStr( ( objSchema.QueryTime /  60000 ) )
    '''   <br/>Line 20 contains  an example  of circumventing  multi-line  commentary  by including  a
    '''        continutation character ( underscore) at the end  of the  line; otherwise the syntax looks like
    '''        a multi-line remark  and the SEQUEL engine  interpreter ignores  all statements  after the
    '''        comment.
    '''   </returns>
    <ComVisible(True)> <System.ComponentModel.Category("SEQUELobject")> <System.Runtime.InteropServices.DispId(157)>
    Public ReadOnly Property QueryTime() As Integer
        Get
            ' Returns the field declared just above, in milliseconds; for example 90000 divided by
            ' 60000, as in the example, gives 1.5 minutes.
            Return mpvtQueryTime
        End Get
    End Property

End Class
