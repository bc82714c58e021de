' Shows a spooled report in the vspSpool preview control, fetching its lines from a SEQUELobject
' in batches rather than all at once. DisplaySpoolFile (called directly, or from
' InnerRequestComplete on a Normal return) calls getSomeRecords, which fills strReport and a temp
' file. SetupPreviewControl then picks orientation, font size and margins, and LoadPreview lays
' out the pages. When the user moves past the loaded pages, getSomeRecords fetches the next batch
' and AppendPreview adds only that batch, using the second control vspAppend and a temp document.
' Shared state (strReport, batchStart, tempFileName, PageCount, FormLength, AllPagesRetrieved and
' the galrinor* margins) links these steps, and loadform must run before DisplaySpoolFile so
' maxPages and the definition file name are set. Window, zoom, font and margin settings are
' written to a .galrinor profile file by CreateGALRINOR and read back by GALRINORFileLoad.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data
Partial Public Class frmSplFile
    Inherits System.Windows.Forms.Form
    Public sequelDashboard As SequelDashboard
    ''' <summary>
    ''' Backing value of BorderShown. It starts True and is set False only when a loaded definition
    ''' has ShowBorder=N; CreateGALRINOR writes it back out as Y or N.
    ''' </summary>
    Private mvarBorderShown As Boolean = True
    ''' <summary>
    ''' Raw window location string that WindowLoad reads from the definition file's Location key and
    ''' passes on to SetWindowLoc or the dashboard.
    ''' </summary>
    Private loc As String = ""
	Public isLoaded As Boolean
	''' <summary>
	''' jobid, spoolf and spoolnbr are cut out of SpoolFile by DisplaySpoolFile; FormClosed uses
	''' them to build the DLTSPLF command when "Delete Spool File on Exit" is checked.
	''' </summary>
	Public jobid As String = ""
	Public spoolf As String = ""
	Public spoolnbr As String = ""
	''' <summary>
	''' DisplaySpoolFile passes True to PrintDoc only when this equals "PrintWithDlg".
	''' </summary>
	Public sPrinterPrompt As String = ""
	''' <summary>
	''' When True, DisplaySpoolFile fetches every page in one call (GetAll), prints if a printer is
	''' installed, and closes the window without showing it.
	''' </summary>
	Public PrintThisReport As Boolean
	Public SaveThisReport As Boolean
	''' <summary>
	''' The report source. GetRecord feeds getSomeRecords, and its RequestComplete event starts
	''' display; FormClosed sets it to Nothing, which also ends a retrieval loop still running.
	''' </summary>
	Public WithEvents tmpViewObj As SEQUELobject
	''' <summary>
	''' Report lines in retrieval order, starting at index 1. An element that is exactly a form feed
	''' marks a page break; every other element is one printed line.
	''' </summary>
	Private strReport() As String
	''' <summary>
	''' True once getSomeRecords has reached the end of the records; it decides whether
	''' CheckForAllPages prompts and which status text is shown.
	''' </summary>
	Public AllPagesRetrieved As Boolean
	''' <summary>
	''' Spooled-file identifier passed to GetRecord, in the layout described on DisplaySpoolFile.
	''' </summary>
	Private SpoolFile As String = ""
	''' <summary>
	''' Page limit per getSomeRecords batch, filled from getMaxRptPages in loadform. If loadform has
	''' not run it is 0, and each batch then stops at the first page end.
	''' </summary>
	Private maxPages As Short
	Private FormClosed_Renamed As Boolean

    ''' <summary>
    ''' Kind of spool output shown; emailSpoolFile uses it to pick the sent file name and message.
    ''' </summary>
    Public Enum enumSpoolType
        sqlReport
        sqlObjectDef
        sqlDSPSPLF
    End Enum
    ''' <summary>
    ''' Read-only alias for tmpViewObj, used by CreateGALRINOR for the repository file name.
    ''' </summary>
    ReadOnly Property ascobject() As SEQUELobject
        Get
            Return Me.tmpViewObj
        End Get
    End Property
    ''' <summary>
    ''' Adds only the latest batch to the preview. It lays out strReport from batchStart onward in
    ''' vspAppend with vspSpool's page settings, saves that document to a temp file, and loads it
    ''' onto the end of vspSpool, so earlier pages are not rebuilt. Any failure jumps to
    ''' ErrorHandler, which names the step recorded in ErrStr.
    ''' </summary>
    Private Sub AppendPreview()
        On Error GoTo ErrorHandler
        Dim mtmpID As Integer
        Dim intIndex As Short
        Dim startPage As Short

        Dim tmpFName As String = ""
        ' Updated before each risky step so the error message can say what was being done when it
        ' failed.
        Dim ErrStr As String = ""

        ' Without a source object there is nothing to append; GettingPages is left unchanged on
        ' this path.
        If tmpViewObj Is Nothing Then Exit Sub

        modViewPoint.CursorWait()

        'Clear the Append printer control
        ErrStr = "clearing the Append printer control"
        vspAppend.Clear()


        ' The temp file lives only for this call: it is written by SaveDoc, read back by LoadDoc
        ' and deleted straight after.
        tmpFName = CreateTempFile("spl")

        'Which page should we start Appending at?
        startPage = vspSpool.PageCount + 1

        With vspAppend

            'Specify Append printer control details
            ErrStr = "specifying Append printer control details"
            ' Copying vspSpool's geometry and font makes the appended pages match the ones already
            ' shown; otherwise the merged document would mix page layouts.
            .Orientation = vspSpool.Orientation
            .PaperSize = vspSpool.PaperSize
            .MarginLeft = vspSpool.MarginLeft
            .MarginRight = vspSpool.MarginRight
            .MarginTop = vspSpool.MarginTop
            .MarginBottom = vspSpool.MarginBottom

            ' The font is rebuilt from name, point size, bold and italic only, so strikeout and
            ' underline are not carried over to the appended pages.
            Dim tStyle As FontStyle
            tStyle = FontStyle.Regular
            If vspSpool.Font.Bold Then tStyle = FontStyle.Bold
            If vspSpool.Font.Italic Then tStyle = tStyle Or FontStyle.Italic
            .Font = New Font(vspSpool.Font.Name, vspSpool.Font.SizeInPoints, tStyle)
            .LineSpacing = vspSpool.LineSpacing
            .StartDoc()

            rtbSpool.Text = vbNullString

            ' batchStart is set by getSomeRecords to the first element of the newest batch. For
            ' example, after a first batch whose last element was index 500, the second batch
            ' starts at 501.
            For mtmpID = batchStart To UBound(strReport)

                'Do we have a NewPage Symbol?
                If strReport(mtmpID) = ControlChars.FormFeed Then
                    ' Counts page breaks in this batch only, so startPage + intIndex is the
                    ' absolute page number used in the progress text.
                    intIndex = intIndex + 1

                    'Update the status so the user knows the Append process is still working
                    If (startPage + intIndex) Mod 25 = 0 Then
                        ' PageCount is the total the source object reported, not the number of
                        ' pages loaded so far.
                        Dim st As String = "Processing Page " & (startPage + intIndex) & " of " & PageCount
                        UpdateStatus(st)
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    'Is so, create a NewPage in the vspAppend 
                    'printer control
                    .NewPage()
                Else
                    'There is NO NewPage symbol, so add the text to
                    'the printer control
                    .Paragraph = strReport(mtmpID)
                End If
            Next mtmpID

            ' EndDoc must close the document before SaveDoc can write it.
            .EndDoc()

            'Save the Append printer control to a temporary file
            ErrStr = "saving spool data to " & tmpFName
            .SaveDoc(tmpFName)
        End With

        'Add the temporary file to the Spool printer control
        ErrStr = "adding spool data from " & tmpFName & " to the Spool print control"
        ' The True argument adds the saved pages after those already in vspSpool, which is why
        ' startPage was taken as PageCount + 1.
        vspSpool.LoadDoc(tmpFName, True)

        'Delete the temporary file
        ErrStr = "deleting temporary file " & tmpFName
        DeleteFile(tmpFName)

        'Update the display - show the current page from the append
        updatePage()

        'Refresh the Spool printer control
        vspSpool.Refresh()

        'Update the status bar
        If AllPagesRetrieved Then
            ' Both status texts compare pages loaded with the reported total, for example "50 of
            ' 120 pages retrieved".
            UpdateStatus("Report completely loaded - " & PageCount & " pages")
        Else
            UpdateStatus("Not all pages retrieved - " & vspSpool.PageCount & _
                         " of " & PageCount & " pages retrieved")
        End If
        ' Re-enables the navigation, print and save items that getSomeRecords disabled through
        ' GettingPages.
        GettingPages = False
        Exit Sub
