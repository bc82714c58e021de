' Finds the system named by the first view entry in a GALRINOR file and connects to it. Entries
' are read by index and split into keyword/argument pairs until a /V parameter yields a system
' name. An empty read falls back to the default active system.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports SEQUEL.Common
Imports SEQUEL.ShowCase.Import
Imports System.Data.SqlClient
Imports OBTARIX.SEQUEL.DataQCom.Qshare
Imports System.Math
Imports System.Management
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports SEQUEL
Imports SEQUEL.Connector
Imports SEQUEL.Data
Imports System.Data.Common
Imports SEQUEL.ShowCase.Utility

Partial Public Module ParseParameters

  Private Function ConnectToFirstSystemInGALRINOR(galrinorFileName As String) As SEQUELconnection
    Dim sysName = ""
    Dim viewName = ""
    Dim viewDesc = ""
    Dim parsedData = ""
    Dim galrinorData = ""
    Dim ptr = 0
    Dim keyword = ""
    Dim argument = ""

    ' The loop ends once a /V argument or the default system gives a non-empty name.
    While sysName = ""
      galrinorData = readVPTdata(galrinorFileName, ptr, True, Nothing)
      parsedData = galrinorData
      If Not String.IsNullOrEmpty(parsedData) Then
        GoTo Again

AnotherParameter:

        ' Line breaks read from the file are stripped before the view name is parsed.
        argument = Replace(argument, vbCrLf, "") & ""
        If keyword.ToUpperInvariant = "/V" Then
          ParseViewName(Nothing, argument, sysName, viewName, viewDesc, repositoryFileName, repositoryFilePath, 0,
            Nothing, True) ' sets sysName
          DebugPrint($"ParseParameters_ConnectToFirstSystemInGALRINOR: [{sysName}]")
          ' After a /V, the rest of that entry's parameters are skipped.
          GoTo NextEntry
        End If

Again:

        ' Each parameter jumps back to AnotherParameter. When none remain, control falls through
        ' to NextEntry.
        While GetAParm(parsedData, keyword, argument)
          GoTo AnotherParameter
        End While

NextEntry:
        ptr += 1
      Else
        ' An empty read means the entries have run out.
        sysName = ActiveConnections.DefaultSystem
        DebugPrint($"ParseParameters_ConnectToFirstSystemInGALRINOR DefaultSystem = [{sysName}]")
      End If
    End While  ' Keep going through the file until a system name is found

    Return ParseConnectTo400(sysName)
  End Function ' ConnectToFirstSystemInGALRINOR
End Module
