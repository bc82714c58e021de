Imports System.Security.Cryptography
''' <summary>
''' Holds public fields only, with no logic; each field keeps its type default (False, 0 or Nothing)
''' until a caller assigns it.
''' </summary>
Public Class DataSourceStruct
    Public prompt As Boolean
    Public dsId As Integer
    Public dsAlias As String
    Public isJde As Boolean
    Public dsKey As String
    Public jdeEnvironment As String
    Public jdeRole As String
    Public jdeEnvRoleList As List(Of JdeEnvironmentStruct)
    Public jdeUrl As String
    Public jdeSkipPrompt As Boolean
End Class
