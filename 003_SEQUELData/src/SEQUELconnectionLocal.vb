Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Public Class SEQUELconnection
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The HostList.ini beside the program, which holds a User and Password per system for
    ''' sign-ons that cannot prompt; "ERR" when there is none.
    ''' </summary>
    Private Function GetHostList() As String
        Dim hostList As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HostList.ini")
        If IO.File.Exists(hostList) Then Return hostList
        Return "ERR"
    End Function

    ''' <summary>
    ''' True when the functions this part declares from libraryName can be bound, as a call would
    ''' bind them; otherwise rc and rcText tell why (126, the module was not found).
    ''' </summary>
    Private Function LibraryExists(ByVal libraryName As String, ByRef rc As Integer, ByRef rcText As String) As Boolean
        For Each t As Type In GetType(SEQUELconnection).Assembly.GetTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Dim dll As DllImportAttribute = CType(Attribute.GetCustomAttribute(m, GetType(DllImportAttribute)), DllImportAttribute)
                If dll IsNot Nothing AndAlso String.Equals(dll.Value, libraryName, StringComparison.OrdinalIgnoreCase) Then
                    Try
                        Marshal.Prelink(m)
                        rc = 0
                        rcText = ""
                        Return True
                    Catch ex As Exception
                        rc = 126
                        rcText = ex.Message
                        Return False
                    End Try
                End If
            Next
        Next
        rc = 126
        rcText = libraryName & " declares no function here."
        Return False
    End Function

End Class
