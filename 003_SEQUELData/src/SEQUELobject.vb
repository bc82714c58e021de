' Holds the state of one object that COM clients can create: its definition, its report, save,
' print, email and schedule settings, its run options and its place in a repository. Most getters
' call GetObjectDef(False) or GetApplicationDef before they return a backing field, so a read can
' first refresh that field; setters only store values. Name and library setters trim their value
' and upper-case it unless it starts with a double quote, then copy it into mvarObjectName or
' mvarObjectLibrary. Each run option comes as an enum property and a "*"-keyword string property
' that share one backing field. The repository properties build a path in which the root from
' SEQUELconnection.SwsRepository.path is swapped for "*REPOSITORY" or dropped.
Imports System.Web
Imports System.Drawing
Imports SEQUEL.Common
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

<ComClass(SEQUELobject.ClassId, SEQUELobject.InterfaceId, SEQUELobject.EventsId)>
Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

#Region "Private Variables"

    Public DashboardIndex As Integer

    ''' <summary>
    ''' The ComClass attribute on the class reads these three constants, and COM clients find the
    ''' class, its interface and its event interface by them, so they must stay fixed and distinct.
    ''' </summary>
    Public Const ClassId As String = "79cca183-9215-447a-b428-efd735dfac71"
    Public Const InterfaceId As String = "56ef1f8f-a432-4486-abd5-76f2415e57cc"
    Public Const EventsId As String = "c3f3fa49-c7b9-4b98-9502-82789cf3d82e"

    Private mvarFmt As IFormatSql

    Public RequestReturnCode As RequestReturnCodes
    Public parentSEQUELobject As Object

    Private mvarOLEDB As Boolean
    Private mvarErrComm As String
    Private mvarRptFooting As String
    Private mvarRptFormType As String
    Private mvarRptCopies As Short
    Private mvarRptPageCount As Short
    Private mvarRptHoldOnOutQueue As Boolean
    Private mvarRptSaveAfterPrint As Boolean
    Private mvarRptFormLength As Short
    Private mvarRptFormwidth As Short
    Private mvarRptFormOverFlow As Short
    Private mvarRptLPI As Short
    Private mvarRptCPI As Short
    Private mvarRptMbr As String
    Private mvarBufferRecLen As Integer


    Private mvarAccessPath As String


    Private mvarLowRRN As Integer
    Private mvarHighRRN As Integer
    Private mvarLowKeyValue As String
    Private mvarHighKeyValue As String


    Private mvarSQLfmtWidth As Integer
    Private mvarSQLfmtFont As Font

    Private mvarObjectID As String
    Private mvarObjectSystem As String
    Private mvarDatabase As String
    ''' <summary>
    ''' Field initializers like this one run before the body of New and before Construct, so this
    ''' field reads as "" rather than Nothing even before anything assigns it.
    ''' </summary>
    Private mvarDatabaseType As String = ""
    Private mvarSyntax As String

    Private mvarObjectNaming As ObjectNamingEnum
    Protected mvarObjectLibrary As String
    Protected mvarObjectName As String
    Protected mvarObjectType As ObjectTypeEnum

    Protected mvarObjectText As String
    Private mvarObjectCrtDate As Date
    Private mvarObjectCrtTime As Date
    Protected mvarObjectTitle As String
    Protected mvarObjectAction As ObjectActionEnum

    Protected mvarODPMrk As String

    Protected mvarReportPubAut As String
    Friend mvarASoutRptTitle As String
    Friend mvarASoutRptCopies As Short
    Friend mvarASoutRptHoldOnOutQueue As Boolean
    Friend mvarASoutRptSaveAfterPrint As Boolean

    Private mvarTablePubAut As String
    Private mvarTableReadOnly As Boolean
    Private mvarTableKeyCount As String
    Private mvarTablePoolCount As Short

    Protected mvarScriptName As String
    Protected mvarScriptLibrary As String
    Private mvarScriptText As String
    Protected mvarScriptReadOnly As Boolean
    ''' <summary>
    ''' ScriptView starts False and its temporary view name starts as "", so a new object is not a
    ''' script view until something sets the flag.
    ''' </summary>
    Private mvarScriptView As Boolean = False
    Private mvarScriptViewTempViewName As String = ""
    Private mvarBaseObjectType As String

    Private mvarRptCDef As String
    Private mvarRptCData As String
    Private mvarTblCDef As String
    Private mvarTblCData As String
    Private mvarAppName As String
    Private mvarAppLibrary As String
    Private mvarAppDefinition As String
    Private mvarAppReadOnly As Boolean
    Private mvarDspXDef As String
    Private mvarSchedDate As String
    Private mvarSchedTime As String
    Private mvarSchedFreq As ScheduleFrequency
    ''' <summary>
    ''' A VB array declared with bound 8 has nine slots, 0 through 8, and bound 5 on mvarSchedWeek
    ''' gives six, 0 through 5; callers may use any index in that range.
    ''' </summary>
    Private mvarSchedDays(8) As Boolean
    Private mvarSchedRetain As Boolean
    Private mvarSchedWeek(5) As Boolean
    Private mvarSchedRecovery As ScheduleRecovery
    Private mvarSchedRobotCmdLib As String
    Private mvarSchedRobotName As String
    Private mvarSchedRobotDesc As String
    ''' <summary>
    ''' These two arrays also run from 0 to 8, the same range as mvarSchedDays.
    ''' </summary>
    Private mvarSchedRobotRun(8) As String
    Private mvarSchedRobotTime(8) As String

    Protected mvarRunUsingSQL As Boolean

    Protected mvarViewIsOpen As Boolean
    Protected mvarMaxRecords As Integer
    Protected mvarBufferStart As Short
    Protected mvarRecordsInQueue As Short
    Protected mvarEOF_IND As Short

    ''' <summary>
    ''' Both arrays have slots 0 through 8, and clIndex holds a position in them; New starts it at 1
    ''' or 0 depending on modParser.ParseLocal.
    ''' </summary>
    Private mvarSQLclStart(8) As Short
    Private mvarSQLclLen(8) As Short
    Private clIndex As Short

    Private mvarSQLstmtFormatted As String
    ''' <summary>
    ''' This array has no bounds, so it is Nothing until some code ReDims it; check it before you
    ''' index or measure it.
    ''' </summary>
    Private mvarSQLstmtVariables() As String

    'Options

    Private mvarSEQUELoptions As SEQUELoptions

    'Columns (f1)


    'Actions
    Private mvarPCFileType As String

    Private mvarCrtJoinCheck As Boolean

    Private mvarExecOptimize As ExecOptimizeEnum
    Private mvarExecAllowCopy As ExecAllowCopyEnum
    Private mvarExecUniqueKey As Short
    Protected mvarExecJoinType As ExecJoinTypeEnum
    Private mvarExecJoinOrder As ExecJoinOrderEnum
    Private mvarExecIgnDecErr As Boolean
    Protected mvarExecAccessPlan As Boolean
    Private mvarExecDateFmt As ExecDateFormatEnum
    Private mvarExecDateSep As ExecDateSepEnum
    Private mvarExecTimeFmt As ExecTimeFormatEnum
    Private mvarExecTimeSep As ExecTimeSepEnum

    'Email fields
    Private mvarEmailAddress As String
    Private mvarEmailCC As String
    Private mvarEmailBCC As String
    Private mvarEmailSubject As String
    Private mvarEmailMessage As String
    Private mvarEmailFileName As String

    'Save As fields
    Private mvarASoutFileName As String
    Private mvarASoutFolder As String
    Private mvarASoutJobDescription As String
    Private mvarASoutMemberName As String
    Private mvarASoutFormatName As String
    Private mvarASoutReplaceTable As Boolean
    Private mvarASoutReplaceRecords As Boolean
    Private mvarASoutAllowNullFields As Boolean
    Private mvarASoutFileDescription As String
    Private mvarASoutFileType As String
    Private mvarASoutKeyCount As String
    Private mvarASoutLibraryName As String
    Private mvarASoutQueue As String
    Private mvarASoutDatabase As String
    Private mvarASoutTableName As String
    Private mvarASoutSchemaName As String

    Private mvarASprintLinesPerInch As Short
    Private mvarASprintChrsPerInch As Short
    Private mvarAsprintPageLength As Short
    Private mvarAsprintPagewidth As Short
    Private mvarASprintOverflowLine As Short
    Private mvarASprintSummary As Boolean

    Private SQConnection As SEQUELconnection

    Private mvarTableCategories As TableCategories
    Private mvarTableColumns As TableColumns
    Private mvarTableDimensions As TableDimensions
    Private mvarTableResultColumns As SEQUELcolumns

    ''' <summary>
    ''' These Collection fields are declared without New, so they are Nothing until they are
    ''' assigned; VB Collections count from 1, not 0.
    ''' </summary>
    Private mvarTableCommands As Collection

    Protected mvarScriptStatements As ScriptStatements

    Private mvarRepeatableRun As Boolean
    Private mvarVPTobjectIndex As String
    Private mvarVPTfile As String

    Private mvarSQLappFiles As Collection

    Private mvarDisplayInAlternateViewer As Boolean = False
    Private mvarGridAutoSizeCol As Boolean = False
    Private mvarPDFoverlay As String

    Private mvarInitialPDFoverlay As String = ""


    Protected mvarQueryTime As Integer

    ''' <summary>
    ''' New sets goodQ to the double quote and badQ to the single quote.
    ''' </summary>
    Private goodQ As Char
    Private badQ As Char

    Private mvarOpenedFromShortcut As Boolean

    Private mvarDashboardHwnd As Integer = 0

    Private mvarRepositoryName As String = ""
    Private mvarRepositoryFilePath As String = ""
    Private mvarRepositoryFileName As String = ""
