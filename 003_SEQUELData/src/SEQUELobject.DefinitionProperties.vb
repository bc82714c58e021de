Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Text
Imports System.Web
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SequelParserInterop

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject
    Public Property RobotSchedCmdLib() As String
        Get
            RobotSchedCmdLib = mvarSchedRobotCmdLib
        End Get
        Set(ByVal Value As String)

            mvarSchedRobotCmdLib = Trim(Value)

        End Set
    End Property

    Public Property RobotSchedName() As String
        Get
            RobotSchedName = mvarSchedRobotName
        End Get
        Set(ByVal Value As String)

            mvarSchedRobotName = Trim(Value)

        End Set
    End Property

    Public Property RobotSchedDesc() As String
        Get
            RobotSchedDesc = mvarSchedRobotDesc
        End Get
        Set(ByVal Value As String)

            mvarSchedRobotDesc = Trim(Value)

        End Set
    End Property

    'local variable(s) to hold property value(s)
    ''' <summary>
    ''' The index is not checked. The array must be allocated elsewhere, and an index outside it
    ''' throws.
    ''' </summary>
    Public Property RobotSchedRun(ByVal vIndex As Integer) As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            RobotSchedRun = mvarSchedRobotRun(vIndex)
        End Get
        Set(ByVal Value As String)

            mvarSchedRobotRun(vIndex) = Value
        End Set
    End Property


    Public Property RobotSchedTime(ByVal vIndex As Integer) As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            RobotSchedTime = mvarSchedRobotTime(vIndex)
        End Get
        Set(ByVal Value As String)

            mvarSchedRobotTime(vIndex) = Value
        End Set
    End Property


    Public Property SchedDate() As String
        Get
            If lenb(mvarSchedDate) > 0 Then
                SchedDate = mvarSchedDate
            Else
                ' An empty value, including one that was all blanks before trimming, is reported
                ' as *CURRENT.
                SchedDate = "*CURRENT"
            End If
        End Get
        Set(ByVal Value As String)

            mvarSchedDate = Trim(Value)

        End Set
    End Property

    Public Property Schedtime() As String
        Get
            If lenb(mvarSchedTime) > 0 Then
                Schedtime = mvarSchedTime
            Else
                Schedtime = "*CURRENT"
            End If
        End Get
        Set(ByVal Value As String)

            mvarSchedTime = Trim(Value)

        End Set
    End Property


    Public Property SchedFreq() As ScheduleFrequency
        Get
            SchedFreq = mvarSchedFreq
        End Get
        Set(ByVal Value As ScheduleFrequency)

            mvarSchedFreq = Value

        End Set
    End Property


    'local variable(s) to hold property value(s)
    ''' <summary>
    ''' The enum value is used directly as the array index, so it must fall inside the bounds of
    ''' mvarSchedDays.
    ''' </summary>
    Public Property SchedDay(ByVal vIndex As ScheduleDay) As Boolean
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            SchedDay = mvarSchedDays(vIndex)
        End Get
        Set(ByVal Value As Boolean)
            'used when assigning a value to the property, on the left side of an assignment.
            mvarSchedDays(vIndex) = Value
        End Set
    End Property

    Public Property SchedRetain() As Boolean
        Get
            SchedRetain = mvarSchedRetain
        End Get
        Set(ByVal Value As Boolean)
            mvarSchedRetain = Value
        End Set
    End Property

    Public Property SchedRecovery() As ScheduleRecovery
        Get
            SchedRecovery = mvarSchedRecovery
        End Get
        Set(ByVal Value As ScheduleRecovery)
            mvarSchedRecovery = Value
        End Set
    End Property

    'local variable(s) to hold property value(s)
    ''' <summary>
    ''' Schedule Week
    ''' </summary>
    ''' <param name="vIndex">Index of the week day. (0 thru 4)</param>
    Public Property SchedWeek(ByVal vIndex As Short) As Boolean
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            SchedWeek = mvarSchedWeek(vIndex)
        End Get
        Set(ByVal Value As Boolean)
            'used when assigning a value to the property, on the left side of an assignment.
            mvarSchedWeek(vIndex) = Value
        End Set
    End Property

    Private mvarViewName As String 'local copy
    Public Property viewName() As String
        Get
            GetObjectDef(False)
            viewName = mvarViewName
        End Get
        Set(ByVal Value As String)
            mvarViewName = Trim(Value)
            ' A name that starts with a double quote is delimited and keeps its case. All other
            ' names are upper-cased.
            If Left(mvarViewName, 1) <> """" Then mvarViewName = UCase(mvarViewName)

            ' The object name follows the view name only while the object type is View.
            If mvarObjectType = ObjectTypeEnum.View Then mvarObjectName = mvarViewName
        End Set
    End Property

    Private mvarViewLibL As Boolean ' name flagged as ucase400

    Public ReadOnly Property ViewLibIsLibl() As Boolean
        Get
            GetObjectDef(False)
            ViewLibIsLibl = mvarViewLibL
        End Get

    End Property

    Private mvarViewLibrary As String 'local copy
    Public Property ViewLibrary() As String
        Get
            GetObjectDef(False)
            ViewLibrary = mvarViewLibrary
        End Get
        Set(ByVal value As String)
            mvarViewLibrary = Trim(value)
            If Left(mvarViewLibrary, 1) <> """" Then mvarViewLibrary = UCase(mvarViewLibrary)
            If mvarObjectType = ObjectTypeEnum.View Then mvarObjectLibrary = mvarViewLibrary
        End Set
    End Property

    Private mvarViewText As String 'local copy
    Public Property ViewText() As String
        Get
            GetObjectDef(False)
            ViewText = mvarViewText
        End Get
        Set(ByVal value As String)
            mvarViewText = value
        End Set
    End Property

    Private mvarViewReadOnly As Boolean  'local copy
    Public ReadOnly Property ViewReadOnly() As Boolean
        Get
            GetObjectDef(False)
            ViewReadOnly = mvarViewReadOnly
        End Get
    End Property

    ' These properties define the definition for a Report on an iSeries
    Private mvarReportName As String 'local copy
    Public Property ReportName() As String
        Get
            GetObjectDef(False)
            ReportName = mvarReportName
        End Get
        Set(ByVal Value As String)
            mvarReportName = Trim(Value)
            ' Clearing the report name changes the object type: to Table when a table name exists,
            ' otherwise to View. A non-empty name changes only the object name.
            If lenb(mvarReportName) > 0 Then
                If Left(mvarReportName, 1) <> """" Then mvarReportName = UCase(mvarReportName)
                mvarObjectName = mvarReportName
            Else
                If lenb(mvarTableName) > 0 Then
                    mvarObjectType = ObjectTypeEnum.Table
                    mvarObjectName = mvarTableName
                Else
                    mvarObjectType = ObjectTypeEnum.View
                    mvarObjectName = mvarViewName
                End If
            End If
        End Set
    End Property

    Private mvarReportLibrary As String ' local copy
    Public Property ReportLibrary() As String
        Get
            Call GetObjectDef(False)
            ReportLibrary = mvarReportLibrary
        End Get
        Set(ByVal Value As String)

            mvarReportLibrary = Trim(Value)
            If Left(mvarReportLibrary, 1) <> """" Then mvarReportLibrary = UCase(mvarReportLibrary)

        End Set
    End Property

    Public ReadOnly Property ReportColumns() As SEQUELcolumns
        Get
            ' A non-empty table name makes the report use the table result columns. This reads the
            ' field directly and does not load the object definition first.
            If lenb(mvarTableName) > 0 Then
                ReportColumns = TableResultColumns
            Else
                ReportColumns = Me.SEQUELcolumns

            End If

        End Get
    End Property

    Private mvarReportText As String 'local copy
    Public Property ReportText() As String
        Get
            Call GetObjectDef(False)
            ReportText = mvarReportText
        End Get
        Set(ByVal Value As String)

            mvarReportText = Value

        End Set
    End Property

    Private mvarReportReadOnly As Boolean 'local copy
    Public ReadOnly Property ReportReadOnly() As Boolean
        Get
            Call GetObjectDef(False)

            ReportReadOnly = mvarReportReadOnly
        End Get
    End Property


    Public Property ReportDefFile() As String
        Get
            GetObjectDef(False)
            ' The temporary file is created on the first read and reused after that. Setting an
            ' empty value makes the next read create a new one.
            If String.IsNullOrEmpty(mvarRptCDef) Then mvarRptCDef = SEQUELconnection.SEQUELconnections.CreateTempFile("RPT")

            ReportDefFile = mvarRptCDef

        End Get
        Set(ByVal value As String)
            mvarRptCDef = value
        End Set
    End Property

    Public Property ReportDataFile() As String
        Get
            GetObjectDef(False)
            If String.IsNullOrEmpty(mvarRptCData) Then mvarRptCData = SEQUELconnection.SEQUELconnections.CreateTempFile("DBF")

            ReportDataFile = mvarRptCData
        End Get
        Set(ByVal value As String)
            mvarRptCData = value

        End Set
    End Property

    Public Property TableDefFile() As String
        Get
            GetObjectDef(False)
            If String.IsNullOrEmpty(mvarTblCDef) Then mvarTblCDef = SEQUELconnection.SEQUELconnections.CreateTempFile("TBL")
            TableDefFile = mvarTblCDef

        End Get
        Set(ByVal value As String)
            mvarTblCDef = value
        End Set
    End Property

    Public Property TableDataFile() As String
        Get
            GetObjectDef(False)
            If String.IsNullOrEmpty(mvarTblCData) Then mvarTblCData = SEQUELconnection.SEQUELconnections.CreateTempFile("DBF")
            TableDataFile = mvarTblCData
        End Get
        Set(ByVal value As String)
            mvarTblCData = value
        End Set
    End Property

    Public Property DisplayDefFile() As String
        Get
            GetObjectDef(False)
            If String.IsNullOrEmpty(mvarDspXDef) Then
                DebugPrint("SEQUELobject_DisplayDefFile b4 CreateTempFile(XML)", True)
                mvarDspXDef = SEQUELconnection.SEQUELconnections.CreateTempFile("XML")
                DebugPrint("SEQUELobject_DisplayDefFile=" & mvarDspXDef, True)

            End If
            DisplayDefFile = mvarDspXDef
        End Get
        Set(ByVal value As String)
            mvarDspXDef = value

        End Set
    End Property


    Private mvarTableName As String 'local copy
    Public Property TableName() As String
        Get
            GetObjectDef(False)
            TableName = mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Trim(Value)
            If lenb(mvarTableName) > 0 Then
                If Left(mvarTableName, 1) <> """" Then mvarTableName = UCase(mvarTableName)
                If mvarObjectType = ObjectTypeEnum.Table Then mvarObjectName = mvarTableName
            Else
                ' Clearing the table name falls back to View only when no report name is set.
                If lenb(mvarReportName) = 0 Then
                    mvarObjectType = ObjectTypeEnum.View
                    mvarObjectName = mvarViewName
                End If
            End If
        End Set
    End Property

    Private mvarTableLibrary As String 'local copy
    Public Property TableLibrary() As String
        Get
            GetObjectDef(False)
            TableLibrary = mvarTableLibrary
        End Get
        Set(ByVal Value As String)

            mvarTableLibrary = Trim(Value)
            If Left(mvarTableLibrary, 1) <> """" Then mvarTableLibrary = UCase(mvarTableLibrary)
            If mvarObjectType = ObjectTypeEnum.Table Then mvarObjectLibrary = mvarTableLibrary
        End Set
    End Property

    Private mvarTableText As String 'local copy
    Public Property TableText() As String
        Get
            GetObjectDef(False)
            TableText = mvarTableText
        End Get
        Set(ByVal Value As String)
            mvarTableText = Value
        End Set
    End Property

    Public ReadOnly Property TableReadOnly() As Boolean
        Get
            GetObjectDef(False)
            TableReadOnly = mvarTableReadOnly
        End Get
    End Property

    Public Property TableDimensions() As TableDimensions
        Get
            ' Created on first read. Setting this to Nothing makes the next read create a new
            ' empty instance.
            If mvarTableDimensions Is Nothing Then mvarTableDimensions = New SEQUEL.Data.TableDimensions
            TableDimensions = mvarTableDimensions
        End Get
        Set(ByVal Value As TableDimensions)
            mvarTableDimensions = Value

        End Set
    End Property


    Public Property TableColumns() As TableColumns
        Get
            If mvarTableColumns Is Nothing Then mvarTableColumns = New SEQUEL.Data.TableColumns
            TableColumns = mvarTableColumns
        End Get
        Set(ByVal Value As TableColumns)
            mvarTableColumns = Value
        End Set
    End Property

    Public Property TableCategories() As TableCategories
        Get
            If mvarTableCategories Is Nothing Then mvarTableCategories = New SEQUEL.Data.TableCategories
            TableCategories = mvarTableCategories
        End Get
        Set(ByVal Value As TableCategories)

            mvarTableCategories = Value

        End Set
    End Property

    Public Property TableCommands() As String
        Get
            Dim iX As String
            Dim TableCommand As Object
            'used when retrieving value of a property, on the right side of an assignment.
            iX = ""
            If Not mvarTableCommands Is Nothing Then
                For Each TableCommand In mvarTableCommands
                    ' Every command is followed by a tab, including the last one. The setter drops
                    ' the empty piece this leaves, so the value survives a round trip.
                    iX = iX & CStr(TableCommand) & vbTab
                Next TableCommand
            End If
            TableCommands = iX
        End Get
        Set(ByVal Value As String)

            Dim iX As Integer
            Dim ArrCommands() As String
            Call DebugPrint("SEQUELobject_SetTableCommands:", True)
            mvarTableCommands = New Collection
            ArrCommands = Split(Value, vbTab)
            For iX = 0 To UBound(ArrCommands)
                ' Empty pieces are skipped, so doubled, leading or trailing tabs add no commands.
                If Not String.IsNullOrEmpty(ArrCommands(iX)) Then
                    Call DebugPrint(String.Format("    {0}", ArrCommands(iX)), True)
                    mvarTableCommands.Add(ArrCommands(iX))
                End If

            Next iX

        End Set
    End Property

    Public ReadOnly Property TableResultColumns() As SEQUELcolumns
        Get
            If mvarTableResultColumns Is Nothing Then
                DescribeTableResult()
            End If

            TableResultColumns = mvarTableResultColumns
        End Get
    End Property


    Private mvarTableResultSequence As Collection
    Public ReadOnly Property TableResultSequence() As String
        Get
            If mvarTableResultSequence Is Nothing Then
                DescribeTableResult()
            End If
            ' This relies on DescribeTableResult always setting mvarTableResultSequence. If it
            ' were Nothing here, Count would throw.
            If mvarTableResultSequence.Count() > 0 Then
                Dim Tbl As Object
                TableResultSequence = ""
                Call DebugPrint("SEQUELobject_Get_TableResultSequence:", True)
                For Each Tbl In mvarTableResultSequence
                    Call DebugPrint(String.Format("    {0}", CStr(Tbl)), True)
                    TableResultSequence = TableResultSequence & CStr(Tbl) & vbTab
                Next Tbl
                ' The trailing tab is removed, so "A" and "B" give "A" + tab + "B". This differs
                ' from TableCommands, which keeps the final tab.
                TableResultSequence = TableResultSequence.Substring(0, TableResultSequence.Length - 1)
            Else
                TableResultSequence = ""
            End If
        End Get
    End Property

    Public Property TableKeyCount() As String
        Get
            GetObjectDef(False)
            TableKeyCount = mvarTableKeyCount
        End Get
        Set(ByVal value As String)
            mvarTableKeyCount = value
        End Set
    End Property
    Private mvarTableLibL As Boolean ' set as ucase400
    ''' <summary>
    ''' The Boolean is returned as the string "True" or "False".
    ''' </summary>
    Public ReadOnly Property TableLibIsLibl() As String
        Get
            GetObjectDef(False)
            TableLibIsLibl = mvarTableLibL
        End Get
    End Property

    Public Property TablePoolCount() As String
        Get
            GetObjectDef(False)
            TablePoolCount = mvarTablePoolCount
        End Get
        Set(ByVal value As String)
            ' CShort throws on text that is not numeric or is outside the range of a Short.
            mvarTablePoolCount = CShort(value)
        End Set
    End Property

    Private mvarViewPubAut As String
    Public Property PublicAuthority() As String
        Get
            PublicAuthority = mvarViewPubAut
        End Get
        Set(ByVal value As String)
            mvarViewPubAut = value

        End Set
    End Property

    Public ReadOnly Property ObjectCreateDate() As Date
        Get
            ObjectCreateDate = mvarObjectCrtDate

        End Get
    End Property

    Public ReadOnly Property ObjectCreateTime() As Date
        Get
            ObjectCreateTime = mvarObjectCrtTime

        End Get
    End Property

    Private mvarObjectRemarks As String  ' Object remarks

    Public Property ObjectRemarks() As String
        Get
            GetObjectDef(False)
            ObjectRemarks = mvarObjectRemarks
        End Get
        Set(ByVal value As String)
            mvarObjectRemarks = value
        End Set
    End Property

    Private mvarMrkValue As String            'value of last MRK returned on an object
    Friend ReadOnly Property ObjectMRK() As String
        Get
            If lenb(mvarMrkValue) > 0 Then
                ObjectMRK = mvarMrkValue
            Else
                ' With no mark set, nine zeros are returned. The sqlStmt setter uses the same
                ' default to build its queue names.
                ObjectMRK = "000000000"
            End If
        End Get
    End Property

    Private mvarOptFileName As String
    Public Property OptFileName() As String
        Get
            GetObjectDef(False)
            OptFileName = mvarOptFileName
        End Get
        Set(ByVal value As String)
            mvarOptFileName = value
            ' Changing the option file drops the cached options, so the next read of SEQUELoptions
            ' loads them again.
            mvarSEQUELoptions = Nothing
        End Set
    End Property
    Private mvarOptFileLibrary As String
    Public Property OptFileLibrary() As String
        Get
            GetObjectDef(False)
            OptFileLibrary = mvarOptFileLibrary
        End Get
        Set(ByVal value As String)
            mvarOptFileLibrary = value
            mvarSEQUELoptions = Nothing
        End Set
    End Property
    Private mvarOptFileMember As String
    Public Property OptFileMember() As String
        Get
            GetObjectDef(False)
            OptFileMember = mvarOptFileMember
        End Get
        Set(ByVal value As String)
            mvarOptFileMember = value
            mvarSEQUELoptions = Nothing
        End Set
    End Property


    Private mvarPCFileName As String 'local copy
    Public Property PCFileName() As String
        Get
            PCFileName = mvarPCFileName
        End Get
        Set(ByVal Value As String)

            mvarPCFileName = Value

        End Set
    End Property

    Public Property PCFileTypeStr() As String
        Get
            PCFileTypeStr = mvarPCFileType
        End Get
        Set(ByVal Value As String)
            Dim iX As Short
            Dim strTemp As String
            Dim getPCFormatName(6) As String
            getPCFormatName = GetPCFormatNames()
            ' The value is trimmed and upper-cased before it is compared with the known format
            ' names.
            strTemp = Ucase400(Trim(Value))
            On Error GoTo L0
            ' The field is cleared first, so a name that is not known, or an error, leaves an
            ' empty type and not the old one.
            mvarPCFileType = ""

            For iX = 0 To UBound(getPCFormatName)
                If strTemp = getPCFormatName(iX) Then
                    mvarPCFileType = getPCFormatName(iX)
                    Exit For
                End If
            Next

            Exit Property
L0:
            ' Errors are only logged and not passed on to the caller.
            DebugPrint("SEQUELobject_PCFileTypeStr error: [PropertyLet] " & Err.Number.ToString & " " & Err.Description)

        End Set
    End Property


    Private mvarSEQUELvariables As SEQUELvariables
    Public Property SEQUELvariables() As SEQUELvariables
        Get
            ' If mvarSEQUELvariables is nothing then call GetObjectDef
            If mvarSEQUELvariables Is Nothing Then
                ' The collection is created and linked back to this object before GetObjectDef
                ' runs. If loading reads SEQUELvariables, it gets this instance and does not come
                ' back into this branch.
                mvarSEQUELvariables = New SEQUELvariables
                mvarSEQUELvariables.SEQUELObject = Me
                GetObjectDef(False)

            End If

            SEQUELvariables = mvarSEQUELvariables

        End Get
        Set(ByVal Value As SEQUELvariables)

            mvarSEQUELvariables = Value

        End Set
    End Property

    Private mvarSEQUELcolumns As SEQUELcolumns
    Public ReadOnly Property SEQUELcolumns() As SEQUELcolumns
        Get
            Dim msg As String
            If mvarSEQUELcolumns Is Nothing Then
                msg = "SEQUELobject_Get SEQUELcolumns - mvarSEQUELcolumns Is Nothing"
                Call DebugPrint(msg)
                ' When the view is open, options and columns are loaded together. When it is
                ' closed, the columns come from DESCRIBE.
                If mvarViewIsOpen Then
                    msg = "SEQUELobject_Get SEQUELcolumns - mvarViewIsOpen = True"
                    Call DebugPrint(msg)
                    GetOptsAndCols()
                Else
                    msg = "SEQUELobject_Get SEQUELcolumns - mvarViewIsOpen = False"
                    Call DebugPrint(msg)
                    DescribeView()
                    ' DescribeView must leave mvarSEQUELcolumns set. If it were Nothing here,
                    ' reading count would throw.
                    If mvarSEQUELcolumns.count > 0 Then
                        Return mvarSEQUELcolumns
                    End If
                    Dim varExternal As New List(Of SEQUELvariable)
                    Dim varTemp As SEQUELvariable
                    For Each varTemp In SEQUELvariables
                        If varTemp.VariableType = SEQUELvariable.ValidVariableTypes.Expr Then
                            If varTemp.VariableValue = "" Then
                                If varTemp.DefaultValue = "" Then
                                    varExternal.Add(varTemp)
                                End If
                            End If
                        End If
                    Next
                    If varExternal.Count = 0 Then
                        Return mvarSEQUELcolumns
                    End If
                    ' Try one or two other values for the external variables to get the metadata from the describe
                    For Each varTemp In varExternal
                        ' The first retry uses an empty string literal. The second retry uses 0,
                        ' for variables that have to be numeric.
                        varTemp.DefaultValue = "''"

                    Next
                    DescribeView()
                    If mvarSEQUELcolumns.count > 0 Then
                        For Each varTemp In varExternal
                            varTemp.VariableValue = ""
                            varTemp.DefaultValue = ""
                        Next
                        Return mvarSEQUELcolumns
                    End If
                    For Each varTemp In varExternal
                        varTemp.DefaultValue = 0
                    Next
                    DescribeView()
                    If mvarSEQUELcolumns.count > 0 Then
                        For Each varTemp In varExternal
                            varTemp.VariableValue = ""
                            varTemp.DefaultValue = ""
                        Next
                        Return mvarSEQUELcolumns
                    End If
                    If mvarSEQUELcolumns.count = 0 Then
                        msg = "Unable to get the object description from DESCRIBE. Check that all variables have a default value"
                        Call DebugPrint(msg)

                    End If
                    For Each varTemp In varExternal
                        varTemp.VariableValue = ""
                        varTemp.DefaultValue = ""
                    Next


                End If
            End If

            SEQUELcolumns = mvarSEQUELcolumns

        End Get
    End Property

    Public ReadOnly Property SEQUELoptions() As SEQUELoptions
        Get
            ' Options load only once the object has a mark value. Before that, this can return
            ' Nothing.
            If mvarSEQUELoptions Is Nothing And mvarMrkValue <> "" Then GetOptsAndCols()
            SEQUELoptions = mvarSEQUELoptions
        End Get
    End Property

    Private mvarSQLFRAMESIZE As Short 'local copy
    Public Property SQLFrameSize() As Short
        Get
            SQLFrameSize = mvarSQLFRAMESIZE
        End Get
        Set(ByVal Value As Short)
            ' Setting the same size again does not reset the clause start, so cached clause
            ' positions stay valid.
            If mvarSQLFRAMESIZE = Value Then
                Exit Property
            End If
            mvarSQLFRAMESIZE = Value
            ' Like a new statement, a changed frame size clears the first clause start.
            ' mvarSQLclStart must already be allocated.
            mvarSQLclStart(0) = 0
        End Set
    End Property
    'local variable(s) to hold property value(s)
    ' Width of the format window
    Public Property SQLfmtWidth() As Single
        Get
            ' The width is stored in whole pixels and shown in twips, so a round trip can shift
            ' the value. At 96 DPI (15 twips per pixel), 100 twips is stored as 7 pixels and read
            ' back as 105 twips.
            SQLfmtWidth = PixelsToTwipsX(mvarSQLfmtWidth)
        End Get
        Set(ByVal Value As Single) 'new value in twips
            Try
                ' If the conversion fails, the error is swallowed and the earlier width is kept.
                mvarSQLfmtWidth = TwipsToPixelsX(Value)
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property SQLfmtFont() As System.Drawing.Font
        Get
            SQLfmtFont = mvarSQLfmtFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            mvarSQLfmtFont = value
        End Set
    End Property


    Public WriteOnly Property SQLfmtFontCOM() As stdole.IFontDisp
        Set(ByVal value As stdole.IFontDisp)
            mvarSQLfmtFont = cvtFont(value)
        End Set
    End Property

    Private Function cvtFont(ByVal inFont As stdole.IFontDisp) As System.Drawing.Font
        Dim newStyle As System.Drawing.FontStyle
        ' Each FontStyle flag is a separate bit, so adding them works like Or. With no flags set,
        ' the style stays Regular.
        If inFont.Italic Then newStyle += FontStyle.Italic
        If inFont.Bold Then newStyle += FontStyle.Bold
        If inFont.Strikethrough Then newStyle += FontStyle.Strikeout
        If inFont.Underline Then newStyle += FontStyle.Underline
        Return New System.Drawing.Font(inFont.Name, inFont.Size, newStyle)

    End Function

    ' SQL Stuff
    ' define the collection of sql clauses
    Private mvarSQLstmt As String 'local copy
    ''' <summary>
    ''' Sql Smt
    ''' </summary>
    ''' <remarks>
    ''' Received:
    ''' The received SQL statement could be in the following formats:
    '''       SELECT...FROM table1 WHERE col1 = 123 ORDER BY col2;
    '''OR
    '''       SELECT...FROM table1 WHERE col1=123 ORDER BY col2[CR+LF]
    '''This is a partial SQL Stmt--[CR+LF]
    '''WHERE col1 = 123[CR+LF]
    '''ORDER BY col2;[CR+LF]
    '''OR
    '''       SELECT...FROM table1 WHERE col1 =123 ORDER BY col2;[CR+LF]
    '''God bless you![CR+LF]
    '''WHERE col1=123[CR+LF]
    '''OR
    '''       SELECT...FROM table1 WHERE col1= 123 ORDER BY col2[CR+LF]
    '''Testing--[CR+LF]
    '''       WHERE col1 != 123[CR+LF]
    '''       ORDER BY col2;[CR+LF]
    '''Take your time--do it right!
    '''
    '''Returned:
    '''The property always returns the SQL statement that is top-aligned and with  CR's at the end of a line and one LF at the end of a entire  statement as follows:
    '''       SELECT...FROM table1 [BLANK] WHERE col1 [BLANK] = [BLANK] 123[CR+LF]      ORDER BY col2[CR+LF]
    '''OR
    '''CLSELECT = SELECT...[BLANK][CR+LF]
    '''CLFROM = [BLANK]FROM table1[BLANK][CR+LF]
    '''CLWHERE = [BLANK]WHERE col1 [BLANK] = [BLANK] 123[BLANK][CR+LF]
    '''CLORDER = [BLANK]ORDER BY col2[CR+LF]
    '''OR
    '''       SELECT...FROM table1 [BLANK] WHERE col1 [BLANK] = [BLANK] 123 [BLANK]ORDER [BLANK] BY col2[CR+LF]
    '''SELECT...[BLANK]FROM table1
    '''WHERE col1 = 123[CR+LF]
    '''ORDER BY col2[CR+LF]
    '''OR
    '''       SELECT...[BLANK]FROM table1 [BLANK] WHERE col1 != 123[BLANK][CR+LF]
    '''       ORDER BY col2[BLANK][CR+LF]
    ''' </remarks>
    Public Property sqlStmt() As String
        Get
            ' With syntax checking off, the stored compressed statement is returned as is.
            ' Otherwise the statement is rebuilt from its clauses.
            If DisableSyntaxChecking Then
                sqlStmt = mvarSQLstmt
            Else
                ' Clauses are joined with single blanks even when a clause is empty. The join
                ' clause is added only for *SEQUEL, and the fetch clause only for *ISERIES with
                ' *SERVER.
                sqlStmt = SQLclause(SQLClauseType.clselect) & " " & SQLclause(SQLClauseType.clfrom)
                If Syntax = "*SEQUEL" Then
                    sqlStmt = sqlStmt & " " & SQLclause(SQLClauseType.cljoin)
                End If
                If DatabaseType = "*ISERIES" And Syntax = "*SERVER" Then
                    sqlStmt = sqlStmt & " " & SQLclause(SQLClauseType.clwhere) & " " & SQLclause(SQLClauseType.clgroup) & " " & SQLclause(SQLClauseType.clhaving) & " " & SQLclause(SQLClauseType.clunion) & " " & SQLclause(SQLClauseType.clorder) & " " & SQLclause(SQLClauseType.clfetch)
                Else
                    sqlStmt = sqlStmt & " " & SQLclause(SQLClauseType.clwhere) & " " & SQLclause(SQLClauseType.clgroup) & " " & SQLclause(SQLClauseType.clhaving) & " " & SQLclause(SQLClauseType.clunion) & " " & SQLclause(SQLClauseType.clorder)

                End If
            End If
        End Get

        Set(ByVal Stmt As String)
            'If this is the same value already set in the sqlStmt property, return
            If mvarSQLstmt = Stmt Then Exit Property

            ' remove leading and trailing blanks, convert all spaces and double quotes and quotes into single spaces
            Dim Pos As Short
            Dim StmtLen As Short
            Dim ii As Short
            Dim CurrentToken As String
            Dim Token As String
            Dim Tokens As Integer
            Dim tkn As Short
            Dim i As Short
            Dim DupToken As Boolean
            Dim FoundToken As Short

            ' The statement is compressed before the length check, the duplicate check and
            ' storing, so the 20000 limit applies to the compressed text.
            Dim valueStmt As String = CompressExpression(Stmt)

            Dim msg As String

            msg = String.Format("SEQUELobject_sqlStmt_Set compressed: {0}", valueStmt)
            DebugPrint(msg)

            ' The limit is raised as an error, so nothing is stored and the earlier statement and
            ' columns stay as they were.
            If valueStmt.Length > 20000 Then Err.Raise(-2147221503, "SEQUEL_Data.SEQUELobject", "Size limit of SQL statement exceeded. Total size of the SQL statement must be less than 20000 characters.")

            'If this string is the same value already set in the sqlStmt property, return
            If ParseLocal Then
                ' With ParseLocal, a statement that compresses to the stored text is ignored. The
                ' cached columns are not cleared and the host is not called again.
                If mvarSQLstmt = valueStmt Then Exit Property
            End If

            ' reset the imbedded sql statement cursor length
            mvarSQLstmt = valueStmt
            ' The uncompressed text is kept apart, because mvarSQLstmt only ever holds the
            ' compressed form.
            mvarSQLstmtFormatted = Stmt   ' save a copy of the formatted sql statement

            ' R7 - Reset sql statement formatted element and reset imbedded sql statement cursor length
            mvarSQLclStart(0) = 0

            ' Reset the sequelcolumns because the sqlstmt has changed
            mvarSEQUELcolumns = Nothing

            ' check join type - compare first 13 characters of join clause to "partial outer"
            ' if the join clause is null it doesn't matter what type of join execute because it is ignored

            ' If syntax is "*SEQUEL" then find out what Join type is being executed-
            If Syntax = "*SEQUEL" Then
                ' Join-type detection runs only for *SEQUEL syntax and only when JOIN appears
                ' after a blank or at a line start. If no JOIN is found, mvarExecJoinType keeps
                ' its value from an earlier statement.
                If InStr(1, mvarSQLstmt, " JOIN ", CompareMethod.Text) > 0 _
                Or InStr(1, mvarSQLstmt, vbCrLf & "JOIN ", CompareMethod.Text) > 0 Then
                    Dim typVal As String
                    ' The join clause is cut to 13 characters to match "PARTIAL OUTER". "ONLY
                    ' DEFAULT" is 12 characters long, so it is compared on the first 12 only. Any
                    ' other text, including an empty clause, counts as an inner join.
                    typVal = Left(SQLclause(SQLClauseType.cljoin), 13)
                    If StrComp(typVal, "PARTIAL OUTER", CompareMethod.Text) = 0 Then
                        mvarExecJoinType = ExecJoinTypeEnum.PARTOUT
                    ElseIf StrComp(Left(typVal, 12), "ONLY DEFAULT", CompareMethod.Text) = 0 Then
                        mvarExecJoinType = ExecJoinTypeEnum.ONLYDFT
                    Else
                        mvarExecJoinType = ExecJoinTypeEnum.INNERJOIN
                    End If
                End If
            End If
            ' Element 0 of mvarSQLstmtVariables is never filled. Found variables are stored from
            ' index 1 up, and the duplicate check also starts at 1.
            ReDim mvarSQLstmtVariables(0)

            ' Get all the tokens from the string.  The & in SQL can be either an Bitwise AND or a token indicator
            ' for an external variable.  We only want to set mvarSQLstmtVariables via the token mechanism.
            ' Therefore we will ignore all & in the SQL string that are followed by White Space.  Ex: TRIM(A) & ' '.
            Dim regMatches As System.Text.RegularExpressions.MatchCollection
            ' A single match is enough to start the host round trip below. If there is no match,
            ' mvarSQLstmtVariables stays with only the empty element 0.
            regMatches = System.Text.RegularExpressions.Regex.Matches(mvarSQLstmt, "\&[^\s]")
            If regMatches.Count > 0 Then

                msg = "SEQUELobject_sqlStmt_Set: & in string followed by nonblank character"
                Call DebugPrint(msg)

                ' The mark defaults to nine zeros, the same value ObjectMRK reports when none is
                ' set, so the queue names below are always well formed.
                If mvarMrkValue = "" Then mvarMrkValue = "000000000"
                CurrentToken = "V" & mvarMrkValue & "GETTOK"

                'delete any previous messages from the message queue
                SQConnection.DQFlush(CurrentToken)

                StmtLen = Len(mvarSQLstmt)
                ' The statement is sent in pieces of at most 2000 characters. For example, 4500
                ' characters go as 1-2000, 2001-4000 and 4001-4500, where the last piece is 4500 -
                ' 4001 + 1 = 500. The 20000 limit keeps Pos inside the range of a Short.
                For Pos = 1 To StmtLen Step 2000

                    If StmtLen - Pos < 2000 Then
                        ii = StmtLen - Pos + 1
                    Else
                        ii = 2000
                    End If

                    Call SQConnection.DQSndRcv("S", CurrentToken, Mid(mvarSQLstmt, Pos, ii))

                Next Pos

                ' Call CLPROC to retrieve information from the SID file
                Token = "GETTOK    V" & mvarMrkValue
                With SQConnection
                    ' The parameter is the command name padded to ten characters, followed by "V"
                    ' and the mark, for example "GETTOK    V000000000".
                    .PgmParm = Token
                    .CallPgm()
                End With

                ' Read message queue to get all information in the SID file if any
                CurrentToken = "V" & mvarMrkValue & "RTNTOK"
                ' The reply comes back on a different queue (RTNTOK) from the one the statement
                ' was sent on (GETTOK). An empty reply skips variable discovery.
                Call SQConnection.DQSndRcv("R", CurrentToken, Token)

                Tokens = Len(Token)
                If Tokens > 0 Then

                    msg = "SEQUELobject_sqlStmt_Set: before token/variables loop: " & Token
                    Call DebugPrint(msg)
                    ' Get tokens
                    ' Loop through tokens-
                    tkn = CShort(Mid(Token, 1, 4))
                    ' Put token information in an array

                    For Pos = 5 To Tokens Step 18
                        ' After the 4-character prefix, each entry is 18 characters long. The
                        ' variable name is the 10 characters at offset 8 within the entry, with
                        ' trailing blanks removed and "&" put in front. The first entry's name is
                        ' characters 13-22.
                        CurrentToken = "&" & RTrim(Mid(Token, Pos + 8, 10))
                        DupToken = False
                        ' The duplicate check ignores case. It keeps scanning after a match and
                        ' compares only against the names already kept in 1..i.
                        For FoundToken = 1 To i
                            If StrComp(mvarSQLstmtVariables(FoundToken), CurrentToken, CompareMethod.Text) = 0 Then DupToken = True
                        Next
                        If Not DupToken Then
                            i = i + 1
                            ReDim Preserve mvarSQLstmtVariables(i)
                            ' The name is kept in upper case, while the variables lookup below
                            ' uses the name as returned.
                            mvarSQLstmtVariables(i) = Ucase400(CurrentToken)
                        End If
                        ' Every token not yet in SEQUELvariables is added as a Name-type variable
                        ' of length 10, so external variables exist before any value is given.
                        If Me.SEQUELvariables.Item(CurrentToken) Is Nothing Then
                            Me.SEQUELvariables.Add(CurrentToken, SEQUELvariable.ValidVariableTypes.Name, 10, CurrentToken, "", "", "", "", "")
                        End If
                    Next
                    msg = "SEQUELobject_sqlStmt_Set: after token/variables loop"
                    Call DebugPrint(msg)

                End If  '[end if tokens<contained [&]]
            End If  '[end if instr(sqlStmt_Set,"&")>0]
        End Set
    End Property

    'boolean value indicating whether to disable syntax checking
    Private mvarDisableSyntaxChecking As Boolean
    Public Property DisableSyntaxChecking() As Boolean
        Get
            ' When this is True, sqlStmt returns the stored statement and does not rebuild it from
            ' clauses.
            DisableSyntaxChecking = (mvarDisableSyntaxChecking)
        End Get
        Set(ByVal value As Boolean)
            mvarDisableSyntaxChecking = value
        End Set
    End Property

End Class
