Imports SEQUEL.Design.Builders
Imports SEQUEL.iSeries

''' <summary>
''' A builder object for building the select portion of the SQL query
''' </summary>
Public Class MapViewSelectBuilder
    Implements IViewSelectBuilder

#Region "Class Variables"

    Private _viewFormatter As IViewFormatAdaptor

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds a new Map Select View Builder
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        _viewFormatter = ViewFormatFactory.GetViewFormatAdaptor
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds the Select clause of the script
    ''' </summary>
    ''' <param name="viewInfo">A View Information object that needs to be built by using this builder object</param>
    ''' <param name="queryInfo">The information about the script</param>
    ''' <remarks></remarks>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation) Implements IViewSelectBuilder.Build
        Dim templateSelect As IList(Of ISelectClauseInformation)

        'Parse the select clause of the view
        _viewFormatter.FormatObject = viewInfo.TemplateView
        ' The expanded template select list is the lookup source for both standard fields and
        ' the columns that derived expressions refer to.
        templateSelect = _viewFormatter.GetExpandedSelectInfo

        'Next, parse the viewInfo to get the select list
        AddFieldsToQuery(viewInfo, templateSelect, queryInfo)

        ' Modifiers are merged into the query without duplicates, so one query can be built up
        ' from several views.
        For Each modifier As SelectModifier In viewInfo.SelectModifiers
            If Not queryInfo.SelectModifiers.Contains(modifier) Then
                queryInfo.SelectModifiers.Add(modifier)
            End If
        Next
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Add the fields from the view info to the query information's select clause
    ''' </summary>
    ''' <param name="viewInfo">The view used as a template</param>
    ''' <param name="templateSelect">The select clause information from the actual iSeries view</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <remarks></remarks>
    Private Sub AddFieldsToQuery(ByVal viewInfo As IViewInformation, ByVal templateSelect As IList(Of ISelectClauseInformation), ByVal queryInfo As IQueryInformation)
        ' Fields are added in ViewColumns order, except that columns a derived field depends
        ' on are added ahead of it.
        For Each field As ISelectClauseInformation In viewInfo.ViewColumns
            AddFieldToQuery(field, templateSelect, queryInfo, viewInfo)
        Next
    End Sub

    ''' <summary>
    ''' Adds a field to the query
    ''' </summary>
    ''' <param name="fieldInfo">The field to add</param>
    ''' <param name="templateSelect">The select clause information from the actual iSeries view</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <remarks></remarks>
    Private Sub AddFieldToQuery(ByVal fieldInfo As ISelectClauseInformation, ByVal templateSelect As IList(Of ISelectClauseInformation), ByVal queryInfo As IQueryInformation, ByVal viewInfo As IViewInformation)
        ' This check also stops a column from being added twice when it is reached both
        ' directly and through a derived expression.
        If Not IsFieldAlreadyAdded(fieldInfo, queryInfo) Then
            If String.IsNullOrEmpty(fieldInfo.Derived) Then
                'For standard fields
                AddFieldToQueryStandard(fieldInfo, templateSelect, queryInfo, viewInfo)
            Else
                'For derived fields
                AddFieldToQueryDerived(fieldInfo, templateSelect, queryInfo, viewInfo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a standard field to the query
    ''' </summary>
    ''' <param name="fieldInfo">The field to add</param>
    ''' <param name="templateSelect">The select clause information from the actual iSeries view</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <remarks></remarks>
    Private Shared Sub AddFieldToQueryStandard(ByVal fieldInfo As ISelectClauseInformation, ByVal templateSelect As IList(Of ISelectClauseInformation), ByVal queryInfo As IQueryInformation, ByVal viewInfo As IViewInformation)
        Dim newField As ISelectClauseInformation
        Dim templateField As ISelectClauseInformation

        'Create a new field to add to the select list
        newField = ClauseFactory.GetSelectClauseInformation(viewInfo.TemplateView)

        'Find the field in the view definition and copy that
        templateField = FindFieldInSelect(fieldInfo, templateSelect)
        ' The definition is copied from the template onto a fresh object, and only the alias
        ' comes from the requested field. FindFieldInSelect throws if the field is missing
        ' from the template.
        templateField.CopyTo(newField)

        'Add the FieldAlias and add the field
        newField.FieldAlias = fieldInfo.FieldAlias
        queryInfo.SelectClause.Add(newField)
    End Sub

    ''' <summary>
    ''' Finds an equivalent of the field in the select list
    ''' </summary>
    ''' <param name="fieldInfo">The field to look for</param>
    ''' <param name="templateSelect">The select information from the actual iSeries view</param>
    ''' <returns>A select clause field information object</returns>
    ''' <remarks></remarks>
    Private Shared Function FindFieldInSelect(ByVal fieldInfo As ISelectClauseInformation, ByVal templateSelect As IList(Of ISelectClauseInformation)) As ISelectClauseInformation
        Dim foundField As ISelectClauseInformation = Nothing
        Dim found As Boolean

        'Look for the field in the select list
        For Each field As ISelectClauseInformation In templateSelect
            If field.FieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                ' A template entry with no file name matches any requested file. The first
                ' match in template order wins.
                If String.IsNullOrEmpty(field.FileName) OrElse field.FileName.Equals(fieldInfo.FileName, StringComparison.CurrentCultureIgnoreCase) Then
                    foundField = field
                    found = True
                    Exit For
                End If
            End If
        Next

        'If the field wasn't found, throw an exception
        If Not found Then
            Throw New ArgumentOutOfRangeException("Couldn't find field in the select statement.")
        End If

        Return foundField
    End Function

    ''' <summary>
    ''' Adds a derived field to the query
    ''' </summary>
    ''' <param name="fieldInfo">The field to add</param>
    ''' <param name="templateSelect">The select clause information from the actual iSeries view</param>
    ''' <param name="queryInfo">The query information</param>
    ''' <remarks></remarks>
    Private Sub AddFieldToQueryDerived(ByVal fieldInfo As ISelectClauseInformation, ByVal templateSelect As IList(Of ISelectClauseInformation), ByVal queryInfo As IQueryInformation, ByVal viewInfo As IViewInformation)
        'Parse the expression and find which fields are in it
        Dim derivedFields As IList(Of ISelectClauseInformation)
        ' Referenced columns are added recursively before the derived field itself, so they
        ' come earlier in the select list. The derived field is then added as the given
        ' object, not as a copy.
        derivedFields = _viewFormatter.GetColumnReferences(fieldInfo.Derived, False)

        'Break apart each field and recursively add them to the query
        For Each field As ISelectClauseInformation In derivedFields
            ' Only unqualified references are looked up as other columns of the view, by alias
            ' or alternate name. References that carry a file name add nothing here.
            If String.IsNullOrEmpty(field.FileName) Then
                For Each templateField As ISelectClauseInformation In templateSelect
                    ' Skipping entries with the same field name keeps a derived column from
                    ' matching itself. Only the first matching template entry is added.
                    If templateField.FieldName <> fieldInfo.FieldName AndAlso (field.FieldName = templateField.FieldAlias OrElse field.FieldName = templateField.AlternateName) Then
                        AddFieldToQuery(templateField, templateSelect, queryInfo, viewInfo)
                        Exit For
                    End If
                Next
            End If
        Next

        'Add this field to the query
        queryInfo.SelectClause.Add(fieldInfo)
    End Sub

    ''' <summary>
    ''' Determines if a given field has already been added to the query
    ''' </summary>
    ''' <param name="fieldInfo">The field to look for</param>
    ''' <param name="queryinfo">The query information</param>
    ''' <returns><c>True</c> if the field has already been added to the query</returns>
    ''' <remarks></remarks>
    Private Shared Function IsFieldAlreadyAdded(ByVal fieldInfo As ISelectClauseInformation, ByVal queryinfo As IQueryInformation) As Boolean
        Dim alreadyAdded As Boolean

        ' A match on the same object, or on the same name, derived text and alias ignoring
        ' case, counts as a duplicate.
        If queryinfo.SelectClause.IndexOf(fieldInfo) > -1 Then
            alreadyAdded = True
        Else
            For Each field As ISelectClauseInformation In queryinfo.SelectClause
                If field.FieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                   field.Derived.Equals(fieldInfo.Derived, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                   field.FieldAlias.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                    alreadyAdded = True
                End If
            Next
        End If

        Return alreadyAdded
    End Function
#End Region

End Class