#End Region

    ''' <summary>
    ''' Construct runs first, so any values it gives clIndex, mvarSQLFRAMESIZE, goodQ, badQ,
    ''' mvarRepeatableRun or FILE_SEPARATOR are overwritten by the assignments that follow it.
    ''' </summary>
    Public Sub New()
        Construct()
        If modParser.ParseLocal Then
            clIndex = 1
        Else
            clIndex = 0
        End If
        mvarSQLFRAMESIZE = 70
        goodQ = """"c
        badQ = "'"c
        ' When this call runs, mvarRepeatableRun is still False and FILE_SEPARATOR is still the
        ' null character, because both are set only after it.
        VPConnector.ObjectLoaded("SEQUELobject", UpgradeSupport.ObjPtr(Me), True)
        mvarRepeatableRun = True
        ' The repository properties below join path and name with a literal "/" and do not read
        ' this field.
        FILE_SEPARATOR = "/"c
    End Sub


#Region "REPOSITORY PROPERTIES"

    '2020-08-25
    Public Property RepositoryName As String
        Get
            Return mvarRepositoryName
        End Get
        Set(ByVal value As String)
            mvarRepositoryName = value
        End Set
    End Property

    Public Property RepositoryFilePath As String
        Set(ByVal value As String)
            ' Putting "" in place of Nothing first means the EndsWith check below cannot be called
            ' on a null reference.
            If value Is Nothing Then
                value = ""
            End If
            ' Only one trailing slash is removed, so RepositoryFileGalrinor can join path and name with
            ' "/" without doubling it. Nothing is stored as "".
            If value.EndsWith("/") Then
                ' For example, "root/Sales//" is stored as "root/Sales/", and a lone "/" is stored
                ' as "".
                value = value.Substring(0, value.Length - 1)
            End If
            mvarRepositoryFilePath = value
        End Set
        Get
            Return mvarRepositoryFilePath
        End Get
    End Property

    ''' <summary>
    ''' Replace here is the VB function with its default binary compare, so the root must match in
    ''' exact case, and every place it occurs in the path is removed, not only a leading one.
    ''' </summary>
    Public ReadOnly Property RepositoryFilePathShort As String
        Get
            ' This is the same replacement as in RepositoryFileGalrinor, but the root is dropped
            ' instead of marked. With the example there, it gives "/Sales".
            Return Replace(mvarRepositoryFilePath, SEQUELconnection.SwsRepository.path, "")
        End Get
    End Property

    Public Property RepositoryFileName As String
        Get
            Return mvarRepositoryFileName
        End Get
        Set(ByVal value As String)
            mvarRepositoryFileName = value
        End Set
    End Property

    ''' <summary>
    ''' The property is declared with no As clause, so callers get the string back typed as Object.
    ''' </summary>
    Public ReadOnly Property RepositoryFileNameNoExt
        Get
            ' The search ignores case and cuts at the last ".galrinor" wherever it occurs, so
            ' "Sales.GALRINOR" gives "Sales". A name without ".galrinor" comes back unchanged.
            Dim pos = VB.InStrRev(mvarRepositoryFileName, ".galrinor", , CompareMethod.Text)
            ' Because the cut falls before the last match, everything after it is dropped as well,
            ' so "Q1.galrinor.bak" gives "Q1".
            If pos > 0 Then
                Return Left(mvarRepositoryFileName, pos - 1)
            End If
            Return mvarRepositoryFileName
        End Get
    End Property

    Public ReadOnly Property RepositoryFileGalrinor
        Get
            Dim tmpFileName = ""
            ' Example: the path "root/Sales/" (stored as "root/Sales") and the name "Q1.galrinor" give
            ' "root/Sales/Q1.galrinor". If the repository root is "root", this returns
            ' "*REPOSITORY/Sales/Q1.galrinor".
            tmpFileName = String.Format("{0}/{1}", RepositoryFilePath, RepositoryFileName)
            ' Like RepositoryFilePathShort, this matching is case-sensitive and replaces every
            ' occurrence of the root, not only the one at the start.
            tmpFileName = Replace(tmpFileName, SEQUELconnection.SwsRepository.path, "*REPOSITORY")
            Return tmpFileName
        End Get
    End Property

#End Region

    Public Property DashboardHwnd() As Integer
        Get
            DashboardHwnd = mvarDashboardHwnd
        End Get
        Set(ByVal Value As Integer)
            mvarDashboardHwnd = Value
        End Set
    End Property

    Public Event RequestComplete As RequestCompleteEventHandler
    Public Event GotClauseItem As GotClauseItemEventHandler

    Protected FILE_SEPARATOR As Char

    Private ScriptViewResolveResultRunning As Boolean = False

    ''' <summary>
    ''' Returns True only after Process.Start succeeds; the result is assigned nowhere else, so any
    ''' exception is logged and the function returns False.
    ''' </summary>
    Public Function PreviewResultsInBrowser(Optional ByVal url As String = "") As Boolean
        Try
            Dim thePS As New ProcessStartInfo
            ' An empty url is replaced with the base from SEQUELconnection.GetWebUrl. If url is
            ' passed as Nothing, Length throws and the Catch below handles it.
            If url.Length = 0 Then
                url = SEQUELconnection.GetWebUrl()
            End If
            url &= "?obj={0}&lib={1}"
            ' With ObjectName "Q1" and ObjectLibrary "SALES", a base B becomes
            ' "B?obj=Q1&lib=SALES". A base that already holds "{" or "}" makes String.Format throw
            ' a FormatException, which ends in the Catch.
            url = String.Format(url, ObjectName, ObjectLibrary)
            With thePS
                .FileName = url
                ' With UseShellExecute, the shell opens the URL in its registered handler,
                ' normally the default browser, rather than starting it as an executable.
                .UseShellExecute = True
            End With
            Process.Start(thePS)
            PreviewResultsInBrowser = True
        Catch ex As Exception
            DebugPrint("Error in PreviewResultsInBrowser", True)
            DebugPrint(url, True)
            DebugPrint(ex.Message, True)
        End Try
    End Function

    Public Property DisplayInAlternateViewer() As Boolean
        Get
            DisplayInAlternateViewer = mvarDisplayInAlternateViewer
        End Get
        Set(ByVal value As Boolean)
            mvarDisplayInAlternateViewer = value
        End Set
    End Property

    Public Property OpenedFromShortcut() As Boolean
        Get
            OpenedFromShortcut = mvarOpenedFromShortcut
        End Get
        Set(ByVal value As Boolean)
            mvarOpenedFromShortcut = value
        End Set
    End Property

#Region "Application"

    Public Property appName() As String
        Get
            GetObjectDef(False)

            appName = mvarAppName
        End Get
        Set(ByVal Value As String)
            mvarAppName = VB.Trim(Value)
            ' For example, "  sales " is stored as "SALES", while a value that starts with a
            ' double quote keeps its case. The name is copied into mvarObjectName only when the
            ' object type is already Application.
            If VB.Left(mvarAppName, 1) <> """" Then mvarAppName = VB.UCase(mvarAppName)
            If mvarObjectType = ObjectTypeEnum.Application Then mvarObjectName = mvarAppName


        End Set
    End Property

    Public Property AppLibrary() As String
        Get
            GetObjectDef(False)

            AppLibrary = mvarAppLibrary
        End Get
        Set(ByVal Value As String)
            mvarAppLibrary = VB.Trim(Value)
            If VB.Left(mvarAppLibrary, 1) <> """" Then mvarAppLibrary = VB.UCase(mvarAppLibrary)
            ' As in appName, the value is copied into mvarObjectLibrary only for Application
            ' objects, so set the object type before the library if you want the copy.
            If mvarObjectType = ObjectTypeEnum.Application Then mvarObjectLibrary = mvarAppLibrary
        End Set
    End Property

    Public Property AppDefinition() As String
        Get

            ' The definition is loaded only when both name and library have length. Otherwise the
            ' getter assigns nothing and returns Nothing, not "".
            If UpgradeSupport.lenb(mvarAppName) > 0 And UpgradeSupport.lenb(mvarAppLibrary) > 0 Then

                GetApplicationDef()
                AppDefinition = mvarAppDefinition
            Else
                ' data does not exist
            End If
        End Get
        Set(ByVal Value As String)
            mvarAppDefinition = Value
        End Set
    End Property

    Public ReadOnly Property AppReadOnly() As Boolean
        Get
            ' Unlike AppDefinition, this calls GetApplicationDef without checking that name and
            ' library are set.
            GetApplicationDef()

            AppReadOnly = mvarAppReadOnly
        End Get
    End Property


#End Region

    Public Property VPTobjectIndex As String
        Get
            VPTobjectIndex = mvarVPTobjectIndex
        End Get
        Set(ByVal Value As String)
            ' Val reads leading digits, so "0" and "abc" are stored as "", " 12 " as "12", and
            ' "12abc" stays "12abc" because Val gives 12.
            If Val(Value) = 0 Then Value = ""
            mvarVPTobjectIndex = VB.Trim(Value)
        End Set
    End Property


    Public Property VPTfile As String
        Get
            VPTfile = mvarVPTfile
        End Get
        Set(ByVal Value As String)
            mvarVPTfile = VB.Trim(Value)
        End Set
    End Property

    Public Property RepeatableRun As Boolean
        Get
            RepeatableRun = mvarRepeatableRun
        End Get
        Set(ByVal value As Boolean)
            mvarRepeatableRun = value
        End Set
    End Property

    Public Property OLEDB() As Boolean
        Get
            OLEDB = mvarOLEDB
        End Get
        Set(ByVal Value As Boolean)
            mvarOLEDB = Value
        End Set
    End Property

    Public Property ScriptStatements() As ScriptStatements
        Get
            ' Loading is lazy: the first read calls LoadScriptStmts, and setting the property to
            ' Nothing makes the next read load again.
            If mvarScriptStatements Is Nothing Then
                LoadScriptStmts()
            End If
            ScriptStatements = mvarScriptStatements
        End Get
        Set(value As ScriptStatements)
            mvarScriptStatements = value
        End Set
    End Property

#Region "ATTR>SCRIPT"

    Public Property ScriptName() As String
        Get
            GetObjectDef(False)
            ' After the definition is refreshed, a Nothing name is stored back as "", so later
            ' reads of mvarScriptName never see Nothing.
            If mvarScriptName Is Nothing Then mvarScriptName = ""
            ScriptName = mvarScriptName
        End Get
        Set(value As String)
            mvarScriptName = VB.Trim(value)

            ' BYPASS Uppercasing Literal
            If VB.Left(mvarScriptName, 1) <> """" Then mvarScriptName = VB.UCase(mvarScriptName)

            ' Unlike appName, the name is copied into mvarObjectName for every object type, so
            ' setting ScriptName also renames the current object.
            mvarObjectName = mvarScriptName

        End Set
    End Property

    Public Property ScriptLibrary() As String
        Get
            ' This getter does not turn Nothing into "" the way ScriptName does, so callers may
            ' still get Nothing.
            GetObjectDef(False)
            ScriptLibrary = mvarScriptLibrary
        End Get
        Set(value As String)
            mvarScriptLibrary = VB.Trim(value)

            ' BYPASS Uppercasing Literal
            If VB.Left(mvarScriptLibrary, 1) <> """" Then mvarScriptLibrary = VB.UCase(mvarScriptLibrary)

            ' Like ScriptName, this copies the value for every object type, here into
            ' mvarObjectLibrary.
            mvarObjectLibrary = mvarScriptLibrary
        End Set
    End Property

    Public Property ScriptText() As String
        Get
            GetObjectDef(False)
            ScriptText = mvarScriptText
        End Get
        Set(value As String)
            mvarScriptText = value
        End Set
    End Property

    Public ReadOnly Property ScriptReadOnly() As Boolean
        Get
            GetObjectDef(False)
            ScriptReadOnly = mvarScriptReadOnly
        End Get
    End Property

    Public Property ScriptView() As Boolean
        Get
            ' The flag is refreshed from the definition before it is read, but
            ' ScriptViewTempViewName below is a plain field that is never refreshed.
            GetObjectDef(False)
            ScriptView = mvarScriptView
        End Get
        Set(value As Boolean)
            mvarScriptView = value
        End Set
    End Property

    Public Property ScriptViewTempViewName() As String
        Get
            ScriptViewTempViewName = mvarScriptViewTempViewName
        End Get
        Set(value As String)
            mvarScriptViewTempViewName = value
        End Set
    End Property

#End Region

#Region "EXEC ACTION"
    ''' <summary>
    ''' default creating join or outer join
    ''' outer join for RStoWS
    ''' </summary>
    ''' <returns></returns>
    Public Property CrtJoinCheck() As Boolean
        Get
            CrtJoinCheck = mvarCrtJoinCheck

        End Get
        Set(value As Boolean)
            mvarCrtJoinCheck = value
        End Set
    End Property

    Public Property ExecOptimizeA() As String
        Get
            GetObjectDef(False)

            ' An enum value outside these four cases matches no branch, so the getter returns
            ' Nothing.
            Select Case mvarExecOptimize
                Case ExecOptimizeEnum.Total
                    ExecOptimizeA = "*TOTAL"
                Case ExecOptimizeEnum.FIRSTIO
                    ExecOptimizeA = "*FIRSTIO"
                Case ExecOptimizeEnum.MINWAIT
                    ExecOptimizeA = "*MINWAIT"
                Case ExecOptimizeEnum.FINISH
                    ExecOptimizeA = "*FINISH"
            End Select
        End Get
        Set(ByVal Value As String)
            ' The input is trimmed and upper-cased before matching, so " *firstio " selects
            ' FIRSTIO. A keyword without its leading "*", or any unknown text, is ignored and the
            ' earlier value is kept.
            Select Case VB.Trim(VB.UCase(Value))
                Case "*TOTAL"
                    mvarExecOptimize = ExecOptimizeEnum.Total
                Case "*FIRSTIO"
                    mvarExecOptimize = ExecOptimizeEnum.FIRSTIO
                Case "*MINWAIT"
                    mvarExecOptimize = ExecOptimizeEnum.MINWAIT
                Case "*FINISH"
                    mvarExecOptimize = ExecOptimizeEnum.FINISH
            End Select
        End Set
    End Property

    Public Property ExecOptimize() As ExecOptimizeEnum
        Get
            GetObjectDef(False)
            ExecOptimize = mvarExecOptimize
        End Get
        Set(ByVal Value As ExecOptimizeEnum)
            ' This and ExecOptimizeA share mvarExecOptimize, so the last write through either one
            ' wins.
            mvarExecOptimize = Value
        End Set
    End Property


    Public Property ExecAllowCopyA() As String
        Get
            GetObjectDef(False)

            Select Case mvarExecAllowCopy
                Case ExecAllowCopyEnum.YES
                    ExecAllowCopyA = "*YES"
                Case ExecAllowCopyEnum.NO
                    ExecAllowCopyA = "*NO"
                Case ExecAllowCopyEnum.IFRQD
                    ExecAllowCopyA = "*IFRQD"
            End Select
        End Get
        Set(ByVal Value As String)
            ' The same matching rule applies: "*ifrqd" selects IFRQD, but "IFRQD" changes nothing.
            Select Case VB.Trim(VB.UCase(Value))
                Case "*YES"
                    mvarExecAllowCopy = ExecAllowCopyEnum.YES
                Case "*NO"
                    mvarExecAllowCopy = ExecAllowCopyEnum.NO
                Case "*IFRQD"
                    mvarExecAllowCopy = ExecAllowCopyEnum.IFRQD
            End Select
        End Set
    End Property

    Public Property ExecAllowCopy() As ExecAllowCopyEnum
        Get
            GetObjectDef(False)
            ExecAllowCopy = mvarExecAllowCopy
        End Get
        Set(ByVal Value As ExecAllowCopyEnum)
            ' This shares mvarExecAllowCopy with ExecAllowCopyA.
            mvarExecAllowCopy = Value
        End Set
    End Property


    Public Property ExecDateFmtA() As String
        Get
            GetObjectDef(False)

            ' Eleven formats map to eleven keywords, and the setter accepts exactly the keywords
            ' this getter returns, so reading a value and writing it back gives the same enum.
            Select Case mvarExecDateFmt
                Case ExecDateFormatEnum.Job
                    ExecDateFmtA = "*JOB"
                Case ExecDateFormatEnum.USA
                    ExecDateFmtA = "*USA"
                Case ExecDateFormatEnum.ISO
                    ExecDateFmtA = "*ISO"
                Case ExecDateFormatEnum.EUR
                    ExecDateFmtA = "*EUR"
                Case ExecDateFormatEnum.JIS
                    ExecDateFmtA = "*JIS"
                Case ExecDateFormatEnum.MDY
                    ExecDateFmtA = "*MDY"
                Case ExecDateFormatEnum.YMD
                    ExecDateFmtA = "*YMD"
                Case ExecDateFormatEnum.DMY
                    ExecDateFmtA = "*DMY"
                Case ExecDateFormatEnum.JUL
                    ExecDateFmtA = "*JUL"
                Case ExecDateFormatEnum.JL1
                    ExecDateFmtA = "*JL1"
                Case ExecDateFormatEnum.Field
                    ExecDateFmtA = "*FIELD"
            End Select
        End Get
        Set(ByVal Value As String)
            ' Input is trimmed and upper-cased, so " *iso" selects ISO; text that is not one of
            ' the eleven keywords leaves mvarExecDateFmt as it was.
            Select Case VB.Trim(VB.UCase(Value))
                Case "*JOB"
                    mvarExecDateFmt = ExecDateFormatEnum.Job
                Case "*USA"
                    mvarExecDateFmt = ExecDateFormatEnum.USA
                Case "*ISO"
                    mvarExecDateFmt = ExecDateFormatEnum.ISO
                Case "*EUR"
                    mvarExecDateFmt = ExecDateFormatEnum.EUR
                Case "*JIS"
                    mvarExecDateFmt = ExecDateFormatEnum.JIS
                Case "*MDY"
                    mvarExecDateFmt = ExecDateFormatEnum.MDY
                Case "*YMD"
                    mvarExecDateFmt = ExecDateFormatEnum.YMD
                Case "*DMY"
                    mvarExecDateFmt = ExecDateFormatEnum.DMY
                Case "*JUL"
                    mvarExecDateFmt = ExecDateFormatEnum.JUL
                Case "*JL1"
                    mvarExecDateFmt = ExecDateFormatEnum.JL1
                Case "*FIELD"
                    mvarExecDateFmt = ExecDateFormatEnum.Field
            End Select
        End Set
    End Property

    Public Property ExecDateFmt() As ExecDateFormatEnum
        Get
            GetObjectDef(False)
            ExecDateFmt = mvarExecDateFmt
        End Get
        Set(ByVal Value As ExecDateFormatEnum)
            ' This shares mvarExecDateFmt with ExecDateFmtA, and unlike that setter it stores any
            ' enum value without checking it.
            mvarExecDateFmt = Value
        End Set
    End Property

#End Region

#Region "TableObject"


    Private mvarSubtotals As clsSubtotals


    ''' <summary>
    ''' Unlike most mvar fields, this one is Public, so callers assign it directly and no property
    ''' stands in between.
    ''' </summary>
    Public mvarDashboardHostControlHandle As Integer

    ''' <summary>
    ''' It starts as False, so a new object has no asynchronous function running.
    ''' </summary>
    Private asyncFunctionRunning As Boolean = False

#End Region

End Class
