Option Strict On
Option Explicit On

Imports SEQUEL.Common
Imports System.Web.HttpUtility
Imports System.Web
Imports IBM.Data.DB2.iSeries
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Newtonsoft.Json

Public Structure LoginStruct
    Public success As Boolean
    ' deprecate successful flag
    Public authToken As String
    ' JWT
    Public userDetails As userStruct
    ' corresponses to userTable.id
    Public errorCode As Integer
    ' 0=success
    Public joblog As String
End Structure


Public Structure ListDatasourceStruct
    Public id As Integer
    ' Same as datasourceId
    Public [alias] As String
    ' User-assigned name. Must be unique to OWNER
    Public type As DatasourceTypeStruct
    '-- determines placement in tree in UI
    Public driver As String
    Public url As String
    Public noCredential As String
    '   Either "MISSING" or ""
    Public defCredId As Integer
    ' Default Credential ID for this datasource. 0 or Null means unspecified
    Public userId As String
    ' User's userId for the datasource at hand
    Public password As String
    ' User's password for the datasource at hand
End Structure

''' <summary>
''' Kept out of COM because it carries a generic List, which COM interop cannot expose.
''' </summary>
<ComVisible(False)> _
Public Structure JdeEnvironmentStruct
    Public name As String
    Public description As String
    Public roles As List(Of JdeRoleStruct)
End Structure

Public Structure JdeRoleStruct
    Public name As String
    Public description As String
End Structure

''' <summary>
''' The numbers are explicit, so a value must never change even if members move. 0 to 6 end a
''' request, 10 to 40 return to a caller, and 9000 and above exit or report list and cursor
''' states.
''' </summary>
Public Enum RequestReturnCodes
    Normal = 0  ' Command(s) executed successfully.
    MissingVariableValue = 1  ' Missing variable value.
    NoRecordsAvailable = 2  ' No records are available.
    MaxRecordsReached = 3  ' Max record count reached. 
    EndOfFile = 4  ' End of File reached (absolute value 8) 
    CreateViewFailed = 5  ' Create View command failed.
    EndOfPage = 6  ' End of Page reached
    ScriptStep = 10  ' Return to step module command in script. 
    ReportLoad = 20  ' A report is being loaded for editing.
    ClientRequest = 30  ' Return to display client-initiated request. 
    HostRequest = 40  ' Return to display host-initiated request. 
    ExitInvocation = 9000  ' Exit online execution. 
    EndOfList = 9990  ' End of List.
    AlreadyOpen = 9998  ' Existing Cursor ALREADY OPEN 
    UnIdentified = 9999
    ' Unidentified request code 
End Enum

''' <summary>
''' Values are implicit and count from 0 in declaration order (clwhere = 3, clorder = 7, clBOOL
''' = 10), so inserting a member renumbers every one after it.
''' </summary>
Public Enum SQLClauseType
    clselect
    clfrom
    cljoin
    clwhere
    clgroup
    clhaving
    clunion
    clorder
    clfetch
    clEXPR
    clBOOL
End Enum
