' Holds parseInitPgm, a private modParser routine with an empty body.
Imports SEQUEL.Common.Utilities
Imports IBM.Data.DB2.iSeries
Imports SEQUEL.Common.Images

Partial Friend Module modParser
    Private Sub parseInitPgm(ByRef objPgm As clsSQLstmt)


    End Sub
End Module
