' Copies FROM entries from a template view into a query's FROM clause, skipping files the query
' already has. Build points a view format adaptor at viewInfo.TemplateView and reads its FROM
' list, then adds each listed file. Each add searches that list by file or correlation name and
' throws ArgumentOutOfRangeException when nothing matches. A last pass adds the first template
' entry when the query still has no FROM entries.
Option Strict On
Option Explicit On

Imports SEQUEL.iSeries

Public Class RegroupViewFromBuilder
    Implements IViewFromBuilder

#Region "Fields"

    Private _viewFormatter As IViewFormatAdaptor

#End Region

#Region "Constructors"

    Sub New()
        _viewFormatter = iSeries.ViewFormatFactory.GetViewFormatAdaptor
    End Sub

#End Region

    Public Sub Build(ByVal viewInfo As IViewInformation, ByVal queryInfo As iSeries.IQueryInformation) Implements IViewFromBuilder.Build

        ' FormatObject must be set before GetFromClause so the FROM list comes from this call's
        ' template.
        _viewFormatter.FormatObject = viewInfo.TemplateView
        Dim fromList As IList(Of IFromClauseInformation) = _viewFormatter.GetFromClause

        AddFilesFromFrom(queryInfo, fromList)
        CheckFromContinuity(queryInfo, fromList)

    End Sub

    Private Sub AddFilesFromFrom(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))

        For Each fromInfo As IFromClauseInformation In fromClause
            ' The lookup is by name, so the entry added is the first whose File or Correlation
            ' matches, not necessarily fromInfo; e.g. with two ORDERS entries, only the first is
            ' added.
            AddFile(fromInfo.File, queryInfo, fromClause)
        Next

    End Sub

    Private Shared Sub AddFile(ByVal fileName As String, ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))

        Dim found As Boolean

        ' A name already present, as file or correlation, counts as found and adds nothing.
        If Not HasFileNameAlready(fileName, queryInfo) Then

            For Each fromInfo As IFromClauseInformation In fromClause
                If FromEqualsFile(fromInfo, fileName) Then
                    queryInfo.FromClause.Add(fromInfo)
                    found = True
                    Exit For
                End If
            Next

        Else
            found = True
        End If

        If Not found Then
            Throw New ArgumentOutOfRangeException("From clause file was not found.")
        End If

    End Sub

    Private Shared Function HasFileNameAlready(ByVal fileName As String, ByVal queryInfo As IQueryInformation) As Boolean

        For Each fromInfo As IFromClauseInformation In queryInfo.FromClause
            If FromEqualsFile(fromInfo, fileName) Then
                Return True
            End If
        Next

        Return False

    End Function

    Private Shared Function FromEqualsFile(ByVal fromInfo As IFromClauseInformation, ByVal fileName As String) As Boolean
        ' Matching ignores case under the current culture and also accepts the correlation name,
        ' e.g. "ord" matches File ORDERS with Correlation ORD.
        If fromInfo.File.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) OrElse _
           fromInfo.Correlation.Equals(fileName, StringComparison.CurrentCultureIgnoreCase) Then
            Return True
        End If

        Return False

    End Function

    Private Shared Sub CheckFromContinuity(ByVal queryInfo As IQueryInformation, ByVal fromClause As IList(Of IFromClauseInformation))

        ' Acts only when the query has no FROM entries and the template has at least one; then the
        ' first template entry's file is added.
        If queryInfo.FromClause.Count = 0 Then
            If fromClause.Count > 0 Then
                AddFile(fromClause(0).File, queryInfo, fromClause)
            End If
        End If

    End Sub

End Class
