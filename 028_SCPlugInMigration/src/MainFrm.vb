' Converts a workbook that carries query metadata in a "ScDataWorksheet" tab: each query's cell
' areas become named ranges, and a custom XML part describing the view is attached, all through
' Excel interop. btnProcess_Click opens the file and saves a SAVE_ backup copy. For each query row
' it shows the selectView dialog, then calls getRef to build names and createXML to write the
' part. createXML also resets the per-query form fields through clearGlobalValues. getRef parses
' and rebuilds A1 addresses with getRangeSplit, getNameBoxRange, getNumRows and the column
' letter/number converters. On success the data tab is removed and the result replaces the
' original file; on error the workbook is closed unsaved and the backup is deleted.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.IO
Imports SEQUEL.Data
Public Class MainFrm

    ''' <summary>
    ''' The interop objects are opened in btnProcess_Click and reused by getRef and createXML, so
    ''' both only work while a run is in progress.
    ''' </summary>
    Private excel As Excel.Application
    Private workbook As Excel.Workbook
    Private sheet As Excel.Worksheet
    ''' <summary>
    ''' Reset to False before the query loop and checked after each dialog closes; True after the
    ''' loop sends the run down the rollback path instead of saving.
    ''' </summary>
    Public gErrorFlag As Boolean

    ''' <summary>
    ''' Per-query values that createXML writes into the XML part; clearGlobalValues empties them
    ''' afterwards, so each query must refill them before its getRef/createXML pair.
    ''' </summary>
    Public g_system As String
    Public g_lib As String
    Public g_objName As String
    Public g_ViewDesc As String
    Public g_viewType As String
    ''' <summary>
    ''' Its Length is the number of view columns; getRef keeps creating column names until its
    ''' counter reaches this value, and U-column numbers index into it.
    ''' </summary>
    Public Shared g_ViewColumns() As String

    ''' <summary>
    ''' Set to the time of day (HHmmss) for each query and embedded in every "LC_" and "NB_" name
    ''' that query creates.
    ''' </summary>
    Private timeStamp As String
    Private dateTimeStamp As String
    ''' <summary>
    ''' Bare file name from the open dialog; btnProcess_Click strips it off the full path to get the
    ''' folder for the backup, temporary and final files.
    ''' </summary>
    Private wk_safeFileName As String
    Private wk_filePath As String
    Private save_FileName As String
    Private g_HeadersFlag As Boolean
    Private g_numOfRecords As Int32 = 0
    Private g_range As String
    Private g_numOfRows As String
    Private g_numOfColumns As String
    Private g_totalNumOfColumns_inRange As String
    Private g_nameBoxRefRange As String
    Private g_sheetName As String
    Private g_cellsNameBoxName As String
    Private g_extendableAreaRange As String
    Private g_extAreaCellCount As String
    ''' <summary>
    ''' Reset to Nothing before the loop, incremented once per getRef call and not touched by
    ''' clearGlobalValues, so successive queries record 1, 2, 3 and so on.
    ''' </summary>
    Private g_viewLoadSeq As String
    ''' <summary>
    ''' Accumulates view header names with spaces removed, each followed by "@".
    ''' </summary>
    Private g_columnsSelected As String
    ''' <summary>
    ''' Accumulates one "name@address/" entry for every column name getRef adds.
    ''' </summary>
    Private g_colRefRanges As String

    ''' <summary>
    ''' Runs the whole migration for the selected file, one query at a time, and releases the Excel
    ''' instance at the end of every path that gets past the file-name check.
    ''' </summary>
    Private Sub btnProcess_Click(sender As System.Object, e As System.EventArgs) Handles btnProcess.Click


        Dim activeFms As New selectView
        Dim queryInfo As New DBQInfo

        modUtility.DebugPrint("Starting migration process...")
        ' A string compared to Nothing in VB is also equal to "", so an empty text box stops here
        ' before Excel is started.
        If txtFileName.Text = Nothing Then
            MsgBox("No Spreadsheet has be selected")
            Exit Sub
        End If
        ' A fresh Excel instance is started for each run and is quit and released in every exit
        ' path below.
        excel = New Excel.ApplicationClass
        modUtility.DebugPrint("Excel Application started.")

        Try

            modUtility.DebugPrint("Opening spreadsheet: " & txtFileName.Text)
            workbook = excel.Workbooks.Open(txtFileName.Text)
            modUtility.DebugPrint("Spreadsheet opened successfully.")

        Catch ex As Exception
            modUtility.DebugPrint("Error opening spreadsheet: " & ex.Message)
            MessageBox.Show("Unable to open the spreadsheet '" & txtFileName.Text & "'. Make sure that it is a valid Excel spreadsheet and end any running instances of Excel.")
            excel.Quit()
            If Marshal.IsComObject(excel) Then Marshal.ReleaseComObject(excel)
            excel = Nothing
            Exit Sub
        End Try


        Try
            ' Access the ScDataWorkSheet tab in new workbook
            modUtility.DebugPrint("Accessing ScDataWorksheet...")
            ' Looking up a sheet that does not exist throws, so a workbook without this tab is
            ' rejected and Excel is shut down before anything is changed.
            sheet = workbook.Sheets("ScDataWorksheet")
            modUtility.DebugPrint("ScDataWorksheet accessed successfully.")
        Catch ex As Exception
            modUtility.DebugPrint("Error accessing ScDataWorksheet: " & ex.Message)
            MessageBox.Show("The spreadsheet '" & txtFileName.Text & "' does not contain any ShowCase information.")
            excel.Quit()
            If Marshal.IsComObject(workbook) Then Marshal.ReleaseComObject(workbook)
            If Marshal.IsComObject(excel) Then Marshal.ReleaseComObject(excel)
            excel = Nothing
            Exit Sub
        End Try

        ' Get the number of Queries to be processed. This number is in cell "C11" in ScDataWorksheet tab
        Dim num_of_queries As Int32
        ' C11 holds the query count; with 0 the array below is empty and the loop body never runs,
        ' but the save-and-replace steps still run.
        num_of_queries = sheet.Range("C11").Value
        modUtility.DebugPrint("Number of Queries found: " & num_of_queries)

        Dim arrayQueryNames(num_of_queries - 1) As String

        ' The folder is the full path minus the bare name, e.g. "C:\Data\Book.xlsm" minus
        ' "Book.xlsm" gives "C:\Data\". This depends on wk_safeFileName having been set by
        ' btnSelectSpreadsheet_Click.
        wk_filePath = txtFileName.Text.Substring(0, txtFileName.Text.Length - wk_safeFileName.Length)
        save_FileName = wk_filePath & "SAVE_" & wk_safeFileName
        modUtility.DebugPrint("Saving a copy of the original spreadsheet as: " & save_FileName)
        ' The backup is written before any change, so the rollback branch only has to delete it.
        workbook.SaveCopyAs(save_FileName)
        modUtility.DebugPrint("Copy saved successfully.")
        gErrorFlag = False
        g_viewLoadSeq = Nothing

        ' Each row in the 'ScDataWorksheet' tab represents a 'DBQ' (SQL Query). Each row is processed below
        For cntr As Integer = 0 To num_of_queries - 1

            ' Query rows start at row 12: query 0 reads C12 for its name and D12 for the number
            ' that getRef matches against column S.
            Dim xcntr As Integer = 12 + cntr
            arrayQueryNames(cntr) = sheet.Range("C" & xcntr.ToString).Value
            Dim dbqNo As String = sheet.Range("D" & xcntr.ToString).Value

            queryInfo.getBreadCrumbs(sheet.Range("C" & xcntr.ToString).Value)
            Try

                ' Taken once per query, so all names created for one query share the same time
                ' suffix.
                timeStamp = Now.ToString("HHmmss")
                dateTimeStamp = Now.ToString("yyyyMMdd_HHmmss")
                Cursor.Current = Cursors.WaitCursor
                activeFms.txtDBQ.Text = sheet.Range("C" & xcntr.ToString).Value


                modUtility.DebugPrint("Processing Query: " & arrayQueryNames(cntr))
                modUtility.DebugPrint("Show Select View Form...")
                ' Call a method to find the references from workbook attached to each query from the respective worksheet.
                activeFms.ShowDialog()
                modUtility.DebugPrint("Select View Form closed.")
                If gErrorFlag Then
                    modUtility.DebugPrint("gErrorFlag is True - Exit btnProcess.Click ")
                    Exit For
                End If

                ' getRef must run before createXML, because createXML only serialises the fields
                ' that getRef sets and then clears them.
                getRef(dbqNo)

                ' Create a custom XML and assign it to the current workbook.
                modUtility.DebugPrint("Creating XML for Query: " & dbqNo)

                createXML()
                modUtility.DebugPrint("XML created successfully.")
            Catch ex As Exception
                modUtility.DebugPrint("Error processing Query: " & arrayQueryNames(cntr) & " - " & ex.Message)
                MsgBox(ex.Message)
                gErrorFlag = True
                Exit For
            End Try

        Next

        If Not gErrorFlag Then

            ' The stamp and ".xlsm" are appended after the original name including its extension,
            ' e.g. "Book.xlsx" + stamp + ".xlsm".
            Dim wk_tempFile As String = wk_filePath + wk_safeFileName + Now.ToString("yyyyMMdd_HHmmss") + ".xlsm"
            sheet.Visible = XlSheetVisibility.xlSheetVisible
            ' Alerts are turned off so the sheet Delete and the SaveAs do not stop on Excel
            ' confirmation prompts.
            workbook.Application.DisplayAlerts = False
            workbook.Sheets("ScDataWorksheet").Delete()
            ' Save the migrated workbook.

            workbook.SaveAs(wk_tempFile)

            ' Close the just saved workbook
            workbook.Close()

            ' The original file is deleted first because File.Copy without overwrite fails when
            ' the destination exists. If this delete fails it is only logged, the copy then fails,
            ' and the temporary file is kept.
            Try
                ' Delete original worksheet - to avoid loosing it if there is problems later on
                modUtility.DebugPrint("Deleting original spreadsheet: " & txtFileName.Text)
                System.IO.File.Delete(txtFileName.Text)
                modUtility.DebugPrint("Original spreadsheet deleted successfully.")
            Catch ex As Exception
                modUtility.DebugPrint("Error deleting original spreadsheet: " & ex.Message)
            End Try

            Dim migratedCopied As Boolean = False
            Try
                ' Copy the migrated workbook to original workbook name
                modUtility.DebugPrint("Copying new migrated spreadsheet to: " & wk_filePath & wk_safeFileName)
                System.IO.File.Copy(wk_tempFile, wk_filePath & wk_safeFileName)
                migratedCopied = True
                modUtility.DebugPrint("New migrated spreadsheet copied successfully.")
            Catch ex As Exception
                modUtility.DebugPrint("Error copying new migrated spreadsheet: " & ex.Message)
            End Try

            ' The temporary file is removed only after a successful copy, so the migrated result
            ' always exists under one of the two names.
            If migratedCopied Then
            Try
                ' Delete the just saved migrated workbook (temporary name), so it can be migrated later
                modUtility.DebugPrint("Deleting temporary migrated spreadsheet: " & wk_tempFile)
                System.IO.File.Delete(wk_tempFile)
                modUtility.DebugPrint("Temporary migrated spreadsheet deleted successfully.")
            Catch ex As Exception
                modUtility.DebugPrint("Error deleting temporary migrated spreadsheet: " & ex.Message)
            End Try

            txtFileName.Text = String.Empty


            MessageBox.Show("A copy Of the original spreadsheet has been saved With the prefix, 'SAVE_’" & vbCrLf & "A new migrated spreadsheet has been saved with name of the original spreadsheet.", _
               "Migration Completed", MessageBoxButtons.OK)
            Else
                MessageBox.Show("The migrated spreadsheet could not be copied to the original name. It has been kept as '" & wk_tempFile & "'.", _
                   "Migration", MessageBoxButtons.OK)
            End If

        Else
            modUtility.DebugPrint("Migration process encountered errors. Rolling back changes...")
            ' Closes the modified workbook without a save prompt; since the original file was
            ' never overwritten, the backup copy is no longer needed and is removed.
            workbook.Application.DisplayAlerts = False
            workbook.Close()
            System.IO.File.Delete(save_FileName)

        End If
        ' Both outcome branches end here so the Excel process is quit and its COM reference
        ' released.
        excel.Quit()
        If Marshal.IsComObject(excel) Then Marshal.ReleaseComObject(excel)
        excel = Nothing

    End Sub

    ''' <summary>
    ''' Builds every named range for one query. Rows 12 to 11+S11 are scanned twice; column S holds
    ''' the query number, T the address, U a one-letter reference plus number, V a type code and W
    ''' the area name. The first pass counts linked, heading and extend areas to size the arrays.
    ''' The second pass names each linked column and inserts sheet columns for view columns missing
    ''' from the data, using a running counter. It then creates the overall "NB_" name and renames
    ''' the extend-area names.
    ''' </summary>
    Private Sub getRef(ByVal queryNo As String)


        Dim all_ranges As rangeSplit
        Dim qryRange As Int32
        Dim wk_range As String
        Dim reference As String
        Dim qryHeaders As Int32
        Dim qryExtendable As Int32
        Dim qryFieldCount As Int32
        Dim refNumber As Int32 = 0
        Dim counterArrayPosition As Int32 = 0
        Dim counterArrayPosition_Head As Int32 = 0
        Dim counterArrayPosition_Ext As Int32 = 0
        Dim counter As Int32 = 0
        Dim showcaseDataCounter As Integer = 0
        Dim fromColumn As Int32
        Dim newColRange As String
        Dim NameRange_String As String
        Dim saveLastColRange As String = String.Empty


        modUtility.DebugPrint("getRef: Entered with queryNo = " & queryNo)

        'This portion is only to count the number of columns in the selected query
        modUtility.DebugPrint("getRef: Reading numberRef from S11")
        ' S11 holds how many reference rows follow, starting at row 12.
        qryRange = sheet.Range("S11").Value
        qryFieldCount = 0
        modUtility.DebugPrint("getRef: Starting first loop to count fields, headers, and extendable areas")
        For n = 1 To qryRange
            ' Only rows whose column S equals the query number from column D of the query row are
            ' counted.
            If sheet.Range("S" & (n + 11).ToString).Value = queryNo Then
                Dim s As String
                ' Rows whose V code is 4100 or 4098 and whose W name starts with "LinkedArea"
                ' count as data fields; the other two checks count heading and extend areas by
                ' their own codes and prefixes.
                If sheet.Range("V" & (n + 11).ToString).Text = "4100" Or sheet.Range("V" & (n + 11).ToString).Text = "4098" Then
                    s = sheet.Range("W" & (n + 11).ToString).Text
                    If s.Substring(0, 10) = "LinkedArea" Then
                        qryFieldCount = qryFieldCount + 1
                        modUtility.DebugPrint("getRef: Found LinkedArea, qryFieldCount now " & qryFieldCount)
                    End If

                End If

                If sheet.Range("V" & (n + 11).ToString).Text = "8" Then
                    s = sheet.Range("W" & (n + 11).ToString).Text
                    If s.Substring(0, 11) = "HeadingArea" Then
                        qryHeaders = qryHeaders + 1
                        modUtility.DebugPrint("getRef: Found HeadingArea, qryHeadersCount now " & qryHeaders)
                    End If
                End If
                If sheet.Range("V" & (n + 11).ToString).Text = "4160" Or sheet.Range("V" & (n + 11).ToString).Text = "4224" Then
                    s = sheet.Range("W" & (n + 11).ToString).Text
                    If s.Substring(0, 10) = "ExtendArea" Then
                        qryExtendable = qryExtendable + 1
                        modUtility.DebugPrint("getRef: Found ExtendArea, qryExtendableCount now " & qryExtendable)
                    End If
                End If
            End If
        Next n
        modUtility.DebugPrint("getRef: Finished first loop. qryFieldCount=" & qryFieldCount & ", qryHeadersCount=" & qryHeaders & ", qryExtendableCount=" & qryExtendable)

        ' Integer counts are stored in String fields here; createXML writes them out as text.
        g_numOfColumns = qryFieldCount
        g_extAreaCellCount = qryExtendable
        g_viewLoadSeq += 1
        ' With no heading area the header count is set to the view's column count, which also
        ' makes the header-filling block in the second pass skip every row.
        If qryHeaders = 0 Then
            qryHeaders = g_ViewColumns.Length
            modUtility.DebugPrint("getRef: qryHeadersCount was 0, set to g_ViewColumns.Length = " & g_ViewColumns.Length)
        End If
        ' Create arrays to hold Columns Name, Field Name and Cell Range
        modUtility.DebugPrint("getRef: Creating arrays for fields, headers, cell ranges, and extendable ranges")
        ' Arrays are sized from the counts; a count of 0 gives an empty array whose upper bound is
        ' -1.
        Dim fields(qryFieldCount - 1) As String
        Dim headers(qryHeaders - 1) As String
        Dim cellRanges(qryFieldCount - 1) As String
        Dim extendableRangeArray(qryExtendable - 1) As String

        ' End of counting section

        ' This section reads the actual range (RANGE) of each Column Name, Field Name and Cell Names used in each query 
        modUtility.DebugPrint("getRef: Starting second loop to process references")
        For n2 = 1 To qryRange
            If sheet.Range("S" & (n2 + 11).ToString).Value = queryNo Then
                wk_range = sheet.Range("T" & (n2 + 11).ToString).Text 'parentRange
                reference = sheet.Range("U" & (n2 + 11).ToString).Text 'sheet_range
                Dim v As String = sheet.Range("W" & (n2 + 11).ToString).Text

                ' Only the first heading range is kept in g_range. clearGlobalValues sets it to
                ' String.Empty, which VB also treats as equal to Nothing, so the next query
                ' captures its own.
                If v.Substring(0, 11) = "HeadingArea" Then
                    g_HeadersFlag = True
                    modUtility.DebugPrint("getRef: Found HeadingArea in second loop, g_HeadersFlag set True")
                    If g_range = Nothing Then
                        g_range = wk_range
                        modUtility.DebugPrint("getRef: g_range was Nothing, set to " & wk_range)
                    End If
                End If

                modUtility.DebugPrint("getRef: before checking qryHeadersCount and qryFieldCount")
                ' If headers flag is True then need to skip the columns thatb do not appear in the view 
                If qryHeaders <> g_ViewColumns.Length And counterArrayPosition_Head <> qryFieldCount Then
                    modUtility.DebugPrint("getRef: qryHeadersCount <> g_ViewColumns.Length")
                    Dim pntr As String
                    pntr = sheet.Range("U" & (n2 + 11).ToString).Text.ToString
                    modUtility.DebugPrint("getRef: qryHeadersCount <> g_ViewColumns.Length 1")
                    headers(counterArrayPosition_Head) = g_ViewColumns(CInt(pntr.Substring(1)) - 1)
                    modUtility.DebugPrint("getRef: qryHeadersCount <> g_ViewColumns.Length 2")
                    g_columnsSelected = g_columnsSelected & headers(counterArrayPosition_Head).Replace(" ", "") & "@"
                    modUtility.DebugPrint("getRef: Added header " & headers(counterArrayPosition_Head) & " at position " & counterArrayPosition_Head)
                    counterArrayPosition_Head = counterArrayPosition_Head + 1
                End If

                'Get the EXCEL range for the fields in 'Select a View'
                modUtility.DebugPrint("getRef: before checking qryHeadersCount and qryFieldCount")
                modUtility.DebugPrint(String.Format("getRef: g_ViewColumns.Length = {0} : counterArrayPosition_Head = {1}", g_ViewColumns.Length, counterArrayPosition_Head))
                ' The first matching row fixes the top-left corner of g_nameBoxRefRange, from the
                ' heading range when one exists, otherwise from that row's own address.
                If counterArrayPosition = 0 Then
                    modUtility.DebugPrint("getRef: counterArrayPosition = 0")
                    If g_HeadersFlag And g_range <> Nothing Then
                        modUtility.DebugPrint("getRef: before call to getRangeSplit 1")
                        all_ranges = getRangeSplit(g_range)
                        modUtility.DebugPrint("getRef: after call to getRangeSplit 1")
                        g_nameBoxRefRange = all_ranges.SheetName & "!$" & all_ranges.FromColumn & "$" & all_ranges.FromRow
                        modUtility.DebugPrint("getRef: Set g_nameBoxRefRange (header) to " & g_nameBoxRefRange)
                    Else
                        all_ranges = getRangeSplit(wk_range)
                        g_nameBoxRefRange = all_ranges.SheetName & "!$" & all_ranges.FromColumn & "$" & all_ranges.FromRow
                        modUtility.DebugPrint("getRef: Set g_nameBoxRefRange (no header) to " & g_nameBoxRefRange)
                    End If
                End If

                If v.Substring(0, 10) = "LinkedArea" Then
                    all_ranges = getRangeSplit(wk_range)
                    modUtility.DebugPrint("getRef: Processing LinkedArea at xcounter=" & n2)
                    ' Every column inserted earlier shifts later columns right, so the start
                    ' column is offset by the number of columns added so far
                    ' (showcaseDataCounter).
                    fromColumn = GetExcelColumnNumber(all_ranges.FromColumn) + showcaseDataCounter
                    ' The view position of this field is the numeric part of U, implicitly
                    ' converted to Int32.
                    refNumber = reference.Substring(1, reference.Length - 1)

                    ' The last linked field closes the name-box address with its bottom-right
                    ' corner and records which sheet the data is on.
                    If counterArrayPosition = qryFieldCount - 1 Then
                        g_nameBoxRefRange = g_nameBoxRefRange & ":" & "$" & all_ranges.ToColumn & "$" & all_ranges.ToRow
                        modUtility.DebugPrint("getRef: Finalized g_nameBoxRefRange to " & g_nameBoxRefRange)

                        g_sheetName = all_ranges.SheetName
                    End If

                    fields(counterArrayPosition) = sheet.Range("U" & (n2 + 11).ToString).Text.ToString
                    cellRanges(counterArrayPosition) = sheet.Range("T" & (n2 + 11).ToString).Text.ToString

                    Do Until refNumber = counter + 1
                        Dim str As String
                        str = sheet.Range("T" & (n2 + 11).ToString).Text.ToString
                        ' Every $-bounded occurrence of the old column letter in the address is swapped.
                        ' "Sheet1!$C$5:$C$20" becomes "Sheet1!$D$5:$D$20" when fromColumn is 4.
                        str = str.Replace("$" & all_ranges.FromColumn & "$", "$" & GetExcelColumnName(fromColumn) & "$")
                        ' Inserted columns get names in the same "LC_" + view + time +
                        ' column-letter form as real fields.
                        Dim NameRange_String2 As String = "LC_" & g_objName & "_" & timeStamp & "_" & GetExcelColumnName(fromColumn) 'Originally from column 'G' instead of "G". This is being changed so it is similar to other nameboxes
                        g_colRefRanges = g_colRefRanges & NameRange_String2 & "@" & str & "/"
                        modUtility.DebugPrint("getRef: Inserting missing column, NameRange_String2=" & NameRange_String2 & ", sheetRange=" & str)
                        ' Resize(,1).EntireColumn.Insert inserts a whole column at the address,
                        ' pushing existing data one column right.
                        workbook.Application.Range(str).Resize(, 1).EntireColumn.Insert()
                        workbook.Names.Add(Name:=NameRange_String2, RefersTo:=str)
                        counter = counter + 1
                        fromColumn = fromColumn + 1
                        showcaseDataCounter = showcaseDataCounter + 1

                    Loop
                    counterArrayPosition = counterArrayPosition + 1
                    counter = counter + 1
                    newColRange = sheet.Range("T" & (n2 + 11).ToString).Text.ToString
                    ' The stored address is only rewritten when earlier inserts have moved this
                    ' column.
                    If showcaseDataCounter > 0 Then newColRange = newColRange.Replace("$" & all_ranges.FromColumn & "$", "$" & GetExcelColumnName(fromColumn) & "$")
                    NameRange_String = "LC_" & g_objName & "_" & timeStamp & "_" & GetExcelColumnName(fromColumn)
                    g_colRefRanges = g_colRefRanges & NameRange_String & "@" & newColRange & "/"
                    modUtility.DebugPrint("getRef: Adding NameRange_String=" & NameRange_String & ", newColRange=" & newColRange)
                    workbook.Names.Add(Name:=NameRange_String, RefersTo:=newColRange)
                    ' Change range in total row to use equation from showcase
                    Try
                        ' Quotes around a sheet name are removed so Sheets() can find the sheet by
                        ' its plain name.
                        all_ranges.SheetName = all_ranges.SheetName.Replace("'", "")
                        Dim found As Object
                        found = workbook.Sheets(all_ranges.SheetName.ToString).Range(all_ranges.ToColumn & ":" & all_ranges.ToColumn).Find(v)
                        If Not found Is Nothing Then
                            workbook.Sheets(all_ranges.SheetName).Range(all_ranges.ToColumn & found.row.ToString).Replace(v, NameRange_String)
                            modUtility.DebugPrint("getRef: Replaced total in sheet " & all_ranges.SheetName)
                        End If
                    Catch ex As Exception
                        modUtility.DebugPrint("getRef: Exception in totals replace: " & ex.Message)
                        MsgBox(ex.Message)
                    End Try


                    ' Remembered so later view columns can be placed one column to the right of
                    ' the last linked field.
                    saveLastColRange = newColRange
                End If
                If v.Substring(0, 10) = "ExtendArea" Then
                    modUtility.DebugPrint("getRef: Processing ExtendArea at xcounter=" & n2)

                    ' Adds the view columns that follow the last linked field, one column further
                    ' right each time, until counter equals the view's column count. Without a
                    ' saved field address nothing can be placed, so the loop exits.
                    Do Until g_ViewColumns.Length = counter
                        If saveLastColRange <> String.Empty Then
                            fromColumn = fromColumn + 1
                            all_ranges = getRangeSplit(saveLastColRange)
                            saveLastColRange = saveLastColRange.Replace("$" & all_ranges.FromColumn & "$", "$" & GetExcelColumnName(fromColumn) & "$")
                            ' Sheet columns are inserted only when the query counted extend areas;
                            ' otherwise only the name is created.
                            If qryExtendable > 0 Then
                                workbook.Application.Range(saveLastColRange).Resize(, 1).EntireColumn.Insert()
                            End If
                            NameRange_String = "LC_" & g_objName & "_" & timeStamp & "_" & GetExcelColumnName(fromColumn)
                            workbook.Names.Add(Name:=NameRange_String, RefersTo:=saveLastColRange)
                            g_colRefRanges = g_colRefRanges & NameRange_String & "@" & saveLastColRange & "/"

                            modUtility.DebugPrint("getRef: Added missing column for ExtendArea, nameBox=" & NameRange_String & ", saveLastColRange=" & saveLastColRange)
                            counter = counter + 1
                            showcaseDataCounter = showcaseDataCounter + 1
                        Else
                            modUtility.DebugPrint("getRef: saveLastColRange is empty, exiting Do loop for ExtendArea")
                            Exit Do


                        End If
                    Loop

                    ' After inserts the extend area's old name is deleted and re-added as
                    ' "ExArea_" + view + the last character of the old name, pointing at the
                    ' address read from column T.
                    If showcaseDataCounter > 0 Then
                        Dim wk_saveLastColRange As String
                        Dim wk_range_old As String
                        wk_saveLastColRange = sheet.Range("T" & (n2 + 11).ToString).Text.ToString
                        all_ranges = getRangeSplit(wk_saveLastColRange)

                        wk_range_old = sheet.Range("T" & (n2 + 11).ToString).Text.ToString

                        Dim wk_name As String
                        wk_name = workbook.Application.Range(wk_range_old).Name.Name
                        For Each dName As Name In workbook.Application.ActiveWorkbook.Names
                            If dName.Name = wk_name Then
                                dName.Delete()
                                modUtility.DebugPrint("getRef: Deleted old extendable NameBox " & wk_name)
                                Exit For
                            End If
                        Next

                        extendableRangeArray(counterArrayPosition_Ext) = wk_range_old
                        counterArrayPosition_Ext = counterArrayPosition_Ext + 1
                        workbook.Names.Add(Name:="ExArea_" & g_objName & "_" & wk_name.Substring(wk_name.Length - 1), RefersTo:=wk_range_old)

                        modUtility.DebugPrint("getRef: Added new extendable NameBox for " & wk_range_old)

                    Else
                        extendableRangeArray(counterArrayPosition_Ext) = sheet.Range("T" & (n2 + 11).ToString).Text.ToString
                        counterArrayPosition_Ext = counterArrayPosition_Ext + 1
                        modUtility.DebugPrint("getRef: Added extendableRangeArray at position " & counterArrayPosition_Ext - 1)

                    End If

                End If
            End If
        Next

        modUtility.DebugPrint("getRef: Finished second loop. Now checking for more removed columns to add to sheet reference")
        ' Any view columns still unaccounted for after the scan get names to the right of the last
        ' field, without inserting sheet columns.
        Do Until g_ViewColumns.Length = counter
            If saveLastColRange <> String.Empty Then
                fromColumn = fromColumn + 1
                all_ranges = getRangeSplit(saveLastColRange)
                saveLastColRange = saveLastColRange.Replace("$" & all_ranges.FromColumn & "$", "$" & GetExcelColumnName(fromColumn) & "$")
                NameRange_String = "LC_" & g_objName & "_" & timeStamp & "_" & GetExcelColumnName(fromColumn)
                workbook.Names.Add(Name:=NameRange_String, RefersTo:=saveLastColRange)
                g_colRefRanges = g_colRefRanges & NameRange_String & "@" & saveLastColRange & "/"
                modUtility.DebugPrint("getRef: Added trailing missing column, nameBox=" & NameRange_String & ", saveLastColRange=" & saveLastColRange)
                counter = counter + 1
                showcaseDataCounter = showcaseDataCounter + 1

            Else
                modUtility.DebugPrint("getRef: saveLastColRange is empty, exiting trailing Do loop")
                Exit Do
            End If
        Loop

        Try
            modUtility.DebugPrint("getRef: Calculating number of rows and creating nameBox range")
            ' Rows are counted from the last field's address, e.g. "$C$5:$C$20" gives 16. With no
            ' linked field the index is -1 and throws, which the Catch below logs and rethrows.
            g_numOfRows = getNumRows(cellRanges(counterArrayPosition - 1))
            ' The name box spans from the heading range, or the first field, to the last field's
            ' bottom-right corner.
            If g_HeadersFlag Then
                g_nameBoxRefRange = getNameBoxRange(g_range, cellRanges(counterArrayPosition - 1))
            Else
                g_nameBoxRefRange = getNameBoxRange(cellRanges(0), cellRanges(counterArrayPosition - 1))
            End If

            g_cellsNameBoxName = "NB_" & g_objName & "_" & timeStamp
            workbook.Names.Add(Name:=g_cellsNameBoxName, RefersTo:=g_nameBoxRefRange)

            modUtility.DebugPrint("getRef: Created NameBox " & g_cellsNameBoxName & " with range " & g_nameBoxRefRange)
            'END OF CREATING NameBOX REFERENCE RANGE

            'The following code segment deletes nameboxes with linked area prefix
            For Each nm As Name In workbook.Application.ActiveWorkbook.Names
                Try
                    ' Each name is checked in its own Try, so a name shorter than 10 characters,
                    ' whose Substring throws, is only logged and skipped.
                    If nm.Name.Substring(0, 10) = "LinkedArea" Then
                        nm.Delete()

                        modUtility.DebugPrint("getRef: Deleted old LinkedArea NameBox " & nm.Name)

                    End If
                Catch ex As Exception
                    modUtility.DebugPrint("getRef: Exception while deleting LinkedArea NameBox: " & ex.Message)
                End Try
            Next

            ' Reads back how many columns the new NB_ name covers, including any inserted ones.
            g_totalNumOfColumns_inRange = workbook.Application.Range(g_cellsNameBoxName).Columns.Count.ToString

            modUtility.DebugPrint("getRef: g_totalNumOfColumns_inRange = " & g_totalNumOfColumns_inRange)
        Catch ex As Exception

            modUtility.DebugPrint("getRef: Exception in final Try: " & ex.Message)
            ' Rethrown so btnProcess_Click stops the loop and rolls back.
            Throw
        End Try

        If qryExtendable > 0 Then
            ' The extendable range runs from the first extend area's top-left corner to the last
            ' one's bottom-right corner.
            g_extendableAreaRange = getNameBoxRange(extendableRangeArray(0), extendableRangeArray(extendableRangeArray.Length - 1))
            modUtility.DebugPrint("getRef: Set g_extendableAreaRange = " & g_extendableAreaRange)
            ' This code segment deletes and adds nameboxes with extend area prefix
            Dim wk_saveName_ext As String
            ' Each remaining "ExtendArea" name is copied to an "ExArea_" name with the same
            ' RefersTo and final character, and the old name is then deleted.
            For Each nm As Name In workbook.Application.ActiveWorkbook.Names
                If nm.Name.StartsWith("ExtendArea") Then
                    wk_saveName_ext = nm.RefersTo.ToString
                    workbook.Names.Add(Name:="ExArea_" & g_objName & "_" & nm.Name.Substring(nm.Name.Length - 1), RefersTo:=wk_saveName_ext)

                    modUtility.DebugPrint("getRef: Replaced ExtendArea NameBox " & nm.Name)
                    nm.Delete()

                End If

            Next


        End If
        modUtility.DebugPrint("getRef: Exiting")

    End Sub
    ''' <summary>
    ''' Splits an A1 address such as "=Sheet1!$B$5:$D$20" into sheet, from column/row and to
    ''' column/row. Because in_range is ByRef, stripping a "[...]" prefix also changes the caller's
    ''' variable. On a parse error the message is shown and a partly filled result is returned.
    ''' </summary>
    Public Function getRangeSplit(ByRef in_range As String) As rangeSplit
        Dim return_range As New rangeSplit
        modUtility.DebugPrint("getRangeSplit: Entered with in_range = " & in_range)

        Try

            Dim intPos As Int32
            Dim fromSplit() As String
            Dim toSplit() As String

            Dim hasEqual As Boolean
            ' InStr is 1-based, so 1 means the address starts with "=".
            If InStr(in_range, "=") = 1 Then hasEqual = True
            intPos = InStr(in_range, "]")
            ' Drops everything up to and including "]", e.g. "[Book.xlsx]Sheet1!$A$1" becomes
            ' "Sheet1!$A$1".
            If intPos <> 0 Then in_range = in_range.Substring(intPos, in_range.Length - intPos)
            intPos = InStr(in_range, "!")
            If intPos > 0 Then

                If hasEqual Then 'drop the = off the tab name
                    ' For "=Sheet1!$B$5:$D$20" the "!" is at position 8, so Substring(1, 6) gives
                    ' "Sheet1" without the "=".
                    return_range.SheetName = in_range.Substring(1, intPos - 2)
                Else
                    return_range.SheetName = in_range.Substring(0, intPos - 1)
                End If

                ' The part after "!" is "$B$5:$D$20". Splitting a corner on "$" gives "", "B",
                ' "5", hence indices 1 and 2. A single cell uses the same corner for both ends.
                fromSplit = Split(in_range.Substring(intPos, in_range.Length - intPos), ":")
                toSplit = Split(fromSplit(0), "$")
                If fromSplit.Length > 1 Then
                    fromSplit = Split(fromSplit(1), "$")
                Else
                    fromSplit = toSplit
                End If
                return_range.FromColumn = toSplit(1)

                return_range.FromRow = toSplit(2)
                return_range.ToColumn = fromSplit(1)

                return_range.ToRow = fromSplit(2)

            Else
                ' Without "!" the SheetName field is left unset and only the corners are parsed.
                fromSplit = Split(in_range, ":")
                toSplit = Split(fromSplit(0), "$")
                If fromSplit.Length > 1 Then
                    fromSplit = Split(fromSplit(1), "$")
                Else
                    fromSplit = toSplit
                End If

                return_range.FromColumn = toSplit(1)
                return_range.FromRow = toSplit(2)
                return_range.ToColumn = fromSplit(1)
                return_range.ToRow = fromSplit(2)


            End If
        Catch ex As Exception
            modUtility.DebugPrint(String.Format("Error in getRangeSplit{0}{1}", vbCrLf, ex.Message))
            MessageBox.Show(ex.Message)
        End Try
        modUtility.DebugPrint("getRangeSplit: End")
        Return return_range
    End Function

    ''' <summary>
    ''' Counts rows inclusively: "$C$5:$C$20" gives 20 - 5 + 1 = 16.
    ''' </summary>
    Public Function getNumRows(ByVal in_range As String) As String
        Dim all_ranges As rangeSplit = getRangeSplit(in_range)
        Dim start As Int32 = CInt(all_ranges.FromRow)
        Dim last As Int32 = CInt(all_ranges.ToRow)
        getNumRows = (last - start + 1).ToString
    End Function

    ''' <summary>
    ''' Joins the top-left of the left range with the bottom-right of the right range, taking the
    ''' sheet name only from the left. "Sheet1!$B$5:$B$20" and "Sheet1!$E$5:$E$20" give
    ''' "=Sheet1!$B$5:$E$20", and increaseColumnCount 2 would end at $G$20.
    ''' </summary>
    Public Function getNameBoxRange(ByVal in_rangeLeft As String, ByVal in_rangeRight As String, Optional increaseColumnCount As Int32 = 0) As String
        Dim all_ranges As rangeSplit
        Dim return_range As String = Nothing

        all_ranges = getRangeSplit(in_rangeLeft)

        return_range = "=" & all_ranges.SheetName & "!" & "$" & all_ranges.FromColumn & "$" & all_ranges.FromRow
        all_ranges = getRangeSplit(in_rangeRight)
        If increaseColumnCount > 0 Then

            return_range = return_range & ":" & "$" & GetExcelColumnName(GetExcelColumnNumber(all_ranges.ToColumn) + increaseColumnCount) & "$" & all_ranges.ToRow
        Else
            return_range = return_range & ":" & "$" & all_ranges.ToColumn & "$" & all_ranges.ToRow
        End If

        Return return_range
    End Function

    ''' <summary>
    ''' Serialises the current query's fields by string concatenation. Only the view name and
    ''' description pass through SecurityElement.Escape; the others are inserted as they are. The
    ''' part is added to the open workbook, then the fields are cleared for the next query.
    ''' </summary>
    Public Function createXML() As Boolean
        Dim xml As String
        xml = "<?xml version=" & ControlChars.Quote & "1.0" & ControlChars.Quote & " encoding=" & ControlChars.Quote & "utf-8" & ControlChars.Quote & " ?>" & _
              "<sequel xmlns=" & ControlChars.Quote & "urn:viewpoint-refresh" & ControlChars.Quote & ">" & _
              "<object><migration></migration>" & _
              "<system>" & g_system & "</system>" & _
              "<library>" & g_lib & "</library>" & _
              "<view>" & System.Security.SecurityElement.Escape(g_objName) & "</view>" & _
              "<viewDesc>" & System.Security.SecurityElement.Escape(g_ViewDesc) & "</viewDesc>" & _
              "<viewType>" & g_viewType & "</viewType>" & _
              "<repoName>" & DBQInfo.dbqRepoName & "</repoName><repoFilePath>" & DBQInfo.dbqRepoPath & "</repoFilePath>" & _
              "<repoFileName>" & DBQInfo.dbqRepoFile & "| </repoFileName>" & _
              "<JDE_View>" & DBQInfo.dbqIsJDE & "</JDE_View>" &
              "<headers>" & g_HeadersFlag & "</headers>" & _
              "<numOfRecords>" & g_numOfRecords & "</numOfRecords>" & _
              "<range>" & g_range & "</range>" & _
              "<numOfRows>" & g_numOfRows & "</numOfRows>" & _
              "<numOfColumns>" & g_ViewColumns.Length.ToString & "</numOfColumns>" & _
              "<totalNoColinRange>" & g_totalNumOfColumns_inRange & "</totalNoColinRange>" & _
              "<nameBox_Ref>" & g_nameBoxRefRange & "</nameBox_Ref>" & _
              "<sheetName>" & g_sheetName & "</sheetName>" & _
              "<cellRefNameBox>" & g_cellsNameBoxName & "</cellRefNameBox>" & _
              "<extendableAreaRange>" & g_extendableAreaRange & "</extendableAreaRange>" & _
              "<extendableAreaCount>" & g_extAreaCellCount & "</extendableAreaCount>" & _
              "<viewLoadSeq>" & g_viewLoadSeq & "</viewLoadSeq>" & _
              "<columnsSelected>" & g_columnsSelected & "</columnsSelected>" & _
              "<colSelected_Count>" & g_numOfColumns & "</colSelected_Count>" & _
              "<colRefRange>" & g_colRefRanges & "</colRefRange>" & _
              "</object></sequel>"


        ' Added to the workbook in memory; it is only stored when btnProcess_Click saves the
        ' workbook.
        workbook.CustomXMLParts.Add(xml)
        clearGlobalValues()
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' Stores both the full path and the bare file name, which btnProcess_Click needs to build the
    ''' backup and replacement paths.
    ''' </summary>
    Private Sub btnSelectSpreadsheet_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectSpreadsheet.Click
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = "C:\"
        ofd.Filter = "Excel files (*.xls*)|*.xls*|All files (*.*)|*.*"
        If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtFileName.Text = ofd.FileName
            wk_safeFileName = ofd.SafeFileName
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-query fields after each XML part is written. g_viewLoadSeq, gErrorFlag,
    ''' timeStamp and g_ViewColumns are not reset here.
    ''' </summary>
    Private Sub clearGlobalValues()

        'setting the formlevel variables to nothing to Later on be used by viewReferences form in correct context
        g_system = String.Empty
        g_lib = String.Empty
        g_objName = String.Empty
        g_ViewDesc = String.Empty
        g_viewType = String.Empty
        g_HeadersFlag = False
        g_numOfRecords = 0
        g_range = String.Empty
        g_numOfRows = String.Empty
        g_totalNumOfColumns_inRange = String.Empty
        g_nameBoxRefRange = String.Empty
        g_sheetName = String.Empty
        g_cellsNameBoxName = String.Empty
        g_extendableAreaRange = String.Empty
        g_extAreaCellCount = String.Empty
        g_columnsSelected = String.Empty
        g_numOfColumns = String.Empty
        g_colRefRanges = String.Empty

    End Sub

    ''' <summary>
    ''' Converts a 1-based column number to letters, with no zero digit. For 28, (28-1) Mod 26 = 1
    ''' gives "B", then (28-1)/26 rounds to 1, which gives "A", so the result is "AB". Values of 0
    ''' or less return "".
    ''' </summary>
    Public Shared Function GetExcelColumnName(columnNumber As Integer) As String

        If columnNumber <= 0 Then Return String.Empty
        Dim dividend As Integer = columnNumber
        Dim modulo As Integer

        modulo = (dividend - 1) Mod 26
        Return GetExcelColumnName(CInt((dividend - modulo) / 26)) + Convert.ToChar(65 + modulo).ToString

    End Function
    ''' <summary>
    ''' Reads the letters as base 26 with A=1: "AB" gives 1*26 + 2 = 28. Any non-letter throws
    ''' ArgumentException, and an empty name returns 0.
    ''' </summary>
    Function GetExcelColumnNumber(ByVal columnName As String) As Integer

        Dim Sum = 0

        columnName = columnName.ToUpperInvariant()

        For i As Integer = 0 To columnName.Length - 1
            Dim thisLetter = columnName(i)

            If (thisLetter < "A"c OrElse thisLetter > "Z"c) Then
                Throw New ArgumentException("Invalid column name.")
            End If

            Sum *= 26
            Sum += (Asc(thisLetter) - Asc("A") + 1)
        Next

        Return Sum
    End Function
    ''' <summary>
    ''' Creates the shared allConnections object with debug logging on when the form loads; if that
    ''' fails, the error is shown and the form closes before any migration can start.
    ''' </summary>
    Private Sub MainFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Initialize Sequel.data.dll and pass the Activeconnection 
            modUtility.DebugPrint("******************************************")
            modUtility.DebugPrint("Showcase Plug In Migration Utility started...")
            modUtility.DebugPrint("Initializing Sequel.Data.dll...")
            allConnections = New SEQUELconnections
            allConnections.DebugLogging = True
            modUtility.DebugPrint("Sequel.Data.dll initialized")
        Catch ex As Exception
            MessageBox.Show("Error initializing Sequel.Data.dll: " & ex.Message)
            Close()
        End Try
    End Sub
End Class
