' Defines two COM-visible classes: a collection of option entries, and one prompt variable with
' its prompt metadata and its default value. Each option added to the collection is stamped with
' the parent ID and parent system that were last set on the collection. The variable resolves its
' default at run time. A default written as SQL(...) or VIEW(...) is run through a temporary view
' object on the owning object's connection, and the result is cached until DefaultValue changes.
' Each class reports its construction and finalization through VPConnector.ObjectLoaded, passing
' True or False.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
<ComClass("85579a01-ee0d-403e-a431-4bfe082a708f", "6c066afc-d279-4bab-80ab-77d02fb9b4d5", "0c58b87d-a4c1-4933-829d-468b36ba35a0")> _
Public Class SEQUELoptions
    Inherits System.MarshalByRefObject
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Backing VB Collection. Add stores entries without a key, so Item and Remove reach them by
    ''' 1-based position unless a caller adds keys elsewhere.
    ''' </summary>
    Private mCol As Collection

    ''' <summary>
    ''' Builds a new option from the four arguments and appends it to the collection. The ByRef
    ''' arguments are only read, never changed. ParentID and ParentSystem must be set on the
    ''' collection before Add, or the option gets whatever values were held at that moment.
    ''' </summary>
    Public Function Add(ByRef Description As String, ByRef Command_Renamed As String, ByRef OptionCode As String, ByRef Action As String) As SEQUELoption
        'create a new object
        Dim objNewMember As SEQUELoption
        objNewMember = New SEQUELoption


        ''set the properties passed into the method
        objNewMember.Description = Description
        objNewMember.Command_Renamed = Command_Renamed
        objNewMember.OptionCode = OptionCode
        objNewMember.RunAction = Action
        ' Copies the parent values that were set through the Friend write-only properties below.
        objNewMember.ParentID = mvarParentID
        objNewMember.ParentSystem = mvarParentSystem
        mCol.Add(objNewMember)

        Add = objNewMember
        ' Clearing the local reference does not affect the returned option, because Add already
        ' holds it and so does the collection.
        objNewMember = Nothing

    End Function

    Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As SEQUELoption
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property count() As Integer
        Get
            count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Hands back the collection's own enumerator, which lets For Each walk the options in
    ''' insertion order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    ''' <summary>
    ''' Creates the backing collection before anything else can touch it. It then reports the new
    ''' instance to VPConnector as loaded.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
        VPConnector.ObjectLoaded("SEQUELoptions", ObjPtr(Me), True)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Reports the instance as unloaded, runs from Finalize, and releases the collection.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        VPConnector.ObjectLoaded("SEQUELoptions", ObjPtr(Me), False)
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    Private mvarParentID As String
    Private mvarParentSystem As String

    Friend WriteOnly Property ParentID() As String
        Set(ByVal Value As String)
            mvarParentID = Value
        End Set
    End Property
    Friend WriteOnly Property ParentSystem() As String
        Set(ByVal Value As String)
            mvarParentSystem = Value
        End Set
    End Property
End Class
<ComClass("7282bd7d-4d30-4b82-bd9b-45804ee1bdc8", "1b8ee855-5d3b-4707-9ff0-00d3319f1e27", "e54f3323-aea7-4212-bc93-68900041f8d1")> _
Public Class SEQUELvariable
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Numbering starts at 1, so a field that was never assigned holds 0 and matches no member.
    ''' </summary>
    Enum ValidVariableTypes
        Number = 1
        Name = 2
        Expr = 3
        Qstring = 4
        DateVar = 5
        Time = 6
    End Enum

    Public ValidVariableType As ValidVariableTypes

    Friend Property SEQUELObject() As SEQUELobject
        Get
            Return mvarSEQUELObject
        End Get
        Set(ByVal Value As SEQUELobject)
            mvarSEQUELObject = Value
        End Set
    End Property

    Private mvarSEQUELObject As SEQUELobject

    Private mvarVariableName As String = ""
    Private mvarVariableType As ValidVariableTypes
    Private mvarLength As String = ""
    Private mvarPromptText As String = ""
    Private mvarDefaultValue As String = ""
    Private mvarRepromptValue As String = ""
    Private mvarIntegrityRule As String = ""
    Private mvarOmitLeading As String = ""
    Private mvarOmitTrailing As String = ""
    Private mvarExtendedHelp As String = ""
    Private mvarVariableValue As String = ""
    ''' <summary>
    ''' Temporary view object used only while a SQL( or VIEW( default is being resolved. It is
    ''' declared WithEvents so that its RequestComplete event reaches the handler below.
    ''' </summary>
    Private WithEvents dftValObj As SEQUELobject
    ''' <summary>
    ''' Filled by the RequestComplete handler. The wait loop in getRunTimeDefaultValue polls it
    ''' until it is non-empty.
    ''' </summary>
    Private dftObjDataPath As String
    ''' <summary>
    ''' Cached result of DefaultValueRunTime. The DefaultValue setter clears it so the next read
    ''' recomputes.
    ''' </summary>
    Private mvarDefaultValueRunTime As String

    ''' <summary>
    ''' Completion handler for the temporary object. A Normal return stores the data path. Any other
    ''' return code stores the marker "9999", which the waiting code treats as failure. Either way
    ''' the field becomes non-empty, so the wait loop ends.
    ''' </summary>
    Private Sub dftValObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles dftValObj.RequestComplete
        If ReturnCode = RequestReturnCodes.Normal Then
            dftObjDataPath = ReturnData
        Else
            dftObjDataPath = "9999"
        End If
    End Sub

    Private mvarIsNullable As Boolean = False
    Public Property VariableValue() As String
        Get
            If IsReference(mvarVariableValue) Then
                VariableValue = mvarVariableValue
            Else
                VariableValue = mvarVariableValue
            End If
        End Get
        Set(ByVal Value As String)
            ' Only a real change is stored and reported. The owning SEQUELobject must be assigned
            ' before a changed value is set, because its SEQUELColumnsReset is called here.
            If mvarVariableValue <> Value Then
                mvarVariableValue = Value
                mvarSEQUELObject.SEQUELColumnsReset()
            End If
        End Set
    End Property
    Private mvarDesignValue As String = ""

    Public Property DesignValue() As String
        Get
            DesignValue = mvarDesignValue
        End Get
        Set(ByVal Value As String)
            mvarDesignValue = Value
        End Set
    End Property

    Public Property VariableName() As String
        Get
            VariableName = mvarVariableName
        End Get
        Set(ByVal Value As String)
            mvarVariableName = Value
        End Set
    End Property

    Public Property VariableType() As ValidVariableTypes
        Get
            VariableType = mvarVariableType
        End Get
        Set(ByVal Value As ValidVariableTypes)
            mvarVariableType = Value
        End Set
    End Property

    Public ReadOnly Property VariableTypeA() As String
        Get
            Select Case mvarVariableType
                Case ValidVariableTypes.Number
                    VariableTypeA = "Number"
                Case ValidVariableTypes.Name
                    VariableTypeA = "Name"
                Case ValidVariableTypes.Expr
                    VariableTypeA = "Expr"
                Case ValidVariableTypes.Qstring
                    VariableTypeA = "Qstring"
                Case ValidVariableTypes.DateVar
                    VariableTypeA = "Date"
                Case ValidVariableTypes.Time
                    VariableTypeA = "Time"
                ' Covers the unassigned value 0, so an untyped variable reads as "Name".
                Case Else
                    VariableTypeA = "Name"
            End Select
        End Get
    End Property

    Public Property Length() As String
        Get
            Length = mvarLength
        End Get
        Set(ByVal Value As String)
            mvarLength = Value
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            DefaultValue = mvarDefaultValue
        End Get
        Set(ByVal Value As String)
            ' A changed default drops the cached run-time value. Setting the same text keeps the
            ' cache.
            If mvarDefaultValue <> Value Then
                mvarDefaultValueRunTime = ""
                mvarDefaultValue = Value

            End If
        End Set
    End Property

    Public Property RepromptValue() As String
        Get
            RepromptValue = mvarRepromptValue
        End Get
        Set(ByVal Value As String)
            mvarRepromptValue = Value
        End Set
    End Property

    Public Property PromptText() As String
        Get
            PromptText = mvarPromptText
        End Get
        Set(ByVal Value As String)
            mvarPromptText = Value
        End Set
    End Property
    Public Property IntegrityRule() As String
        Get
            IntegrityRule = mvarIntegrityRule
        End Get
        Set(ByVal Value As String)
            mvarIntegrityRule = Value
        End Set
    End Property
    Public Property IsNullable() As Boolean
        Get
            IsNullable = mvarIsNullable
        End Get
        Set(ByVal Value As Boolean)
            mvarIsNullable = Value
        End Set
    End Property
    Public Property OmitLeading() As String
        Get
            OmitLeading = mvarOmitLeading
        End Get
        Set(ByVal Value As String)
            mvarOmitLeading = Value
        End Set
    End Property

    Public Property OmitTrailing() As String
        Get
            OmitTrailing = mvarOmitTrailing
        End Get
        Set(ByVal Value As String)
            mvarOmitTrailing = Value
        End Set
    End Property
    Public Property ExtendedHelp() As String
        Get
            ExtendedHelp = mvarExtendedHelp
        End Get
        Set(ByVal Value As String)
            mvarExtendedHelp = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached run-time default when there is one. Otherwise it works out the value,
    ''' caches it and returns it. An empty result is never reused, because the cache test treats it
    ''' as absent. Errors are logged and the property then returns Nothing.
    ''' </summary>
    Public ReadOnly Property DefaultValueRunTime(Optional ByVal UseObjectServer As Boolean = False) As String
        Get
            Dim tmpStr As String = ""
            On Error GoTo whooops
            If mvarDefaultValueRunTime <> "" Then
                DefaultValueRunTime = mvarDefaultValueRunTime
            Else
                tmpStr = UCase(Trim(mvarDefaultValue))
                ' Only trimmed, case-folded text that starts with SQL( or VIEW( and ends with ) is
                ' sent for evaluation. Any other text is used as written.
                If (Left(tmpStr & "    ", 4) = "SQL(" Or Left(tmpStr & "     ", 5) = "VIEW(") And Right(" " & tmpStr, 1) = ")" Then
                    tmpStr = getRunTimeDefaultValue(mvarDefaultValue, UseObjectServer)
                Else
                    tmpStr = mvarDefaultValue
                End If
                If mvarVariableType = ValidVariableTypes.Number Then
                    ' A numeric default is passed through unformatNumericVal. A non-numeric value
                    ' is kept unchanged.
                    If IsNumeric(tmpStr) Then
                        tmpStr = unformatNumericVal(tmpStr)
                    End If
                ElseIf mvarVariableType = ValidVariableTypes.DateVar Then
                    ' A date variable with an empty result falls back to "*JOBDATE". This also
                    ' applies when evaluation failed and returned Nothing, since Nothing compares
                    ' equal to "".
                    If tmpStr = "" Then tmpStr = "*JOBDATE"
                End If
                mvarDefaultValueRunTime = tmpStr
                DefaultValueRunTime = tmpStr
            End If

            Exit Property
whooops:
            VPConnector.DebugPrint("SEQUELvariable_DefaultValueRunTime error: " & Err.Number.ToString & " " & Err.Description, True)
        End Get
    End Property

    Private Sub Class_Initialize_Renamed()
        VPConnector.ObjectLoaded("SEQUELvariable", ObjPtr(Me), True)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Cleans up a temporary view object that is still held: it is removed from the
        ' connection's object collection. The object is only released when its connection is set.
        If Not dftValObj Is Nothing Then
            If Not dftValObj.SEQUELconnection Is Nothing Then
                dftValObj.SEQUELconnection.SEQUELobjects.Remove(dftValObj.ObjectID)
                dftValObj = Nothing
            End If
        End If
        VPConnector.ObjectLoaded("SEQUELvariable", ObjPtr(Me), False)
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Reads the comma-separated list inside SPCVAL(...) or SPCVAL (...) in the integrity rule;
    ''' both searches ignore case. The start moves past the opening parenthesis, by 7 or 8
    ''' characters, and the text runs up to the next ")". For example, "SPCVAL(*ALL,*NONE)" yields
    ''' "*ALL" and "*NONE". The array is returned only when safeUbound reports more than 0.
    ''' Otherwise the result is Nothing.
    ''' </summary>
    Public Function getSPCVALlist() As String()
        Dim inpos As Short

        inpos = InStr(1, mvarIntegrityRule, "SPCVAL(", CompareMethod.Text)

        If inpos = 0 Then
            inpos = InStr(1, UCase(mvarIntegrityRule), "SPCVAL (", CompareMethod.Text)
            If inpos <> 0 Then
                inpos = inpos + 8
            End If
        Else
            inpos = inpos + 7
        End If

        ' InStr gives 0 when neither form is found, and inpos then stays 0. A match always moves
        ' inpos to at least 8, so this test is true only when a list was found.
        If inpos > 6 Then
            Dim splval As String

            splval = Mid(mvarIntegrityRule, inpos, InStr(Mid(mvarIntegrityRule, inpos), ")") - 1)

            Dim tmpArray As Object
            tmpArray = Split(splval, ",")
            If safeUbound(tmpArray) > 0 Then getSPCVALlist = tmpArray

        End If
    End Function
    ''' <summary>
    ''' Copies the SPCVAL list and writes the text "&lt;No Values Returned&gt;" into it. It then
    ''' compares tstVal against entries 0 through safeUbound-1, ignoring case, and returns True on
    ''' the first match. Without a match the result is False.
    ''' </summary>
    Public Function isSpecialValue(ByRef tstVal As String) As Boolean
        Dim i, xit As Short
        Dim splvals As Object
        splvals = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(getSPCVALlist)
        ReDim Preserve splvals(safeUbound(splvals))
        splvals(safeUbound(splvals) - 1) = "<No Values Returned>"
        xit = safeUbound(splvals)

        If xit > 0 Then
            For i = 0 To xit - 1

                If StrComp(tstVal, splvals(i), CompareMethod.Text) = 0 Then
                    isSpecialValue = True
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Re-entry guard for getRunTimeDefaultValue. While a resolution is in progress, a nested call
    ''' returns Nothing at once. Every exit path resets the flag.
    ''' </summary>
    Private gc As Boolean
    ''' <summary>
    ''' Turns a SQL( or VIEW( default into a value. A temporary view object is created and run, the
    ''' loop waits for its completion event, and the first tab-separated field of the fetched record
    ''' is returned with trailing spaces removed.
    ''' </summary>
    Private Function getRunTimeDefaultValue(ByVal dft As String, Optional ByVal UseObjectServer As Boolean = False) As String
        On Error GoTo whoops
        VPConnector.DebugPrint("SEQUELvariable_getRunTimeDefaultValue", True)
        Dim tmpstr As String
        Dim tmpRecord As Object
        Dim path1() As String
        Dim tLib, tObj, tData As String

        If gc = True Then Exit Function
        gc = True
        dft = Trim(dft)
        If StrComp(Left(dft & "    ", 4), "SQL(", CompareMethod.Text) = 0 Then
            dft = Mid(dft, 5)
            ' Strips the leading "SQL(" and the closing parenthesis. For example, "SQL(MAX(AMT))"
            ' becomes "MAX(AMT)". Text without " FROM " is wrapped, so this becomes "SELECT
            ' MAX(AMT) FROM SQLEXEC".
            dft = Left(dft, Len(dft) - 1)
            If InStr(1, dft, " FROM ", CompareMethod.Text) > 0 Then
                tmpstr = dft
            Else
                tmpstr = "SELECT " & dft & " FROM SQLEXEC"
            End If
            ' Passes the statement through the owning object's MergeString before it is run.
            tmpstr = mvarSEQUELObject.MergeString(tmpstr, True, True)
            dftValObj = mvarSEQUELObject.SEQUELconnection.SEQUELobjects.Add("", "", SEQUELobject.ObjectTypeEnum.View)
            ' With UseObjectServer the owner's database is used. Otherwise the view runs against
            ' "*SEQUEL".
            If UseObjectServer Then
                dftValObj.DataBase = mvarSEQUELObject.DataBase
            Else
                dftValObj.DataBase = "*SEQUEL"
            End If
            ' Date and time variables take the owner's format and separator settings, so the
            ' returned value matches what the owner expects.
            If mvarVariableType = ValidVariableTypes.DateVar Then
                dftValObj.ExecDateFmt = mvarSEQUELObject.ExecDateFmt
                dftValObj.ExecDateSep = mvarSEQUELObject.ExecDateSep
            ElseIf mvarVariableType = ValidVariableTypes.Time Then
                dftValObj.ExecTimeFmt = mvarSEQUELObject.ExecTimeFmt
                dftValObj.ExecTimeSep = mvarSEQUELObject.ExecTimeSep
            End If
            dftValObj.RunUsingSQL = True
            dftValObj.sqlStmt = tmpstr

        ElseIf StrComp(Left(dft & "     ", 5), "VIEW(", CompareMethod.Text) = 0 Then
            dft = Mid(dft, 6)
            ' "VIEW(LIB/OBJ)" becomes "LIB/OBJ" and is split on "/". When safeUbound reports 1,
            ' the single name is looked up in "*LIBL".
            dft = Left(dft, Len(dft) - 1)
            path1 = Split(dft, "/")
            If safeUbound(path1) = 1 Then
                tLib = "*LIBL"
                tObj = path1(0)

            Else
                tLib = path1(0)
                tObj = path1(1)
            End If
            ' The view is created only when ObjectExists finds the object as a *USRSPC. Otherwise
            ' the miss is logged and the error path runs.
            If ObjectExists(mvarSEQUELObject.SEQUELconnection, tObj, tLib, "*USRSPC", "", False) Then
                dftValObj = mvarSEQUELObject.SEQUELconnection.SEQUELobjects.Add(tLib, tObj, SEQUELobject.ObjectTypeEnum.View)
            Else
                VPConnector.DebugPrint("SEQUELvariable_getRunTimeDefaultValue Object Not Found - " & tLib & "/" & tObj, True)
                GoTo whoops
            End If
        Else
            ' Text that is neither SQL( nor VIEW( is returned trimmed, and the guard is cleared.
            getRunTimeDefaultValue = dft
            gc = False
            Exit Function
        End If
        ' The data path is cleared before Run, so the wait loop only ends on a completion event
        ' raised by this run.
        dftObjDataPath = ""
        dftValObj.ObjectAction = SEQUELobject.ObjectActionEnum.RunObject
        dftValObj.Run(0, False)
        Dim waitcount As Short
        ' Sleeps and pumps messages until RequestComplete fills the data path. Without DoEvents
        ' the event handler could not run, and there is no timeout.
        Do Until LenB(dftObjDataPath) <> 0
            Call Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        Loop
        If dftObjDataPath = "9999" Then GoTo whoops
        ' GetRecord is called three times and the results are discarded. Only the fourth call's
        ' result is used.
        For waitcount = 1 To 3
            dftValObj.GetRecord(dftObjDataPath)
        Next

        tmpRecord = dftValObj.GetRecord(dftObjDataPath)
        ' A record that is not a String is treated as a failure.
        If VarType(tmpRecord) = VariantType.String Then
            path1 = Split(tmpRecord, vbTab)
            tData = path1(0)
            getRunTimeDefaultValue = RTrim(tData)
        Else
            GoTo whoops
        End If
        gc = False
        ' The temporary object is removed here on success, and in the error path below otherwise.
        mvarSEQUELObject.SEQUELconnection.SEQUELobjects.Remove(dftValObj.ObjectID)
        dftValObj = Nothing
        Exit Function
' Shared failure exit. It clears the guard, detaches and removes any temporary object, and logs
' the error. The function then returns Nothing.
whoops:
        gc = False
        If Not dftValObj Is Nothing Then
            Dim tmpObj As SEQUELobject = dftValObj
            dftValObj = Nothing
            mvarSEQUELObject.SEQUELconnection.SEQUELobjects.Remove(tmpObj.ObjectID)
        End If
        VPConnector.DebugPrint("SEQUELvariable_getRunTimeDefaultValue error for " & VariableName & ": " & Err.Description, True)
        dft = ""

    End Function
End Class
