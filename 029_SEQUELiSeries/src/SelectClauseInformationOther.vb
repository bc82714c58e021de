' Renders a select item in plain SQL form. It writes the derived expression, or the formatted
' column name when there is no expression, then adds " AS alias" when an alias is set.
Option Strict On
Option Explicit On
Option Infer Off

Imports SEQUEL.Data

''' <summary>
''' This class is used to define one field in a SELECT statement
''' </summary>
<CLSCompliant(False)> _
Public Class SelectClauseInformationOther
    Inherits SelectClauseInformationBase

    Public Overrides Function ToString() As String
        Dim retVal As New System.Text.StringBuilder
        ' When a derived expression is present it replaces the column name completely, so FileName
        ' and FieldName have no effect on the output.
        If System.String.IsNullOrEmpty(MyBase.Derived) Then
            retVal.Append(MyBase.ColumnFormatter.GetColumnName(Me))
        Else
            retVal.Append(MyBase.Derived)
        End If
        If Not System.String.IsNullOrEmpty(MyBase.FieldAlias) Then
            retVal.Append(" AS ")
            retVal.Append(MyBase.FieldAlias)
        End If
        Return retVal.ToString
    End Function


End Class
