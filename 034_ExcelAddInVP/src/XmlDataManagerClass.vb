' Keeps the workbook's view definitions in custom XML parts under the namespace
' urn:viewpoint-refresh and mirrors them as ViewDefinition objects in AllViewDefs. The constructor
' loads each such part through LoadViewDefXml, which reads elements with XmlPropertyReader, and
' then records every sheet's name together with that sheet's A1 range. BuildXmlForViewDef is the
' reverse of LoadViewDefXml. SaveViewDefXml, UpdateViewDefXml and RemoveViewDefXml add, replace or
' delete parts, and a part's Id becomes the view's ID, so the ID changes whenever the part is
' rewritten. CheckForWorkbookChanges compares the recorded sheet names with the current ones,
' rewrites the stored XML when a sheet was renamed, and reloads.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports SEQUEL
Imports System.Text.RegularExpressions

Public Class XmlDataManagerClass
    ''' <summary>
    ''' In-memory form of one stored view. Most fields map to an element that BuildXmlForViewDef
    ''' writes and LoadViewDefXml reads back. LoadingData and SequelObject are never written, and
    ''' JDE_View is written but not read back.
    ''' </summary>
    Public Class ViewDefinition
        Public System As String = String.Empty
        Public Library As String = String.Empty
        Public ViewName As String = String.Empty
        Public ViewType As String = String.Empty
        Public ViewDesc As String = String.Empty
        Public RepoName As String = String.Empty
        ''' <summary>
        ''' Set from Connections.GetRepoIndex in repo mode and written after the "|" in the repoName
        ''' element.
        ''' </summary>
        Public RepoIndex As Integer
        Public RepoFilePath As String = String.Empty
        Public RepoFileName As String = String.Empty
        Public JDE_View As Boolean 'True if logged in to JDE & is not a custom view
        Public PromptOnOpen As Boolean 'True if we prompt the user for variable input before refresh
        Public VariableNames As String = String.Empty
        Public VariableRanges As String = String.Empty
        Public MaxNumberOfRecords As Integer 'From the Retrieval Criteria tab
        Public ReturnedDataRowCount As Integer 'Number of rows inserted to ws as per the Retrieval Criteria tab 
        Public ReturnedColumnCount As Integer 'Number of columns inserted to ws as per the Retrieval Criteria tab 
        Public SelectedColumnCount As Integer '# of columns checked on VP's Column Selection tab 
        Public SelectedColumnNames As String = String.Empty
        Public SheetName As String = String.Empty
        Public RangeStart As String = String.Empty
        Public RangeName As String = String.Empty
        Private _rangeAddress As String = String.Empty
        Public RangeColumnCount As Integer
        Public ColumnRanges As String = String.Empty
        Public DynamicColumnsRange As String = String.Empty
        Public IncludeHeaderRow As Boolean
        Public LoadSequence As Integer
        Public EmbedInWorkbook As Boolean
        Public LoadedFromXml As Boolean

        ''' <summary>
        ''' LoadViewDefXml sets this to Nothing, so code that reads it must allow Nothing, as Clone
        ''' and the colRefRange step of BuildXmlForViewDef do.
        ''' </summary>
        Public ColumnList As New List(Of ColumnInfo)
        Public VariableList As New List(Of VariableInfo)
        Public SequelObject As Object
        ''' <summary>
        ''' Holds the Id of the custom XML part the view was loaded from or last saved to, and it is
        ''' empty for a view never saved.
        ''' </summary>
        Private _iD As String

        Public Property RangeAddress() As String
            Get
                Return _rangeAddress
            End Get
            Set(ByVal value As String)
                _rangeAddress = value
            End Set
        End Property

        Public Property ID() As String
            Get
                Return _iD
            End Get
            Set(ByVal value As String)
                _iD = value
            End Set
        End Property

        Public LoadingData As Boolean = False

        ''' <summary>
        ''' Copies every field and builds new ColumnInfo and VariableInfo objects for both lists.
        ''' OldDataRangeNames and SequelObject are plain reference assignments, so the clone and the
        ''' original share those objects.
        ''' </summary>
        Public Function Clone() As ViewDefinition
            Dim newViewDef As New ViewDefinition
            newViewDef.ID = Me.ID
            newViewDef.LoadingData = Me.LoadingData
            newViewDef.System = Me.System
            newViewDef.Library = Me.Library
            newViewDef.ViewName = Me.ViewName
            newViewDef.ViewType = Me.ViewType
            newViewDef.ViewDesc = Me.ViewDesc
            newViewDef.RepoName = Me.RepoName
            newViewDef.RepoIndex = Me.RepoIndex
            newViewDef.RepoFilePath = Me.RepoFilePath
            newViewDef.RepoFileName = Me.RepoFileName
            newViewDef.JDE_View = Me.JDE_View
            newViewDef.PromptOnOpen = Me.PromptOnOpen
            newViewDef.VariableNames = Me.VariableNames
            newViewDef.VariableRanges = Me.VariableRanges
            newViewDef.MaxNumberOfRecords = Me.MaxNumberOfRecords
            newViewDef.ReturnedDataRowCount = Me.ReturnedDataRowCount
            newViewDef.ReturnedColumnCount = Me.ReturnedColumnCount
            newViewDef.SelectedColumnCount = Me.SelectedColumnCount
            newViewDef.SelectedColumnNames = Me.SelectedColumnNames
            newViewDef.SheetName = Me.SheetName
            newViewDef.RangeStart = Me.RangeStart
            newViewDef.RangeName = Me.RangeName
            newViewDef.RangeAddress = Me.RangeAddress
            newViewDef.RangeColumnCount = Me.RangeColumnCount
            newViewDef.ColumnRanges = Me.ColumnRanges
            newViewDef.DynamicColumnsRange = Me.DynamicColumnsRange
            newViewDef.IncludeHeaderRow = Me.IncludeHeaderRow
            newViewDef.LoadSequence = Me.LoadSequence
            newViewDef.EmbedInWorkbook = Me.EmbedInWorkbook
            newViewDef.LoadedFromXml = Me.LoadedFromXml
            newViewDef.SequelObject = Me.SequelObject
            newViewDef.OldDataRangeNames = Me.OldDataRangeNames
            newViewDef.ColumnList = New List(Of ColumnInfo)
            ' A Nothing ColumnList, as left by LoadViewDefXml, becomes an empty list in the clone
            ' rather than Nothing.
            If Me.ColumnList IsNot Nothing Then
                For Each columnInfo As ColumnInfo In Me.ColumnList
                    Dim newColumnInfo As New ColumnInfo
                    newColumnInfo.Name = columnInfo.Name
                    newColumnInfo.DisplayName = columnInfo.DisplayName
                    newColumnInfo.DataLength = columnInfo.DataLength
                    newColumnInfo.DataPrecision = columnInfo.DataPrecision
                    newColumnInfo.Length = columnInfo.Length
                    newColumnInfo.Subtotal = columnInfo.Subtotal
                    newColumnInfo.SubtotalFunction = columnInfo.SubtotalFunction
                    newColumnInfo.Text = columnInfo.Text
                    newColumnInfo.Value = columnInfo.Value
                    newColumnInfo.DataRangeAddress = columnInfo.DataRangeAddress
                    newColumnInfo.DataRangeName = columnInfo.DataRangeName
                    newColumnInfo.HeaderText = columnInfo.HeaderText
                    newColumnInfo.Include = columnInfo.Include
                    newColumnInfo.InternalDisplayText = columnInfo.InternalDisplayText
                    newColumnInfo.InternalName = columnInfo.InternalName
                    newViewDef.ColumnList.Add(newColumnInfo)
                Next
            End If
            newViewDef.VariableList = New List(Of VariableInfo)
            If Me.VariableList IsNot Nothing Then
                For Each variableInfo As VariableInfo In Me.VariableList
                    Dim newVariableInfo As New VariableInfo
                    newVariableInfo.Name = variableInfo.Name
                    newVariableInfo.PromptText = variableInfo.PromptText
                    newVariableInfo.Type = variableInfo.Type
                    newVariableInfo.Length = variableInfo.Length
                    newVariableInfo.ValueRangeAddress = variableInfo.ValueRangeAddress
                    newVariableInfo.Value = variableInfo.Value
                    newViewDef.VariableList.Add(newVariableInfo)
                Next
            End If

            Return newViewDef
        End Function

        ''' <summary>
        ''' Filled on load with the name part of each "name@address" entry in colRefRange.
        ''' </summary>
        Public OldDataRangeNames As List(Of String)

        ''' <summary>
        ''' When ColumnRanges is empty, BuildXmlForViewDef writes DataRangeName and DataRangeAddress
        ''' of each column as "name@address^" into colRefRange.
        ''' </summary>
        Public Class ColumnInfo
            Public Name As String
            Public DisplayName As String
            Public DataLength As Integer
            Public DataPrecision As Integer
            Public Length As Integer 'From the Retrieval Criteria tab
            Public Subtotal As String
            Public SubtotalFunction As String
            Public Text As String
            Public Value As String
            Public DataRangeAddress As String
            Public DataRangeName As String
            Public HeaderText As String
            Public Include As Boolean
            Public InternalDisplayText As String
            Public InternalName As String
        End Class

        ''' <summary>
        ''' Only Name and ValueRangeAddress are stored, as "name=address" pairs in setVar, and the
        ''' other fields are not written by BuildXmlForViewDef.
        ''' </summary>
        Public Class VariableInfo
            Public Name As String
            Public PromptText As String
            Public Type As String
            Public Length As String
            Public ValueRangeAddress As String
            Public Value As String
        End Class

    End Class
    ''' <summary>
    ''' Wraps one XML string and looks up elements by local name in the urn:viewpoint-refresh
    ''' namespace. LoadXml throws on malformed text, and LoadViewDefXml's catch turns that into a
    ''' skipped view.
    ''' </summary>
    Public Class XmlPropertyReader
        Private ReadOnly xmlNamespaceManager As XmlNamespaceManager
        Private xmlDocument As New XmlDocument

        Public Sub New(ByVal xml As String)
            Dim xmlNames As New NameTable

            xmlDocument.LoadXml(xml)
            xmlNamespaceManager = New XmlNamespaceManager(xmlNames)

            ' BuildXmlForViewDef declares this URI as the default namespace on the root, so every
            ' element lives in it. XPath never matches namespaced elements by a bare name, which
            ' is why the "vp" prefix is bound here.
            xmlNamespaceManager.AddNamespace("vp", "urn:viewpoint-refresh")
        End Sub

        Public Function GetProperty(ByVal nodeName As String) As String
            ' "//" searches the whole document and returns the first match in document order.
            ' InnerText decodes entities, undoing the SecurityElement.Escape applied when writing.
            Dim result As XmlNode = xmlDocument.SelectSingleNode("//vp:" & nodeName, xmlNamespaceManager)

            If result IsNot Nothing Then
                Return result.InnerText
            Else
                ' A missing element and an empty one both give String.Empty, so callers cannot
                ' tell them apart.
                Return String.Empty
            End If
        End Function


    End Class
    Private Class CompatibilityFunctions
        Public Sub UpdateMigratedSpreadsheet(viewDef As ViewDefinition)
        End Sub
        Public Sub UpdateOldSpreadsheet(viewDef As ViewDefinition)
        End Sub
    End Class


