' Exposes one external command to the Crystal Reports .NET external-command host. The host gets
' MyCommandDll, calls getAllCommands to receive a single MyCommandImpl with command ID 0, and
' later calls doCommand. doCommand passes the first argument, as a report file path, to Worker.
' MyCommandImpl only stores its constructor arguments and returns them through its getters.
' initialize, canDoCommand and terminate do no work and return fixed values.
Imports BusinessObjects.CrystalReports.DotNetExternalCommand
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Each getter returns the matching constructor argument unchanged, so the bitmaps are Nothing when
''' getAllCommands passes Nothing.
''' </summary>
Public Class MyCommandImpl
    Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand

    Public Sub New(ByVal name_ As String, _
                ByVal commandID_ As Integer, _
                ByVal bitmap_ As System.Drawing.Bitmap, _
                ByVal largeBitmap_ As System.Drawing.Bitmap, _
                ByVal description_ As String)
        name = name_
        commandID = commandID_
        bitmap = bitmap_
        largeBitmap = largeBitmap_
        description = description_
    End Sub

    ''' <summary>
    ''' Field initializers run before the constructor body, and this is the only constructor, so
    ''' these defaults are always replaced.
    ''' </summary>
    Private name As String = "name"
    Private commandID As Integer = 0
    Private bitmap As System.Drawing.Bitmap = Nothing
    Private largeBitmap As System.Drawing.Bitmap = Nothing
    Private description As String = "description"

    Public Function getDisplayName() As String Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getDisplayName
        Return name
    End Function

    Public Function getCommandID() As Integer Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getCommandID
        Return commandID
    End Function

    Public Function getBitmap() As System.Drawing.Bitmap Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getBitmap
        Return bitmap
    End Function

    Public Function getLargeBitmap() As System.Drawing.Bitmap Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getLargeBitmap
        Return largeBitmap
    End Function

    Public Function getDescription() As String Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getDescription
        Return description
    End Function

    ''' <summary>
    ''' This value is the same for every instance and does not depend on any constructor argument.
    ''' </summary>
    Public Function getMenuType() As Integer Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand.getMenuType
        Return 8
    End Function
End Class

Public Class MyCommandDll
    Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll

    Private strDisplayName As String = "ViewPoint"
    Public Function getAllCommands() As BusinessObjects.CrystalReports.DotNetExternalCommand.ICommand() Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.getAllCommands
        ' Dim ret(0) gives an upper bound of 0, so the array holds exactly one command.
        Dim ret(0) As ICommand
        ret(0) = New MyCommandImpl("Save Client Report", _
                                    0, _
                                    Nothing, _
                                    Nothing, _
                                    "Click to save the report...")
        Return ret
    End Function

    Public Function doCommand(ByVal CmdID As Integer, ByVal arguments() As Object) As Integer Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.doCommand
        Try

            'This is called by the Crystal dll
            Dim reportWorker As Worker
            ' Only arguments(0) is read. If the array is empty, or its first element cannot
            ' convert to String, the call throws here and the Catch handles it. Worker catches its
            ' own save errors, so those never reach this Catch.
            reportWorker = New Worker(CType(arguments(0), String))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The user sees the message first. The exception is then rethrown wrapped, with the
            ' original kept as the inner exception.
            Throw New DotNetExternalCommandException(ex.Message, ex)
        Finally

        End Try

        ' Returns 0 after any call that does not throw, even when Worker has already shown an
        ' error message.
        Return 0
    End Function

    Public Function initialize(ByVal version As UInt16) As Integer Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.initialize
        Return 0
    End Function

    Public Function getLastErrorString() As String Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.getLastErrorString
        Return Nothing
    End Function

    Public Function getDisplayName() As String Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.getDisplayName
        Return strDisplayName
    End Function

    Public Sub terminate() Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.terminate
    End Sub

    ''' <summary>
    ''' Returns 0 for every command ID and argument list without inspecting either.
    ''' </summary>
    Public Function canDoCommand(ByVal CmdID As Integer, ByVal arguments() As Object) As Integer Implements BusinessObjects.CrystalReports.DotNetExternalCommand.ICommandDll.canDoCommand
        Return 0
    End Function


End Class
