' Copies a template view's group-by fields into a query's group-by clause, then adds any select or
' order-by columns that the clause still lacks. Build first points the shared view formatter at
' the template view, because every later lookup reads through it. Template fields are filtered
' first. Only after that do the select and order-by checks run, so they see the filtered list and
' skip entries already present. A template field is kept when its column is absent from the
' visible view columns, when the select clause holds it, or when an order-by entry names the same
' file and field.
Imports SEQUEL.iSeries

''' <summary>
''' Builds Query Information Group By Clause from View 
''' </summary>
Public Class FromTemplateGroupByBuilder
    Implements IViewGroupByBuilder

    ''' <summary>
    ''' Holds the view set by Build; GetGroupByFields and ColumnMatches below read from it, so Build
    ''' must set FormatObject before either is called.
    ''' </summary>
    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor
    Private _columnAdaptor As IColumnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor

    Public Sub Build(ByVal viewInfo As IViewInformation, _
         ByVal queryInfo As IQueryInformation) Implements IViewGroupByBuilder.Build

        If viewInfo Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewInformationNull)
        End If
        ' Must come before AddGroupByFields, which reads the template's group-by fields through
        ' this formatter.
        _viewFormatter.FormatObject = viewInfo.TemplateView
        AddGroupByFields(viewInfo, queryInfo)
        CheckNewGroupByFields(viewInfo, queryInfo)
    End Sub

    Private Sub AddGroupByFields(ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation)

        Dim groupByColumns As IList(Of IGroupByInformation) = _viewFormatter.GetGroupByFields
        Dim GroupByColumn As IGroupByInformation
        For Each GroupByColumn In groupByColumns
            AddGroupByField(GroupByColumn, viewInfo, queryInfo)
        Next
    End Sub

    Private Sub AddGroupByField(ByVal groupByField As IGroupByInformation, _
        ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation)

        If ShouldAddGroupByField(groupByField, viewInfo, queryInfo) Then

            queryInfo.GroupByClause.Add(groupByField)
        End If
    End Sub

    ''' <summary>
    ''' The column test decides first; if it rejects the field, a matching order-by entry still
    ''' keeps it, so a grouped column that is sorted on but not selected stays in the clause.
    ''' </summary>
    Private Function ShouldAddGroupByField(ByVal groupByField As IGroupByInformation, _
        ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation) As Boolean

        ' Check for existence of group by column in column collection 
        Dim result As Boolean = ShouldAddGroupByFieldColumn(viewInfo, queryInfo, groupByField.ColumnInfo)

        If Not result Then
            result = ShouldAddGroupByFieldOrder(queryInfo, groupByField.ColumnInfo)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Result starts True, so a field matching no visible view column is kept; once a column is
    ''' accepted, the result becomes whether the select clause contains the group-by column.
    ''' </summary>
    Private Function ShouldAddGroupByFieldColumn(ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation, _
        ByVal groupByColumn As ISelectClauseInformation) As Boolean

        Dim SEQUELcolumn As Data.SEQUELcolumn
        Dim result As Boolean = True
        For Each SEQUELcolumn In viewInfo.TemplateView.SEQUELcolumns

            ' Hidden columns (the WDATA columns added for sorting) never decide the outcome.
            If SEQUELcolumn.ColumnIOAttribute <> Data.SEQUELcolumn.ColumnIOAttributes.COLUMN_HIDDEN Then

                If _viewFormatter.ColumnMatches(groupByColumn, SEQUELcolumn) Then

                    ' A column match counts when the group-by column has no file name, when its
                    ' file name equals the column's file ignoring case, or when Val of its file
                    ' name equals the column index (for example "2" against index 2); any other
                    ' match is passed over and the search continues.
                    If Not String.IsNullOrEmpty(groupByColumn.FileName) Then

                        If Not groupByColumn.FileName.Equals(SEQUELcolumn.ColumnFile, StringComparison.CurrentCultureIgnoreCase) Then

                            If Val(groupByColumn.FileName) <> SEQUELcolumn.ColumnIndex Then
                                Continue For
                            End If
                        End If
                    End If

                    ' In view but not in select clause
                    result = False
                    If queryInfo.SelectClause.Contains(groupByColumn) Then

                        ' In select clause
                        result = True
                    End If
                    ' Only the first accepted column decides the result; later matching columns
                    ' are not consulted.
                    Exit For
                End If
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Returns True on the first order-by entry whose file and field names both equal the column's,
    ''' ignoring case; with an empty order-by clause it returns False.
    ''' </summary>
    Private Shared Function ShouldAddGroupByFieldOrder(ByVal queryInfo As IQueryInformation, _
        ByVal groupByColumn As ISelectClauseInformation) As Boolean

        Dim result As Boolean
        For Each OrderByColumn As IOrderByClauseInformation In queryInfo.OrderByClause

            ' Ensure file and field are the same
            If OrderByColumn.FileName.Equals(groupByColumn.FileName, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                OrderByColumn.FieldName.Equals(groupByColumn.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                result = True
                Exit For
            End If
        Next

        Return result
    End Function

    ' If there's a field in the select clause that has no AggFunction associated with it,
    ' then add it to the group by clause, provided the group by clause does not already contain it.
    Private Sub CheckNewGroupByFields(ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation)

        ' The select check runs first, so an order-by field already added from the select clause
        ' is found as present and not added twice.
        CheckNewGroupByFieldsSelect(viewInfo, queryInfo)

        CheckNewGroupByFieldsOrder(queryInfo)
    End Sub

    Private Sub CheckNewGroupByFieldsSelect(ByVal viewInfo As IViewInformation, _
        ByVal queryInfo As IQueryInformation)

        For Each selectColumn In queryInfo.SelectClause
            ' Select columns whose Derived text is exactly two single quotes are skipped; plain
            ' columns (empty Derived) and derived columns with no aggregate function need
            ' grouping.
            If selectColumn.Derived <> "''" Then
                If String.IsNullOrEmpty(selectColumn.Derived) OrElse _
                        Not viewInfo.TemplateView.doesExpContainAggFunction(selectColumn.Derived, False) Then
                    Dim found As Boolean = False
                    For Each groupByColumn In queryInfo.GroupByClause
                        ' Presence depends on the select column's Equals against each group-by
                        ' entry's ColumnInfo, including entries added earlier in this loop.
                        If selectColumn.Equals(groupByColumn.ColumnInfo) Then
                            found = True
                            Exit For
                        End If
                    Next

                    If Not found Then
                        ' Add a column to group by
                        Dim groupByInfo As IGroupByInformation = New GroupByInformation
                        ' The group-by text comes from the column adaptor's name for the select
                        ' column, and the column itself is reused as ColumnInfo.
                        groupByInfo.GroupByText = _columnAdaptor.GetColumnName(selectColumn)
                        groupByInfo.ColumnInfo = selectColumn
                        queryInfo.GroupByClause.Add(groupByInfo)
                    End If
                End If
            End If
        Next
    End Sub

    ' If there's a field in the order by clause, then add it to the group by clause
    ' provided the group by clause does not already contain it.
    Private Sub CheckNewGroupByFieldsOrder(ByVal queryInfo As IQueryInformation)

        For Each orderByItem In queryInfo.OrderByClause
            Dim found As Boolean = False
            For Each groupByItem In queryInfo.GroupByClause
                ' A group-by entry with no file name matches any order-by entry with the same
                ' field name, so order-by CUST in any file counts as present when group-by holds a
                ' bare CUST.
                If String.IsNullOrEmpty(groupByItem.ColumnInfo.FileName) OrElse _
                        orderByItem.FileName.Equals(groupByItem.ColumnInfo.FileName, StringComparison.CurrentCultureIgnoreCase) Then
                    If orderByItem.FieldName.Equals(groupByItem.ColumnInfo.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                        found = True
                        Exit For
                    End If
                End If
            Next

            If Not found Then
                ' Add a column to group by
                Dim groupByInfo As IGroupByInformation = New GroupByInformation
                groupByInfo.GroupByText = _columnAdaptor.GetColumnName(orderByItem.FileName, orderByItem.FieldName)
                ' The new entry's column info is resolved from the generated group-by text rather
                ' than taken from the order-by item.
                groupByInfo.ColumnInfo = _columnAdaptor.GetColumnInfo(groupByInfo.GroupByText)
                queryInfo.GroupByClause.Add(groupByInfo)
            End If
        Next
    End Sub

End Class
