' Writes timestamped CSV-style log lines to a text file per program and per day under the local
' application data folder. The shared constructor creates that folder and deletes matching logs
' older than seven days before any logging happens. Initialize should run first to set the program
' name in the filename; until then "app" is used. Every write ends in Log(String), which the
' exception overload and level shortcuts format and forward to.
Imports System.IO

Namespace Viewpoint.Logging
Public Enum LogLevel
    Debug
    Info
    Warning
    [Error]
End Enum

Public NotInheritable Class Logger
    Private Shared ReadOnly _sync As New Object()
    Private Shared ReadOnly _logDirectory As String
    Private Shared ReadOnly _retention As TimeSpan = TimeSpan.FromDays(7)
    Private Shared _programName As String = "app"  ' fallback if Initialize never called
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Runs once, before the first use of any Shared member; if creating the folder throws, Logger
    ''' fails with a TypeInitializationException on every later use.
    ''' </summary>
    Shared Sub New()
        _logDirectory = Path.Combine(
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Viewpoint"),
            "Logs"
        )
        If Not Directory.Exists(_logDirectory) Then
            Directory.CreateDirectory(_logDirectory)
        End If
        CleanupOldLogs()
    End Sub

    ''' <summary>Must be called once at app startup to set the program name that appears in log filenames.</summary>
    Public Shared Sub Initialize(programName As String)
        If programName Is Nothing OrElse programName.Trim().Length = 0 Then
            Throw New ArgumentException("Program name must be non-empty", NameOf(programName))
        End If
        ' sanitize filename
        For Each c In Path.GetInvalidFileNameChars()
            ' Each invalid character becomes an underscore, so "My:App" yields
            ' log_My_App_20240101.txt-style names.
            programName = programName.Replace(c, "_"c)
        Next
        _programName = programName
    End Sub

    Private Shared Sub CleanupOldLogs()
        Try
            Dim cutoff = DateTime.Now
            For Each file In Directory.GetFiles(_logDirectory, "log_*_*.txt")
                Dim fi = New FileInfo(file)
                ' Age is taken from the file's creation time: a file created eight days ago is
                ' deleted, while one exactly seven days old is kept.
                If cutoff.Subtract(fi.CreationTime) > _retention Then fi.Delete()
            Next
        Catch
            ' swallow—cleanup is best-effort
        End Try
    End Sub

    Private Shared Function CurrentLogFilePath() As String
        ' log_{program}_{YYYYMMDD}.txt
        Dim filename = $"log_{_programName}_{DateTime.Now:yyyyMMdd}.txt"
        Return Path.Combine(_logDirectory, filename)
    End Function

    ''' <summary>Thread-safe CSV logger</summary>
    Public Shared Sub Log(message As String, Optional level As LogLevel = LogLevel.Info)
        ' CSV line
        Dim csvLine = String.Format(
            "{0},{1},""{2}""{3}",
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"),
            level.ToString(),
            message.Replace("""", """"""), ' escape existing quotes
            Environment.NewLine
        )

        ' The path is worked out again on each call, so the first entry after local midnight
        ' starts a new day's file.
        Dim filePath = CurrentLogFilePath()
        SyncLock _sync
            ' The lock only orders appends within this process; other processes writing the same
            ' file are not coordinated.
            File.AppendAllText(filePath, csvLine)
        End SyncLock
    End Sub

    ''' <summary>Overload for Exception with stack trace</summary>
    Public Shared Sub Log(ex As Exception, Optional level As LogLevel = LogLevel.Error)
        ' The multi-line stack trace stays inside the quoted CSV field, so a CSV reader reads it
        ' as one record.
        Dim txt = $"{ex.GetType().Name}: {ex.Message}{Environment.NewLine}{ex.StackTrace}"
        Log(txt, level)
    End Sub

    ' Convenience shortcuts
    Public Shared Sub Debug(msg As String)
        Log(msg, LogLevel.Debug)
    End Sub
    Public Shared Sub Info(msg As String)
        Log(msg, LogLevel.Info)
    End Sub
    Public Shared Sub Warn(msg As String)
        Log(msg, LogLevel.Warning)
    End Sub
    Public Shared Sub [Error](msg As String)
        Log(msg, LogLevel.Error)
    End Sub
    Public Shared Sub [Error](ex As Exception)
        Log(ex, LogLevel.Error)
    End Sub
End Class
End Namespace
