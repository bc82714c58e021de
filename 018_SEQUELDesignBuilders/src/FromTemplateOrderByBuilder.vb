Imports SEQUEL.iSeries
Imports SEQUEL.Data.Extensions

''' <summary>Order by builder for the "From Template" builder.</summary>
Public Class FromTemplateOrderByBuilder : Implements IViewOrderByBuilder

#Region "Declarations"

    ''' <summary>Instance of the ViewFormatAdaptor interface.</summary>
    Private _viewFormatter As IViewFormatAdaptor = ViewFormatFactory.GetViewFormatAdaptor()
    ''' <summary>
    ''' Builds the column text wrapped in WDATA(...) for order-by fields that have to be added
    ''' to the select list.
    ''' </summary>
    Private _columnAdaptor As IColumnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor()

#End Region

#Region "Constructor"
#End Region

#Region "Public Methods"

    ''' <summary>Builds the order by section of the view using the passed in 
''' view info object and query object.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query information object.</param>
    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation) Implements IViewOrderByBuilder.Build
        ' Only viewInfo is checked here. A null queryInfo fails later, on its first use.
        If viewInfo Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewInformationNull)
        End If

        ' The formatter has to be bound to the template view before any of its lookups.
        ' GetOrderByFields, CountFieldNameInFiles, GetSelectField and GetUnresolvedFieldFile
        ' all read from this object.
        _viewFormatter.FormatObject = viewInfo.TemplateView

        AddOrderByFields(viewInfo, queryInfo)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>Add the order by fields specified on the template view.</summary>
    ''' <param name="viewInfo">View information object.</param>
    ''' <param name="queryInfo">Query infromation object to add order bys to.</param>
    Private Sub AddOrderByFields(ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        ' Template order-by entries are processed in template order, so the new ORDER BY keeps
        ' the same sort sequence.
        Dim viewOrderByInformation As IList(Of IOrderByClauseInformation) = _viewFormatter.GetOrderByFields()

        For Each orderByField As IOrderByClauseInformation In viewOrderByInformation
            'update the select and order by section with the new information (with the revised group by)
            AddOrderByField(orderByField, viewInfo, queryInfo)
        Next
    End Sub

    ''' <summary>Adds an order by field specified on the template view if it's in the 
''' group by clause.</summary>
    ''' <param name="orderByField">Order by field information.</param>
    ''' <param name="viewInfo">View information.</param>
    ''' <param name="queryInfo">Query to add information to (if necessary).</param>
    Private Sub AddOrderByField(ByVal orderByField As IOrderByClauseInformation, ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        ' When the query already has group-by entries, a sort field is kept only if its text
        ' equals a group-by text, compared with =. With no group-by entries, every template
        ' sort field is kept. The Exit For below adds a field once, even when several group-by
        ' entries match it.
        If queryInfo.GroupByClause.Count > 0 Then
            'field must be in the group by in order to be copied to the 
            'new order by clause.
            For Each groupByInfo As IGroupByInformation In queryInfo.GroupByClause
                If groupByInfo.GroupByText = orderByField.OrderByText Then
                    AddOrderByFieldToClause(orderByField, viewInfo, queryInfo)

                    Exit For
                End If
            Next
        Else
            AddOrderByFieldToClause(orderByField, viewInfo, queryInfo)
        End If
    End Sub

    ''' <summary>Adds the order by field to the clause.  Also adds the file 
    ''' name to the select clause if it is not already there.</summary>
    ''' <param name="orderByField">Order by field information.</param>
    ''' <param name="viewInfo">View information.</param>
    ''' <param name="queryInfo">Query to add information to (if necessary).</param>
    Private Sub AddOrderByFieldToClause(ByVal orderByField As IOrderByClauseInformation, ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        ' A select column is added only when the field is not already selected and its name
        ' occurs in more than one file. For example, a field found in two files gives a count
        ' of 2 and gets a column. A name found in one file gets none.
        If Not IsFieldNameInSelect(orderByField, queryInfo) AndAlso _
            _viewFormatter.CountFieldNameInFiles(orderByField.FieldName) > 1 Then
            AddOrderByFieldToSelect(orderByField, viewInfo, queryInfo)
        End If

        ' The sort field is always added, whether or not a select column was added for it.
        queryInfo.OrderByClause.Add(orderByField)
    End Sub

    ''' <summary>Determines if the fieldname passed in is already in the 
    ''' select clause.</summary>
    ''' <param name="orderByField">Order by field information.</param>
    ''' <param name="queryInfo">Query to check.</param>
    ''' <returns>Boolean value indicating if the fieldname is in the select clause.</returns>
    Private Shared Function IsFieldNameInSelect(ByVal orderByField As IOrderByClauseInformation, ByVal queryInfo As IQueryInformation) As Boolean
        ' The whole select list is scanned with no early exit. The result is True if any entry
        ' matches, ignoring case under the current culture.
        Dim ret As Boolean

        For Each selectInfo As ISelectClauseInformation In queryInfo.SelectClause
            If selectInfo.FieldName.Equals(orderByField.FieldName, StringComparison.CurrentCultureIgnoreCase) Then
                ret = True
            End If
        Next

        Return ret
    End Function

    ''' <summary>Copies the information from the group by view field information to 
    ''' the order by view field information.</summary>
    ''' <param name="orderByField">Order by field information.</param>
    ''' <param name="viewInfo">View information.</param>
    ''' <param name="queryInfo">Query to add information to (if necessary).</param>
    Private Sub AddOrderByFieldToSelect(ByVal orderByField As IOrderByClauseInformation, ByVal viewInfo As IViewInformation, ByVal queryInfo As IQueryInformation)
        ' The template's own select entry for this field and file is preferred. A new entry is
        ' built only when the template has none.
        Dim grpSelectInfo As ISelectClauseInformation = _viewFormatter.GetSelectField(orderByField.FieldName, orderByField.FileName)
        Dim selectInfo As ISelectClauseInformation

        If grpSelectInfo Is Nothing Then
            grpSelectInfo = CreateFieldFromOrderBy(orderByField, viewInfo)
        End If

        selectInfo = ClauseFactory.GetSelectClauseInformation(viewInfo.TemplateView)

        'assign the field name to the select object.
        grpSelectInfo.CopyTo(selectInfo)

        ' Derived is replaced with WDATA(column), even on a copied template entry, and the
        ' alias becomes the bare field name. For file F and field QTY, this gives WDATA around
        ' the adaptor's column name for F and QTY, aliased QTY.
        selectInfo.Derived = String.Format(My.Application.Culture, "WDATA({0})", _columnAdaptor.GetColumnName(selectInfo.FileName, selectInfo.FieldName))
        selectInfo.FieldAlias = orderByField.FieldName

        'add to the select list
        queryInfo.SelectClause.Add(selectInfo)
    End Sub

    ''' <summary>Create a new select clause object from the group by information.</summary>
    ''' <param name="orderByField">Order by information to use to create it.</param>
    ''' <param name="viewInfo">View information object.</param>
    ''' <returns>New select clause object.</returns>
    Private Function CreateFieldFromOrderBy(ByVal orderByField As IOrderByClauseInformation, ByVal viewInfo As IViewInformation) As ISelectClauseInformation
        ' This writes the resolved file back onto orderByField itself. That same object is
        ' then added to the ORDER BY list, so it keeps the resolved file.
        If String.IsNullOrEmpty(orderByField.FileName) Then
            orderByField.FileName = _viewFormatter.GetUnresolvedFieldFile(orderByField.FieldName)
        End If

        Dim selectInfo As ISelectClauseInformation = ClauseFactory.GetSelectClauseInformation(viewInfo.TemplateView)

        'assign the field name to the select object.
        With selectInfo
            .FieldName = orderByField.FieldName
            .FileName = orderByField.FileName
            .Derived = String.Format(My.Application.Culture, "WDATA({0})", _columnAdaptor.GetColumnName(orderByField.FileName, orderByField.FieldName))
        End With

        Return selectInfo
    End Function

#End Region

End Class
