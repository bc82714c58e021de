Imports SEQUEL.Data

''' <summary>
''' The script being built: its statements in order
''' </summary>
Public Class ScriptInformation
    Implements IScriptInformation

    Private _scriptCommands As IList(Of ScriptStatement) = New List(Of ScriptStatement)

    ''' <summary>
    ''' Gets/sets the script statements
    ''' </summary>
    Public Property ScriptCommands() As IList(Of ScriptStatement) Implements IScriptInformation.ScriptCommands
        Get
            Return _scriptCommands
        End Get
        Set(ByVal value As IList(Of ScriptStatement))
            _scriptCommands = value
        End Set
    End Property

End Class
