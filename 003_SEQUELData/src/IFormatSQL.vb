Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' This Interface is created because specific functions in this interface cannot be implemented 
''' directly in Common Utilities because the Sequel Parser is not in the common utilities.  Therefore 
''' the functions that used the parser in Common Utilities are replaced with placeholder functions 
''' that allow the Sequel Parser to  implement the interface that provides the real functionality.
Public Interface IFormatSql
    Default ReadOnly Property Item(ByVal i As Short) As Boolean
    ReadOnly Property GetClause(ByVal i As Short) As String
    ReadOnly Property GetClauseArray(ByVal i As Short) As String()
    ReadOnly Property GetRemarksArray(ByVal i As Short) As String()
    ReadOnly Property GetClauseErrors(ByVal i As Short) As String()
    WriteOnly Property ObjectNaming() As SEQUELobject.ObjectNamingEnum

    ''' <summary>
    ''' sqlStmt, rtb, indent and HideComments are all ByRef, so an implementation may change the
    ''' caller's values as well as return the formatted text. Pass copies when they must stay as
    ''' they are.
    ''' </summary>
    Function FormatSQL(ByRef sqlStmt As String, _
                Optional ByRef rtb As RichTextBox = Nothing, _
                Optional ByRef indent As Short = 0, _
                Optional ByRef HideComments As Object = Nothing, _
                Optional ByVal WordWrapOnly As Boolean = False) As String


    ' Clear Errors
    Sub ClearSQLerrors()
    'Parse for Columns or Expressions Refs
    Function ValidateExpression(ByRef strExp As String, ByRef fieldRefs() As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef ReportCalc As Boolean = False) As String()
    ''' <summary>
    ''' strExp is ByRef here too, so pass a copy when the expression must stay exactly as written.
    ''' </summary>
    Function ParseExpressionColumnRefs(ByRef strExp As String, Optional ByRef booleancheck As Boolean = False) As String()
    ' Get SQL Qualifiers
    Function UpdateExpressionQualifiers(ByRef strExp As String, ByRef oldQ As String, ByRef newQ As String, Optional ByRef booleancheck As Boolean = False, Optional ByRef FileFieldQualification As Object = True) As String
    Function IsExpressionFieldRef(ByRef strExp As String) As Boolean
    ' Check if expression contains Aggregate Functions
    Function DoesExpContainAggFunction(ByVal strExp As String, Optional ByVal booleancheck As Boolean = False) As Boolean

    ' Check if expression is Totally Not Parseable
    Function IsSQLfullyParsable(ByVal strExp As String) As Boolean
    Function IsJoinConditionSimple(ByVal strExp As String) As Boolean
    Function ParseJoinConditionSql(ByVal strExp As String) As String()
    ' Check and replace variables with Null
    Function ReplaceNullVariables(ByRef sql As String, ByRef sqVars As SEQUELvariables) As String
    ' Check if SQL contains Variables?
    Function DoesSqlContainVariables(ByVal Sql As String) As Boolean

End Interface