#Region " Properties "
    ''' <summary>
    ''' LoadViewDefintions replaces this with a new list, so a caller holding the old list keeps a
    ''' detached copy. Clearing AllViewDefs before a reload empties that old list.
    ''' </summary>
    Dim _allViewDefs As List(Of XmlDataManagerClass.ViewDefinition)
    Friend ReadOnly Property AllViewDefs() As List(Of ViewDefinition)
        Get
            Return _allViewDefs
        End Get
    End Property
    ''' <summary>
    ''' Each view is rewritten to a fresh XML part before it is added, so every view gets a new ID
    ''' from UpdateViewDefXml.
    ''' </summary>
    Friend Sub ResetAllViewDefs(ByVal newViewDefs As List(Of ViewDefinition))
        AllViewDefs.Clear()

        For Each viewDef In newViewDefs
            XmlDataManager.UpdateViewDefXml(viewDef)
            AllViewDefs.Add(viewDef)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Maps each sheet's name as last recorded to that sheet's A1 range. The Range object follows
    ''' its sheet through a rename, so comparing key and Range.Worksheet.Name reveals renamed
    ''' sheets.
    ''' </summary>
    Private _savedSheetRanges As New Dictionary(Of String, Excel.Range)

    Sub New()
        ' Both calls read Workbook, so it must be set up before this class is created.
        LoadViewDefintions()
        SaveSheetNames()
    End Sub
    ''' <summary>
    ''' An entry already recorded under this sheet name is replaced.
    ''' </summary>
    Public Sub WorksheetAdded(ws As Excel.Worksheet)
        ' Without this entry a later rename of the new sheet would go unnoticed, because
        ' CheckForModifiedSheetNames only walks recorded sheets.
        _savedSheetRanges(ws.Name) = ws.Range("A1")
    End Sub
    Private Sub SaveSheetNames()
        ' Clearing first lets this run again after a reload without Add throwing on names already
        ' present.
        _savedSheetRanges.Clear()
        For Each Sheet As Excel.Worksheet In Workbook.Worksheets
            _savedSheetRanges.Add(Sheet.Name, Sheet.Range("A1"))
        Next
    End Sub
    Public Sub CheckForWorkbookChanges()
        If ViewpointReferencesDefined Then
            CheckForModifiedSheetNames()
            CheckForModifiedRangeReferences()
        End If
    End Sub
    Private Sub CheckForModifiedSheetNames()
        Dim newNameDetected As Boolean = False
        ' The first pass only decides whether any sheet was renamed. An entry whose range can no
        ' longer be read throws and is skipped.
        For Each item As KeyValuePair(Of String, Excel.Range) In _savedSheetRanges
            Try
                If item.Key <> item.Value.Worksheet.Name Then
                    newNameDetected = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        If newNameDetected Then
            Dim viewIDsAndXml As New Dictionary(Of String, String)

            ' The XML is rebuilt from the current in-memory views, not read from the parts, so
            ' unsaved changes to those views are written as well.
            For Each viewDef In XmlDataManager.AllViewDefs
                viewIDsAndXml.Add(viewDef.ID, BuildXmlForViewDef(viewDef))
            Next

            'Repace old sheet name with the new sheet name'
            For Each item As KeyValuePair(Of String, Excel.Range) In _savedSheetRanges
                Try
                    If item.Key <> item.Value.Worksheet.Name Then
                        ' The keys are copied first because assigning through Item while
                        ' enumerating the dictionary's own Keys would make the enumerator throw.
                        Dim keysList As New List(Of String)(viewIDsAndXml.Keys)
                        For Each viewID In keysList
                            ' Each renamed sheet is replaced in every view's XML, so two renamed
                            ' sheets lead to two passes over each string.
                            viewIDsAndXml.Item(viewID) = ReplaceMatches(viewIDsAndXml.Item(viewID), item.Key, item.Value.Worksheet.Name)
                        Next
                    End If
                Catch ex As Exception

                End Try
            Next

            For Each item As KeyValuePair(Of String, String) In viewIDsAndXml
                ' Deleting and re-adding gives each part a new Id, so the list is reloaded below
                ' to pick up the new IDs. The name snapshot is then retaken so the same rename is
                ' not detected again.
                Dim xmlPart = Workbook.CustomXMLParts.SelectByID(item.Key)
                xmlPart.Delete()
                Workbook.CustomXMLParts.Add(viewIDsAndXml.Item(item.Key))
            Next

            AllViewDefs.Clear()
            LoadViewDefintions()
            SaveSheetNames()
        End If
    End Sub
    ''' <summary>
    ''' Re-parses each view's RangeName and refreshes the sheet and range fields. The changes stay
    ''' in memory until the view is saved again.
    ''' </summary>
    Private Sub CheckForModifiedRangeReferences()
        For Each viewDef In XmlDataManager.AllViewDefs
            Dim rangeInfo As RangeInfo = ParseNamedRange(viewDef.RangeName)
            If rangeInfo Is Nothing Then
                rangeInfo = ParseExcelRange(viewDef.RangeName)
            End If
            If rangeInfo IsNot Nothing Then
                viewDef.SheetName = rangeInfo.SheetName
                viewDef.RangeStart = rangeInfo.FirstCellAddress
                viewDef.RangeName = rangeInfo.RangeName
                viewDef.RangeAddress = rangeInfo.RangeAddress
            End If
        Next
    End Sub
    ''' <summary>
    ''' Used on the whole XML text of a view. For example, with old name "Sales" and new name "Q1
    ''' &amp; Sales", "&lt;sheetName&gt;Sales&lt;/sheetName&gt;" becomes "&lt;sheetName&gt;Q1
    ''' &amp;amp; Sales&lt;/sheetName&gt;".
    ''' </summary>
    Public Function ReplaceMatches(ByVal inputString As String, ByVal oldStr As String, ByVal newStr As String) As String
        ' Only matches the old name when it is preceded by ":", ">", "=" or "@" and followed by "!",
        ' ">" or "<". That covers element text such as "<sheetName>Sales</sheetName>" and
        ' references such as "=Sales!A1". It leaves "MySales" or "Sales2" untouched. The match is
        ' case-insensitive.
        Dim formatStr As String = "(?<=[:>=@])(?i)({0})(?=[!><])"
        ' Both names are written as the XML text holds them ("&" as "&amp;"), and the old one is
        ' escaped so that characters such as "." or "$" in a sheet name match literally.
        Dim pattern As String = String.Format(formatStr, Regex.Escape(System.Security.SecurityElement.Escape(oldStr)))
        Dim reg As New Regex(pattern)

        ' Returning the text from an evaluator, rather than passing it as a replacement string,
        ' keeps a "$" in the new sheet name from being read as a group reference.
        Dim matchevaluater As MatchEvaluator = Function(match As Match)
                                                   Return System.Security.SecurityElement.Escape(newStr)
                                               End Function

        Return reg.Replace(inputString, matchevaluater)
    End Function
    ''' <summary>
    ''' Parts that fail to load come back as Nothing and are skipped, so a damaged part drops only
    ''' its own view. The result is always True.
    ''' </summary>
    Private Function LoadViewDefintions() As Boolean
        _allViewDefs = New List(Of ViewDefinition)

        Dim existingXmlParts As Microsoft.Office.Core.CustomXMLParts = Workbook.CustomXMLParts.SelectByNamespace("urn:viewpoint-refresh")

        For Each part As Microsoft.Office.Core.CustomXMLPart In existingXmlParts
            Dim viewDef As ViewDefinition = LoadViewDefXml(part)

            If viewDef IsNot Nothing Then AllViewDefs.Add(viewDef)
        Next

        Return True
    End Function
    Private Function LoadViewDefXml(ByVal part As Microsoft.Office.Core.CustomXMLPart) As ViewDefinition
        Return LoadViewDefXml(part.XML, part.Id)
    End Function
    ''' <summary>
    ''' Fills a ViewDefinition from the stored XML, re-parses its range, and splits the column and
    ''' variable strings. Any exception inside returns Nothing for the whole view.
    ''' </summary>
    Private Function LoadViewDefXml(ByVal viewXml As String, ByVal id As String) As ViewDefinition
        Dim viewDef As New ViewDefinition
        Try
            Dim xpr As New XmlPropertyReader(viewXml)

            viewDef.ID = id

            viewDef.System = xpr.GetProperty("system")
            viewDef.Library = xpr.GetProperty("library")
            viewDef.ViewName = xpr.GetProperty("view")
            viewDef.ViewType = xpr.GetProperty("viewType")
            viewDef.ViewDesc = xpr.GetProperty("viewDesc")
            viewDef.RepoName = xpr.GetProperty("repoName") '# from config nodes under repositories node # varies by system
            viewDef.RepoFilePath = xpr.GetProperty("repoFilePath")
            viewDef.RepoFileName = xpr.GetProperty("repoFileName") '# viewpoint fileName such as F0006.ini"

            ' An empty element defaults to True. Otherwise the text converts to Boolean, so
            ' "False" gives False and any other word throws.
            viewDef.PromptOnOpen = If(String.IsNullOrEmpty(xpr.GetProperty("promptOnOpen")), True, xpr.GetProperty("promptOnOpen"))
            viewDef.VariableNames = xpr.GetProperty("viewVariables")
            viewDef.VariableRanges = xpr.GetProperty("setVar")
            ' Numeric and Boolean fields rely on implicit string conversion, so an empty or
            ' non-numeric element throws. The catch below then returns Nothing and the view is
            ' not loaded.
            viewDef.MaxNumberOfRecords = xpr.GetProperty("numOfRecords")
            viewDef.ReturnedDataRowCount = xpr.GetProperty("numOfRows") '# num of rows returned as per Retrieval Criteria grid along with their corresponding column values
            viewDef.ReturnedColumnCount = xpr.GetProperty("numOfColumns") '# num of columns returned as per Retrieval Criteria grid along with their corresponding values
            ' TryParse writes straight into the field. An empty element, which BuildXmlForViewDef
            ' writes when no columns are selected, fails to parse and yields 0.
            viewDef.SelectedColumnCount = If(Integer.TryParse(xpr.GetProperty("colSelected_Count"), viewDef.SelectedColumnCount), viewDef.SelectedColumnCount, 0)
            viewDef.SelectedColumnNames = xpr.GetProperty("columnsSelected")
            viewDef.RangeColumnCount = xpr.GetProperty("totalNoColinRange")

            viewDef.SheetName = xpr.GetProperty("sheetName")
            viewDef.RangeStart = xpr.GetProperty("range") ' like A1
            viewDef.RangeAddress = xpr.GetProperty("nameBox_Ref") ' like Sheet1$A1:M7"
            viewDef.RangeName = xpr.GetProperty("cellRefNameBox")
            viewDef.ColumnRanges = xpr.GetProperty("colRefRange") ' such as C2,C1@H4,E4@K4
            viewDef.DynamicColumnsRange = xpr.GetProperty("extendableAreaRange") '# dynamic column area Reference containing headers and their corresponding data values
            viewDef.IncludeHeaderRow = xpr.GetProperty("headers")
            viewDef.LoadSequence = xpr.GetProperty("viewLoadSeq")

            viewDef.EmbedInWorkbook = True
            viewDef.LoadedFromXml = True

            ' Tried first as a named range, then as an Excel range. A successful parse overrides
            ' the sheetName, range and nameBox_Ref values read above, and if both return Nothing
            ' those stored values stay.
            Dim rangeInfo As RangeInfo = ParseNamedRange(viewDef.RangeName)
            If rangeInfo Is Nothing Then
                rangeInfo = ParseExcelRange(viewDef.RangeName)
            End If

            If rangeInfo IsNot Nothing Then
                viewDef.SheetName = rangeInfo.SheetName
                viewDef.RangeStart = rangeInfo.FirstCellAddress
                viewDef.RangeName = rangeInfo.RangeName
                viewDef.RangeAddress = rangeInfo.RangeAddress
            End If

            ' Column details are not rebuilt from XML; only their range names survive, in
            ' OldDataRangeNames.
            viewDef.ColumnList = Nothing

            viewDef.OldDataRangeNames = LoadOldDataRangeNamesFromXml(viewDef.ColumnRanges)
            viewDef.VariableList = LoadVariableInfoFromXml(viewDef.VariableRanges)

            If RepoModeFlag Then
                ' In repo mode repoName is stored as "name|index", so "Prod|2" loads as "Prod",
                ' and a stored "|" loads as an empty string.
                viewDef.RepoName = viewDef.RepoName.Split("|")(0) 'name only
                viewDef.RepoFileName = viewDef.RepoFileName.Split("|")(0) 'name only
            End If

            If viewDef.ColumnRanges = String.Empty Then
                Dim pfCol As New CompatibilityFunctions
                pfCol.UpdateOldSpreadsheet(viewDef)
            End If

            If Not IsNothing(xpr.GetProperty("migration")) Then 'this is a migrated spreadsheet
                Dim pfmig As New CompatibilityFunctions
                pfmig.UpdateMigratedSpreadsheet(viewDef)
            End If
        Catch ex As Exception
            Dim trace As New StackTrace(ex, True)
            Dim lineNumber As String = If(trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber = 0, "", " : Line " & trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber.ToString)
            ' LoadViewDefintions treats Nothing as "skip this part".
            Return Nothing
        End Try

        Return viewDef
    End Function

    ''' <summary>
    ''' Splits colRefRange on "^" and keeps the text before "@" in each entry.
    ''' "Amt@Sheet1!$C$2:$C$9^Qty@Sheet1!$D$2:$D$9^" gives "Amt" and "Qty".
    ''' </summary>
    Private Function LoadOldDataRangeNamesFromXml(ByVal columnRangesFromXml As String) As List(Of String)
        Dim result As New List(Of String)

        If columnRangesFromXml.Contains("/") Then
            'There's a subtotal
            Dim resultXml As String = columnRangesFromXml.Substring(0, columnRangesFromXml.Length - 1) 'trim the last "/"
        End If

        Dim ranges() As String = columnRangesFromXml.Split("^")
        ' An empty string splits into one empty element, so the result is an empty list.
        If ranges(0).Length = 0 Then
            Return result
        End If

        For Each range As String In ranges
            Dim nameDataAddress() As String = range.Split("@")

            ' Entries without "@" are skipped, including the empty one after a trailing "^".
            If nameDataAddress.Length >= 2 Then
                result.Add(nameDataAddress(0))
            End If
        Next

        Return result
    End Function
    ''' <summary>
    ''' Splits setVar on "^" and each part on "=". "Co=Sheet1!$B$1^Yr=Sheet1!$B$2" gives two
    ''' variables named Co and Yr with those addresses.
    ''' </summary>
    Private Function LoadVariableInfoFromXml(ByVal variablesFromXml As String) As List(Of ViewDefinition.VariableInfo)
        Dim result As New List(Of ViewDefinition.VariableInfo)
        Dim variablesStrings() As String = variablesFromXml.Split("^")
        ' An empty setVar gives an empty list instead of one nameless variable.
        If variablesStrings(0).Length = 0 Then
            Return result
        End If

        For Each variableString In variablesStrings
            Dim variable As New ViewDefinition.VariableInfo
            Dim nameValueRangeAddress() As String = variableString.Split("=")

            variable.Name = nameValueRangeAddress(0)
            ' A part without "=" throws IndexOutOfRangeException here, which LoadViewDefXml's
            ' catch turns into a skipped view.
            variable.ValueRangeAddress = nameValueRangeAddress(1)
            result.Add(variable)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Always adds a new part and never removes an old one, so replacing a saved view goes through
    ''' UpdateViewDefXml. It does not add the view to AllViewDefs.
    ''' </summary>
    Friend Function SaveViewDefXml(ByVal viewDef As ViewDefinition) As Boolean
        If RepoModeFlag Then
            ' Refreshed before the XML is built so that repoName is written as "name|index".
            viewDef.RepoIndex = Connections.GetRepoIndex(viewDef.RepoName)
        End If

        Dim newXmlPart As Microsoft.Office.Core.CustomXMLPart = Workbook.CustomXMLParts.Add(BuildXmlForViewDef(viewDef))
        viewDef.ID = newXmlPart.Id

        Return True
    End Function
    ''' <summary>
    ''' The view is removed from the list even when its part is gone, so False only means no part
    ''' was found. List.Remove matches by reference here, so a clone of a stored view is not
    ''' removed.
    ''' </summary>
    Friend Function RemoveViewDefXml(ByVal viewDef As ViewDefinition) As Boolean
        Dim xmlPart As Microsoft.Office.Core.CustomXMLPart = Workbook.CustomXMLParts.SelectByID(viewDef.ID)

        AllViewDefs.Remove(viewDef)

        If xmlPart Is Nothing Then
            Return False
        End If

        xmlPart.Delete()
        Return True
    End Function

    ''' <summary>
    ''' Deletes the old part if one exists and saves a new one, so the view's ID always changes. An
    ''' empty ID just saves.
    ''' </summary>
    Friend Function UpdateViewDefXml(ByVal viewDef As ViewDefinition) As Boolean

        If Not String.IsNullOrEmpty(viewDef.ID) Then
            Dim xmlPart As Microsoft.Office.Core.CustomXMLPart = Workbook.CustomXMLParts.SelectByID(viewDef.ID)

            'xmlPart could be nothing if the view was removed from the workbook.
            If xmlPart IsNot Nothing Then
                xmlPart.Delete()
            End If
        End If
        Return SaveViewDefXml(viewDef)

    End Function
    ''' <summary>
    ''' Builds the XML by string concatenation under a root whose default namespace matches
    ''' XmlPropertyReader's. Booleans become "True" or "False", which LoadViewDefXml converts back.
    ''' </summary>
    Friend Function BuildXmlForViewDef(ByVal viewDef As ViewDefinition) As String
        Dim viewXml As New StringBuilder

        viewXml.Append($"<?xml version=""1.0"" encoding=""utf-8"" ?>")
        viewXml.Append($"<sequel xmlns=""urn:viewpoint-refresh"">")
        viewXml.Append($"<object>")

        viewXml.Append($"<promptOnOpen>{viewDef.PromptOnOpen}</promptOnOpen>")
        viewXml.Append($"<system>{viewDef.System}</system>")
        viewXml.Append($"<library>{viewDef.Library}</library>")
        viewXml.Append($"<view>{viewDef.ViewName}</view>")
        viewXml.Append($"<viewDesc>{System.Security.SecurityElement.Escape(viewDef.ViewDesc)}</viewDesc>")
        ' VariableList must not be Nothing here, because Count is read without a null check. "P"
        ' is appended when the view has variables and the type does not already end in "P".
        viewXml.Append($"<viewType>{viewDef.ViewType}{If(viewDef.VariableList.Count > 0 AndAlso Not viewDef.ViewType.EndsWith("P"), "P", "")}</viewType>")
        If RepoModeFlag Then
            ' For example, RepoName "Prod" with RepoIndex 2 is written as "Prod|2". Outside repo
            ' mode both repoName and repoFileName are written as a bare "|".
            viewXml.Append($"<repoName>{viewDef.RepoName}|{viewDef.RepoIndex}</repoName>")
            viewXml.Append($"<repoFilePath>{viewDef.RepoFilePath}</repoFilePath>")
            viewXml.Append($"<repoFileName>{viewDef.RepoFileName}</repoFileName>")
        Else
            viewXml.Append($"<repoName>|</repoName>")
            viewXml.Append($"<repoFilePath></repoFilePath>")
            viewXml.Append($"<repoFileName>|</repoFileName>")
        End If
        viewXml.Append($"<JDE_View>{viewDef.JDE_View}</JDE_View>")

        viewXml.Append($"<headers>{viewDef.IncludeHeaderRow}</headers>")
        viewXml.Append($"<numOfRecords>{viewDef.MaxNumberOfRecords}</numOfRecords>")
        viewXml.Append($"<range>{System.Security.SecurityElement.Escape(viewDef.RangeStart)}</range>")
        viewXml.Append($"<numOfRows>{viewDef.ReturnedDataRowCount}</numOfRows>")
        viewXml.Append($"<numOfColumns>{viewDef.ReturnedColumnCount}</numOfColumns>")
        viewXml.Append($"<totalNoColinRange>{viewDef.RangeColumnCount}</totalNoColinRange>")
        viewXml.Append($"<nameBox_Ref>{System.Security.SecurityElement.Escape(viewDef.RangeAddress)}</nameBox_Ref>")
        viewXml.Append($"<sheetName>{System.Security.SecurityElement.Escape(viewDef.SheetName)}</sheetName>")
        viewXml.Append($"<cellRefNameBox>{System.Security.SecurityElement.Escape(viewDef.RangeName)}</cellRefNameBox>")
        viewXml.Append($"<extendableAreaRange>{System.Security.SecurityElement.Escape(viewDef.DynamicColumnsRange)}</extendableAreaRange>")
        viewXml.Append($"<extendableAreaCount>{ExcelRangeFunctions.GetRangeColumnCount(viewDef.DynamicColumnsRange)}</extendableAreaCount>")
        viewXml.Append($"<viewLoadSeq>{viewDef.LoadSequence}</viewLoadSeq>")
        viewXml.Append($"<columnsSelected>{viewDef.SelectedColumnNames}</columnsSelected>")
        Dim selectedColumnCount As String = ""
        ' Left empty when no column names are selected, which loads back as a count of 0.
        If viewDef.SelectedColumnNames.Length > 0 Then selectedColumnCount = viewDef.SelectedColumnCount.ToString
        viewXml.Append($"<colSelected_Count>{selectedColumnCount}</colSelected_Count>")

        Dim colRefRange As String = viewDef.ColumnRanges
        ' A stored ColumnRanges value wins. Only when it is empty is the string built from
        ' ColumnList, and a Nothing ColumnList also leaves it empty. A column "Amt" at
        ' "Sheet1!$C$2:$C$9" adds "Amt@Sheet1!$C$2:$C$9^", and the trailing "^" is skipped on
        ' load.
        If viewDef.ColumnRanges = "" And viewDef.ColumnList?.Count > 0 Then
            colRefRange = ""
            For Each column In viewDef.ColumnList
                colRefRange &= $"{column.DataRangeName}@{column.DataRangeAddress}^"
            Next
        End If
        viewXml.Append($"<colRefRange>{System.Security.SecurityElement.Escape(colRefRange)}</colRefRange>")
        Dim varNames = viewDef.VariableNames
        ' Names from VariableList take precedence over the loaded VariableNames string. For
        ' example, variables Co and Yr give "Co^Yr".
        If viewDef.VariableList?.Count > 0 Then varNames = String.Join("^", viewDef.VariableList.Select(Function(v) v.Name))
        viewXml.Append($"<viewVariables>{varNames}</viewVariables>")
        ' Variables without an address are left out. Co at "Sheet1!$B$1" with Yr unset gives
        ' "Co=Sheet1!$B$1", the format LoadVariableInfoFromXml reads.
        Dim varRanges = String.Join("^", viewDef.VariableList.Where(Function(v) Not String.IsNullOrEmpty(v.ValueRangeAddress)).Select(Function(v) $"{v.Name}={v.ValueRangeAddress}"))
        viewXml.Append($"<setVar>{System.Security.SecurityElement.Escape(varRanges)}</setVar>")

        viewXml.Append($"</object>")
        viewXml.Append($"</sequel>")

        Return viewXml.ToString
    End Function
    ''' <summary>
    ''' Parses the string and writes it back with indentation and Environment.NewLine line breaks.
    ''' Malformed input makes LoadXml throw.
    ''' </summary>
    Private Function FormatXml(ByVal xmlString As String) As String
        Dim xmlDoc As New XmlDocument
        Dim xmlResult As String

        xmlDoc.LoadXml(xmlString)
        Dim settings As New XmlWriterSettings
        settings.Indent = True
        settings.NewLineChars = Environment.NewLine
        settings.NewLineHandling = NewLineHandling.Replace

        Dim sw As New StringWriter
        Dim writer As XmlWriter = XmlWriter.Create(sw, settings)
        xmlDoc.WriteTo(writer)
        writer.Flush()
        writer.Close()

        xmlResult = sw.ToString()

        Return xmlResult
    End Function
End Class
