''' <summary>
''' Picks the formatted wrapper for a SEQUEL object by its object type: views become FormattedView,
''' tables become FormattedTable, and any other type throws NotImplementedException.
''' </summary>
Public Class FormattedObjectFactory
    Public Shared Function GetFormattedObjected(ByVal formatObject As Data.SEQUELobject) As IFormattedObject
        Select Case formatObject.ObjectType
            Case Data.SEQUELobject.ObjectTypeEnum.View
                Return New FormattedView(formatObject)
            Case Data.SEQUELobject.ObjectTypeEnum.Table
                Return New FormattedTable(formatObject)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

End Class
