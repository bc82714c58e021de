Imports SEQUEL.Design.Builders
Imports SEQUEL.iSeries

''' <summary>
''' An object for building the From part of the SQL query
''' </summary>
Public Class MapViewFromBuilder
    Implements IViewFromBuilder

#Region "Class Variables"

    ''' <summary>
    ''' Build sets FormatObject on this formatter before each use, so its state always follows
    ''' the last view passed to Build.
    ''' </summary>
    Private _viewFormatter As IViewFormatAdaptor

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds a new Map From View Builder
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        _viewFormatter = ViewFormatFactory.GetViewFormatAdaptor
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Builds the From clause of the script
    ''' </summary>
    ''' <param name="viewInfo">A View Information object that needs to be built by using this builder object</param>
    ''' <param name="queryInfo">The information about the script</param>
    ''' <remarks></remarks>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation) Implements IViewFromBuilder.Build
        Dim fromClause As IList(Of IFromClauseInformation)

        'Parse the from clause of the view
        _viewFormatter.FormatObject = viewInfo.TemplateView
        ' The template's FROM list is the only source of entries; the query receives these
        ' same entry objects rather than new ones.
        fromClause = _viewFormatter.GetFromClause

        'Next, parse the viewInfo to get the select list
        AddFilesFromSelect(queryInfo, fromClause)

        ' This must run after AddFilesFromSelect, because it acts only when no file was added
        ' from the select list.
        CheckFromContinuity(queryInfo, fromClause)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Add the files from the select clause to the from clause
    ''' </summary>
    ''' <param name="queryInfo">The information about the query</param>
    ''' <param name="fromClause">The from clause to build on</param>
    ''' <remarks></remarks>
    Private Sub AddFilesFromSelect(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        For Each field As ISelectClauseInformation In queryInfo.SelectClause
            Dim fileName As String
            If String.IsNullOrEmpty(field.Derived) Then
                fileName = field.FileName
                If String.IsNullOrEmpty(fileName) Then
                    ' A field with no file qualifier is resolved to its file by the formatter
                    ' from the template view.
                    fileName = _viewFormatter.GetUnresolvedFieldFile(field.FieldName)
                End If

                AddFile(fileName, queryInfo, fromClause)
            Else
                ' Derived fields have no file of their own, so every column referenced in the
                ' expression pulls in its file instead.
                AddFilesFromSelectDerived(field, queryInfo, fromClause)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Add the files from the derived select clause to the from clause
    ''' </summary>
    ''' <param name="fromField">The field to search for fields with</param>
    ''' <param name="queryInfo">The information about the query</param>
    ''' <param name="fromClause">The from clause to build on</param>
    ''' <remarks></remarks>
    Private Sub AddFilesFromSelectDerived(ByVal fromField As ISelectClauseInformation, ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        Dim derivedFields As IList(Of ISelectClauseInformation)
        Dim index As Integer
        ' A Nothing result means no column references were found, and the field adds no files.
        derivedFields = _viewFormatter.GetColumnReferences(fromField.Derived, False)
        If Not derivedFields Is Nothing Then
            For Each derivedField As ISelectClauseInformation In derivedFields
                If Not String.IsNullOrEmpty(derivedField.FileName) Then
                    ' A numeric file name is read as a position in the template's FROM list.
                    ' TryParse sets index to 0 when the name is not a number, so that name is
                    ' then matched as written.
                    Int32.TryParse(derivedField.FileName, index)

                    If index > 0 Then
                        ' The position counts from one into the template list,
                        ' so a position of 3 needs at least 3 entries.
                        If fromClause.Count >= index Then
                            AddFile(fromClause(index - 1).File, queryInfo, fromClause)
                        Else
                            Throw New ArgumentOutOfRangeException("Numeric from clause was not found.")
                        End If
                    Else
                        AddFile(derivedField.FileName, queryInfo, fromClause)
                    End If
                ElseIf Not String.IsNullOrEmpty(derivedField.FieldName) Then
                    ' The resolved file name is written back onto the reference object
                    ' returned by the formatter.
                    derivedField.FileName = _viewFormatter.GetUnresolvedFieldFile(derivedField.FieldName)
                    ' Unlike the standard path, a reference whose file cannot be resolved is
                    ' skipped and not passed to AddFile.
                    If Not String.IsNullOrEmpty(derivedField.FileName) Then
                        AddFile(derivedField.FileName, queryInfo, fromClause)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Add a file to the from clause of the query
    ''' </summary>
    ''' <param name="fileName">The name of the file to add</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <param name="fromClause">The from clause to add to</param>
    ''' <remarks></remarks>
    Private Shared Sub AddFile(ByVal fileName As String, ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        Dim foundFile As Boolean
        ' Each file enters the query's FROM clause at most once, however many fields refer to
        ' it.
        If Not HasFileNameAlready(fileName, queryInfo) Then
            For Each fromItem As IFromClauseInformation In fromClause
                If FromEqualsFile(fromItem, fileName) Then
                    queryInfo.FromClause.Add(fromItem)
                    foundFile = True
                    Exit For
                End If
            Next
        Else
            foundFile = True
        End If

        If Not foundFile Then
            ' The file must be in the template's FROM list, or in the query already, or the
            ' build fails.
            Throw New ArgumentOutOfRangeException("From clause file was not found.")
        End If
    End Sub

    ''' <summary>
    ''' Checks if the file is added already to the from clause
    ''' </summary>
    ''' <param name="fileName">The name of the file</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <returns>True if the file has been added already, False otherwise</returns>
    ''' <remarks></remarks>
    Private Shared Function HasFileNameAlready(ByVal fileName As String, ByVal queryInfo As IQueryInformation) As Boolean
        For Each fromItem As IFromClauseInformation In queryInfo.FromClause
            If FromEqualsFile(fromItem, fileName) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Determines whether the from clause file equals the file name
    ''' </summary>
    ''' <param name="fromInfo">The from clause information</param>
    ''' <param name="fileName">The file name</param>
    ''' <returns>True if the from file equals the file name</returns>
    ''' <remarks></remarks>
    Private Shared Function FromEqualsFile(ByVal fromInfo As IFromClauseInformation, ByVal fileName As String) As Boolean
        ' A name matches either the file or its correlation name, ignoring case, so qualifiers
        ' can use either one.
        If fromInfo.File.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) OrElse fromInfo.Correlation.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks to see if there is a file in the from clause, if not adds the first one in the template
    ''' </summary>
    ''' <param name="queryInfo">The query information</param>
    ''' <param name="fromClause">The from clause information</param>
    ''' <remarks>The first file will be the most important file in the view, probably self and should not be deleted</remarks>
    Private Shared Sub CheckFromContinuity(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))
        ' If the select list added no files, the first template file is added so the query
        ' still has a FROM clause. If the template list is also empty, the query's FROM clause
        ' stays empty.
        If queryInfo.FromClause.Count = 0 AndAlso fromClause.Count > 0 Then
            AddFile(fromClause(0).File, queryInfo, fromClause)
        End If
    End Sub
#End Region
End Class