' Cleanup runs with Resume Next so a failing step here (such as deleting a temp file that was
' never created) does not stop the rest. GettingPages is cleared, the cursor is reset, and the
' message names the step held in ErrStr.
ErrorHandler:
        On Error Resume Next
        'Update the status bar
        UpdateStatus("Not all pages retrieved - " & vspSpool.PageCount & _
                     " of " & PageCount & " pages retrieved")
        GettingPages = False

        'delete the temporary file
        DeleteFile(tmpFName)
        CursorReset(True)

        'Display the error
        safeMsgBox("There was an unexpected problem while " & ErrStr & ".", MsgBoxStyle.Critical, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
    End Sub
    ''' <summary>
    ''' Returns True when every page is in the preview. Otherwise it asks the user, and on Yes
    ''' fetches the rest with getSomeRecords(True) and appends it. PageLast, GoToPage, SaveAs and
    ''' PrintSpl go ahead only on True.
    ''' </summary>
    Public Function CheckForAllPages() As Boolean
        If AllPagesRetrieved Then
            CheckForAllPages = True
            Exit Function
        End If

        Dim Resp As MsgBoxResult
        ' The prompt shows the pages still to fetch; for example, a reported total of 120 with 50
        ' loaded asks about 70.
        Resp = safeMsgBox("Not all pages have been retrieved. Retrieve remaining " & PageCount - vspSpool.PageCount & " pages?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, "Retrieve Report Results", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)


        ' Only Yes fetches. No and Cancel both return False and leave the preview as it is.
        If Not Resp = MsgBoxResult.No And Not Resp = MsgBoxResult.Cancel Then
            'Get total elapsed time to this point
            addToElapsedTime(True)

            CursorWait()
            getSomeRecords(True)
            ' Set before AppendPreview so its status line reports a complete load. GetAll ignores
            ' the page limit, so the rest of the report is read in this one call.
            AllPagesRetrieved = True
            CheckForAllPages = True
            AppendPreview()

            CursorReset(True)
            addToElapsedTime(False)
        Else
            CheckForAllPages = False
        End If
    End Function
    ''' <summary>
    ''' Opens frmASSend modally in spool-file mode with this window's spool identifier, object and
    ''' connection, after setting the message and output file name on the object according to
    ''' spoolType.
    ''' </summary>
    Public Sub emailSpoolFile()
        Dim tmpfrm As frmASSend
        tmpfrm = New frmASSend
        tmpfrm.formMode = frmASSend.emailModes.SpoolFile
        tmpfrm.splFile = SpoolFile
        tmpfrm.tmpViewObj = Me.tmpViewObj
        tmpfrm.ActiveConnection = tmpViewObj.SEQUELconnection
        ' Host reports are sent under the object's own name; DSPSPLF output and object definitions
        ' use fixed names, and an object definition also gets a message naming library/object.
        Select Case spoolType
            Case enumSpoolType.sqlDSPSPLF
                tmpViewObj.EmailMessage = ""
                tmpViewObj.ASoutFileName = "SPLFILE"
            Case enumSpoolType.sqlObjectDef
                tmpViewObj.EmailMessage = "Object definition for " & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName
                tmpViewObj.ASoutFileName = "OBJDEF"
            Case enumSpoolType.sqlReport
                tmpViewObj.EmailMessage = ""
                'the file sent is named after the report
                tmpViewObj.ASoutFileName = tmpViewObj.ObjectName
        End Select
        tmpfrm.ShowDialog(Me)
        tmpfrm = Nothing
    End Sub
	''' <summary>
	''' Reads records from tmpViewObj.GetRecord until they stop being text or page ends, or until
	''' maxPages pages have been read. Each text record goes to strReport and the temp file, and
	''' each page end becomes a form-feed entry in both. It returns True when the records ran out
	''' and False when it stopped at the limit; it leaves GettingPages True for LoadPreview or
	''' AppendPreview to clear.
	''' </summary>
	Private Function getSomeRecords(Optional ByVal GetAll As Boolean = False) As Boolean
		
		Dim I As Object
		Dim TotPages As Short
		Dim startPage As Short
		Dim tempFileNum As Short
		Dim recCount As Integer
        Dim tstats As String
		
		Try
			' Disables navigation, print and save for the duration of the fetch, because strReport
			' and the page count are changing.
			GettingPages = True
			
			' Pages already in the preview, added to TotPages so the progress text shows absolute
			' page numbers.
			startPage = vspSpool.PageCount
			' The default result is True; only the maxPages exit sets it to False.
			getSomeRecords = True
			
			TotPages = 1
			
			' The first record is read before the loop, and the next one at the bottom of each
			' pass, so the While test always checks a record not yet stored.
			I = tmpViewObj.GetRecord(SpoolFile)
			
			tempFileNum = FreeFile()
			
			' The first call, or any call after a failure cleared tempFileName, creates a fresh
			' temp file opened for Output and reads the page total and form length from the
			' object. Later calls open the same file for Append so it keeps the whole report.
			If Not getSomeRecordsDoneOnceFlag Or Len(tempFileName) = 0 Then
				tempFileName = modCommon.CreateTempFile("spl")
				getSomeRecordsDoneOnceFlag = True
                PageCount = tmpViewObj.ReportPageCount
				' Lines per form; SetupPreviewControl multiplies the line height by it to get a
				' page's text height.
				FormLength = tmpViewObj.ReportFormOverflow
				
				FileOpen(tempFileNum, tempFileName, OpenMode.Output)
			Else
				FileOpen(tempFileNum, tempFileName, OpenMode.Append)
				' The page end that closed the last batch is this batch's first page break.
				recCount = UBound(strReport)
				strReport(recCount) = ControlChars.FormFeed
				PrintLine(tempFileNum, ControlChars.FormFeed & "")
			End If
			' On the first call recCount is still 0, so the batch starts at element 1; on a later
			' call with UBound 500, element 500 becomes the page break and the batch starts at
			' 501.
			batchStart = recCount + 1
			
			
			' A record continues the loop if it is a string (a report line) or a non-string whose
			' numeric value is 6 (a page end). Anything else, such as an empty result, ends the
			' batch with a True result.
			While VarType(I) = VariantType.String Or RecordEOPVal(CStr(I)) = 6
				
                recCount = recCount + 1
                ' A later call goes on after the earlier batches, so strReport holds every
                ' retrieved line and batchStart marks this batch's first one. Element 0 is never
                ' filled.
                ReDim Preserve strReport(recCount)
               
				' A text line is stored in the array and also written to the temp file that
				' SavePreview reads later.
				If VarType(I) = VariantType.String Then
					strReport(recCount) = CStr(I)
                    PrintLine(tempFileNum, I)

				ElseIf RecordEOPVal(CStr(I)) = 6 Then
                   
					TotPages = TotPages + 1
					' TotPages starts at 1, so with maxPages = 50 the loop stops at the 50th
					' page-end record, after 50 pages. That page-end record is consumed here and
					' stored and written by the next call, which starts counting from 1 again.
					' GetAll ignores the limit.
					If Not GetAll And TotPages > maxPages Then
                        UpdateStatus("")
                        getSomeRecords = False
                        Exit While
                    End If
                    ' Progress shows every 25 pages; for example, startPage 0 and TotPages 25
                    ' gives "Retrieving Page 25 of 120".
                    If (startPage + TotPages) Mod 25 = 0 Then
                        tstats = "Retrieving Page " & (startPage + TotPages) & " of " & PageCount
                        UpdateStatus(tstats)
                        DebugPrint("frmSplFile_getSomeRecords: " & tstats)
                        Application.DoEvents()
                    End If
                    ' A page break is stored as a lone form-feed element and written as a line of
                    ' its own, which is how LoadPreview, AppendPreview and SavePreview recognise
                    ' it.
                    strReport(recCount) = ControlChars.FormFeed
					PrintLine(tempFileNum, ControlChars.FormFeed & "")
					' DoEvents keeps the window responsive during a long fetch, but it also lets
					' the form close mid-loop; the next check catches that.
					System.Windows.Forms.Application.DoEvents()
				End If
				' FormClosed sets tmpViewObj to Nothing, so this ends the loop once the window has
				' been closed during DoEvents.
				If tmpViewObj Is Nothing Then Exit Function
				
				
				I = tmpViewObj.GetRecord(SpoolFile)
                ' This message text only records ExitCode; the record itself is still a string and
                ' is stored as a report line.
                If I.ToString.StartsWith("No records selected by SQL specification") Then
                    ExitCode = ExitCodeEnum.NoRecords
                End If
			End While
            ' Closing the file flushes it so SavePreview can read it and the next batch can append
            ' to it.
            FileClose(tempFileNum)

        Catch ex As Exception

            ' On failure the temp file is deleted and its name cleared, so the next call starts a
            ' new file (see the Len test above). The result stays True.
            DebugPrint("frmSplFile_getSomeRecords err: " & ex.ToString)
            DeleteFile(tempFileName)
            tempFileName = ""
            ShowJobLogMessage("A problem was encountered and the report could not be displayed.", tmpViewObj.SEQUELconnection.SystemName, Nothing, Me)
        End Try
	End Function

	
	''' <summary>
	''' Gives the leading numeric value of a record as Val reads it; getSomeRecords treats 6 as a
	''' page end. For example, "6" gives 6 and "" or text gives 0, and any exception also yields 0.
	''' </summary>
	Private Function RecordEOPVal(ByVal sRec As String) As Integer
		Try	 'Find EOP char in Paragraph
			If VarType(sRec) = VariantType.String Then
				RecordEOPVal = Val(sRec)
			Else
				RecordEOPVal = 0
			End If
		Catch ex As Exception
			RecordEOPVal = 0
		End Try
		
	End Function
	
    ''' <summary>
    ''' While True, the setter disables Next, Last, Print (toolbar and menu) and Save As, so pages
    ''' cannot be printed, saved or skipped to while a batch is being read. Clearing it re-enables
    ''' them.
    ''' </summary>
    Private Property GettingPages() As Boolean
        Get
            Return mvar_GettingPages
        End Get
        Set(ByVal value As Boolean)
            miNext.Enabled = Not value
            miLast.Enabled = Not value
            miPrint.Enabled = Not value
            mnuSaveAs.Enabled = Not value
            mnuPrint.Enabled = Not value
            mvar_GettingPages = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds vspSpool from every element of strReport starting at 1, discarding what it held
    ''' before. It serves the first display and also any redisplay after a font or page-setup
    ''' change, which AppendPreview cannot do.
    ''' </summary>
    Private Sub LoadPreview()
        Dim intIndex As Integer

        CursorWait()

        ' Clear drops the existing pages; without it the rebuilt report would follow the old one.
        vspSpool.Clear()
        vspSpool.StartDoc()

        rtbSpool.Text = vbNullString

        With vspSpool
            Dim startPage As Short
            'Which page should we start Appending at?
            startPage = .PageCount + 1

            For intIndex = 1 To UBound(strReport)
                'Do we have a NewPage Symbol?
                If strReport(intIndex) = ControlChars.FormFeed Then
                    'Yep ... start a new page
                    .NewPage()
                    startPage = startPage + 1
                Else
                    'Nope ... add the text to the page
                    .Paragraph = strReport(intIndex)
                End If
            Next intIndex
            .EndDoc()

        End With


        CursorReset(False)

        If AllPagesRetrieved Then
            UpdateStatus(String.Format("Report completely loaded - {0} pages", PageCount))
        Else
            UpdateStatus(String.Format("Not all pages retrieved - {0} of {1} pages retrieved", vspSpool.PageCount, PageCount))
        End If

        ' Ends the retrieval state that getSomeRecords started and re-enables the menu items.
        GettingPages = False
    End Sub

    Private Sub PageClose()
        Close()
    End Sub

	Private Sub PageFirst()
		vspSpool.PreviewPage = 1
		updatePage()
	End Sub

	''' <summary>
	''' Jumps only when every page is loaded, which may mean asking the user to fetch the rest
	''' first.
	''' </summary>
	Private Sub PageLast()
		If CheckForAllPages() Then
			vspSpool.PreviewPage = vspSpool.PageCount
			updatePage()
		End If
	End Sub

	''' <summary>
	''' At the last loaded page, fetches the next batch (up to maxPages pages) and appends it before
	''' stepping forward. A True result from getSomeRecords means the records are exhausted, so
	''' AllPagesRetrieved is set.
	''' </summary>
	Private Sub PageNext()
        If vspSpool.PreviewPage = vspSpool.PageCount Then
            If AllPagesRetrieved Then Exit Sub
            'Get total elapsed time to this point
            addToElapsedTime(True)
            CursorWait()
            If getSomeRecords(False) Then AllPagesRetrieved = True
            AppendPreview()
            CursorReset(True)
            addToElapsedTime(False)
        End If

        ' The object may have become Nothing if the window was closed during the fetch's DoEvents.
        If tmpViewObj IsNot Nothing Then
			vspSpool.PreviewPage = vspSpool.PreviewPage + 1
			updatePage()
		End If
	End Sub
	
	''' <summary>
	''' Does nothing on page 1, so the preview page never drops below 1.
	''' </summary>
	Private Sub PagePrev()
		If vspSpool.PreviewPage <> 1 Then
			vspSpool.PreviewPage = vspSpool.PreviewPage - 1
			updatePage()
		End If
	End Sub
	
	''' <summary>
	''' Mode 0 means a percentage given by intZoom. Any other mode is cast to the control's
	''' zoom-mode setting; the toolbar passes 1 for thumbnail, 2 for two pages, 3 for whole page and
	''' 4 for page width.
	''' </summary>
	Private Sub PageZoom(ByVal intZoomMode As Short, ByVal intZoom As Short)
		If intZoomMode = 0 Then
			vspSpool.Zoom = intZoom
		Else
            vspSpool.ZoomMode = CType(intZoomMode, VSPrinter8Lib.ZoomModeSettings)
        End If

        updatePage()

    End Sub
	
	Private Sub PrintFromCommandLine()
		On Error GoTo ErrorHandler
		
ErrorHandler: 
		Exit Sub
	End Sub
	
	''' <summary>
	''' Prints only the pages currently in the preview; unlike PrintSpl it does not offer to
	''' retrieve the remaining pages first.
	''' </summary>
	Public Sub PrintNow()
		
        If PrinterIsInstalled(True) Then
            If vspSpool.PageCount > 0 Then
                vspSpool.PrintDoc()
            End If
        End If
    End Sub
	
	''' <summary>
	''' Writes the report to fname as plain text or RTF. It reads the temp file getSomeRecords
	''' wrote, not the preview, so the saved text matches the retrieved lines whatever font or
	''' layout the preview uses. Any error closes both files.
	''' </summary>
	Private Sub SavePreview(ByRef fname As String, ByRef fType As String)
		On Error GoTo ErrorHandler
		
		Dim strLine As String = ""
		Dim tmpWriteFile As Short
		Dim tmpReadFile As Short
		
		tmpWriteFile = FreeFile()
		FileOpen(tmpWriteFile, fname, OpenMode.Output)
		' FreeFile is called again only after the first FileOpen, so the two files get different
		' numbers.
		tmpReadFile = FreeFile()
		FileOpen(tmpReadFile, tempFileName, OpenMode.Input)

        Select Case fType
            Case "rtf"

                Dim tStyle As FontStyle
                tStyle = FontStyle.Regular
                If vspSpool.Font.Bold Then tStyle = FontStyle.Bold
                If vspSpool.Font.Italic Then tStyle = tStyle Or FontStyle.Italic
                rtbSpool.Font = New Font(vspSpool.Font.Name, vspSpool.Font.SizeInPoints, tStyle)

                rtbSpool.Text = vbNullString

                Dim tstr As String

                ' Uses the RichTextBox's RTF for empty text in the chosen font, with its last
                ' characters cut off, as the header of the output. The closing brace is written at
                ' the end, after the page text.
                tstr = "{" & Mid(rtbSpool.Rtf, 2, Len(rtbSpool.Rtf) - 9)

                ' A trailing backslash is dropped so it does not combine with the margin control
                ' words written next.
                If Strings.Right(tstr, 1) = "\" Then
                    tstr = Strings.Left(tstr, tstr.Length - 1)
                End If

                Print(tmpWriteFile, tstr)


                ' minMargV and minMargH hold the printer's unprintable margins; they are set only
                ' by SetupPreviewControl when a printer is installed, so otherwise 0 is written.
                PrintLine(tmpWriteFile, String.Format("\margt{0}\margb{1}\margl{2}\margr{3}", minMargV, minMargV, minMargH, minMargH))
                PrintLine(tmpWriteFile, String.Format("\paperw{0}\paperh{1}", vspSpool.PageWidth, vspSpool.PageHeight))
                If vspSpool.Orientation = VSPrinter8Lib.OrientationSettings.orLandscape Then
                    PrintLine(tmpWriteFile, "\landscape")
                End If

                While Not EOF(tmpReadFile)

                    strLine = LineInput(tmpReadFile)

                    ' A form-feed line becomes an RTF page break instead of text.
                    If strLine = ControlChars.FormFeed Then
                        Print(tmpWriteFile, "\page ")

                        rtbSpool.Text = vbNullString


                    Else
                        ' Backslashes are escaped before braces, so the backslashes added in front
                        ' of braces are not doubled. For example, a\{b} becomes a\\\{b\}.
                        strLine = Replace(strLine, "\", "\\", 1, -1, CompareMethod.Text) & ""
                        strLine = Replace(Replace(strLine, "{", "\{"), "}", "\}")

                        ' Each report line becomes one RTF paragraph with its trailing spaces
                        ' removed.
                        PrintLine(tmpWriteFile, String.Format("{0}\par", RTrim(strLine)))
                    End If
                End While

                PrintLine(tmpWriteFile, "}")

            ' Plain text drops the page-break lines, so pages run on with no separator.
            Case "txt"
                While Not EOF(tmpReadFile)

                    strLine = LineInput(tmpReadFile)

                    If Not strLine = ControlChars.FormFeed Then
                        PrintLine(tmpWriteFile, strLine)
                    End If

                End While


        End Select
        FileClose(tmpWriteFile)
        FileClose(tmpReadFile)

        Exit Sub
' On any error both files are closed; the output may hold only part of the report.
ErrorHandler:
        DebugPrint("frmSplFile_SavePreview: Error")
		FileClose(tmpWriteFile)
		FileClose(tmpReadFile)
		
	End Sub
	
    ''' <summary>
    ''' Printer unprintable margins in twips, set by SetupPreviewControl and used as RTF margins by
    ''' SavePreview.
    ''' </summary>
    Dim minMargV As Integer = 0

    Dim minMargH As Integer = 0

    Dim mvar_GettingPages As Boolean
    ''' <summary>
    ''' Total page count the source object reported on the first batch. It is the "of N" in status
    ''' and page labels and the upper bound in GoToPage.
    ''' </summary>
    Dim PageCount As Short
    ''' <summary>
    ''' Lines per form from the source object; SetupPreviewControl uses it to size the font.
    ''' </summary>
    Dim FormLength As Short
    ''' <summary>
    ''' Temp file holding every retrieved line; it is created by the first getSomeRecords call and
    ''' deleted when the form closes.
    ''' </summary>
    Dim tempFileName As String = ""
    Dim getSomeRecordsDoneOnceFlag As Boolean
    ''' <summary>
    ''' First strReport index of the newest batch, set by getSomeRecords and read by AppendPreview.
    ''' </summary>
    Dim batchStart As Integer
    ''' <summary>
    ''' Makes FormActivate run its setup only once, however often Shown fires.
    ''' </summary>
    Dim DoneOnceFlag As Boolean

    Dim spoolType As enumSpoolType

	''' <summary>
	''' True when the window is hosted in a dashboard, set by the caller or by WindowLoad; it
	''' changes how the window is shown, closed and how its menus behave.
	''' </summary>
	Public inDashboard As Boolean
    Public tmpDashboard As cDashboard
    Public saveVarsInGALRINOR As Boolean
	''' <summary>
	''' Definition file taken from tmpViewObj.VPTfile in loadform. When empty, FormActivate uses the
	''' user's saved preview settings instead of GALRINORFileLoad.
	''' </summary>
	Private galrinorFileName As String = ""
	''' <summary>
	''' Suffix of the "Data" section read from the definition file, so one file can hold several
	''' windows.
	''' </summary>
	Private VPTobjN As String = ""
	Private strFont As String = ""
	''' <summary>
	''' First letter of the saved Orientation key, upper-cased (L or P); it is stored here but not
	''' applied to the control.
	''' </summary>
	Private galrinorOrient As String = ""
    ''' <summary>
    ''' Saved margins in twips. A value of 0 tells SetupPreviewControl to use its computed margin
    ''' instead.
    ''' </summary>
    Private galrinorMargL, galrinorMargR, galrinorMargT, galrinorMargB As Single
    ''' <summary>
    ''' Orientation chosen by SetupPreviewControl; CreateGALRINOR saves an orientation only when the
    ''' control's differs from this.
    ''' </summary>
    Private autoOrientation As Short
    Private autoPaperSize As Short
	''' <summary>
	''' Working margins in twips; 720 is half an inch. SetupPreviewControl replaces them and never
	''' lets them go below 360.
	''' </summary>
	Private tmpMargV As Integer = 720
	Private tmpMargH As Integer = 720
    ''' <summary>
    ''' Read from the definition file's RefreshRate key.
    ''' </summary>
    Public autoRefreshRate As Integer
    Private objectRunTime_First As Single
	Private objectRunTime_Last As Single
	Public lastRefreshTime As Single
	Private objectRunTime_Elapsed As Single

    ''' <summary>
    ''' Fits the report to the page. It picks an orientation from the first line's width against one
    ''' form's height, takes the printer's unprintable area as minimum margins, scales the font so a
    ''' full line and a full form fit, then centres the text with computed margins unless saved
    ''' galrinor margins override them. It needs strReport(1) and FormLength, so it runs after
    ''' getSomeRecords. On Error Resume Next skips any step that fails.
    ''' </summary>
    Public Sub SetupPreviewControl(Optional ByRef AutoOrient As Boolean = False)
        Dim txtWidth, txtHeight As Integer
        Dim newFontSize As Single
        Dim printerInstalled As Boolean
        ' The ClassicPrint object's size properties are read only when a printer is installed.
        Dim classicPrinter As Object = CreateObject("SEQUEL_Printer.ClassicPrint")
        On Error Resume Next

        printerInstalled = PrinterIsInstalled(False)
        With vspSpool
            .LineSpacing = 100
            ' Width of the first report line and height of a whole form (line height times
            ' FormLength); for example, 180 twips times 66 lines gives 11880.
            txtWidth = CInt(.get_TextWidth(strReport(1)))
            txtHeight = CInt(.get_TextHeight(strReport(1)) * FormLength)
            ' A first line wider than a full form is high (line height times FormLength) selects
            ' landscape (1). Otherwise portrait (0) is chosen. The choice is kept in
            ' autoOrientation even when AutoOrient is False, because CreateGALRINOR compares against
            ' it.
            If txtWidth > txtHeight Then
                autoOrientation = 1
            Else
                autoOrientation = 0
            End If
            If AutoOrient Then
                .Orientation = CType(autoOrientation, VSPrinter8Lib.OrientationSettings)
            End If

            'Use the unprintable area of the printer as the minimum margins
            If printerInstalled Then
                ' Half the difference between physical and printable height is the margin on one
                ' side; for example, 15840 and 15120 give 360.
                tmpMargV = CInt((classicPrinter.Height - classicPrinter.ScaleHeight) / 2)
                minMargV = tmpMargV
            End If
            If tmpMargV < 360 Then tmpMargV = 360
            If printerInstalled Then
                tmpMargH = CInt((classicPrinter.Width - classicPrinter.ScaleWidth) / 2)
                minMargH = tmpMargH
            End If
            If tmpMargH < 360 Then tmpMargH = 360
            ' With zero text height (for example FormLength 0), 66 is used so the ratio below does
            ' not divide by zero.
            If txtHeight = 0 Then txtHeight = 66

            'Scale the font so the report fits the page
            If (.PageWidth - tmpMargH * 2) / txtWidth < (.PageHeight - tmpMargV * 2) / txtHeight Then
                newFontSize = CSng(Math.Round(.Font.SizeInPoints * (.PageWidth - tmpMargH * 2) / txtWidth * 0.98, 2))
                .Font = New Font(.Font.Name, newFontSize, .Font.Style)
            Else
                newFontSize = CSng(Math.Round(.Font.SizeInPoints * (.PageHeight - tmpMargV * 2) / txtHeight * 0.98, 2))
                .Font = New Font(.Font.Name, newFontSize, .Font.Style)
            End If
            ' If the font actually applied comes out larger than the size asked for, the size is
            ' lowered by 0.1 until it does not, but not below 4 points.
            While newFontSize < .Font.SizeInPoints And newFontSize > 4
                newFontSize = CSng(newFontSize - 0.1)
                .Font = New Font(.Font.Name, newFontSize, .Font.Style)
            End While

            ' Measured again with the new font, so the margins below centre the text that will
            ' really be drawn.
            txtWidth = CInt(.get_TextWidth(strReport(1)))
            txtHeight = CInt(.get_TextHeight(strReport(1)) * FormLength)
            If printerInstalled Then
                ' Each margin is half the space left over; for example, a page height of 15840
                ' with 14000 of text gives 920. Without a printer the earlier values are kept, and
                ' either way the floor is 360.
                tmpMargV = CInt((vspSpool.PageHeight - txtHeight) / 2)
            End If
            If tmpMargV < 360 Then tmpMargV = 360
            If printerInstalled Then
                tmpMargH = CInt((vspSpool.PageWidth - txtWidth) / 2)
            End If
            If tmpMargH < 360 Then tmpMargH = 360

            ' A saved margin of 0 means "use the computed margin", because CreateGALRINOR writes 0
            ' whenever a margin equals tmpMargH or tmpMargV.
            If galrinorMargL > 0 Then
                .MarginLeft = galrinorMargL
            Else
                .MarginLeft = tmpMargH
            End If
            If galrinorMargR > 0 Then
                .MarginRight = galrinorMargR
            Else
                .MarginRight = tmpMargH
            End If
            If galrinorMargT > 0 Then
                .MarginTop = galrinorMargT
            Else
                .MarginTop = tmpMargV
            End If
            If galrinorMargB > 0 Then
                .MarginBottom = galrinorMargB
            Else
                .MarginBottom = tmpMargV
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears every zoom check mark, then ticks the one that matches the control. Percentages tick
    ''' the highest menu value not above them (for example 120 ticks 100 and anything under 50 ticks
    ''' 25), and unknown modes tick Whole Page.
    ''' </summary>
    Private Sub SetupZoomMenu()

        miPageWidth.Checked = False
        miThumbnail.Checked = False
        miTwoPages.Checked = False
        miWholePage.Checked = False
        miZ200.Checked = False
        miZ150.Checked = False
        miZ100.Checked = False
        miZ075.Checked = False
        miZ050.Checked = False
        miZ025.Checked = False

        Select Case vspSpool.ZoomMode
            Case VSPrinter8Lib.ZoomModeSettings.zmPageWidth
                miPageWidth.Checked = True
            Case VSPrinter8Lib.ZoomModeSettings.zmThumbnail
                miThumbnail.Checked = True
            Case VSPrinter8Lib.ZoomModeSettings.zmTwoPages
                miTwoPages.Checked = True
            Case VSPrinter8Lib.ZoomModeSettings.zmWholePage
                miWholePage.Checked = True
            Case VSPrinter8Lib.ZoomModeSettings.zmPercentage
                Select Case vspSpool.Zoom
                    Case Is >= 200
                        miZ200.Checked = True
                    Case Is >= 150
                        miZ150.Checked = True
                    Case Is >= 100
                        miZ100.Checked = True
                    Case Is >= 75
                        miZ075.Checked = True
                    Case Is >= 50
                        miZ050.Checked = True
                    Case Else
                        miZ025.Checked = True
                End Select
            Case Else
                miWholePage.Checked = True
        End Select

    End Sub
	Public Sub UpdateStatus(ByRef StatusText As String)
        StatusLabel1.Text = StatusText
	End Sub
	
	Private Sub frmSplFile_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub
	
	''' <summary>
	''' Setup waits until the form is first shown; FormActivate makes it run only once.
	''' </summary>
	Private Sub frmSplFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		FormActivate()
	End Sub

	''' <summary>
	''' One-time display setup. In a dashboard it resizes the dashboard. With no definition file it
	''' restores the user's saved form and zoom settings. Otherwise it loads the definition through
	''' GALRINORFileLoad. A missing zoom setting or an error falls back to whole-page mode at 100,
	''' and the Email item is always enabled according to the connection's AllowEsend.
	''' </summary>
	Private Sub FormActivate()
		Dim tmpZoomMode As String = ""
		Dim tmpZoom As String = ""
		
		'Make sure this doesn't get called more than once
		If DoneOnceFlag = False Then
			
			DoneOnceFlag = True
            If inDashboard Then
                tmpDashboard.updateDashboardSize(False)
            ElseIf Len(galrinorFileName) = 0 Then
                LoadFormDisplaySettings(Me)

				tmpZoomMode = GetPreviewZoomMode()
				tmpZoom = GetPreviewZoom()
				
				On Error GoTo ErrorHandler
				' Empty saved values jump to the defaults rather than being converted.
				If tmpZoomMode = "" Or tmpZoom = "" Then GoTo ErrorHandler
				vspSpool.Zoom = Val(tmpZoom)
                vspSpool.ZoomMode = CType(Val(tmpZoomMode), VSPrinter8Lib.ZoomModeSettings)
				SetupZoomMenu()
			Else
				GALRINORFileLoad()
			End If
			mnuEmail.Enabled = tmpViewObj.SEQUELconnection.AllowEsend
		End If
		Exit Sub
