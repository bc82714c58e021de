Option Strict Off
Option Explicit On

Imports IBM.Data.DB2.iSeries

' ADO-style SQL access to the host over the IBM DB2 for i .NET provider.
Namespace Ado

    ''' <summary>
    ''' Wraps one provider connection. Execute copies a whole result into a Recordset and releases
    ''' the reader before returning, so a Recordset never holds an open cursor on the host.
    ''' </summary>
    Public Class Connection
        Private mvarConnection As iDB2Connection
        ''' <summary>
        ''' Set only after Open succeeds, so a failed sign-on leaves the previous value, or empty.
        ''' </summary>
        Private mvarUserID As String = ""

        ''' <summary>Signs on to the host's database with the given user and password.</summary>
        Public Sub Open(ByVal system As String, ByVal userID As String, ByVal password As String)
            ' The three values are placed into the connection string exactly as given.
            mvarConnection = New iDB2Connection(String.Format("DataSource={0};UserID={1};Password={2};", system, userID, password))
            mvarConnection.Open()
            mvarUserID = userID
        End Sub

        ''' <summary>Runs the statement and returns its rows, all read at once.</summary>
        Public Function Execute(ByVal sql As String) As Recordset
            Dim rs As New Recordset
            rs.ActiveConnection = Me
            Using cmd As New iDB2Command(sql, mvarConnection)
                Dim reader As iDB2DataReader = cmd.ExecuteReader()
                Try
                    ' Column names are captured once, before any row is read. With FieldCount 3
                    ' the indexes are 0 to 2.
                    Dim names(reader.FieldCount - 1) As String
                    For i As Integer = 0 To reader.FieldCount - 1
                        names(i) = reader.GetName(i)
                    Next
                    rs.Load(names)
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To reader.FieldCount - 1
                            row(i) = reader.GetValue(i)
                        Next
                        rs.AddRow(row)
                    End While
                Finally
                    ' The reader is closed even when reading a row throws, so the command can be
                    ' disposed.
                    reader.Close()
                End Try
            End Using
            Return rs
        End Function

        Public ReadOnly Property State() As ConnectionState
            Get
                ' Before Open this reports Closed instead of failing.
                If mvarConnection Is Nothing Then Return ConnectionState.Closed
                Return mvarConnection.State
            End Get
        End Property

        Public ReadOnly Property UserID() As String
            Get
                Return mvarUserID
            End Get
        End Property

        ''' <summary>The host's release as "VV.RR.MMMM", e.g. "07.04.0000".</summary>
        Public ReadOnly Property DBMSVersion() As String
            Get
                ' Needs Open first, because mvarConnection stays Nothing until then.
                Return mvarConnection.ServerVersion
            End Get
        End Property

        ''' <summary>The provider's own connection (an iDB2Connection).</summary>
        Public ReadOnly Property IbmAdoConnection() As Object
            Get
                Return mvarConnection
            End Get
        End Property

        Public Sub Close()
            If mvarConnection IsNot Nothing Then mvarConnection.Close()
        End Sub
    End Class

    Public Class Command
        Public CommandText As String
        Public ActiveConnection As Connection

        Public Function Execute() As Recordset
            ' ActiveConnection and CommandText must be set before this call.
            Return ActiveConnection.Execute(CommandText)
        End Function
    End Class

    ''' <summary>
    ''' A forward cursor over rows held in memory. Position starts at 0, the first row.
    ''' </summary>
    Public Class Recordset
        Public ActiveConnection As Connection
        Private mvarNames() As String = {}
        Private ReadOnly mvarRows As New List(Of Object())
        Private mvarPosition As Integer

        Friend Sub Load(ByVal names() As String)
            mvarNames = names
        End Sub

        Friend Sub AddRow(ByVal row() As Object)
            mvarRows.Add(row)
        End Sub

        ''' <summary>The value of a column of the current row, by position or by name (any case).</summary>
        Public ReadOnly Property Fields(ByVal index As Object) As Object
            Get
                Dim i As Integer
                If TypeOf index Is String Then
                    ' The first name that matches, ignoring case, wins when columns share a name.
                    i = Array.FindIndex(mvarNames, Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New IndexOutOfRangeException("Item cannot be found: " & CStr(index))
                Else
                    i = CInt(index)
                End If
                ' This check comes after the index is resolved, so an unknown name throws
                ' IndexOutOfRangeException even at EOF.
                If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                ' A numeric index is not range-checked here, so an out-of-range position fails on
                ' the row array itself.
                Return mvarRows(mvarPosition)(i)
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                ' An empty result is at EOF straight away, because Count is 0.
                Return mvarPosition >= mvarRows.Count
            End Get
        End Property

        Public Sub MoveNext()
            ' With 3 rows the position goes 0, 1, 2, 3 and then stays at 3.
            If Not EOF Then mvarPosition += 1
        End Sub

        Public Sub MoveFirst()
            mvarPosition = 0
        End Sub

        Public Sub Close()
            ' Names are kept, so the same columns remain addressable, but EOF becomes true.
            mvarRows.Clear()
            mvarPosition = 0
        End Sub
    End Class

End Namespace
