' Fetches catalog metadata from a host program and reports it one column at a time. GetSchemas,
' GetTables and GetColumns pack an operation code, filter and event target into ThreadParms, start
' ExecuteAsyncConnectionFunction on a new thread, and return at once. GetColumnList and
' GetFieldList write a request into aDataParm, call the host program, and stop if aReturn(0) is
' nonzero. They then read replies from a data queue through sDQKey and raise GotFileFieldEvent, or
' call addFileField in batch mode, ending with an all-empty entry. GetFieldList keeps per-target
' slots in static arrays shared by every call, so a long list is read in pages.
Option Strict Off
Option Explicit On

Imports System
Imports System.Threading
Imports System.Data.OleDb

Imports System.Data.SqlClient
Imports IBM.Data.DB2.iSeries

Imports System.Collections.Generic

Imports SEQUEL.Data.SEQUELconnection



Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject

#Region " Class Data "

#End Region

#Region "ThreadParms"
    ''' <summary>
    ''' Carries the operation, filter and event target from the public Get calls to the new thread
    ''' as its single start argument.
    ''' </summary>
    Public Class ThreadParms

        Public Sub New(ByVal asyncFunction As AsyncFunctionsEnum,
    filter As String, eventTarget As Integer)
            Me.AsyncFunction = asyncFunction
            Me.Filter = filter
            Me.EventTarget = eventTarget
        End Sub

        Public Sub New()
            'dummy constructor to support deserialization
        End Sub

        Public Property AsyncFunction As AsyncFunctionsEnum
        Public Property Filter As String
        Public Property EventTarget As Integer


    End Class


#End Region

