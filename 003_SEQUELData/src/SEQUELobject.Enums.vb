' Declares, inside the SEQUELobject partial class, the delegate signature for request-completion
' handlers and the enumerations for schedules, object types, naming, actions, timer steps and list
' positions. Members with explicit values keep fixed integers; the others number upward from zero.
Option Strict Off
Option Explicit On
Imports System.Web

Partial Public Class SEQUELobject
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Because every parameter is ByRef, a handler's changes to the code, data or target reach the
    ''' variables passed in by whoever raises it.
    ''' </summary>
    Public Delegate Sub RequestCompleteEventHandler(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer)

    ''' <summary>
    ''' The weekday entries run from 2 (Sunday) to 8 (Saturday), after the two entries at 0 and 1.
    ''' </summary>
    Public Enum ScheduleDay
        SchFirst = 0
        Schlast = 1
        SchSun = 2
        SchMon = 3
        SchTues = 4
        SchWed = 5
        SchThurs = 6
        SchFri = 7
        SchSat = 8
    End Enum

    Public Enum ScheduleRecovery
        schRun = 0
        schHold = 1
        schSkip = 2
    End Enum

    Public Enum ScheduleFrequency
        ''' <summary>
        ''' With no explicit values, schonce is 0, schweekly 1 and schmonthly 2.
        ''' </summary>
        schonce
        schweekly
        schmonthly
    End Enum

    ''' <summary>
    ''' Unknown is 0, so a field of this type that has not been assigned reads as Unknown.
    ''' </summary>
    Public Enum ObjectTypeEnum
        Unknown
        View
        HostReport
        script
        Table
        ClientReport
        Application
        ClientTable
        Dashboard
        Template
    End Enum

    Public Enum ObjectNamingEnum
        SystemNaming
        sqlnaming
    End Enum

    Public Enum ObjectActionEnum
        RunObject
        CloseODP
        PCSave
        ASEmail
        ASPrint
        ASOutfile
        ASOutDoc
        ASScript
        ASOutTable
        PCSaveExcelAddIn
        LoadDataDefinition
    End Enum

    Private Enum TimerAction
        ParseClauseA = 10
        LoadReport = 11
        LoadTableDef = 12
    End Enum

    Protected Enum VspecTypeEnum
        CrtViewVspec = 0
        CrtScriptVspec = 1
    End Enum

    ' Positions in a FROM entry's and a parsed column's field lists.
    Public Enum FromType
        file = 1
        Correlation = 4
    End Enum

    Public Enum ParseType
        Column = 3
    End Enum

End Class
