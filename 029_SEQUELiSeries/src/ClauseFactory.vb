Imports SEQUEL.Data
Imports SEQUEL.Common

<CLSCompliant(False)> _
Public NotInheritable Class ClauseFactory
    Private Const SEQUELDATABASE As String = "*SEQUEL"

    ''' <summary>
    ''' Private constructor so that only the shared factory functions are used.
    ''' </summary>
    Private Sub New()
        'Prevent object from being created
    End Sub

    Public Shared Function GetFromClauseInformation(ByVal database As String) As IFromClauseInformation
        ' Any other database name gets the Other implementation, Nothing included, because the
        ' comparison is a plain equality test against the *SEQUEL constant.
        If database = SEQUELDATABASE Then
            Return New FromClauseInformationSEQUEL
        Else
            Return New FromClauseInformationOther()
        End If
    End Function

    Public Shared Function GetFromClauseInformation(ByVal viewObject As SEQUELobject) As IFromClauseInformation
        ' A missing view object is treated as a *SEQUEL object, so the caller gets the SEQUEL
        ' implementation rather than an exception.
        If viewObject Is Nothing Then
            Return GetFromClauseInformation(SEQUELDATABASE)
        Else
            Return GetFromClauseInformation(viewObject.DataBase)
        End If


    End Function

    Public Shared Function GetSelectClauseInformation(ByVal database As String) As ISelectClauseInformation
        If database = SEQUELDATABASE Then
            Return New SelectClauseInformationSEQUEL
        Else
            Return New SelectClauseInformationOther()
        End If
    End Function
    ''' <summary>
    ''' Works like the from-clause overloads: the database name picks the implementation, and a
    ''' Nothing view object falls back to *SEQUEL.
    ''' </summary>
    Public Shared Function GetSelectClauseInformation(ByVal viewObject As SEQUELobject) As ISelectClauseInformation
        If viewObject Is Nothing Then
            Return GetSelectClauseInformation(SEQUELDATABASE)
        Else
            Return GetSelectClauseInformation(viewObject.DataBase)
        End If

    End Function

End Class
