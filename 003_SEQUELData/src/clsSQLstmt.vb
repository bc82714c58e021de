Option Strict Off
Option Explicit On
''' <summary>An SQL statement handed to the parser's initial program (modParser.parseInitPgm).</summary>
Friend Class clsSQLstmt
End Class