#Region " Functions "

    ''' <summary>
    ''' Sends a GETCATALOG request and raises one event per column carrying the column name, a type
    ''' descriptor, the heading and EventTarget. sRequest is fixed-position: characters 22-39
    ''' identify the database, 22-31 also build the queue key, 40-103 hold the library filter and
    ''' 104-167 the second filter. Because sRequest is ByRef, the uppercasing and padding below also
    ''' change the caller's string.
    ''' </summary>
    Private Sub GetColumnList(ByRef aTimer As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = 0)
        Static iCurrQuery(99) As Integer
        Static iColumns(99) As Short
        Static sColDelimiter(99) As String
        Dim sBuffer As String
        Dim sColumns As String
        Dim i As Integer
        Dim iLen As Short

        Dim sLibrary As String
        Dim sTyp As String

        Dim sFilter As String
        Dim sAddFilter As String
        Dim sFld As String
        Dim iADDLen As Short
        Dim sADD As String
        Dim sColName As String
        Dim sHDG As String
        Dim sCHR As String
        Dim iSEQ As Short
        Dim iColSize As Short
        Dim iBufLen As Short
        Dim iDec As Short
        Dim iRadix As Short
        Dim iNullable As Short
        Dim sMsg As String

        VPConnector.Connections.Progress.Show("Retrieving Column List", "ViewPoint")

        ' The request is uppercased unless DatabaseInfo reports that case matters for this
        ' database.
        If Not [DatabaseInfo](Mid(sRequest, 22, 18), DBinfoEnum.DB_caseMatters) Then
            sRequest = Ucase400(sRequest)
        End If

        ' Pads or cuts to exactly 246 characters so every fixed-position field read below exists
        ' even for a short request.
        sRequest = Left(sRequest & Space(246), 246)

        sMsg = "GETCATALOG" & sRequest

        ConvertToEBCDICBytes(sMsg, aDataParm, 0)
        CallPgm("Missing")

        ' A nonzero first return code ends the call after hiding the progress display, and no
        ' events are raised, not even the end marker.
        If aReturn(0) <> 0 Then
            VPConnector.Connections.Progress.Hide()
            Exit Sub
        End If

        sDQKey = Mid(sRequest, 22, 10) & "COLUMN"

        ' The first read comes before the loop, so the loop appends each reply and stops on the
        ' first empty one; the whole list is buffered before parsing starts.
        DQSndRcv("R", sDQKey, sBuffer, False)

        sColumns = vbNullString

        Do
            sColumns = sColumns & sBuffer
            DQSndRcv("R", sDQKey, sBuffer, False)
        Loop Until lenb(sBuffer) = 0

        VPConnector.Connections.Progress.Hide()

        sFilter = RTrim(Mid(sRequest, 40, 64))
        sAddFilter = RTrim(Mid(sRequest, 104, 64))

        ' Each record is a three-digit length followed by that many characters; for example, "012"
        ' at position 1 means a 12-character body at 4-15, with the next record at 16.
        i = 1
        Do While i < Len(sColumns)
            iLen = CShort(Mid(sColumns, i, 3))
            sFld = Mid(sColumns, i + 3, iLen)

            i = i + 3 + iLen

            iLen = CShort(Mid(sFld, 1, 3))

            ' With a specific library filter (no % and not blank) and a nonzero first length, the
            ' record has no library field, so parsing starts at position 1 and the filter serves
            ' as the library. Otherwise, the length-prefixed library is skipped; a zero length
            ' skips just the "000".
            If InStr(sFilter, "%") Or (lenb(sFilter) = 0) Or (iLen = 0) Then
                If iLen > 0 Then
                    sLibrary = Mid(sFld, 4, iLen)
                Else
                    sLibrary = sFilter
                End If

                iADDLen = 4 + iLen
            Else
                sLibrary = sFilter
                iADDLen = 1
            End If

            ' The second field follows the same rule: it is read from the record only when its
            ' filter is generic or blank.
            If InStr(sAddFilter, "%") Or (lenb(sAddFilter) = 0) Then
                iLen = CShort(Mid(sFld, iADDLen, 3))
                sADD = Mid(sFld, iADDLen + 3, iLen)
                iADDLen = iADDLen + 3 + iLen
            Else
                sADD = sAddFilter
            End If

            iLen = CShort(Mid(sFld, iADDLen, 3))
            sColName = Mid(sFld, iADDLen + 3, iLen)

            ' Names holding a slash or space are wrapped in double quotes unless they are already
            ' quoted at both ends.
            If sColName.Contains("/") Or sColName.Contains(" ") Then
                If sColName.StartsWith(ControlChars.Quote) And sColName.EndsWith(ControlChars.Quote) Then
                Else
                    sColName = ControlChars.Quote & sColName & ControlChars.Quote
                End If
            End If

            iADDLen = iADDLen + 3 + iLen

            ' From here the layout is a five-digit code; then a length-prefixed type, column size
            ' and buffer length; then three-digit decimals and radix; then a one-digit nullable
            ' flag; and finally a length-prefixed heading.
            iSEQ = CShort(Mid(sFld, iADDLen, 5))
            iADDLen = iADDLen + 5

            iLen = CShort(Mid(sFld, iADDLen, 3))
            sTyp = RTrim(Mid(sFld, iADDLen + 3, iLen))
            iADDLen = iADDLen + 3 + iLen

            ' These codes replace the sent type text with fixed short names; any other code keeps
            ' the type as sent.
            Select Case iSEQ
                Case -2, -8
                    sTyp = "Char"
                Case 93
                    sTyp = "Tstp"
                Case 12
                    sTyp = "VChr"
            End Select

            iLen = CShort(Mid(sFld, iADDLen, 3))
            iColSize = CShort(Mid(sFld, iADDLen + 3, iLen))
            iADDLen = iADDLen + 3 + iLen

            iLen = CShort(Mid(sFld, iADDLen, 3))
            iBufLen = CShort(Mid(sFld, iADDLen + 3, iLen))
            iADDLen = iADDLen + 3 + iLen

            iDec = CShort(Mid(sFld, iADDLen, 3))
            iADDLen = iADDLen + 3

            iRadix = CShort(Mid(sFld, iADDLen, 3))
            iADDLen = iADDLen + 3

            iNullable = CShort(Mid(sFld, iADDLen, 1))
            iADDLen = iADDLen + 1

            iLen = CShort(Mid(sFld, iADDLen, 3))
            sHDG = RTrim(Mid(sFld, iADDLen + 3, iLen))
            iADDLen = iADDLen + 3 + iLen

            ' Codes 3 and 2 get size and decimals; for example, type DECIMAL, size 9 and decimals
            ' 2 give "Decimal 9,2". Other codes get two spaces and the size, as in "Char  10".
            If iSEQ = 3 Or iSEQ = 2 Then
                sCHR = UCase(Left(sTyp, 1)) & LCase(Mid(sTyp, 2)) & " " & iColSize & "," & iDec
            Else
                sCHR = UCase(Left(sTyp, 1)) & LCase(Mid(sTyp, 2)) & "  " & iColSize
            End If

            ' An exception while delivering one column is swallowed, so the remaining columns are
            ' still reported.
            Try
                RaiseEvent_(GotFileFieldEvent, New System.Object() {sColName, sCHR, sHDG, "", "", "", "", EventTarget})
            Catch
            End Try

        Loop
        ' An all-empty entry tells the receiver the list is complete.
        Try
            RaiseEvent_(GotFileFieldEvent, New System.Object() {"", "", "", "", "", "", "", EventTarget})
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Starts the schema list on a new thread and returns without waiting; inBatch selects the
    ''' batch operation code. hideProgress is kept in mvarHideProgress on the instance rather than
    ''' in ThreadParms, so it is set before the thread starts and is shared with other calls on this
    ''' object.
    ''' </summary>
    Public Sub GetSchemas(ByRef Filter_Renamed As String, Optional ByRef EventTarget As Integer = 0, Optional ByRef hideProgress As Boolean = False, Optional ByVal inBatch As Boolean = False)
        mvarHideProgress = hideProgress
        Dim parms = New ThreadParms
        If inBatch Then
            parms.AsyncFunction = AsyncFunctionsEnum.GetSchemasBatchA
        Else
            parms.AsyncFunction = AsyncFunctionsEnum.GetSchemasA
        End If

        parms.Filter = Filter_Renamed
        parms.EventTarget = EventTarget

        Dim newThread = New Thread(AddressOf ExecuteAsyncConnectionFunction)

        newThread.Start(parms)

    End Sub

    ''' <summary>
    ''' Follows the same pattern as GetSchemas for the table list, without the progress flag.
    ''' </summary>
    Public Sub GetTables(ByRef Filter_Renamed As String, Optional ByRef EventTarget As Integer = 0, Optional ByVal inBatch As Boolean = False)
        Dim parms = New ThreadParms
        If inBatch Then
            parms.AsyncFunction = AsyncFunctionsEnum.GettablesBatchA
        Else
            parms.AsyncFunction = AsyncFunctionsEnum.GettablesA
        End If

        parms.Filter = Filter_Renamed
        parms.EventTarget = EventTarget

        Dim newThread = New Thread(AddressOf ExecuteAsyncConnectionFunction)

        newThread.Start(parms)
    End Sub

    ''' <summary>
    ''' Starts the column list on a new thread; there is no batch variant here.
    ''' </summary>
    Public Sub GetColumns(ByRef Filter_Renamed As String, Optional ByRef EventTarget As Integer = 0)
        Dim parms = New ThreadParms
        parms.AsyncFunction = AsyncFunctionsEnum.GetColumnsA
        parms.Filter = Filter_Renamed
        parms.EventTarget = EventTarget

        Dim newThread = New Thread(AddressOf ExecuteAsyncConnectionFunction)

        newThread.Start(parms)
    End Sub

    ''' <summary>
    ''' Sends a FLDLST request, or continues an earlier one, and reports a page of entries. A
    ''' request ending in "C" continues the slot already owned by EventTarget. Any other ending
    ''' claims a slot, sends the request with the two-digit slot number, and stores the host's entry
    ''' count and the request's final character. A final "Y" means each row also carries type,
    ''' length, decimals and heading.
    ''' </summary>
    Private Sub GetFieldList(ByRef aTimer As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = 0, Optional ByRef inBatch As Boolean = False)
        Static iCurrQuery(99) As Integer
        Static iFields(99) As Short
        Static sColDelimiter(99) As String
        Dim sRtn As String
        Dim i As Short, iLen As Short
        Dim iReadQty As Object
        Dim sMsg As String
        Dim mySliceID As String
        Dim iSlice As Short
        Dim sSchema(0) As String
        Dim sTable(0) As String
        Dim sColumn(0) As String
        Dim sTyp(0) As String
        Dim sLen(0) As String
        Dim sDec(0) As String
        Dim sHdg(0) As String

        VPConnector.DebugPrint("SEQUELconnection_GetFieldList sRequest = " & sRequest, True)

        VPConnector.DebugPrint("SEQUELconnect_GetFieldList inBatch = " & inBatch, True)

        If Right(sRequest, 1) = "C" Then
            For iSlice = 0 To 99
                If iCurrQuery(iSlice) = EventTarget Then Exit For
            Next iSlice
            mySliceID = Right("0" & iSlice, 2)
        Else
            ' iCurrQuery holds the owning EventTarget per slot, or 0 when free; the search takes
            ' the first free slot or one this target already owns. The zero-padded slot number
            ' goes into both the request and the queue key, so lists for different targets do not
            ' mix.
            For iSlice = 0 To 99
                If iCurrQuery(iSlice) = 0 Or iCurrQuery(iSlice) = EventTarget Then Exit For
            Next iSlice
            mySliceID = Right("0" & iSlice, 2)

            sMsg = "FLDLST    FLDLST    " & mySliceID & sRequest

            VPConnector.DebugPrint("SEQUELconnect_GetFieldList BEFORE CallPgm sMsg=" & sMsg, True)

            ConvertToEBCDICBytes(sMsg, aDataParm, 0)
            CallPgm("Missing")

            VPConnector.DebugPrint("SEQUELconnect_GetFieldList AFTER  CallPgm sMsg=" & sMsg, True)
            VPConnector.DebugPrint("SEQUELconnect_GetFieldList AFTER  CallPgm aReturn(0)=" & aReturn(0).ToString, True)

            If aReturn(0) <> 0 Then
                VPConnector.DebugPrint("SEQUELconnect_GetFieldList AFTER CallPgm aReturn(0)<>0 - EXIT SUB!!!!!", True)
                Exit Sub

            End If

            ' The first three characters of the EBCDIC reply hold the total entry count.
            sRtn = ConvertEBCDICarray(aDataParm, 0, 3)

            iFields(iSlice) = CShort(sRtn)
            sColDelimiter(iSlice) = Right(sRequest, 1)
            iCurrQuery(iSlice) = EventTarget
        End If

        sDQKey = "FLDLST    FLDL" & mySliceID

        ' A count of 999 is treated as 2048 entries.
        If iFields(iSlice) = 999 Then
            iReadQty = 2048
            iFields(iSlice) = 2048
        Else
            iReadQty = iFields(iSlice)
        End If

        ' The arrays are indexed by the remaining count, so entries fill from the top down; they
        ' are rebuilt on each call and are not kept between pages.
        ReDim sSchema(iReadQty + 1)
        ReDim sTable(iReadQty + 1)
        ReDim sColumn(iReadQty + 1)
        ReDim sTyp(iReadQty + 1)
        ReDim sLen(iReadQty + 1)
        ReDim sDec(iReadQty + 1)
        ReDim sHdg(iReadQty + 1)

        Try
            ' Reads replies until the count runs out or 100 entries have been taken in this call;
            ' for example, with 250 left it stops once iReadQty falls to 150. The limit is checked
            ' only between replies, so every row of a reply already read is processed.
            Do While (iReadQty > 0) And (iFields(iSlice) - 100) < iReadQty


                sRtn = vbNullString
                DQSndRcv("R", sDQKey, sRtn, False)
                If String.IsNullOrEmpty(sRtn) Then Exit Do

                iLen = CShort(Len(RTrim(sRtn)))
                i = 1

                ' Rows are tab-separated and end with a carriage return; for example, LIB1, tab,
                ' ORDERS, tab, ORDNO, CR gives schema LIB1, table ORDERS and column ORDNO.
                Do While i < iLen

                    Dim iNext As Short
                    iNext = InStr(i, sRtn, vbTab) - i
                    sSchema(iReadQty) = Mid(sRtn, i, iNext)
                    i = iNext + i + 1

                    iNext = InStr(i, sRtn, vbTab) - i
                    sTable(iReadQty) = Mid(sRtn, i, iNext)
                    i = iNext + i + 1

                    If sColDelimiter(iSlice) <> ("Y") Then
                        iNext = InStr(i, sRtn, vbCr)

                        If iNext > 0 Then
                            iNext = iNext - i
                            sColumn(iReadQty) = Mid(sRtn, i, iNext)
                            i = iNext + i + 1
                        Else
                            ' Without a closing carriage return the column is left empty and the
                            ' rest of the reply is skipped.
                            sColumn(iReadQty) = Nothing
                            i = iLen
                        End If
                    Else

                        iNext = InStr(i, sRtn, vbTab) - i

                        sColumn(iReadQty) = Mid(sRtn, i, iNext)
                        i = iNext + i + 1

                        iNext = InStr(i, sRtn, vbTab) - i
                        sTyp(iReadQty) = Mid(sRtn, i, iNext)
                        i = iNext + i + 1

                        iNext = InStr(i, sRtn, vbTab) - i
                        sLen(iReadQty) = Mid(sRtn, i, iNext)
                        i = iNext + i + 1

                        iNext = InStr(i, sRtn, vbTab) - i
                        sDec(iReadQty) = Mid(sRtn, i, iNext)
                        i = iNext + i + 1

                        iNext = InStr(i, sRtn, vbCr) - i
                        sHdg(iReadQty) = Mid(sRtn, i, iNext)
                        i = iNext + i + 1

                    End If

                    Try
                        ' Batch mode collects entries through addFileField; otherwise each entry
                        ' is raised as an event with the same eight values.
                        If (inBatch) Then
                            addFileField(sSchema(iReadQty), sTable(iReadQty), sColumn(iReadQty), sTyp(iReadQty), sLen(iReadQty), sDec(iReadQty), sHdg(iReadQty), EventTarget)

                        Else
                            RaiseEvent_(GotFileFieldEvent, New System.Object() {sSchema(iReadQty), sTable(iReadQty), sColumn(iReadQty), sTyp(iReadQty), sLen(iReadQty), sDec(iReadQty), sHdg(iReadQty), EventTarget})

                        End If
                    Catch ex As Exception
                        VPConnector.DebugPrint($"SEQUELconnection_GetFieldList error0: {ex.Message}", True)

                    End Try


                    ' Each row uses up one from the count, which serves as both the array index
                    ' and the number still to read.
                    iReadQty = iReadQty - 1

                Loop
            Loop


        Catch ex As Exception
            VPConnector.DebugPrint("GetFieldList - error " & ex.Message, True)
        End Try

        ' An exhausted count or empty reply resets the slot count and sends an all-empty entry as
        ' the end marker. The slot is then released for another target.
        If iReadQty = 0 Or lenb(sRtn) = 0 Then
            iFields(iSlice) = 0
            iCurrQuery(iSlice) = 0
            Try

                If (inBatch) Then
                    addFileField("", "", "", "", "", "", "", EventTarget)
                Else
                    RaiseEvent_(GotFileFieldEvent, New System.Object() {"", "", "", "", "", "", "", EventTarget})

                End If
            Catch ex As Exception
                VPConnector.DebugPrint($"SEQUELconnection_GetFieldList error1: {ex.Message}", True)

            End Try
        Else
            ' When entries remain, the count is saved for the next "C" call and a "...More" entry
            ' signals another page; the slot stays owned by EventTarget.
            iFields(iSlice) = iReadQty
            Try
                If (inBatch) Then
                    addFileField("...More", "", "", "", "", "", "", EventTarget)

                Else
                    RaiseEvent_(GotFileFieldEvent, New System.Object() {"...More", "", "", "", "", "", "", EventTarget})
                End If
            Catch ex As Exception
                VPConnector.DebugPrint($"SEQUELconnection_GetFieldList error2: {ex.Message}", True)

            End Try

        End If
        VPConnector.DebugPrint("SEQUELconnection_GetFieldList complete ", True)

    End Sub

#End Region ' Functions


End Class
