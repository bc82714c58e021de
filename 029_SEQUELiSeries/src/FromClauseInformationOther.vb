''' <summary>
''' Renders a FROM entry as dotted library.file text, with an optional correlation and join prefix.
''' </summary>
Public Class FromClauseInformationOther
    Inherits FromClauseInformationBase

    Public Overloads Overrides Function ToString() As String
        Dim tableName As String
        ' The correlation is dropped when empty or equal to File under VB's =. Example: join type
        ' LEFT, table L.F B and condition c give "LEFT JOIN L.F B ON c".
        If (String.IsNullOrEmpty(Me.Correlation) OrElse Me.File = Me.Correlation) Then
            tableName = String.Format(My.Application.Culture, "{0}.{1}", Me.Library, Me.File)
        Else
            tableName = String.Format(My.Application.Culture, "{0}.{1} {2}", Me.Library, Me.File, Correlation)
        End If
        If (Me.JoinClause IsNot Nothing) Then
            tableName = String.Format(My.Application.Culture, "{0} JOIN {1} ON {2}", Me.JoinClause.JoinType, _
                                      tableName, Me.JoinClause.ToString())
        End If
        Return tableName
    End Function
End Class
