Imports SEQUEL.iSeries
Imports SEQUEL.Data.Extensions

''' <summary>Builds the select clause as part of a Regrouping of a view.</summary>
Public Class RegroupSelectBuilder : Implements IViewSelectBuilder

#Region "Declarations"

    ''' <summary>Instance of the ViewFormatAdaptor interface.</summary>
    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor()

#End Region

#Region "Constructor"
#End Region

#Region "Public Methods"

    ''' <summary>Build the select clause as part of another view.</summary>
    ''' <param name="viewInfo">View information object to use for retrieving information.</param>
    ''' <param name="queryInfo">Query object to build the select clause in.</param>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) Implements IViewSelectBuilder.Build
        Dim copiedSelect As IList(Of ISelectClauseInformation)

        ' There is no null check on viewInfo here. This line is its first use.
        _viewFormatter.FormatObject = viewInfo.TemplateView

        ' The expanded template select list is the lookup source for view columns and also
        ' supplies the second pass of fields below.
        copiedSelect = _viewFormatter.GetExpandedSelectInfo()

        'we need this information for the builds that will be done after this
        AddFieldsToQuery(viewInfo, copiedSelect, queryInfo)

        'we also add any modifiers to the query
        For Each modifier As SelectModifier In viewInfo.SelectModifiers
            ' Each modifier is added once. Modifiers the query already holds are kept.
            If Not queryInfo.SelectModifiers.Contains(modifier) Then
                queryInfo.SelectModifiers.Add(modifier)
            End If
        Next
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>We work exclusively on the references from the view header and 
    ''' those will resolve to everything.</summary>
    ''' <param name="viewInfo">View information object to use for retrieving information.</param>
    ''' <param name="templateSelect">Copy of the select statement from the 
    ''' template view.</param>
    ''' <param name="queryInfo">Query object to build the select clause in.</param>
    Private Sub AddFieldsToQuery(ByVal viewInfo As IViewInformation, _
                                 ByVal templateSelect As IList(Of ISelectClauseInformation), _
                                 ByVal queryInfo As IQueryInformation)
        ' View columns go first, in their own order. The second pass then adds template fields
        ' that are neither already present nor template group-by columns. Swapping the loops
        ' would change the column order and which duplicates get skipped.
        For Each field As ISelectClauseInformation In viewInfo.ViewColumns
            AddFieldToQuery(field, templateSelect, queryInfo, viewInfo)
        Next

        For Each field As ISelectClauseInformation In templateSelect
            AddNonGroupedFieldToQuery(field, templateSelect, queryInfo, viewInfo)
        Next
    End Sub

    ''' <summary>Adds a field to the query object.  Base on the type of field 
    ''' that it is.</summary>
    ''' <param name="fieldInfo">Field to add.</param>
    ''' <param name="templateSelect">Select information from the template view.</param>
    ''' <param name="queryInfo">Query to add field to.</param>
    ''' <param name="viewInfo">View information object.</param>
    Private Sub AddFieldToQuery(ByVal fieldInfo As ISelectClauseInformation, _
                                ByVal templateSelect As IList(Of ISelectClauseInformation), _
                                ByVal queryInfo As IQueryInformation, _
                                ByVal viewInfo As IViewInformation)
        ' Entries with an empty Derived take the standard path, which looks the field up in
        ' the template. All others are added as derived expressions.
        If Not IsFieldAlreadyAdded(fieldInfo, queryInfo) Then
            If String.IsNullOrEmpty(fieldInfo.Derived) Then
                AddFieldToQueryStandard(fieldInfo, templateSelect, queryInfo, viewInfo)
            Else
                AddFieldToQueryDerived(fieldInfo, templateSelect, queryInfo, viewInfo)
            End If
        End If
    End Sub

    ''' <summary>Adds a non grouped field to the query object.  Base on the type of field 
    ''' that it is.  If it is not the same as does not appear in the group by or already 
