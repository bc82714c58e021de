''' <summary>
''' Renders a FROM entry as library/file, adding the correlation after a space unless it is empty or
''' equal to File; any JoinClause is ignored.
''' </summary>
Public Class FromClauseInformationSEQUEL
    Inherits FromClauseInformationBase

    Public Overloads Overrides Function ToString() As String
        Dim tableName As String
        If (String.IsNullOrEmpty(Me.Correlation) OrElse Me.File = Me.Correlation) Then
            tableName = String.Format(My.Application.Culture, "{0}/{1}", Me.Library, Me.File)
        Else
            tableName = String.Format(My.Application.Culture, "{0}/{1} {2}", Me.Library, Me.File, Me.Correlation)
        End If
        Return tableName
    End Function
End Class
