' Holds the identity and run-time settings of a SEQUELobject: system, library, name, database,
' syntax, type, descriptive text and the execution options for dates, times, joins, decimal errors
' and unique keys. The identity setters are write-once: each assigns only while its backing field
' is still empty. Whichever of ObjectSystem, ObjectLibrary or ObjectName completes the set of
' three non-empty values calls ValidateObject. ObjectSystem must be set before DataBase, because
' the DataBase setter reads SQConnection, which ObjectSystem assigns. Every Exec getter calls
' GetObjectDef(False) before reading its field, and each "A" twin maps the enum to or from keyword
' strings such as "*JOB" or "*ISO".
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class SEQUELobject
    Inherits System.MarshalByRefObject

#Region " Properties shared between server-side and client-side versions "

#Region " Members exposed by all objects "

    ''' <summary>
    ''' Write-once: later assignments are ignored once an ID is stored.
    ''' </summary>
    Public Overloads Property ObjectID() As String
        Get
            Return Me.mvarObjectID
        End Get
        Set(ByVal value As String)
            ' In VB a Nothing string compares equal to "", so an unset field counts as empty here.
            If Me.mvarObjectID = "" Then
                Me.mvarObjectID = value
            End If
        End Set
    End Property

    Public Overloads Property ObjectSystem() As String
        Get
            Return Me.mvarObjectSystem
        End Get
        Set(ByVal value As String)
            If Me.mvarObjectSystem = "" Then
                ' The trimmed system name is the key into VPConnector.Connections, so the
                ' connection is picked here; the DataBase setter depends on this SQConnection.
                Me.mvarObjectSystem = Trim(value)
                Me.SQConnection = VPConnector.Connections(Me.mvarObjectSystem)
                ' Validation runs only when all three identity values are present, so name,
                ' library and system may arrive in any order.
                If Not Me.mvarObjectName = "" And Not Me.mvarObjectLibrary = "" And Not Me.mvarObjectSystem = "" Then
                    Me.ValidateObject()
                End If
            End If
        End Set
    End Property

    Public Overloads Property DataBase() As String
        Get
            ' An unset or all-blank database reads back as "*SEQUEL", so callers never see an
            ' empty value.
            If RTrim(Me.mvarDatabase) = "" Then
                Return "*SEQUEL"
            Else
                Return Me.mvarDatabase
            End If
        End Get
        Set(ByVal value As String)
            Dim mvarDatabaseOLD As String
            Dim dbname As String

            mvarDatabaseOLD = Me.mvarDatabase
            ' This compares text, not numbers: a DBMSVersion of "05.02.00" gives "05.02" and
            ' passes, "05.01" fails. Below that level any requested database is replaced by
            ' "*SEQUEL".
            If Left(Me.SQConnection.DBMSVersion, 5) >= "05.02" Then
                dbname = Trim(value)
            Else
                dbname = "*SEQUEL"
            End If
            ' An empty name, or one starting with a null character, falls back to "*SEQUEL" with
            ' system naming.
            If Not dbname = "" And Not (Left(dbname, 1) = vbNullChar) Then
                Me.mvarDatabase = dbname
            Else
                Me.mvarDatabase = "*SEQUEL"
                Me.ObjectNaming = ObjectNamingEnum.SystemNaming
            End If
            ' This decides the final naming mode: "*SEQUEL" and "*LOCALSYS" use system naming, and
            ' any other named database uses SQL naming.
            Select Case Me.mvarDatabase
                Case "*SEQUEL", "*LOCALSYS"
                    Me.ObjectNaming = ObjectNamingEnum.SystemNaming
                Case Else
                    Me.ObjectNaming = ObjectNamingEnum.sqlnaming
            End Select
            ' mvarFmt is reset on every assignment; the Syntax setter does the same.
            mvarFmt = Nothing
            'update date, time formats and seps if database file determines them
            If mvarDatabaseOLD <> Me.mvarDatabase And mvarDatabaseOLD <> "" Then
                ' This runs only when an existing database changes to a different one, so the
                ' first assignment keeps the current formats. Returning to "*SEQUEL" restores the
                ' connection defaults. Any other database gets ISO date and time with "-" and ":"
                ' separators, written through the string setters below.
                If Me.mvarDatabase = "*SEQUEL" Then
                    Me.ExecDateFmtA = Me.SEQUELconnection.DftDateFmt
                    Me.ExecDateSepA = Me.SEQUELconnection.DftDateSep
                    Me.ExecTimeFmtA = Me.SEQUELconnection.DftTimeFmt
                    Me.ExecTimeSepA = Me.SEQUELconnection.DftTimeSep
                Else
                    Me.ExecDateFmtA = "*ISO"
                    Me.ExecDateSepA = "-"
                    Me.ExecTimeFmtA = "*ISO"
                    Me.ExecTimeSepA = ":"
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property has no As clause, so it returns Object. The first read asks the connection for
    ''' the platform type of the DataBase getter's value (which is "*SEQUEL" when blank) and caches
    ''' it. The shown DataBase setter does not clear this cache.
    ''' </summary>
    Public ReadOnly Property DatabaseType()
        Get
            If Me.mvarDatabaseType = "" Then
                Me.mvarDatabaseType = Me.SEQUELconnection.DatabaseInfo(DataBase, SEQUELconnection.DBinfoEnum.DB_platformType)
            End If
            Return Me.mvarDatabaseType
        End Get
    End Property

    Public Overloads Property Syntax() As String
        Get
            Try
                ' With syntax enabled, the stored value is returned, defaulting to "*SEQUEL".
                ' Otherwise the syntax follows the raw database field: unset or "*SEQUEL" gives
                ' "*SEQUEL", and anything else, including an all-blank string, gives "*SERVER".
                If Me.SQConnection.SyntaxEnabled Then
                    ' IIf evaluates both branches and returns Object, which is converted to String
                    ' on return.
                    Return IIf(String.IsNullOrEmpty(Me.mvarSyntax), "*SEQUEL", Me.mvarSyntax)
                ElseIf (Me.mvarDatabase Is Nothing) OrElse (Me.mvarDatabase = "*SEQUEL") Then
                    Return "*SEQUEL"
                Else
                    Return "*SERVER"
                End If
            Catch ex As Exception
                ' Any failure, such as a missing connection, is logged and reported as "*SEQUEL",
                ' so the getter never throws.
                VPConnector.DebugPrint(String.Format("SEQUELobject_Syntax_Get error: {0}", ex.Message), True)
                Return "*SEQUEL"
            End Try
        End Get
        Set(ByVal value As String)
            Me.mvarSyntax = value
            ' The match ignores case, so "*sequel" counts. "*SEQUEL" treats the double quote as
            ' goodQ and the single quote as badQ, and every other syntax swaps them. The value is
            ' stored even when syntax is disabled, although the getter then ignores it.
            If StrComp(Me.mvarSyntax, "*SEQUEL", CompareMethod.Text) = 0 Then
                goodQ = Chr(34)
                badQ = Chr(39)
            Else
                goodQ = Chr(39)
                badQ = Chr(34)
            End If
            Me.mvarFmt = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is also set as a side effect of the DataBase setter, which overwrites any value set
    ''' here when the database changes.
    ''' </summary>
    Public Overloads Property ObjectNaming() As ObjectNamingEnum
        Get
            Return Me.mvarObjectNaming
        End Get
        Set(ByVal value As ObjectNamingEnum)
            Me.mvarObjectNaming = value
        End Set
    End Property

    Public Overloads Property ObjectName() As String
        Get
            ' The getter reads a per-type field, but the setter writes only mvarObjectName. For
            ' View, report, table, script and Application types, the name read back can differ
            ' from the one assigned.
            Select Case Me.mvarObjectType
                Case ObjectTypeEnum.View
                    Return mvarViewName
                Case ObjectTypeEnum.HostReport, ObjectTypeEnum.ClientReport
                    Return mvarReportName
                Case ObjectTypeEnum.Table, ObjectTypeEnum.ClientTable
                    Return mvarTableName
                Case ObjectTypeEnum.script
                    Return mvarScriptName
                Case ObjectTypeEnum.Application
                    Return mvarAppName
                Case Else
                    Return Me.mvarObjectName
            End Select
        End Get
        Set(ByVal value As String)
            If mvarObjectName = Nothing Then
                ' "*CREATE" is stored as empty. Because an empty field keeps the setter open, a
                ' real name can still be assigned later.
                If value = "*CREATE" Then value = ""
                Me.mvarObjectName = Trim(value)
                ' Names in quotation marks keep their case; others are uppercased. For example, "
                ' sales " becomes "SALES", while a quoted "Sales" stays as it is.
                If Not Left(Me.mvarObjectName, 1) = ControlChars.Quote Then Me.mvarObjectName = UCase(Me.mvarObjectName)
                ' For strings, "= Nothing" behaves like "= """, so this is the same completeness
                ' test as in the other identity setters.
                If Not Me.mvarObjectName = Nothing And Not Me.mvarObjectLibrary = Nothing And Not Me.mvarObjectSystem = Nothing Then Me.ValidateObject()
            End If
        End Set
    End Property

    Public Overloads Property ObjectLibrary() As String
        Get
            ' This has the same per-type split as ObjectName: the setter fills only
            ' mvarObjectLibrary.
            Select Case Me.mvarObjectType
                Case ObjectTypeEnum.View
                    Return mvarViewLibrary
                Case ObjectTypeEnum.HostReport, ObjectTypeEnum.ClientReport
                    Return mvarReportLibrary
                Case ObjectTypeEnum.Table, ObjectTypeEnum.ClientTable
                    Return mvarTableLibrary
                Case ObjectTypeEnum.script
                    Return mvarScriptLibrary
                Case ObjectTypeEnum.Application
                    Return mvarAppLibrary
                Case Else
                    Return Me.mvarObjectLibrary
            End Select
        End Get
        Set(ByVal value As String)
            If Me.mvarObjectLibrary = "" Then
                Me.mvarObjectLibrary = Trim(value)
                ' Quoted libraries keep their case; unquoted ones are uppercased, as with object
                ' names.
                If Not Left(Me.mvarObjectLibrary, 1) = ControlChars.Quote Then Me.mvarObjectLibrary = UCase(Me.mvarObjectLibrary)
                If Not Me.mvarObjectName = "" And Not Me.mvarObjectLibrary = "" And Not Me.mvarObjectSystem = "" Then Me.ValidateObject()
            End If
        End Set
    End Property

    Public Property ObjectRunTime_First() As Integer
        Get
            ' The lookup key is the name and the library, each padded with spaces or cut to 10
            ' characters, giving 20 characters. The stored value is converted with CInt.
            Return CInt(Me.GetObjectInfo(Left(Me.mvarObjectName & Space(10), 10) & Left(Me.mvarObjectLibrary & Space(10), 10), "RUNFIRST"))
        End Get
        Set(ByVal value As Integer)
            Dim RT As String
            Dim SFname As New VB6.FixedLengthString(10)
            Dim SFlib As New VB6.FixedLengthString(10)

            ' Right("0000" & value, 5) pads to five digits: 42 gives "00042". Larger numbers lose
            ' leading digits: 123456 gives "23456". The value is saved as "005" followed by those
            ' digits, for example "00500042".
            RT = Microsoft.VisualBasic.Right("0000" & value, 5)
            ' FixedLengthString(10) pads or truncates to 10 characters, which builds the same
            ' 20-character key the getter uses.
            SFname.Value = Me.mvarObjectName
            SFlib.Value = Me.mvarObjectLibrary
            SaveObjectInfo(SFname.Value & SFlib.Value, "RUNFIRST", "005" & RT)
        End Set
    End Property

    Public Property ObjectRunTime_Finish() As Integer
        Get
            ' This uses the same 20-character key layout as ObjectRunTime_First, under the
            ' "RUNFINISH" entry.
            Return CInt(Me.GetObjectInfo(Left(Me.mvarObjectName & Space(10), 10) & Left(Me.mvarObjectLibrary & Space(10), 10), "RUNFINISH"))
        End Get
        Set(ByVal value As Integer)
            Dim RT As String
            Dim SFname As New VB6.FixedLengthString(10)
            Dim SFlib As New VB6.FixedLengthString(10)

            ' This uses the same five-digit padding and "005" prefix as ObjectRunTime_First.
            RT = Microsoft.VisualBasic.Right("0000" & value, 5)
            SFname.Value = Me.mvarObjectName
            SFlib.Value = Me.mvarObjectLibrary
            SaveObjectInfo(SFname.Value & SFlib.Value, "RUNFINISH", "005" & RT)
        End Set
    End Property

    Public Property ObjectType() As ObjectTypeEnum
        Get
            Return Me.mvarObjectType
        End Get
        Set(ByVal value As ObjectTypeEnum)
            ' Changing the type switches which per-type fields ObjectName, ObjectLibrary and
            ' ObjectText read from.
            Me.mvarObjectType = value

        End Set
    End Property

    Public ReadOnly Property ObjectReturnType() As ObjectTypeEnum
        Get
            ' A script with ScriptView set reports itself as a View; every other object reports
            ' its own type.
            If Me.mvarObjectType = ObjectTypeEnum.script Then
                If ScriptView Then
                    Return ObjectTypeEnum.View
                Else
                    Return mvarObjectType
                End If
            Else
                Return Me.mvarObjectType
            End If
        End Get
    End Property

    ReadOnly Property ObjectTypeA(Optional ByVal objType As ObjectTypeEnum = -1) As String
        Get
            ' The default of -1 means "use this instance's type"; any other argument maps that
            ' type instead.
            If objType = -1 Then objType = ObjectType 'use instance member
            ' A type with no case here, such as a script's non-view variants aside, falls through
            ' and returns Nothing.
            Select Case objType
                Case ObjectTypeEnum.View
                    Return "SQLVIEW"
                Case ObjectTypeEnum.HostReport
                    Return "SQLRPT"
                Case ObjectTypeEnum.ClientReport
                    Return "SQLRPTC"
                Case ObjectTypeEnum.script
                    If ScriptView Then
                        Return "SQLSCRV"
                    Else
                        Return "SQLSCRIPT"
                    End If
                Case ObjectTypeEnum.Table
                    Return "SQLTBLV"
                Case ObjectTypeEnum.ClientTable
                    Return "SQLTBLC"
                Case ObjectTypeEnum.Application
                    Return "SQLAPP"
                Case ObjectTypeEnum.Dashboard
                    Return "SQLDASH"
            End Select
        End Get
    End Property

    Public Property ObjectText() As String
        Get
            Select Case Me.mvarObjectType
                Case ObjectTypeEnum.View
                    Return mvarViewText
                Case ObjectTypeEnum.HostReport
                    ' Host report text is always cut to 50 characters and trimmed on read.
                    Return Trim(Left(mvarReportText, 50))
                Case ObjectTypeEnum.ClientReport
                    ' A client report prefers mvarObjectText when it is non-empty and falls back
                    ' to the report field.
                    If UpgradeSupport.lenb(mvarObjectText) > 0 Then Return mvarObjectText
                    Return mvarReportText
                Case ObjectTypeEnum.Table, ObjectTypeEnum.ClientTable
                    Return mvarTableText
                Case ObjectTypeEnum.script
                    Return mvarScriptText
                Case Else
                    Return Me.mvarObjectText
            End Select
        End Get
        Set(ByVal value As String)
            ' Text is limited to 128 characters when the connection uses extended text, and to 50
            ' otherwise. Host reports are cut to 50 in either case.
            If Me.SEQUELconnection.UseExtendedText Then
                value = Trim(Left(value, 128))
            Else
                value = Trim(Left(value, 50))
            End If
            Select Case Me.mvarObjectType
                Case ObjectTypeEnum.View
                    mvarViewText = value
                Case ObjectTypeEnum.HostReport
                    mvarReportText = Trim(Left(value, 50))
                Case ObjectTypeEnum.ClientReport
                    mvarReportText = value
                Case ObjectTypeEnum.Table, ObjectTypeEnum.ClientTable
                    mvarTableText = value
                Case ObjectTypeEnum.script
                    mvarScriptText = value
                Case Else
                    Me.mvarObjectText = value
            End Select
            ' mvarObjectText is written for every type after the per-type field, so both hold the
            ' same value. This is what the client-report getter relies on.
            Me.mvarObjectText = value
        End Set
    End Property

    '------------------------------------------------------------------------
    '------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------

