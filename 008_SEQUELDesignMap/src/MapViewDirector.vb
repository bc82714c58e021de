Imports SEQUEL.Design.Builders
Imports SEQUEL.iSeries

''' <summary>
''' Directs a view builder to build the SQL of a map view
''' </summary>
Public Class MapViewDirector
    Implements IViewDirector

    ''' <summary>
    ''' Builds the query of the map view with the given builder
    ''' </summary>
    ''' <param name="viewBuilder">The builder that builds the parts of the query</param>
    ''' <param name="viewInfo">The design of the map view</param>
    ''' <param name="query">The query that receives the clauses and the SQL text</param>
    Public Sub Buildup(ByVal viewBuilder As IViewBuilder, ByVal viewInfo As IViewInformation, ByVal query As IQueryInformation) Implements IViewDirector.Buildup
        If viewBuilder Is Nothing Then
            Throw New ArgumentNullException("viewBuilder", My.Resources.ExceptionViewBuilderNull)
        End If

        If viewInfo Is Nothing Then
            Throw New ArgumentNullException("viewInfo", My.Resources.ExceptionViewInformationNull)
        End If

        If query Is Nothing Then
            Throw New ArgumentNullException("query", My.Resources.ExceptionObjectNull)
        End If

        viewBuilder.BuildView(viewInfo, query)
    End Sub

End Class