ErrorHandler: 
		vspSpool.ZoomMode = VSPrinter8Lib.ZoomModeSettings.zmWholePage
		vspSpool.Zoom = 100
		SetupZoomMenu()
		mnuEmail.Enabled = tmpViewObj.SEQUELconnection.AllowEsend
	End Sub
	
	''' <summary>
	''' Closes frmStart when startupFormLoaded is set; the same is done in Close.
	''' </summary>
	Private Sub frmSplFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		
		
        If startupFormLoaded Then

            frmStart.Close()
        End If

    End Sub
	
	''' <summary>
	''' Shadows the form's Close so every close path in this class also closes frmStart when it is
	''' loaded.
	''' </summary>
	Private Sub Close()
        MyBase.Close()

        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows a host spooled file. sSpool names it in the layout SEQUELobject.GetRecord reads: the
    ''' request key in 1-10, the job (name, user, number) in 11-36, the spooled file in 37-46 and
    ''' its number from 47; an empty sSpool shows the report whose spooled file the run returned.
    ''' bDeleteOnExit is the starting choice of "Delete Spool File on Exit" for a named file. A
    ''' report run for printing is printed in full and the window closed.
    ''' </summary>
    Public Sub DisplaySpoolFile(ByVal sSpool As String, ByVal bDeleteOnExit As Boolean, ByVal spType As enumSpoolType)
        spoolType = spType
        If Len(sSpool) > 0 Then
            SpoolFile = sSpool
            mnuDeleteSpool.Checked = bDeleteOnExit
        End If
        ' For example, characters 11-36 are the job, 37-46 the spooled-file name and 47 onward its
        ' number. This runs even when sSpool is empty, using the SpoolFile that
        ' InnerRequestComplete set.
        jobid = Mid(SpoolFile, 11, 26)
        spoolf = Trim(Mid(SpoolFile, 37, 10))
        spoolnbr = Trim(Mid(SpoolFile, 47))

        CursorWait()
        ' For a print run every page is fetched at once; otherwise only the first batch is. True
        ' means the records were exhausted.
        AllPagesRetrieved = getSomeRecords(PrintThisReport)
        ' No element past index 0 means not one line was retrieved, so the window closes without
        ' showing.
        If safeUbound(strReport) < 1 Then
            ShowProcessing(False, 0, 0)
            CursorReset(True)
            Close()
            Exit Sub
        End If
        ' True applies the automatic orientation; redisplays after a font or page-setup change
        ' pass False to keep the user's choice.
        SetupPreviewControl(True)
        LoadPreview()
        ShowProcessing(False, 0, 0)
        CursorReset(True)

        If PrintThisReport Then
            If PrinterIsInstalled(True) Then vspSpool.PrintDoc(sPrinterPrompt = "PrintWithDlg")
            Close()
        ElseIf inDashboard Then
            ' In a dashboard the window is shown later by tmrShowMe rather than directly.
            tmrShowMe.Enabled = True
        Else
            Show()
        End If
    End Sub

    ''' <summary>
    ''' Must run before DisplaySpoolFile: it sets maxPages, which getSomeRecords needs, and the
    ''' definition file name and section index, which FormActivate needs.
    ''' </summary>
    Friend Sub loadform()
        DebugPrint("frmSplFile - Form_Load event    ")
        WindowState = FormWindowState.Normal
        CursorWait()

        ' The page label is sized for "777 - 777 of 777" so typical page ranges fit without
        ' resizing.
        miLblPage.Width = CInt(vspSpool.get_TextWidth("777 - 777 of 777"))
        maxPages = getMaxRptPages()

        If Not tmpViewObj Is Nothing Then
            galrinorFileName = tmpViewObj.VPTfile
            VPTobjN = tmpViewObj.VPTobjectIndex
        End If


        isLoaded = True
        Me.Icon = My.Resources.report
    End Sub

	''' <summary>
	''' In a dashboard, a close by the user also removes this window from the dashboard; Cancel is
	''' copied back unchanged.
	''' </summary>
	Private Sub frmSplFile_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		
		If inDashboard Then
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                tmpDashboard.removeObject(Me, 0)
            End If
        End If
		
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Deletes the temp file, saves the window and zoom settings, optionally deletes the host
	''' spooled file, and releases the object. Clearing tmpViewObj also stops a getSomeRecords loop
	''' still running under DoEvents.
	''' </summary>
	Private Sub frmSplFile_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim strCommand As String = ""
		Dim tmppassword As String = ""

		On Error Resume Next 'If we're closing the window, an error while deleting the temp file is not important.
		DeleteFile(tempFileName)
        SaveFormDisplaySettings(Me, RestoreMaximized)
        SavePreviewZoom(vspSpool.ZoomMode, vspSpool.Zoom)
        ShowProcessing(False, 0, 0)

		' Deletion needs both the menu choice and a spooled-file name; reports opened without a
		' name leave spoolf empty.
		If mnuDeleteSpool.Checked And Len(spoolf) > 0 Then
			
			' jobid holds name (1-10), user (11-20) and number (21-26), and the JOB parameter is
			' built as number/user/name. For example, "PRTJOB    OPER      000123" becomes
			' 000123/OPER/PRTJOB.
			tmppassword = RTrim(Mid(jobid, 21, 6)) & "/" & RTrim(Mid(jobid, 11, 10)) & "/" & RTrim(Strings.Left(jobid, 10))
			' Each part must pass IsSafeCLValue before it goes into the command text; if any part
			' fails, no command is sent.
			If IsSafeCLValue(spoolf) And IsSafeCLValue(tmppassword, True) And IsSafeCLValue(spoolnbr) Then
				strCommand = "DLTSPLF FILE(" & spoolf & ") JOB(" & tmppassword & ") SPLNBR(" & spoolnbr & ")"
				tmpViewObj.SEQUELconnection.RunAS400Command(strCommand, False)
			End If
		End If
        ' The object is taken out of its connection's object list only when the window is visible.
        If Me.Visible Then ActiveConnections(tmpViewObj.ObjectSystem).SEQUELobjects.Remove(tmpViewObj.ObjectID)

		tmpViewObj = Nothing
		MyBase.Dispose()

        CursorReset(True)
        isLoaded = False
	End Sub

    Private Function IsSafeCLValue(ByVal value As String, Optional ByVal allowSlash As Boolean = False) As Boolean
        If value Is Nothing Then Return True
        For Each ch As Char In value
            If Not (Char.IsLetterOrDigit(ch) OrElse "$#@_*.".IndexOf(ch) >= 0 OrElse (allowSlash AndAlso ch = "/"c)) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The event may arrive on another thread, so the work is marshalled to the form's thread with
    ''' Invoke. The arguments travel in an object array; EventTarget is not passed on.
    ''' </summary>
    Private Sub tmpViewObj_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles tmpViewObj.RequestComplete
        If Me.InvokeRequired Then
            Me.Invoke(New RequestCompleteDelegate(AddressOf InnerRequestComplete), New Object() {ReturnCode, ReturnData})
        Else
            InnerRequestComplete(ReturnCode, ReturnData)
        End If

    End Sub

    ''' <summary>
    ''' On Normal, ReturnData is the spooled-file identifier, and DisplaySpoolFile("") shows it. No
    ''' records shows a message and leaves the window as it is. UnIdentified shows the host error
    ''' and closes. Other codes do nothing; any exception shows the printer-setup message.
    ''' </summary>
    Private Sub InnerRequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String)
        DebugPrint("frmSplFile: tmpViewObj_RequestComplete RCode=" & ReturnCode & " RData=" & ReturnData)
        CursorReset(False)
        Try
           
            Select Case ReturnCode
                'Everything went OK ... 
                Case SEQUEL.Data.RequestReturnCodes.Normal
                    SpoolFile = ReturnData
                    DisplaySpoolFile("", False, enumSpoolType.sqlReport)

                    'We didn't produce any data
                Case SEQUEL.Data.RequestReturnCodes.NoRecordsAvailable
                    ShowProcessing(False, 0, 0)
                    ExitCode = ExitCodeEnum.NoRecords
                    safeMsgBox("No records returned", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)

                Case SEQUEL.Data.RequestReturnCodes.UnIdentified
                    ShowProcessing(False, 0, 0)
                    ShowErrorMessage(ReturnData, tmpViewObj.ObjectSystem, Me, False)
                    Close()


            End Select

        Catch ex As Exception
            safeMsgBox("There was an error trying to display the report." & vbCrLf & _
                       "There may be a problem with your default printer setup.", _
                       MsgBoxStyle.Exclamation, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            ShowProcessing(False, 0, 0)
            Exit Sub
        Finally
            CursorReset(True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the dashboard-hosted window once. Setting TopMost on and off brings it to the front
    ''' without keeping it on top, and once it is visible the timer stops and the dashboard is
    ''' resized around it.
    ''' </summary>
    Private Sub tmrShowMe_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrShowMe.Tick
		On Error Resume Next
		
		Me.Visible = True
		TopMost = True
		TopMost = False
		
		If Me.Visible Then
			tmrShowMe.Enabled = False
			If tmpDashboard.isLoaded Then
				tmpDashboard.updateDashboardSize(False)
			End If
		End If
		
	End Sub
	
	Private Sub vspspool_AfterUserPage(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vspSpool.AfterUserPage
		updatePage()
	End Sub
	
	Private Sub vspspool_EndDocEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vspSpool.EndDocEvent
		updatePage()
	End Sub
	
	Private Sub vspspool_EndPage(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vspSpool.EndPage
		
		
		updatePage()
		' Lets the page label repaint while pages are being laid out.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	
	''' <summary>
	''' Error codes 4 and 5 from the control are ignored; any other code is reported with its
	''' number.
	''' </summary>
	Private Sub vspSpool_ErrorEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vspSpool.ErrorEvent
		If vspSpool.Error <> CType(5, VSPrinter8Lib.PrinterErrorSettings) And vspSpool.Error <> CType(4, VSPrinter8Lib.PrinterErrorSettings) Then
			safeMsgBox("The VSPrinter control raised the Error event with the " & vspSpool.Error & " code.", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
		End If
	End Sub
	
	''' <summary>
	''' Shows frmObjAtr for this object, choosing the tab set by object type: 4 for host and client
	''' reports, 2 for tables, 0 for unknown, 1 otherwise. With a non-zero window handle, that
	''' window owns the dialog and afterwards gets WM_NCACTIVATE so its frame is redrawn as active.
	''' </summary>
	Public Sub showAttributes(Optional ByVal tmpCOMhWnd As Integer = 0)
		CursorWait()
		
		Dim tmpfrm As New frmObjAtr
		
		tmpfrm.atrViewObj = tmpViewObj
		
		tmpfrm.mbExplorerAttributes = False
        Select Case tmpViewObj.ObjectType
            Case SEQUELobject.ObjectTypeEnum.HostReport
                tmpfrm.showtabs = 4
            Case SEQUELobject.ObjectTypeEnum.ClientReport
                tmpfrm.showtabs = 4
            Case SEQUELobject.ObjectTypeEnum.Table, SEQUELobject.ObjectTypeEnum.ClientTable
                tmpfrm.showtabs = 2
            Case SEQUELobject.ObjectTypeEnum.Unknown
                tmpfrm.showtabs = 0
            Case Else
                tmpfrm.showtabs = 1
        End Select

		If tmpCOMhWnd = 0 Then
			tmpfrm.ShowDialog(Me)
		Else
			
			tmpfrm.ShowDialog(New WindowWrapper(New IntPtr(tmpCOMhWnd)))
			
			If tmpCOMhWnd <> 0 Then
				SendMessage(tmpCOMhWnd, WM_NCACTIVATE, -1, 0)
			End If
		End If
		
		Me.BringToFront()
		tmpfrm.Dispose()
		tmpfrm = Nothing
	End Sub
	
	''' <summary>
	''' Applies a saved window definition from the "Data" section for VPTobjN: zoom, font,
	''' orientation letter, paper size, margins, refresh rate, toolbar and border, then window
	''' position through WindowLoad. GetPrivateProfileString returns the number of characters copied
	''' into the space-filled buffer, so each value is cut to that length and a missing key returns
	''' 0.
	''' </summary>
	Public Sub GALRINORFileLoad()
		Dim strTemp As String = ""
		Dim tmpZoomMode As String = ""
		Dim tmpZoom As String = ""
		Dim I As Short
		Dim tmpLen As Short
        Dim tmpVar As Object
		
		strTemp = Space(20)
		
		' CreateGALRINOR writes either ZoomMode or Zoom, never both. So Zoom is read only when ZoomMode
		' is missing. The final defaults are whole-page mode (3) and 100.
		tmpLen = GetPrivateProfileString("Data" & VPTobjN, "ZoomMode", "", strTemp, 20, galrinorFileName)
		If tmpLen > 0 Then
			strTemp = Strings.Left(strTemp, tmpLen)
			tmpZoomMode = strTemp
		Else
			tmpZoomMode = GetPreviewZoomMode()
			
			strTemp = Space(20)
			tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Zoom", "", strTemp, 20, galrinorFileName)
			If tmpLen > 0 Then
				strTemp = Strings.Left(strTemp, tmpLen)
				tmpZoom = strTemp
			Else
				tmpZoom = GetPreviewZoom()
			End If
		End If
		
		' Assigning the number 3 to a String gives "3" under Option Strict Off.
		If tmpZoomMode = "" Then tmpZoomMode = 3
		If tmpZoom = "" Then tmpZoom = "100"
		
		vspSpool.Zoom = Val(tmpZoom)
        vspSpool.ZoomMode = CType(Val(tmpZoomMode), VSPrinter8Lib.ZoomModeSettings)
		SetupZoomMenu()
		
		LoadFormDisplaySettings(Me)
		strTemp = Space(60)
		tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Font", "", strTemp, 60, galrinorFileName)
		If tmpLen > 0 Then
			' strFont keeps the untrimmed buffer; the parsing below uses the trimmed copy.
			strFont = strTemp
			strTemp = Strings.Left(strTemp, tmpLen)
			'The below section fixes the old bug with the font string in .galrinor
			tmpVar = Split(strTemp, ",", -1, CompareMethod.Binary)
			' The old format split the point size on a decimal comma, giving eight fields instead
			' of seven. For example, "Courier New,8,5,True,False,False,False," becomes size "8.5",
			' with bold and the later fields moved down one place. The merge happens only when the
			' third field is a positive number.
			If UBound(tmpVar) > 6 Then 'font string includes Point size in old format
				If Val(tmpVar(2)) > 0 Then
					tmpVar(1) = tmpVar(1) + "." + tmpVar(2)
					For I = 3 To 7
						tmpVar(I - 1) = tmpVar(I)
					Next I
				End If
			End If
			Dim fName As String
			Dim fSize As Single
			Dim tStyle As FontStyle
			tStyle = FontStyle.Regular
			If tmpVar(0) <> "" Then
				fName = CStr(tmpVar(0))
			Else
				fName = vspSpool.Font.Name
			End If
			' With an empty size field fSize stays 0.
			If tmpVar(1) <> "" Then
				fSize = CType(Val(tmpVar(1)), Single)
			End If
			If tmpVar(2) <> "" Then
				' Under Option Strict Off the text "True" compares equal to True. Strikeout and
				' underline fields are read but not applied.
				If tmpVar(2) = True Then
					tStyle = FontStyle.Bold
				End If
			ElseIf vspSpool.Font.Bold Then
				tStyle = FontStyle.Bold
			End If
			If tmpVar(3) <> "" Then
				If tmpVar(3) = True Then
					tStyle = tStyle Or FontStyle.Italic
				End If
			ElseIf vspSpool.Font.Italic Then
				tStyle = tStyle Or FontStyle.Italic
			End If
			vspSpool.Font = New Font(fName, fSize, tStyle)
		End If
		
		
		
		strTemp = Space(20)
		tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Orientation", "", strTemp, 20, galrinorFileName)
		If tmpLen > 0 Then
			' Only the first letter, L or P, is kept. It is stored in galrinorOrient, not applied here.
			strTemp = Strings.Left(strTemp, 1)
			galrinorOrient = UCase(strTemp)
		End If
		
		strTemp = Space(20)
		tmpLen = GetPrivateProfileString("Data" & VPTobjN, "PaperSize", "", strTemp, 20, galrinorFileName)
		If tmpLen > 0 Then
			strTemp = Strings.Left(strTemp, tmpLen)
            ' Unlike orientation, the saved paper size is applied to the control at once.
            vspSpool.PaperSize = CType(CShort(strTemp), VSPrinter8Lib.PaperSizeSettings)
        End If

        strTemp = Space(50)
        tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Margins", "", strTemp, 50, galrinorFileName)
        If tmpLen > 0 Then
            strTemp = Strings.Left(strTemp, tmpLen)
            ' Stored as left;right;top;bottom in twips, where 0 means "use the computed margin" in
            ' SetupPreviewControl.
            tmpVar = Split(strTemp, ";", -1, CompareMethod.Binary)
            galrinorMargL = tmpVar(0)
            galrinorMargR = tmpVar(1)
            galrinorMargT = tmpVar(2)
            galrinorMargB = tmpVar(3)
        End If

        strTemp = Space(20)
        tmpLen = GetPrivateProfileString("Data" & VPTobjN, "RefreshRate", "", strTemp, 20, galrinorFileName)
        If tmpLen > 0 Then
            strTemp = Strings.Left(strTemp, tmpLen)
            autoRefreshRate = CInt(strTemp)
        End If

        strTemp = Space(2)
        tmpLen = GetPrivateProfileString("Data" & VPTobjN, "ShowToolbar", "", strTemp, 2, galrinorFileName)
        If tmpLen > 0 Then
            strTemp = UCase(Strings.Left(strTemp, tmpLen))
            ' Only "N" hides the toolbar or border; any other value keeps the current state.
            If strTemp = "N" Then
                ToolbarShown = False
            End If
        End If

        strTemp = Space(2)
        tmpLen = GetPrivateProfileString("Data" & VPTobjN, "ShowBorder", "", strTemp, 2, galrinorFileName)
        If tmpLen > 0 Then
            strTemp = UCase(Strings.Left(strTemp, tmpLen))
            If strTemp = "N" Then
                BorderShown = False
            End If
        End If
        WindowLoad()
    End Sub
    ''' <summary>
    ''' Returns True when the definition holds a Location for this window. Without a [Dashboard]
    ''' Location the window is placed on its own; with one it joins the dashboard using its Order
    ''' and LoadOrder values, inDashboard is set, and the dashboard places it. Any error jumps to
    ''' the end, returning False.
    ''' </summary>
    Private Function WindowLoad() As Boolean
        Dim strTemp As String = ""
        Dim tmpLen As Integer
        Dim WindowOrderFeedBack, WindowOrderLoad As Short
        On Error GoTo ErrorControl

        strTemp = Space(30)
        tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Location", "", strTemp, 30, galrinorFileName)

        If tmpLen Then
            loc = Strings.Left(strTemp, tmpLen)
            strTemp = Space(30)
            tmpLen = GetPrivateProfileString("Dashboard", "Location", "", strTemp, 30, galrinorFileName)
            If tmpLen = 0 Then
                SetWindowLoc(Me, loc, "n/a")
            Else
                strTemp = Space(30)
                tmpLen = GetPrivateProfileString("Data" & VPTobjN, "Order", "", strTemp, 30, galrinorFileName)
                If tmpLen > 0 Then
                    WindowOrderFeedBack = Val(Strings.Left(strTemp, tmpLen))
                End If
                tmpLen = GetPrivateProfileString("Data" & VPTobjN, "LoadOrder", "", strTemp, 30, galrinorFileName)
                If tmpLen > 0 Then
                    WindowOrderLoad = Val(Strings.Left(strTemp, tmpLen))
                End If
                tmpDashboard.addObject(Me, Me.Handle.ToInt32, "Data" & VPTobjN, WindowOrderFeedBack, WindowOrderLoad)
                inDashboard = True
                tmpDashboard.SetWindowLoc(Me.Handle, loc)
            End If
            WindowLoad = True
        End If

ErrorControl:

    End Function
	
	''' <summary>
	''' Saves the current window as a definition file. It asks whether to include variable values
	''' (only when there are variables), asks for a destination, writes the settings to ~TEMPVPT.GSP
	''' in the same folder, then replaces any file of the chosen name with it. Error 53 on a delete
	''' resumes at the next statement, and other errors below 32000 are shown.
	''' </summary>
	Private Sub FileSaveWDef()
		Dim galrinorDest As String = ""
		Dim tmpVPTfile As String = ""
		Dim tmppath As String = ""
		Dim tmpCr As Short
		Dim tmpPos As Short
		Dim RetValue As Short
        Dim saveVars As Boolean
		Dim FileDlg_Renamed As SaveFileDialog
		
		On Error GoTo Err_Renamed
		
		
        If tmpViewObj.SEQUELvariables.count > 0 Then
            RetValue = safeMsgBox("Do you want to save the variable values with the definition?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Windows Definitions", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Select Case RetValue
                Case MsgBoxResult.Yes

                    saveVars = True

                Case MsgBoxResult.No

                    saveVars = False

                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
		
		FileDlg_Renamed = New SaveFileDialog
		With FileDlg_Renamed
			.RestoreDirectory = True
			.OverwritePrompt = True
			.CheckPathExists = True
			.AddExtension = True
			.Filter = "ViewPoint file (*.galrinor)|*.GALRINOR"
			.FileName = tmpViewObj.ObjectName
			If Not .ShowDialog = Windows.Forms.DialogResult.OK Then
				Exit Sub
			Else
				galrinorDest = .FileName
			End If
		End With
        CursorWait()
        'find the position after the last backslash character
        tmpPos = 1
        ' This finds the position just after the last backslash. For "C:\r\a.galrinor", tmpPos ends at
        ' 6, tmppath is "C:\r\" and galrinorDest becomes "a.galrinor". RenameFile takes a bare name, not a
        ' path.
        Do
            tmpCr = InStr(Mid(galrinorDest, tmpPos), "\")
            tmpPos = tmpPos + tmpCr
        Loop While tmpCr <> 0
        tmppath = Strings.Left(galrinorDest, tmpPos - 1)

        ' Writing to a temp file first means a failure in CreateGALRINOR leaves any existing
        ' definition with the chosen name untouched.
        tmpVPTfile = tmppath & "~TEMPVPT.GSP"
		galrinorDest = galrinorDest.Substring(tmpPos - 1)
        My.Computer.FileSystem.DeleteFile(tmpVPTfile)
        'create .galrinor file
        CreateGALRINOR(tmpVPTfile, saveVars, 0, "")
		
        ' Calling WritePrivateProfileString with every argument null flushes cached profile writes
        ' to disk before the file is renamed.
        tmpCr = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, vbNullString)
		
		'delete existing same name galrinor file if on folder dest path
        My.Computer.FileSystem.DeleteFile(tmppath & galrinorDest)
        My.Computer.FileSystem.RenameFile(tmpVPTfile, galrinorDest)

Err_Renamed:
		
		If Err.Number <> 0 And Err.Number < 32000 Then
			Select Case Err.Number
				Case 53
					Resume Next
			End Select
            safeMsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
        End If
		CursorReset(False)
	End Sub
    ''' <summary>
    ''' Writes this window's settings into strFile under "Data", "Function" and "Variables" sections
    ''' suffixed by objectNumber (no suffix when it is 0). Orientation, paper size and margins are
    ''' written only where they differ from the values computed automatically, so loading the file
    ''' reuses the automatic choice otherwise. GALRINORFileLoad reads the same keys back.
    ''' </summary>
    Public Sub CreateGALRINOR(ByRef strFile As String, ByRef saveVars As Boolean, Optional ByRef objectNumber As Short = 0, Optional ByVal loc As String = "")
        Dim strLocation As String = ""
        Dim strSize As String = ""
        Dim strFont As String = ""
        Dim VariableValue As String = ""
        Dim findval As Short
        Dim varobjval As String = ""
        Dim tmpZoom As String = ""
        Dim tmpZoomMode As String = ""
        Dim tmpVariableName As String
        Dim tmpV As SEQUELvariable

        findval = 0
        If objectNumber > 0 Then varobjval = Trim(CStr(objectNumber))
        findval = WritePrivateProfileString("Data" & varobjval, "View", tmpViewObj.ObjectSystem & "/" & tmpViewObj.ObjectLibrary & "/" & tmpViewObj.ObjectName, strFile)
        If ActiveConnections.Mode = 1 Then
            findval = WritePrivateProfileString("Data" & varobjval, "RepositoryFile", ascobject.RepositoryFileGalrinor, strFile)
        End If
        ' A maximized window is saved as "0,0,0,0"; otherwise position and size are multiplied by
        ' 15, so Left 100 is stored as 1500, unless a location string was passed in.
        If WindowState = FormWindowState.Maximized Then
            strLocation = "0,0,0,0"
        ElseIf loc = "" Then
            strLocation = 15 * Left & "," & 15 * Top & "," & 15 * Width & "," & 15 * Height
        Else
            strLocation = loc
        End If
        findval = WritePrivateProfileString("Data" & varobjval, "Location", strLocation, strFile)
        If inDashboard Then
            tmpDashboard.saveWindowOrder(Me.Handle.ToInt32, "Data" & varobjval, strFile, True)
        End If


        tmpZoom = CStr(vspSpool.Zoom)
        tmpZoomMode = CStr(vspSpool.ZoomMode)
        ' Only one of Zoom and ZoomMode is written, so a percentage zoom is restored as a
        ' percentage and any other mode as that mode.
        If vspSpool.ZoomMode = VSPrinter8Lib.ZoomModeSettings.zmPercentage Then
            findval = WritePrivateProfileString("Data" & varobjval, "Zoom", tmpZoom, strFile)
        Else
            findval = WritePrivateProfileString("Data" & varobjval, "ZoomMode", tmpZoomMode, strFile)
        End If
        With vspSpool.Font
            'Make sure the point size is saved as a decimal number using a "." character and not the local
            'culture convention. For example French expects a "," (+/-)ddd,dd not (+/-)ddd.dd. If we
            'use a "," then that runs into problems when reading in the .galrinor for display.
            strSize = Replace(CStr(.SizeInPoints), ",", ".")
            strFont = .Name & "," & strSize & "," & .Bold & "," & .Italic & "," & .Strikeout & "," & .Underline & ","
            findval = WritePrivateProfileString("Data" & varobjval, "Font", strFont, strFile)
        End With

        ' Orientation is saved as L or P only when it differs from the one SetupPreviewControl
        ' chose automatically.
        If autoOrientation <> vspSpool.Orientation Then
            If vspSpool.Orientation = VSPrinter8Lib.OrientationSettings.orLandscape Then
                strFont = "L"
            Else
                strFont = "P"
            End If
            findval = WritePrivateProfileString("Data" & varobjval, "Orientation", strFont, strFile)
        End If

        If autoPaperSize <> vspSpool.PaperSize Then
            strFont = CStr(vspSpool.PaperSize)
            findval = WritePrivateProfileString("Data" & varobjval, "PaperSize", strFont, strFile)
        End If

        ' A side equal to the computed margin is written as 0. For example, left 720 with a
        ' computed 720 and right 1000 gives "0;1000;0;0"; when all four match, the key is left
        ' out.
        strFont = ""
        If vspSpool.MarginLeft <> tmpMargH Then
            strFont = strFont & vspSpool.MarginLeft
        Else
            strFont = strFont & "0"
        End If
        strFont = strFont & ";"
        If vspSpool.MarginRight <> tmpMargH Then
            strFont = strFont & vspSpool.MarginRight
        Else
            strFont = strFont & "0"
        End If
        strFont = strFont & ";"
        If vspSpool.MarginTop <> tmpMargV Then
            strFont = strFont & vspSpool.MarginTop
        Else
            strFont = strFont & "0"
        End If
        strFont = strFont & ";"
        If vspSpool.MarginBottom <> tmpMargV Then
            strFont = strFont & vspSpool.MarginBottom
        Else
            strFont = strFont & "0"
        End If
        If strFont <> "0;0;0;0" Then
            findval = WritePrivateProfileString("Data" & varobjval, "Margins", strFont, strFile)
        End If

        If ToolbarShown Then
            findval = WritePrivateProfileString("Data" & varobjval, "ShowToolbar", "Y", strFile)
        Else
            findval = WritePrivateProfileString("Data" & varobjval, "ShowToolbar", "N", strFile)
        End If

        If BorderShown Then
            findval = WritePrivateProfileString("Data" & varobjval, "ShowBorder", "Y", strFile)
        Else
            findval = WritePrivateProfileString("Data" & varobjval, "ShowBorder", "N", strFile)
        End If

        'This piece tells the User Profile we trying to reload a GALRINOR file
        findval = WritePrivateProfileString("Function" & varobjval, "Option", "VIEW", strFile)
        tmpVariableName = ""

        ' msgLevel 0 is saved as N, 1 and 2 as themselves, and any other value as Y.
        Select Case msgLevel
            Case 0
                tmpVariableName = "N"
            Case 1
                tmpVariableName = "1"
            Case 2
                tmpVariableName = "2"
            Case Else
                tmpVariableName = "Y"
        End Select
        findval = WritePrivateProfileString("Function" & varobjval, "QuietMode", tmpVariableName, strFile)

        VariableValue = ""

        If saveVars Then
            For Each tmpV In tmpViewObj.SEQUELvariables
                VariableValue = tmpV.VariableValue
                ' A value that starts with a double or single quote is wrapped in double quotes,
                ' so 'ABC' is written as "'ABC'". The key is the variable name without its first
                ' character.
                If Strings.Left(VariableValue & " ", 1) = Chr(34) Or Strings.Left(VariableValue & " ", 1) = Chr(39) Then
                    VariableValue = Chr(34) & VariableValue & Chr(34)
                End If

                findval = WritePrivateProfileString("Variables" & varobjval, Mid(tmpV.VariableName, 2), VariableValue, strFile)
            Next
        End If

    End Sub
	''' <summary>
	''' Asks for a page number and checks it against the reported total. A page beyond those loaded
	''' needs every page fetched first, and a refusal leaves the view where it was. Non-numeric
	''' input only warns; the label is refreshed after any non-empty entry.
	''' </summary>
	Private Sub GoToPage()
		
		Dim strPage As String = ""
		Dim intPage As Integer
		
        strPage = InputBox("Enter page number:", "Go to page")
		
		' An empty entry, which is also what Cancel returns, does nothing.
		If Len(strPage) Then
			If IsNumeric(strPage) Then
				intPage = CInt(strPage)
                'warn the user if he/she enters an invalid page number
                If intPage < 1 Or intPage > PageCount Then
					safeMsgBox("The page number must be between 1 and " & PageCount & ".", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.WarningMsg)
				Else
					If intPage > vspSpool.PageCount Then
						If CheckForAllPages() Then
                            vspSpool.PreviewPage = intPage
                        Else
							Exit Sub
						End If
					Else
						vspSpool.PreviewPage = intPage
					End If
				End If
			Else
                safeMsgBox("You entered invalid data instead of a proper page number!", MsgBoxStyle.Information, "", Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)
            End If
            updatePage()
        End If
		
	End Sub
	
	''' <summary>
	''' Requires every page to be loaded, then saves to .txt or .rtf through SavePreview. The
	''' suggested name is the first 8 characters of the object name in mode 0, otherwise the
	''' repository file name.
	''' </summary>
	Private Sub SaveAs()
		
        Dim tmpFileExt As String = "txt"
		On Error GoTo Err_Renamed
		
		If Not CheckForAllPages() Then Exit Sub
		
		Dim FileDlg_Renamed As New SaveFileDialog
		
		With FileDlg_Renamed
			.RestoreDirectory = True
			.OverwritePrompt = True
			.CheckPathExists = True
            .AddExtension = True
            Select Case ActiveConnections.Mode
                Case 0
                    .FileName = Strings.Left(Trim(tmpViewObj.ObjectName), 8)
                Case Else

                    .FileName = tmpViewObj.RepositoryFileNameNoExt.Trim
            End Select
            .Filter = "Plain text (*.txt)|*.txt|Rich Text Format (*.rtf)|*.rtf"

			If .ShowDialog <> Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If

            ' FilterIndex is 1-based, in the order of the filter string.
            Select Case .FilterIndex
                Case 1

                    tmpFileExt = "txt"

                Case 2

                    tmpFileExt = "rtf"

            End Select
            CursorWait()
            SavePreview(.FileName, tmpFileExt)
        End With
        CursorReset(False)
        ShowProcessing(False, 0, 0)
        safeMsgBox(Trim(tmpViewObj.ObjectName) & " results written to " & vbCrLf & FileDlg_Renamed.FileName, MsgBoxStyle.Information, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
' The success path also falls through here, so the cursor and processing indicator are reset on
' every exit after the dialog.
Err_Renamed:
        CursorReset(False)
        ShowProcessing(False, 0, 0)

    End Sub

    ''' <summary>
    ''' Lets the user pick a fixed-pitch font, limited to 9 points in the dialog, then redisplays.
    ''' SetupPreviewControl(False) rescales the chosen font to fit the page while keeping the
    ''' orientation, LoadPreview rebuilds every page, and SaveFont stores the result.
    ''' </summary>
    Private Sub FontChange()
        'Some printers do not support some fonts with the Windows default
        'FontName so instead, the common dialog routine will display a list
        'of available fonts.

        Dim FileDlg_Renamed As New FontDialog
        On Error GoTo Err_Renamed

        FileDlg_Renamed.Font = vspSpool.Font
        FileDlg_Renamed.ShowColor = False
        FileDlg_Renamed.ShowApply = False
        FileDlg_Renamed.FontMustExist = True
		FileDlg_Renamed.ShowEffects = False
		FileDlg_Renamed.FixedPitchOnly = True
        FileDlg_Renamed.MaxSize = 9
        FileDlg_Renamed.MinSize = 9

        'Handle showing the window for both COM and regular windows mode
        FileDlg_Renamed.ShowDialog(ActiveConnections.COMFormWindow)

        ' A non-zero COM window handle gets WM_NCACTIVATE so its frame is redrawn as active after
        ' the dialog.
        If ActiveConnections.COMFormHwnd Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If



        If Not FileDlg_Renamed.Font.Equals(vspSpool.Font) Then
            vspSpool.Font = FileDlg_Renamed.Font
            vspSpool.Text = String.Format("{0}, {1}", FileDlg_Renamed.Font.Name, FileDlg_Renamed.Font.Size)
        End If

        Dim dummy As Boolean = False

        SetupPreviewControl(dummy)

        LoadPreview()

        SaveFont("ReportViewFont", vspSpool)

Err_Renamed:
        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Page setup of the spool viewer: the dialog shows the preview's orientation and margins
    ''' (twips on the control, hundredths of an inch in the dialog). OK keeps them as this window's
    ''' margins, fits the font to the page again and rebuilds the preview.
    ''' </summary>
    Private Sub PageSetup()
        If Not PrinterIsInstalled(True) Then Exit Sub
        Using dlg As New PageSetupDialog
            dlg.PageSettings = New Printing.PageSettings
            dlg.PageSettings.Landscape = (vspSpool.Orientation = VSPrinter8Lib.OrientationSettings.orLandscape)
            ' The control works in twips and the dialog in hundredths of an inch, hence 14.4 twips
            ' per unit; for example, 720 twips shows as 50.
            dlg.PageSettings.Margins = New Printing.Margins(CInt(vspSpool.MarginLeft / 14.4), CInt(vspSpool.MarginRight / 14.4), CInt(vspSpool.MarginTop / 14.4), CInt(vspSpool.MarginBottom / 14.4))
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            With dlg.PageSettings
                vspSpool.Orientation = If(.Landscape, VSPrinter8Lib.OrientationSettings.orLandscape, VSPrinter8Lib.OrientationSettings.orPortrait)
                ' Stored as the saved margins so SetupPreviewControl uses them instead of the
                ' computed ones, and CreateGALRINOR writes them when they differ.
                galrinorMargL = CSng(.Margins.Left * 14.4)
                galrinorMargR = CSng(.Margins.Right * 14.4)
                galrinorMargT = CSng(.Margins.Top * 14.4)
                galrinorMargB = CSng(.Margins.Bottom * 14.4)
            End With
        End Using
        ' False keeps the orientation just chosen instead of the automatic one.
        SetupPreviewControl(False)
        LoadPreview()
    End Sub

    ''' <summary>
    ''' Prints the whole report: it offers to fetch any missing pages first, and prints nothing if
    ''' the user declines.
    ''' </summary>
    Private Sub PrintSpl()
        On Error Resume Next

        If Not PrinterIsInstalled(True) Then Exit Sub

        If CheckForAllPages() Then
            vspSpool.PrintDoc(True, Nothing, Nothing)

        End If
    End Sub

    Private Sub addToElapsedTime(Optional ByRef startTimer As Boolean = False)
    End Sub
    ''' <summary>
    ''' Shows the visible page range against the reported total, clamped to the pages loaded. For
    ''' example, page 3 with two pages on screen shows "3 - 4 of 120"; on the last loaded page 10
    ''' the range end is cut from 11 to 10, showing "10 of 120".
    ''' </summary>
    Private Sub updatePage()
        Dim ptmp As Short

        ptmp = vspSpool.PreviewPage + vspSpool.PreviewPages - 1
        If ptmp > vspSpool.PageCount Then
            ptmp = vspSpool.PageCount
        End If

        If ptmp < vspSpool.PreviewPage Then
            ptmp = vspSpool.PreviewPage
        End If

        If ptmp > vspSpool.PreviewPage Then
            miLblPage.Text = vspSpool.PreviewPage & " - " & ptmp & " of " & PageCount
        Else
            miLblPage.Text = vspSpool.PreviewPage & " of " & PageCount
        End If
    End Sub
#Region "Toolstrip Methods"
    Private Sub miClose_Click(sender As Object, e As EventArgs) Handles miClose.Click
        PageClose()
    End Sub

    Private Sub miFirst_Click(sender As Object, e As EventArgs) Handles miFirst.Click
        PageFirst()
    End Sub

    Private Sub miPrevious_Click(sender As Object, e As EventArgs) Handles miPrevious.Click
        PagePrev()
    End Sub

    Private Sub miNext_Click(sender As Object, e As EventArgs) Handles miNext.Click
        PageNext()
    End Sub

    Private Sub miLast_Click(sender As Object, e As EventArgs) Handles miLast.Click
        PageLast()
    End Sub

    Private Sub miPageSetup_Click(sender As Object, e As EventArgs) Handles miPageSetup.Click
        PageSetup()
    End Sub

    Private Sub miPrint_Click(sender As Object, e As EventArgs) Handles miPrint.Click
        PrintNow()
    End Sub

    ''' <summary>
    ''' The first PageZoom argument selects a display mode (1 to 4) with the second ignored; the
    ''' zoom handlers below pass 0 and a percentage instead.
    ''' </summary>
    Private Sub miThumbnail_Click(sender As Object, e As EventArgs) Handles miThumbnail.Click
        PageZoom(1, 0)
    End Sub

    Private Sub miTwoPages_Click(sender As Object, e As EventArgs) Handles miTwoPages.Click
        PageZoom(2, 0)
    End Sub

    Private Sub miWholePage_Click(sender As Object, e As EventArgs) Handles miWholePage.Click
        PageZoom(3, 0)
    End Sub

    Private Sub miPageWidth_Click(sender As Object, e As EventArgs) Handles miPageWidth.Click
        PageZoom(4, 0)
    End Sub

    Private Sub miZ025_Click(sender As Object, e As EventArgs) Handles miZ025.Click
        PageZoom(0, 25)
    End Sub

    Private Sub miZ050_Click(sender As Object, e As EventArgs) Handles miZ050.Click
        PageZoom(0, 50)
    End Sub

    Private Sub miZ075_Click(sender As Object, e As EventArgs) Handles miZ075.Click
        PageZoom(0, 75)
    End Sub

    Private Sub miZ100_Click(sender As Object, e As EventArgs) Handles miZ100.Click
        PageZoom(0, 100)
    End Sub
    Private Sub miZ150_Click(sender As Object, e As EventArgs) Handles miZ150.Click
        PageZoom(0, 150)
    End Sub
    Private Sub miZ200_Click(sender As Object, e As EventArgs) Handles miZ200.Click
        PageZoom(0, 200)
    End Sub


#End Region
#Region "Menustrip Methods"
    Private Sub mnuGoToPage_Click(sender As Object, e As EventArgs) Handles mnuGoToPage.Click
        GoToPage()
    End Sub

    Private Sub mnuSaveAs_Click(sender As Object, e As EventArgs) Handles mnuSaveAs.Click
        SaveAs()
    End Sub

    Private Sub mnuEmail_Click(sender As Object, e As EventArgs) Handles mnuEmail.Click
        emailSpoolFile()
    End Sub

    Private Sub mnuShortcut_Click(sender As Object, e As EventArgs) Handles mnuShortcut.Click
        FileSaveWDef()
    End Sub

    Private Sub mnuFont_Click(sender As Object, e As EventArgs) Handles mnuFont.Click
        FontChange()
    End Sub

    Private Sub mnuPage_Click(sender As Object, e As EventArgs) Handles mnuPage.Click
        PageSetup()
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        PrintSpl()
    End Sub

    Private Sub mnuAttributes_Click(sender As Object, e As EventArgs) Handles mnuAttributes.Click
        showAttributes(0)
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        PageClose()
    End Sub

    Private Sub mnuContents_Click(sender As Object, e As EventArgs) Handles mnuContents.Click
        ' The form's help keyword is converted to the numeric help ID that ShowHelp takes.
        Dim tmpID As Integer = HelpProvider1.GetHelpKeyword(Me)
        ShowHelp(tmpID)
    End Sub

#End Region


    Public ReadOnly Property hWnd() As Integer
        Get
            hWnd = Me.Handle.ToInt32
        End Get
    End Property
    Public ReadOnly Property Caption() As String
        Get
            Caption = Me.Text
        End Get
    End Property
    Public Sub Zorder()


    End Sub

    ''' <summary>
    ''' F1 shows help for the active control's keyword, falling back to the form's keyword when that
    ''' is blank, and returns True so the key is not processed further. Every other key goes through
    ''' the normal handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim helpID As Integer
        If keyData = Keys.F1 Then
            Dim whichHelp As String = Me.HelpProvider1.GetHelpKeyword(ActiveControl)

            If whichHelp Is Nothing OrElse whichHelp.Trim.Length = 0 Then
                whichHelp = HelpProvider1.GetHelpKeyword(Me)
            End If

            helpID = CType(whichHelp, Integer)
            ShowHelp(helpID)

            whichHelp = CStr(helpID)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
    ''' <summary>
    ''' Tracks whether the window was last normal or maximized, and is passed to
    ''' SaveFormDisplaySettings on close; minimizing leaves it unchanged.
    ''' </summary>
    Dim RestoreMaximized As Boolean = False
    Private Sub frm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Select Case WindowState
            Case FormWindowState.Normal
                RestoreMaximized = False
            Case FormWindowState.Maximized
                RestoreMaximized = True
            Case FormWindowState.Minimized
                'Ignore
        End Select
    End Sub

    ''' <summary>
    ''' Holds only the flag that CreateGALRINOR saves; setting it does not change the window's
    ''' border here.
    ''' </summary>
    Public Property BorderShown() As Boolean
        Get
            BorderShown = Me.mvarBorderShown
        End Get
        Set(ByVal value As Boolean)
            mvarBorderShown = value
        End Set
    End Property
#Region "ToolbarShown property"
    Private Delegate Sub ShowHideToolbarDelegate(ByVal visible As Boolean)
    ''' <summary>
    ''' The getter reports the menu strip's visibility. The setter goes through Invoke so the
    ''' toolbar and menu strip change on the form's thread, which requires the window handle to
    ''' exist.
    ''' </summary>
    Public Property ToolbarShown() As Boolean
        Get
            Return MenuStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.Invoke(New ShowHideToolbarDelegate(AddressOf ShowHideToolbar), New Object() {value})
        End Set
    End Property
    Private Sub ShowHideToolbar(ByVal visible As Boolean)
        Try
            ToolStrip1.Visible = visible
            MenuStrip1.Visible = visible
            Me.Refresh()

        Catch ex As Exception
            DebugPrint("Error in ShowHideToolbar")
            DebugPrint(ex.Message)
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' In a dashboard, this timer runs while a menu is open and closes all dropdowns once the mouse
    ''' leaves the form's client area.
    ''' </summary>
    Private WithEvents MenuTimer As New Timer
    Private Sub MainMenu1_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuActivate
        If inDashboard Then MenuTimer.Enabled = True
    End Sub
    Private Sub MainMenu1_MenuDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuDeactivate
        If inDashboard Then MenuTimer.Enabled = False
    End Sub

    Private Sub MenuTimer_Tick(sender As Object, e As EventArgs) Handles MenuTimer.Tick
        Try
            If Not Me.ClientRectangle.Contains(PointToClient(MousePosition)) Then
                Dim tsm As ToolStripMenuItem
                For Each tsm In MenuStrip1.Items
                    tsm.HideDropDown()
                Next
            End If
        Catch ex As Exception
            ' Any exception stops the timer so it does not keep failing on every tick.
            MenuTimer.Enabled = False
        End Try
    End Sub

    Private Sub miZ200_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles miZ200.DragDrop

    End Sub

    ''' <summary>
    ''' Matches InnerRequestComplete so tmpViewObj_RequestComplete can pass it to Invoke.
    ''' </summary>
    Private Delegate Sub RequestCompleteDelegate(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String)
End Class