#Region " methods "
    ''' <summary>
    ''' The setter never fails: "*NULL" and any unrecognized text both become Job. The getter
    ''' returns Nothing for an enum value not listed.
    ''' </summary>
    Property ExecDateSepA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecDateSep
                Case ExecDateSepEnum.Job
                    Return "*JOB"
                Case ExecDateSepEnum.slash
                    Return "/"
                Case ExecDateSepEnum.period
                    Return "."
                Case ExecDateSepEnum.hyphen
                    Return "-"
                Case ExecDateSepEnum.comma
                    Return ","
                Case ExecDateSepEnum.blank
                    Return "*BLANK"
                Case ExecDateSepEnum.none
                    Return "*NONE"
            End Select
        End Get
        Set(ByVal value As String)
            ' Input is trimmed and uppercased first, so " *blank " is accepted.
            Select Case Trim(UCase(value))
                Case "*JOB", "*NULL"
                    Me.mvarExecDateSep = ExecDateSepEnum.Job
                Case "/"
                    Me.mvarExecDateSep = ExecDateSepEnum.slash
                Case "."
                    Me.mvarExecDateSep = ExecDateSepEnum.period
                Case "-"
                    Me.mvarExecDateSep = ExecDateSepEnum.hyphen
                Case ","
                    Me.mvarExecDateSep = ExecDateSepEnum.comma
                Case "*BLANK"
                    Me.mvarExecDateSep = ExecDateSepEnum.blank
                Case "*NONE"
                    Me.mvarExecDateSep = ExecDateSepEnum.none
                Case Else
                    Me.mvarExecDateSep = ExecDateSepEnum.Job
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The enum form skips keyword mapping, but its getter still calls GetObjectDef(False) first.
    ''' </summary>
    Property ExecDateSep() As ExecDateSepEnum
        Get
            GetObjectDef(False)
            Return Me.mvarExecDateSep
        End Get
        Set(ByVal value As ExecDateSepEnum)
            Me.mvarExecDateSep = value
        End Set
    End Property

    ''' <summary>
    ''' The getter can return "*FIELD", but the setter has no case for it. Unrecognized strings,
    ''' including "*FIELD", leave the field unchanged instead of falling back to Job as the
    ''' separator setters do.
    ''' </summary>
    Property ExecTimeFmtA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecTimeFmt
                Case ExecTimeFormatEnum.Job
                    Return "*JOB"
                Case ExecTimeFormatEnum.USA
                    Return "*USA"
                Case ExecTimeFormatEnum.ISO
                    Return "*ISO"
                Case ExecTimeFormatEnum.EUR
                    Return "*EUR"
                Case ExecTimeFormatEnum.JIS
                    Return "*JIS"
                Case ExecTimeFormatEnum.HMS
                    Return "*HMS"
                Case ExecTimeFormatEnum.Field
                    Return "*FIELD"
            End Select
        End Get
        Set(ByVal value As String)
            Select Case Trim(UCase(value))
                Case "*JOB"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.Job
                Case "*USA"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.USA
                Case "*ISO"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.ISO
                Case "*EUR"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.EUR
                Case "*JIS"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.JIS
                Case "*HMS"
                    Me.mvarExecTimeFmt = ExecTimeFormatEnum.HMS
            End Select
        End Set
    End Property


    ''' <summary>
    ''' This is the enum form of the time format; the setter stores any value, including Field.
    ''' </summary>
    Property ExecTimeFmt() As ExecTimeFormatEnum
        Get
            GetObjectDef(False)
            Return Me.mvarExecTimeFmt
        End Get
        Set(ByVal value As ExecTimeFormatEnum)
            Me.mvarExecTimeFmt = value
        End Set
    End Property

    ''' <summary>
    ''' The time separators mirror the date ones, except there is a colon and no hyphen. "*NULL" and
    ''' unknown text become Job.
    ''' </summary>
    Property ExecTimeSepA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecTimeSep
                Case ExecTimeSepEnum.Job
                    Return "*JOB"
                Case ExecTimeSepEnum.colon
                    Return ":"
                Case ExecTimeSepEnum.period
                    Return "."
                Case ExecTimeSepEnum.comma
                    Return ","
                Case ExecTimeSepEnum.blank
                    Return "*BLANK"
                Case ExecTimeSepEnum.none
                    Return "*NONE"
            End Select
        End Get
        Set(ByVal value As String)
            Select Case Trim(UCase(value))
                Case "*JOB", "*NULL"
                    Me.mvarExecTimeSep = ExecTimeSepEnum.Job
                Case ":"
                    Me.mvarExecTimeSep = ExecTimeSepEnum.colon
                Case "."
                    Me.mvarExecTimeSep = ExecTimeSepEnum.period
                Case ","
                    Me.mvarExecTimeSep = ExecTimeSepEnum.comma
                Case "*BLANK"
                    Me.mvarExecTimeSep = ExecTimeSepEnum.blank
                Case "*NONE"
                    Me.mvarExecTimeSep = ExecTimeSepEnum.none
                Case Else
                    Me.mvarExecTimeSep = ExecTimeSepEnum.Job
            End Select
        End Set
    End Property


    ''' <summary>
    ''' This is the enum form of the time separator.
    ''' </summary>
    Property ExecTimeSep() As ExecTimeSepEnum
        Get
            GetObjectDef(False)
            Return Me.mvarExecTimeSep
        End Get
        Set(ByVal value As ExecTimeSepEnum)
            Me.mvarExecTimeSep = value
        End Set
    End Property

    ''' <summary>
    ''' An undefined join type reads back as "".
    ''' </summary>
    Property ExecJoinTypeA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecJoinType
                Case ExecJoinTypeEnum.INNERJOIN
                    Return "*INNER"
                Case ExecJoinTypeEnum.PARTOUT
                    Return "*PARTOUT"
                Case ExecJoinTypeEnum.ONLYDFT
                    Return "*ONLYDFT"
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal value As String)
            Dim vb6uppertrim As String

            vb6uppertrim = Trim(UCase(value))
            ' The comparison goes through the getter, so an equal value does nothing. Assignment
            ' goes through ExecJoinType, so its join-statement update applies. Unknown text
            ' becomes UNDEFINED.
            If Me.ExecJoinTypeA <> vb6uppertrim Then
                Select Case vb6uppertrim
                    Case "*INNER"
                        Me.ExecJoinType = ExecJoinTypeEnum.INNERJOIN
                    Case "*PARTOUT"
                        Me.ExecJoinType = ExecJoinTypeEnum.PARTOUT
                    Case "*ONLYDFT"
                        Me.ExecJoinType = ExecJoinTypeEnum.ONLYDFT
                    Case Else
                        Me.ExecJoinType = ExecJoinTypeEnum.UNDEFINED
                End Select
            End If
        End Set
    End Property

    Property ExecJoinType() As ExecJoinTypeEnum
        Get
            GetObjectDef(False)
            Return Me.mvarExecJoinType
        End Get
        Set(ByVal value As ExecJoinTypeEnum)
            ' Setting the same value does nothing. When the current type is defined, the new value
            ' is stored and UpdateJoinStmt runs, even when the new value is UNDEFINED. When the
            ' current type is UNDEFINED, the value is only stored, without rebuilding the join
            ' statement.
            If Me.ExecJoinType <> value Then
                If Me.ExecJoinType <> ExecJoinTypeEnum.UNDEFINED Then
                    Me.mvarExecJoinType = value
                    Me.UpdateJoinStmt()
                Else
                    Me.mvarExecJoinType = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only "*ANY" and "*FILE" are recognized; other text leaves the order unchanged, and any other
    ''' stored value reads back as Nothing.
    ''' </summary>
    Property ExecJoinOrderA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecJoinOrder
                Case ExecJoinOrderEnum.ANYORDER
                    Return "*ANY"
                Case ExecJoinOrderEnum.FILEORDER
                    Return "*FILE"
            End Select
        End Get
        Set(ByVal value As String)
            Select Case Trim(UCase(value))
                Case "*ANY"
                    Me.mvarExecJoinOrder = ExecJoinOrderEnum.ANYORDER
                Case "*FILE"
                    Me.mvarExecJoinOrder = ExecJoinOrderEnum.FILEORDER
            End Select
        End Set
    End Property

    Property ExecJoinOrder() As ExecJoinOrderEnum
        Get
            GetObjectDef(False)
            Return Me.mvarExecJoinOrder
        End Get
        Set(ByVal value As ExecJoinOrderEnum)
            Me.mvarExecJoinOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Only "*YES" and "*NO" change the flag; any other text is ignored.
    ''' </summary>
    Property ExecIgnDecErrA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecIgnDecErr
                Case True
                    Return "*YES"
                Case False
                    Return "*NO"
            End Select
        End Get
        Set(ByVal value As String)
            Select Case Trim(UCase(value))
                Case "*YES"
                    Me.mvarExecIgnDecErr = True
                Case "*NO"
                    Me.mvarExecIgnDecErr = False
            End Select
        End Set
    End Property

    Property ExecIgnDecErr() As Boolean
        Get
            GetObjectDef(False)
            Return Me.mvarExecIgnDecErr
        End Get
        Set(ByVal value As Boolean)
            Me.mvarExecIgnDecErr = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 means "*NONE" and -1 means "*ALL"; any other value is shown as its number, for
    ''' example 3 gives "3".
    ''' </summary>
    Property ExecUniqueKeyA() As String
        Get
            GetObjectDef(False)
            Select Case Me.mvarExecUniqueKey
                Case 0
                    Return "*NONE"
                Case -1
                    Return "*ALL"
                Case Else
                    Return CStr(Me.mvarExecUniqueKey)
            End Select
        End Get
        Set(ByVal value As String)
            Select Case Trim(UCase(value))
                Case "*NONE"
                    Me.mvarExecUniqueKey = 0
                Case "*ALL"
                    Me.mvarExecUniqueKey = -1
                Case Else
                    ' Val reads the leading number, so "5x" gives 5 and "abc" gives 0, which means
                    ' "*NONE". Values beyond the Short range make CShort throw an overflow
                    ' exception.
                    Me.mvarExecUniqueKey = CShort(Val(value))
            End Select
        End Set
    End Property

    ''' <summary>
    ''' This is the raw key count behind ExecUniqueKeyA, using the same 0 and -1 meanings.
    ''' </summary>
    Property ExecUniqueKey() As Short
        Get
            GetObjectDef(False)
            Return Me.mvarExecUniqueKey
        End Get
        Set(ByVal value As Short)
            Me.mvarExecUniqueKey = value
        End Set
    End Property

#End Region

#End Region

#End Region

End Class