''' in the query then it gets added.</summary>
    ''' <param name="fieldInfo">Field to add.</param>
    ''' <param name="templateSelect">Select information from the template view.</param>
    ''' <param name="queryInfo">Query to add field to.</param>
    ''' <param name="viewInfo">View information object.</param>
    Private Sub AddNonGroupedFieldToQuery(ByVal fieldInfo As ISelectClauseInformation, _
                                ByVal templateSelect As IList(Of ISelectClauseInformation), _
                                ByVal queryInfo As IQueryInformation, _
                                ByVal viewInfo As IViewInformation)
        ' Template fields that match a template group-by column on name, derived text and
        ' alias are left out.
        If Not IsFieldAlreadyAdded(fieldInfo, queryInfo) AndAlso _
            Not FieldInGroupBy(fieldInfo, queryInfo) Then
            If String.IsNullOrEmpty(fieldInfo.Derived) Then
                AddFieldToQueryStandard(fieldInfo, templateSelect, queryInfo, viewInfo)
            Else
                AddFieldToQueryDerived(fieldInfo, templateSelect, queryInfo, viewInfo)
            End If
        End If
    End Sub

    ''' <summary>Adds a standard field to the query object.</summary>
    ''' <param name="fieldInfo">Field information to add.</param>
    ''' <param name="templateSelect">Select information from the template view.</param>
    ''' <param name="queryInfo">Query to add field to.</param>
    ''' <param name="viewInfo">View information object.</param>
    Private Sub AddFieldToQueryStandard(ByVal fieldInfo As ISelectClauseInformation, _
                                        ByVal templateSelect As IList(Of ISelectClauseInformation), _
                                        ByVal queryInfo As IQueryInformation, _
                                        ByVal viewInfo As IViewInformation)
        ' The found template entry is copied into a new object, but the alias comes from the
        ' field being added, so a view column can rename a template column.
        Dim selectInfo As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(viewInfo.TemplateView)
        Dim copiedSelect As ISelectClauseInformation

        copiedSelect = FindFieldInSelect(fieldInfo, templateSelect)
        copiedSelect.CopyTo(selectInfo)
        selectInfo.FieldAlias = fieldInfo.FieldAlias

        queryInfo.SelectClause.Add(selectInfo)
    End Sub

    ''' <summary>Attempts to find the field in the copied list of fields.</summary>
    ''' <param name="fieldInfo">Field to find.</param>
    ''' <param name="templateSelect">Copy of select information from template view.</param>
    ''' <returns>Copy of the select class found.</returns>
    Private Function FindFieldInSelect(ByVal fieldInfo As ISelectClauseInformation, ByVal templateSelect As IList(Of ISelectClauseInformation)) As ISelectClauseInformation
        Dim selectInfo As ISelectClauseInformation = Nothing
        Dim found As Boolean

        For Each templateField As ISelectClauseInformation In templateSelect
            ' A match needs the same field name, ignoring case, and either the same file or a
            ' template entry with no file. The first match wins.
            If templateField.FieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                If templateField.FileName.Equals(fieldInfo.FileName, StringComparison.CurrentCultureIgnoreCase) OrElse _
                   String.IsNullOrEmpty(templateField.FileName) Then
                    selectInfo = templateField
                    found = True
                    Exit For
                End If
            End If
        Next

        'if not found in the template select check if it is in a file.
        If Not found Then
            ' Only reached when no template entry matched. A Nothing result ends in
            ' ArgumentOutOfRangeException below.
            selectInfo = FindFieldInFiles(fieldInfo)
        End If

        'check if we found the field.
        If selectInfo Is Nothing Then
            Throw New ArgumentOutOfRangeException("Couldn't find field in the select statement.")
        End If

        Return selectInfo
    End Function

    Private Function FindFieldInFiles(ByVal fieldInfo As ISelectClauseInformation) As ISelectClauseInformation
        Dim selectInfo As ISelectClauseInformation = Nothing
        Dim found As Boolean

        'Add the file name if it is not already added.
        If String.IsNullOrEmpty(fieldInfo.FileName) Then
            fieldInfo.FileName = _viewFormatter.GetUnresolvedFieldFile(fieldInfo.FieldName)

            If String.IsNullOrEmpty(fieldInfo.FileName) Then
                found = False
            Else
                selectInfo = fieldInfo
                found = True
            End If
        Else
            selectInfo = fieldInfo
            found = True
        End If

        'check if we found the field.
        If Not found Then
            Throw New ArgumentOutOfRangeException("Couldn't find field in the select statement.")
        End If

        Return selectInfo
    End Function

    ''' <summary>Adds a derived field to the query object.</summary>
    ''' <param name="fieldInfo">Field information to add.</param>
    ''' <param name="templateSelect">Select information from the template view.</param>
    ''' <param name="queryInfo">Query to add field to.</param>
    ''' <param name="viewInfo">View information object.</param>
    Private Sub AddFieldToQueryDerived(ByVal fieldInfo As ISelectClauseInformation, _
                                       ByVal templateSelect As IList(Of ISelectClauseInformation), _
                                       ByVal queryInfo As IQueryInformation, _
                                       ByVal viewInfo As IViewInformation)
        Dim columnReferences As IList(Of ISelectClauseInformation)

        'We need to figure out which field references that are in the select attribute of the view and their actual file reference.
        'We do this so we can make sure that they get into the query and we don't introduce duplicate fields.
        columnReferences = _viewFormatter.GetColumnReferences(fieldInfo.Derived, False)
        ' Only references with no file name are matched against a template column's alias or
        ' alternate name, and only the first match per reference is used. The matched column
        ' is added before the derived field, so it comes first in SELECT.
        For Each fld As ISelectClauseInformation In columnReferences
            'we remove duplicates by looking particularly for a field without a column name
            If String.IsNullOrEmpty(fld.FileName) Then
                'figure out if this field has already been addressed in the select attribute
                For Each selField As ISelectClauseInformation In templateSelect
                    ' Skipping the field's own name stops a derived field from resolving to
                    ' itself. That would re-enter this method before the field has been added.
                    ' These comparisons use = and <>, not the ignore-case comparisons used
                    ' elsewhere.
                    If selField.FieldName <> fieldInfo.FieldName Then
                        If fld.FieldName = selField.FieldAlias OrElse _
                           fld.FieldName = selField.AlternateName Then
                            AddFieldToQuery(selField, templateSelect, queryInfo, viewInfo)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        'finally add the field
        queryInfo.SelectClause.Add(fieldInfo)

    End Sub

    ''' <summary>Determines if the field has already been added to the select clause.</summary>
    ''' <param name="fieldInfo">Field information to check.</param>
    ''' <param name="queryinfo">Query information to check.</param>
    ''' <returns>Boolean value indicating whether the field has already been added.</returns>
    Private Shared Function IsFieldAlreadyAdded(ByVal fieldInfo As ISelectClauseInformation, ByVal queryinfo As IQueryInformation) As Boolean
        Dim ret As Boolean

        ' The same entry, as found by IndexOf, counts as already added. So does any entry
        ' equal on field name, derived text and alias, ignoring case under the current
        ' culture.
        If queryinfo.SelectClause.IndexOf(fieldInfo) > -1 Then
            ret = True
        Else
            For Each selField As ISelectClauseInformation In queryinfo.SelectClause
                If selField.FieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                   selField.Derived.Equals(fieldInfo.Derived, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                   selField.FieldAlias.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                    ret = True
                End If
            Next
        End If

        Return ret
    End Function

    ''' <summary>Determines if the field is the group by clause.</summary>
    ''' <param name="fieldInfo">Field information to check.</param>
    ''' <param name="queryinfo">Query information to check.</param>
    ''' <returns>Boolean value indicating whether the field was in the group by clause.</returns>
    Private Function FieldInGroupBy(ByVal fieldInfo As ISelectClauseInformation, ByVal queryinfo As IQueryInformation) As Boolean
        Dim ret As Boolean
        ' This compares with the template's group-by columns from the formatter, not the
        ' query's own group-by, which is built later.
        Dim groupByInfo As IList(Of IGroupByInformation) = _viewFormatter.GetGroupByFields()

        For Each grpByField As IGroupByInformation In groupByInfo
            If grpByField.ColumnInfo.FieldName.Equals(fieldInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) AndAlso _
               grpByField.ColumnInfo.Derived.Equals(fieldInfo.Derived, StringComparison.CurrentCultureIgnoreCase) AndAlso _
               grpByField.ColumnInfo.FieldAlias.Equals(fieldInfo.FieldAlias, StringComparison.CurrentCultureIgnoreCase) Then
                ret = True
            End If
        Next

        Return ret
    End Function

#End Region

End Class
