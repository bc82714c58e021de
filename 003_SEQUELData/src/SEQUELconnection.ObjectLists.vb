' Asks the host for catalog-style lists (objects, libraries, file formats, members, IFS entries,
' schemas and tables) and passes each parsed entry to listeners through events. Each routine puts
' a 10-character command ahead of the request, converts it to EBCDIC in the class-level aDataParm
' buffer and calls the host program. It then checks aReturn and drains the reply from a data queue
' under a key kept in the class-level sDQKey. Replies are parsed from fixed-width or
' length-prefixed fields. A completed list ends with a blank or empty entry so listeners can tell
' it is finished.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports SEQUELParserInterop
Imports Microsoft.VisualBasic
Imports System

Imports SEQUEL.Common.Utilities

Partial Public Class SEQUELconnection
	Inherits System.MarshalByRefObject

	''' <summary>
	''' Requests object, library, file-format or member lists and parses fixed-width binary reply
	''' records, bPad bytes each, from one or more data-queue batches.
	''' </summary>
	Private Sub GetObjectList(ByRef threadParms As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = Nothing)

        'NOTE: OBJLIST/OBJLISTEXT and the versions of MBRLIST and NAMLIST need the variable length fields padded 
        'to the maximum length (128 character description and added 8 for file member list) as THIS version - unlike 
        'the ACTUAL RPG OBJLIST, MBRLIST and IFSLIST - DO NOT USE VARIABLE LENGTH RESPONSE FIELDS TO MINIMIZE THEIR ...
        'DQREAD STRING LENGTH AND CAUSE THE DQ LENGTH TO FLUCTUATE EACH TIME BASED ON THE VARIABLE LENGTH 'DQ RESPONSES
        '
        'As in Previous attempt, this WON'T work with any sort of SEQUEL global DQRead buffer as the variable length data
        'in DQRead will be confused here as well if the global is shared.  
        'The only way to work around this is to use our own buffer and DQ key here. 
        'So most of the logic on this can remain the same... unless this gets even more confusing.
        Dim aDQreply(DQDataLength) As Byte
        ' Byte count from the last data-queue read; zero ends the drain loop.
        Dim bLength As Integer
        ' Width of one reply record and the step between records within a batch.
        Dim bPad As Integer
        Dim bNumItem As Short
        Dim sResponse As String
        Dim sFile As String
        Dim sLibrary As String
        Dim sType As String
        Dim sExtAttr As String
        Dim sText As String
        Dim CatRec As String
        Dim iLength As Short
        Dim i As Short
        Dim vNumItem As Object
        Dim dStart As Date

        ' Record widths: extended objects are 4×10 + 128 = 168, standard objects 40 + 50 = 90,
        ' bare names 10. Short keys are blank-padded so the command fills exactly 10 characters
        ' ahead of the request.
        Select Case threadParms.AsyncFunction
            Case AsyncFunctionsEnum.GetAS400objectsA
                If UseExtendedText Then
                    bPad = 168
                    sDQKey = "OBJLISTEXT"
                    sResponse = "OBJLISTEXT" & sRequest
                Else
                    bPad = 90
                    sDQKey = "OBJLIST"
                    sResponse = "OBJLIST   " & sRequest
                End If
            Case AsyncFunctionsEnum.GetLibrariesA
                bPad = 10
                sDQKey = "NAMLIST"
                sResponse = "NAMLIST   " & sRequest
            Case AsyncFunctionsEnum.GetFileFormatsA '16 Mar 03
                bPad = 10
                sDQKey = "NAMLIST"
                sResponse = "NAMLIST   " & sRequest
            Case AsyncFunctionsEnum.GetFileMembersA
                bPad = 90
                sDQKey = "MBRLIST"
                sResponse = "MBRLIST   " & sRequest
        End Select

        ' The request goes into aDataParm at offset 0; after the call the same buffer may hold the
        ' reply itself.
        Call ConvertToEBCDICBytes(sResponse, aDataParm, 0)
        dStart = Now
		' Only a first return byte of "@" lets the routine continue; any other value leaves
		' without raising any event, not even the end marker.
		Call CallPgm("Missing")

        ' 12 July 2002: If a failed Security listing, abort.
        If aReturn(0) <> Asc("@") Then Exit Sub

        ' Low-Level Secure PC
        CatRec = ConvertEBCDICarray(aDataParm, 0, 4)
        ' A numeric first four characters means the reply came back in aDataParm itself: 256 bytes
        ' are copied as a single batch and bLength stays 0, so the loop below runs once and never
        ' reads the queue.
        If IsNumeric(CatRec) Then
            VPConnector.CopyMemory(aDQreply(0), aDataParm(0), 256)
        Else
            ' Otherwise the first batch is read from the queue; a zero bLength means nothing
            ' arrived and parsing is skipped.
            Call DQSndRcvBin("R", sDQKey, aDQreply, bLength, False)
        End If

        If IsNumeric(CatRec) Or bLength <> 0 Then
            dStart = Now
            Do
                iLength = 4
                ' Each batch starts with a four-character item count, and records follow from
                ' offset 4.
                bNumItem = ConvertEBCDICarray(aDQreply, 0, 4)
                vNumItem = bNumItem
                With threadParms
                    For i = 1 To vNumItem
                        ' Ends the batch when the next record would run past the buffer, so a
                        ' count larger than the bytes present cannot index out of range.
                        If CInt(iLength) + bPad > aDQreply.Length Then Exit For
                        Select Case .AsyncFunction
                            Case AsyncFunctionsEnum.GetLibrariesA
                                sResponse = RTrim(ConvertEBCDICarray(aDQreply, iLength, bPad))
                                ' 3 Sep 01 - VB5 LenB() Reads Array Size - Now Passes Variable
                                If lenb(sResponse) > 0 Then
                                    Try
                                        modCommon.RaiseEvent_(GotLibraryEvent, New Object() {sResponse, EventTarget})
                                    Catch
                                    End Try
                                End If
                            ' Example with standard text: the third record starts at 4 + 2×90 =
                            ' 184, with library 184–193, object 194–203, type 204–213, attribute
                            ' 214–223 and text 224–273.
                            Case AsyncFunctionsEnum.GetAS400objectsA
                                sLibrary = RTrim(ConvertEBCDICarray(aDQreply, iLength, 10))
                                sFile = RTrim(ConvertEBCDICarray(aDQreply, iLength + 10, 10))
                                sType = RTrim(ConvertEBCDICarray(aDQreply, iLength + 20, 10))
                                sExtAttr = RTrim(ConvertEBCDICarray(aDQreply, iLength + 30, 10))
                                If UseExtendedText Then
                                    sText = RTrim(ConvertEBCDICarray(aDQreply, iLength + 40, 128))
                                Else
                                    sText = RTrim(ConvertEBCDICarray(aDQreply, iLength + 40, 50))
                                End If
                                Try
                                    modCommon.RaiseEvent_(GotAS400objectEvent, New Object() {sFile, sLibrary, sType, sExtAttr, sText, EventTarget})
                                Catch
                                End Try
                            ' The library and file come from request positions 1–10 and 11–20;
                            ' only the member name (first 10 bytes) and the text (offset 40) come
                            ' from the record.
                            Case AsyncFunctionsEnum.GetFileMembersA
                                sLibrary = RTrim(Mid(sRequest, 1, 10))
                                sFile = RTrim(Mid(sRequest, 11, 10))
                                sType = RTrim(ConvertEBCDICarray(aDQreply, iLength, 10))
                                sText = RTrim(ConvertEBCDICarray(aDQreply, iLength + 40, 50))
                                Try
                                    modCommon.RaiseEvent_(GotFileMemberEvent, New Object() {sLibrary, sFile, sType, sText, EventTarget})
                                Catch
                                End Try
                            Case AsyncFunctionsEnum.GetFileFormatsA
                                sFile = RTrim(ConvertEBCDICarray(aDQreply, iLength, bPad))
                                Try
                                    modCommon.RaiseEvent_(GotFileFormatEvent, New Object() {sFile, EventTarget})
                                Catch
                                End Try
                            Case Else 'Do Nothing Yet
                        End Select
                        ' iLength is a Short, so offsets grow by bPad from 4 within each batch and
                        ' reset to 4 for the next.
                        iLength = iLength + bPad
                    Next i
                End With

                ' Low-Level Secure PC
                If bLength > 0 Then Call DQSndRcvBin("R", sDQKey, aDQreply, bLength, False)
            Loop Until bLength = 0
        End If

		' It's possible for an exception to be thrown if no records are returned
		' NOTE: Specific parameters below are used to match programmer's defaults.

		With threadParms
			' After the last batch, an entry with empty strings marks the end of the list; these
			' calls take the target from threadParms rather than the EventTarget argument.
			Select Case .AsyncFunction
				Case AsyncFunctionsEnum.GetLibrariesA
					Try
						modCommon.RaiseEvent_(GotLibraryEvent, New Object() {"", threadParms.EventTarget})
					Catch
					End Try
				Case AsyncFunctionsEnum.GetAS400objectsA
					Try
						modCommon.RaiseEvent_(GotAS400objectEvent, New Object() {"", "", "", "", "", threadParms.EventTarget})
					Catch
					End Try
				Case AsyncFunctionsEnum.GetFileMembersA
					Try
						modCommon.RaiseEvent_(GotFileMemberEvent, New Object() {"", "", "", "", .EventTarget})
					Catch
					End Try
				Case AsyncFunctionsEnum.GetFileFormatsA '16 Mar 03
					Try
						modCommon.RaiseEvent_(GotFileFormatEvent, New Object() {"", .EventTarget})
					Catch
					End Try
				Case Else 'Do Nothing Yet
			End Select
		End With

	End Sub
	
	''' <summary>
	''' Requests an IFS listing, joins all text replies into one string and splits it into
	''' length-prefixed records.
	''' </summary>
	Private Sub GetIFSItemList(ByRef aTimer As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = Nothing)

		Dim sResponse As String
		Dim i As Integer
		Dim iLength As Short
		Dim sQOType As String
		Dim sFile As String
		Dim sLibrary As String
		Dim sType As String
		Dim sSize As String
		Dim vSize As Integer
		Dim CatRec As String

		sDQKey = "IFSLIST"

		sResponse = "IFSLIST   " & sRequest

		ConvertToEBCDICBytes(sResponse, aDataParm, 0)

		Call CallPgm("Missing")
		' This check treats a zero first return byte as success, unlike the "@" test in
		' GetObjectList.
		If aReturn(0) <> 0 Then Exit Sub ' Failed Security Listing as of 13 June 2001

		' Replies are concatenated until an empty read, because a record may be split across two
		' queue reads.
		Call DQSndRcv("R", sDQKey, sFile, False)
		sResponse = vbNullString
		Do
			sResponse = sResponse & sFile
			Call DQSndRcv("R", sDQKey, sFile, False)
		Loop Until lenb(sFile) = 0

		i = 1
		' Record layout is an 11-character numeric size, an 11-character type, a 17-character size
		' text, a 4-digit name length, then the name. For example, a 4-character name takes 11 +
		' 11 + 17 + 4 + 4 = 47 characters.
		Do While i < Len(sResponse)
			vSize = CInt(Mid(sResponse, i, 11))
			i = i + 11

			sType = Mid(sResponse, i, 11)
			i = i + 11

			sSize = Mid(sResponse, i, 17)
			i = i + 17

			iLength = CShort(Mid(sResponse, i, 4))
			i = i + 4

			sFile = Mid(sResponse, i, iLength)
			i = i + iLength

			Try
				modCommon.RaiseEvent_(GotIFSItemEvent, New Object() {sFile, sType, vSize, sSize, EventTarget})
			Catch
			End Try
		Loop
		Try
			' An end marker of single spaces and size 0 is always raised once the loop finishes,
			' even when no records were parsed.
			modCommon.RaiseEvent_(GotIFSItemEvent, New Object() {" ", " ", 0, " ", EventTarget})
		Catch
		End Try

	End Sub

    ''' <summary>
    ''' Requests the schema (library) list for the database named in the request, showing progress
    ''' unless mvarHideProgress is set, and returns it either as one array or as one event per name.
    ''' </summary>
    Private Sub GetSchemaList(ByRef aTimer As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = Nothing, Optional ByVal inBatch As Boolean = False)

        Dim sResponse As String
        Dim i As Integer
        Dim iLength As Short
        Dim sFile As String
        Dim sLibrary As String
        Dim sType As String
        Dim CatRec As String
        Dim sLibraries() As String
        Dim listCounter As Integer

        ' Retrieving Library List
        Try
            If mvarHideProgress = False Then
                ' Request positions 22–39 hold the database name, which DatabaseInfo uses for the
                ' schema term here and for case sensitivity below.
                VPConnector.Connections.Progress.Show("Retrieving " & DatabaseInfo(Mid(sRequest, 22, 18), DBinfoEnum.DB_schemaTerm) & " list for: " & Trim(Mid(sRequest, 22, 18)), "ViewPoint")
            End If
        Catch ex As System.Exception
        End Try

        ' Don't uppercase file on IBM i
        If Not DatabaseInfo(Mid(sRequest, 22, 18), DBinfoEnum.DB_caseMatters) Then sRequest = Ucase400(sRequest)

        ' The GETCATALOG command is built after any uppercasing, so the host receives the
        ' converted request.
        sResponse = "GETCATALOG" & sRequest

        ConvertToEBCDICBytes(sResponse, aDataParm, 0)

        Call CallPgm("Missing")
		' On failure the progress window is hidden and no events are raised; mvarHideProgress is
		' left as it was.
		If aReturn(0) <> 0 Then
			Try
				If mvarHideProgress = False Then VPConnector.Connections.Progress.Hide()
			Catch ex As Exception
			End Try
			Exit Sub ' Failed Security as of 13 June 2001
		End If

        ' The queue key is the first 10 characters of the database name followed by "SCHEMA".
        sDQKey = Mid(sRequest, 22, 10) & "SCHEMA" ' Library Name + "SCHEMA"

        Call DQSndRcv("R", sDQKey, sFile, False)
        sResponse = vbNullString
        Do
            sResponse = sResponse & sFile
            Call DQSndRcv("R", sDQKey, sFile, False)
        Loop Until lenb(sFile) = 0

        Try
            If mvarHideProgress = False Then
                VPConnector.Connections.Progress.Hide()
            End If
        Catch ex As Exception
        End Try

        ' Starts with 10,000 slots; the array grows only if more names arrive.
        ReDim sLibraries(9999)

        listCounter = 0

        i = 1
        Do While i < Len(sResponse)
            ' Each entry is a three-digit length followed by the name, so "004QGPL" yields QGPL
            ' and advances i by 7.
            iLength = CShort(Mid(sResponse, i, 3))
            sLibrary = Mid(sResponse, i + 3, iLength)
            i = i + iLength + 3
            ' Growth triggers while listCounter is still below the new bound, so a slot always
            ' remains for the empty terminator written after the loop; for example, reaching index
            ' 9999 resizes to 0–19999.
            If listCounter >= UBound(sLibraries) Then ReDim Preserve sLibraries(listCounter * 2 + 1)
            sLibraries(listCounter) = sLibrary
            listCounter += 1
        Loop

        sLibraries(listCounter) = ""

        ' Trims the array to listCounter + 1 elements: the names plus the trailing empty string.
        ReDim Preserve sLibraries(listCounter)

        ' In batch mode, listeners get the whole array at once, trailing empty string included,
        ' and no per-name or end events.
        If inBatch Then
            modCommon.RaiseEvent_(GotLibrariesEvent, New Object() {sLibraries, aTimer.EventTarget})
        Else

            For i = 0 To listCounter
                ' Stops at the first empty name, which is the terminator unless the host sent a
                ' zero-length name.
                If sLibraries(i) = "" Then Exit For

                Try
                    modCommon.RaiseEvent_(GotLibraryEvent, New Object() {sLibraries(i), EventTarget})
                Catch ex As Exception
                End Try
            Next

            Try
                ' The empty name signals the end of the per-name events.
                modCommon.RaiseEvent_(GotLibraryEvent, New Object() {"", aTimer.EventTarget})
            Catch
            End Try
        End If

        ' Only the successful path clears the hide flag, so the next call shows progress again.
        mvarHideProgress = False

    End Sub
	
	''' <summary>
	''' Requests the table list for a schema and parses each length-prefixed record into table,
	''' schema, type and alias fields, kept in four parallel arrays.
	''' </summary>
	Private Sub GetTableList(ByRef aTimer As ThreadParms, ByRef sRequest As String, Optional ByRef EventTarget As Integer = Nothing, Optional ByVal inBatch As Boolean = False)

		Dim i As Integer
		Dim iLength As Short
		Dim sTableArray(9999) As String
		Dim sAliasArray(9999) As String
		Dim sSchemaArray(9999) As String
		Dim sTypeArray(9999) As String
        Dim sResponse As String
        Dim sFile As String
        Dim sLibrary As String
        Dim sType As String
        Dim sExtAttr As String
        Dim sText As String
        Dim CatRec As String
        Dim iCount As Integer

		Call VPConnector.Connections.Progress.Show("Retrieving Table List", "ViewPoint")

		' Don't uppercase file on IBM i
		If Not DatabaseInfo(Mid(sRequest, 22, 18), DBinfoEnum.DB_caseMatters) Then sRequest = Ucase400(sRequest)

		' Pads or truncates the request to exactly 246 characters before sending.
		sRequest = Left(sRequest & Space(246), 246)


        sResponse = "GETCATALOG" & sRequest
		ConvertToEBCDICBytes(sResponse, aDataParm, 0)

		Call CallPgm("Missing")

		If aReturn(0) <> 0 Then Call VPConnector.Connections.Progress.Hide() : Exit Sub ' Failed Security as of 13 June 2001

		' The queue key is the first 10 characters at position 22 followed by "TABLE ".
		sDQKey = Mid(sRequest, 22, 10) & "TABLE " ' Library Name

		Call DQSndRcv("R", sDQKey, sFile, False)
		sResponse = vbNullString

		Do
			sResponse = sResponse & sFile
			Call DQSndRcv("R", sDQKey, sFile, False)
		Loop Until lenb(sFile) = 0

		sType = "*FILE"
		Dim tableName As String
		Dim pattern As String
		
		' Positions 40–103 hold the requested table name, which decides how each record is read.
		tableName = RTrim(Mid(sRequest, 40, 64))
		i = 1
		Do While i < Len(sResponse)
			
			' Read the file object:
			iLength = CShort(Mid(sResponse, i, 3))
			Dim record As String
			
			record = Mid(sResponse, i + 3, iLength)
			i = i + iLength + 3

			' All four parallel arrays grow together so they keep the same index range.
			If iCount >= UBound(sTableArray) Then
				ReDim Preserve sTableArray(iCount * 2 + 1)
				ReDim Preserve sSchemaArray(iCount * 2 + 1)
				ReDim Preserve sAliasArray(iCount * 2 + 1)
				ReDim Preserve sTypeArray(iCount * 2 + 1)
			End If
			
			' Parse the file information from the record.
			Dim tablePosition As Short

			iLength = CShort(Mid(record, 1, 3))
			' Example for a request of "%": record "006ORDERS005SALES005TABLE008Customer" gives
			' table ORDERS, then position 10 gives schema SALES, position 18 gives type TABLE and
			' position 26 gives alias Customer.
			If tableName = "" Or tableName = "%" Or iLength = 0 Then ' Expand to either * or blank if we can't tell
				If iLength > 0 Then
					sTableArray(iCount) = Mid(record, 4, iLength) ' We could have stuck the supplied name in record.
				Else
					sTableArray(iCount) = tableName
				End If
				tablePosition = 4 + iLength
			Else
				' With a specific table name, the record has no name field: parsing restarts at
				' position 1 as the schema, and the requested name is reported.
				sTableArray(iCount) = tableName
				tablePosition = 1
			End If
			
			iLength = CShort(Mid(record, tablePosition, 3))
			sSchemaArray(iCount) = Mid(record, tablePosition + 3, iLength)
			
			tablePosition = CShort(tablePosition + 3 + iLength)
			iLength = CShort(Mid(record, tablePosition, 3))
			sTypeArray(iCount) = Mid(record, tablePosition + 3, iLength)
			' Only the value "TABLE" is changed to mixed case; other types are passed on as
			' received.
			If sTypeArray(iCount) = "TABLE" Then
				sTypeArray(iCount) = "Table"
			End If
			
			tablePosition = CShort(tablePosition + 3 + iLength)
			iLength = CShort(Mid(record, tablePosition, 3))
			sAliasArray(iCount) = RTrim(Mid(record, tablePosition + 3, iLength))
			
			iCount = iCount + 1
		Loop
		
		' A blank row at iCount becomes the last event raised and marks the end of the list.
		sTableArray(iCount) = ""
		sSchemaArray(iCount) = ""
		sAliasArray(iCount) = ""
		sTypeArray(iCount) = ""
		
		ReDim Preserve sTableArray(iCount)
		ReDim Preserve sSchemaArray(iCount)
		ReDim Preserve sAliasArray(iCount)
		ReDim Preserve sTypeArray(iCount)
		
		For i = 0 To iCount
			' Send the pieces of the mess we parse back to the client.
			Try
				' Arguments follow GotAS400objectEvent's order from GetObjectList: table as file,
				' schema as library, "*FILE" as type, table type as extended attribute and alias
				' as text.
				modCommon.RaiseEvent_(GotAS400objectEvent, New Object() {sTableArray(i), sSchemaArray(i), sType, sTypeArray(i), sAliasArray(i), EventTarget})
			Catch
			End Try
		Next
		
		' Progress is hidden here on success; the failure path hides it before exiting.
		Call VPConnector.Connections.Progress.Hide()

    End Sub

End Class
