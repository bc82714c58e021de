' Renders a select item in the SEQUEL syntax. It writes the column or derived expression, then
' adds NAME(), LEN() and COLHDG() clauses only for the values that are set.
Option Strict On
Option Explicit On
Option Infer Off

Imports SEQUEL.Data

''' <summary>
''' This class is used to define one field in a SELECT statement
''' In this case - it is a SEQUEL defined select item
''' </summary>
<CLSCompliant(False)> _
Public Class SelectClauseInformationSEQUEL
    Inherits SelectClauseInformationBase


    Public Overrides Function ToString() As String
        Dim retVal As New System.Text.StringBuilder
        If System.String.IsNullOrEmpty(MyBase.Derived) Then
            retVal.Append(MyBase.ColumnFormatter.GetColumnName(Me))
        Else
            retVal.Append(MyBase.Derived)
        End If
        If Not System.String.IsNullOrEmpty(MyBase.FieldAlias) Then
            retVal.Append(" NAME(")
            retVal.Append(MyBase.FieldAlias)
            retVal.Append(")")
        ElseIf Not System.String.IsNullOrEmpty(MyBase.AlternateName) Then
            retVal.Append(" NAME(")
            retVal.Append(MyBase.AlternateName)
            retVal.Append(")")
        End If
        If Not System.String.IsNullOrEmpty(MyBase.FieldLength) Then
            retVal.Append(" LEN(")
            retVal.Append(MyBase.FieldLength)
            retVal.Append(")")
        End If
        ' All three header slots are always written, even if only one is set. With Header1 "Qty"
        ' and the other two Nothing, this gives " COLHDG(Qty  )", because String.Format renders
        ' Nothing as empty text.
        If Not String.IsNullOrEmpty(MyBase.Header1) OrElse Not String.IsNullOrEmpty(MyBase.Header2) OrElse Not String.IsNullOrEmpty(MyBase.Header3) Then
            retVal.Append(String.Format(" COLHDG({0} {1} {2})", MyBase.Header1, MyBase.Header2, MyBase.Header3))
        End If
        Return retVal.ToString
    End Function

End Class
