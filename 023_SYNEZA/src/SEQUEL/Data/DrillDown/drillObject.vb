Imports SEQUEL.Common.Utilities
Namespace SEQUEL.Data.DrillDown

''' <summary>
''' Holds the settings of one selectable field as public fields with no behaviour of their own, so
''' callers read and write each flag and name directly.
''' </summary>
Public Class SelectFieldType
    Public displayName As String
    Public fldRequired As Boolean
    Public fldSelected As Boolean
    Public fldDerived As String
    Public fldGrouping As Boolean
    Public fldName As String
    Public fldAltName As String
    Public fldAliasName As String
    Public fldFileName As String
    Public fldHidden As Boolean
End Class
''' <summary>
''' Exposes read-only grid cell text by row and column position, so code can read a grid without
''' depending on the concrete control.
''' </summary>
Public Interface IRegroupGrid
    ReadOnly Property CellAt(ByVal rowposition As Integer, ByVal columnposition As Integer) As String
End Interface

''' <summary>
''' Describes a graph window that callers can configure and then display with showGraph; hWnd and
''' Caption let them identify the window.
''' </summary>
Public Interface IFrmGrapher
    Sub showGraph()
    Property useSavedLegends() As Boolean
    Property useSavedLabels() As Boolean
    Property useSavedTitle() As Boolean
    Property PieLabelWithLegend() As Boolean
    Property DataSourceRange() As modCommon.DataRangeStruct
    ReadOnly Property hWnd() As Integer
    ReadOnly Property Caption() As String
End Interface

''' <summary>
''' Runs one option on a connection and turns each RequestComplete callback from the option into a
''' .NET event. The view object supplies the system, library and name for error and spool-file
''' events, and the connection supplies the system name for run-view events.
''' </summary>
Public Class RunOptionFacade

    ''' <summary>
    ''' WithEvents ties this field to tmpOption_RequestComplete, so setting it to Nothing also stops
    ''' further callbacks from being handled.
    ''' </summary>
    Private WithEvents _optionToRun As SEQUELoption
    Private WithEvents _connection As SEQUELconnection
    Private WithEvents tmpViewObj As SEQUELobject
    Private _handle As IntPtr
    Public Event Busy As EventHandler
    Public Event CursorReset As EventHandler
    Public Event Close As EventHandler
    Public Event RunView As EventHandler(Of RunViewEventArgs)
    Public Event UpdateStatus As EventHandler(Of UpdateStatusEventArgs)
    Public Event ShowErrorMessage As EventHandler(Of ShowErrorMessageEventArgs)
    Public Event Finished As EventHandler
    Public Event DisplaySpoolFile As EventHandler(Of DisplaySpoolFileEventArgs)

    Public Sub New(ByVal setOption As SEQUELoption, ByVal setConnection As SEQUELconnection, ByVal setView As SEQUELobject)
        _optionToRun = setOption
        _connection = setConnection
        tmpViewObj = setView
        ' Random.Next gives a non-negative Integer, so the default handle is a non-negative number
        ' until a caller replaces it through Handle.
        Dim r As New Random()
        _handle = New IntPtr(r.Next)
    End Sub

    ''' <summary>
    ''' The value is passed unchanged as the first argument of Utility.RunAppRequest for every shell
    ''' request.
    ''' </summary>
    Public Property Handle() As IntPtr
        Get
            Return _handle
        End Get
        Set(ByVal value As IntPtr)
            _handle = value
        End Set
    End Property
    Public ReadOnly Property OptionToRun() As SEQUELoption
        Get
            Return _optionToRun
        End Get
    End Property

    ''' <summary>
    ''' Each empty protected On* hook runs before the matching event is raised, so the hook always
    ''' sees the arguments before any subscriber does.
    ''' </summary>
    Protected Sub OnBusy(ByVal e As EventArgs)
    End Sub

    Private Sub RaiseBusy(ByVal e As EventArgs)
        OnBusy(e)
        RaiseEvent Busy(Me, e)
    End Sub

    Protected Sub OnCursorReset(ByVal e As EventArgs)
    End Sub

    Private Sub RaiseCursorReset(ByVal e As EventArgs)
        OnCursorReset(e)
        RaiseEvent CursorReset(Me, e)
    End Sub

    Protected Sub OnClose(ByVal e As EventArgs)
    End Sub

    Private Sub RaiseClose(ByVal e As EventArgs)
        OnClose(e)
        RaiseEvent Close(Me, e)
    End Sub

    Protected Sub OnRunView(ByVal e As RunViewEventArgs)
    End Sub

    Private Sub RaiseRunView(ByVal e As RunViewEventArgs)
        OnRunView(e)
        RaiseEvent RunView(Me, e)
    End Sub

    Protected Sub OnUpdateStatus(ByVal e As UpdateStatusEventArgs)
    End Sub

    Private Sub RaiseUpdateStatus(ByVal e As UpdateStatusEventArgs)
        OnUpdateStatus(e)
        RaiseEvent UpdateStatus(Me, e)
    End Sub

    Protected Sub OnShowErrorMessage(ByVal e As ShowErrorMessageEventArgs)
    End Sub

    Private Sub RaiseShowErrorMessage(ByVal e As ShowErrorMessageEventArgs)
        OnShowErrorMessage(e)
        RaiseEvent ShowErrorMessage(Me, e)
    End Sub

    Protected Sub OnFinished(ByVal e As EventArgs)
    End Sub

    Private Sub RaiseFinished(ByVal e As EventArgs)
        OnFinished(e)
        RaiseEvent Finished(Me, e)
    End Sub

    Protected Sub OnDisplaySpoolFile(ByVal e As DisplaySpoolFileEventArgs)
    End Sub

    Private Sub RaiseDisplaySpoolFile(ByVal e As DisplaySpoolFileEventArgs)
        OnDisplaySpoolFile(e)
        RaiseEvent DisplaySpoolFile(Me, e)
    End Sub

    ''' <summary>
    ''' Starts the option with argument 0; results come back later through RequestComplete, not as a
    ''' return value.
    ''' </summary>
    Public Sub Run()
        _optionToRun.Run(0)
    End Sub

    ''' <summary>
    ''' Every return code first resets the cursor, then dispatches on the code; codes not listed
    ''' fall to Case Else and do nothing further.
    ''' </summary>
    Private Sub tmpOption_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles _optionToRun.RequestComplete

        RaiseCursorReset(EventArgs.Empty)

        Select Case ReturnCode
            Case Is = RequestReturnCodes.ExitInvocation
                RaiseClose(EventArgs.Empty)

            Case Is = RequestReturnCodes.ClientRequest
                PerformShellRequestInWindows(ReturnData)

            Case Is = RequestReturnCodes.HostRequest
                ' Host requests carry a 16-character prefix, so ReturnData must hold at least 16
                ' characters; the remainder begins with a 7-character command such as RUNVIEW.
                Dim tRtnData As String = ReturnData.Substring(16)
                ProcessHostRequest(tRtnData)

            Case Is = RequestReturnCodes.EndOfList
                RaiseUpdateStatus(New UpdateStatusEventArgs(1, "Ready..."))
                RaiseFinished(EventArgs.Empty)
                ' Clearing the field detaches the handler and makes OptionToRun return Nothing, so
                ' Run cannot be called again on this instance.
                _optionToRun = Nothing

            Case Is = RequestReturnCodes.ScriptStep
                Dim tRtnData As String = ReturnData.Substring(16)
                ' Both strings are passed on: the full ReturnData picks the command, and the copy
                ' without the 16-character prefix supplies the arguments.
                ProcessScriptStep(ReturnData, tRtnData)

            Case Is = RequestReturnCodes.UnIdentified
                RaiseUpdateStatus(New UpdateStatusEventArgs(1, "Error running option"))
                ' The whole ReturnData goes to subscribers as the error text, together with the
                ' system of the view object.
                RaiseShowErrorMessage(New ShowErrorMessageEventArgs(ReturnData, tmpViewObj.ObjectSystem))
                RaiseFinished(EventArgs.Empty)
                _optionToRun = Nothing

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Only ExternalException is caught and shown in a message box; any other exception from
    ''' RunAppRequest propagates to the RequestComplete handler.
    ''' </summary>
    Private Sub PerformShellRequestInWindows(ByVal ReturnData As String)
        Try
            'When there is a request that can be serviced by the OS rather than
            'further processing in VPTO Script, for example Url's, Config files, specific app data files

            Utility.RunAppRequest(_handle, ReturnData, 1)

        Catch oError As Runtime.InteropServices.ExternalException
            ' The message is the error text, a blank line, the heading, a new line, then the
            ' request data.
            modCommon.safeMsgBox(String.Format("{0}{1}{1}Error occurred processing request:{1}{2}", oError.Message, vbNewLine, ReturnData))
        End Try
    End Sub

    Private Sub ProcessHostRequest(ByVal RtnData As String)

        ' Substring(0, 7) requires at least 7 characters; any command other than the three listed
        ' is ignored.
        Select Case RtnData.Substring(0, 7)
            Case Is = "RUNVIEW"
                ' Mid is 1-based, so Mid(RtnData, 11) takes everything from index 10 onward; for
                ' example "RUNVIEW   LIB/VIEW" becomes "SYS/LIB/VIEW" on system SYS. This path
                ' marks the request as an option file and passes the view as the drill object.
                RaiseRunView(New RunViewEventArgs(_connection.SystemName & "/" & Trim(Mid(RtnData, 11)), True, tmpViewObj))

            Case Is = "DSPSPLF"
                ProcessDisplaySpoolFile(RtnData)

            Case Is = "VPSHELL"
                ' Substring(8) drops the 7-character command and the one character after it,
                ' leaving the request handed to the shell.
                PerformShellRequestInWindows(RtnData.Substring(8))
        End Select
    End Sub

    Private Sub ProcessScriptStep(ByVal ReturnData As String, ByVal RtnData As String)

        ' The command is read from the first 7 characters of the full ReturnData, while the
        ' arguments below come from RtnData, which has the 16-character prefix removed.
        Select Case ReturnData.Substring(0, 7)
            ' RUNSCRI is matched so that it is recognised, but it triggers nothing.
            Case Is = "RUNSCRI"

            Case Is = "RUNVIEW"
                ' Unlike the host-request path, this uses the single-argument constructor, so
                ' IsOptionFile stays False and DrillObject stays Nothing.
                RaiseRunView(New RunViewEventArgs(_connection.SystemName & "/" & Trim(Mid(RtnData, 11))))

            Case Is = "DSPSPLF"
                ProcessDisplaySpoolFile(RtnData)

            Case Is = "VPSHELL"
                PerformShellRequestInWindows(RtnData.Substring(8))

        End Select
    End Sub

    ''' <summary>
    ''' Parses fixed-width fields after skipping the first 10 characters. The field after that cut
    ''' must be at least 10 characters long for Substring(0, 10), while the Mid calls return shorter
    ''' or empty text when the data runs out.
    ''' </summary>
    Private Sub ProcessDisplaySpoolFile(ByVal RtnData As String)
        RtnData = RtnData.Substring(10)
        Dim spoolname As String = RtnData.Substring(0, 10)
        ' Mid(11, 10) is zero-based index 10 to 19 of the cut string.
        Dim SOjn As String = Mid(RtnData, 11, 10)
        ' Mid(26, 26) is zero-based index 25 to 50, so index 20 to 24 is never read.
        Dim SOlib As String = Mid(RtnData, 26, 26)
        ' Mid(52, 4) is zero-based index 51 to 54.
        Dim SOsys As String = Mid(RtnData, 52, 4)
        Dim sdsa As New DisplaySpoolFileEventArgs
        sdsa.ObjectSystem = tmpViewObj.ObjectSystem
        sdsa.ObjectLibrary = tmpViewObj.ObjectLibrary
        sdsa.ObjectName = tmpViewObj.ObjectName
        sdsa.View = tmpViewObj
        ' The parts are joined in the order name, library, job, system, and Trim only removes
        ' spaces at the two ends, so inner padding is kept.
        sdsa.DisplaySpoolFile = String.Format("{0}{1}{2}{3}", spoolname, SOlib, SOjn, SOsys).Trim
        RaiseDisplaySpoolFile(sdsa)
    End Sub

End Class

''' <summary>
''' Carries a status message and the pane it belongs in; this class always sends pane 1.
''' </summary>
Public Class UpdateStatusEventArgs
    Inherits EventArgs
    Private _pane As Integer
    Private _message As String

    Public Sub New(ByVal setPane As Integer, ByVal setMessage As String)
        _pane = setPane
        _message = setMessage
    End Sub

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

    Public Property Pane() As Integer
        Get
            Return _pane
        End Get
        Set(ByVal value As Integer)
            _pane = value
        End Set
    End Property
End Class

''' <summary>
''' Carries the raw return data shown as the error, along with the system of the view being run.
''' </summary>
Public Class ShowErrorMessageEventArgs
    Inherits EventArgs
    Private _returnData As String
    Private _objectSystem As String

    Public Sub New(ByVal setReturnData As String, ByVal setObjectSystem As String)
        _returnData = setReturnData
        _objectSystem = setObjectSystem
    End Sub

    Public Property ReturnData() As String
        Get
            Return _returnData
        End Get
        Set(ByVal value As String)
            _returnData = value
        End Set
    End Property

    Public Property ObjectSystem As String
        Get
            Return _objectSystem
        End Get
        Set(ByVal value As String)
            _objectSystem = value
        End Set
    End Property
End Class

''' <summary>
''' Has only the default constructor; ProcessDisplaySpoolFile fills every property before raising
''' the event.
''' </summary>
Public Class DisplaySpoolFileEventArgs
    Inherits EventArgs
    Private _objectSystem As String
    Private _objectLibrary As String
    Private _objectName As String
    Private _view As SEQUELobject
    Private _displaySpoolFile As String

    Public Property DisplaySpoolFile() As String
        Get
            Return _displaySpoolFile
        End Get
        Set(ByVal value As String)
            _displaySpoolFile = value
        End Set
    End Property

    Public Property ObjectLibrary() As String
        Get
            Return _objectLibrary
        End Get
        Set(ByVal value As String)
            _objectLibrary = value
        End Set
    End Property

    Public Property ObjectName() As String
        Get
            Return _objectName
        End Get
        Set(ByVal value As String)
            _objectName = value
        End Set
    End Property

    Public Property View() As SEQUELobject
        Get
            Return _view
        End Get
        Set(ByVal value As SEQUELobject)
            _view = value
        End Set
    End Property

    Public Property ObjectSystem() As String
        Get
            Return _objectSystem
        End Get
        Set(ByVal value As String)
            _objectSystem = value
        End Set
    End Property
End Class

''' <summary>
''' The single-argument constructor leaves IsOptionFile False and DrillObject Nothing.
''' </summary>
Public Class RunViewEventArgs
    Inherits EventArgs
    Private _parameterString As String
    Private _isOptionFile As Boolean
    Private _drillObject As SEQUELobject

    ''' <summary>
    ''' Used by host requests, where the parameter is "system/rest of data" and the drill object is
    ''' the view being run.
    ''' </summary>
    Public Sub New(ByVal setParameterString As String, ByVal setIsOptionFile As Boolean, ByVal setDrillObject As SEQUELobject)
        _parameterString = setParameterString
        _isOptionFile = setIsOptionFile
        _drillObject = setDrillObject
    End Sub

    Public Sub New(ByVal setParameterString As String)
        _parameterString = setParameterString
    End Sub


    Public Property DrillObject() As SEQUELobject
        Get
            Return _drillObject
        End Get
        Set(ByVal value As SEQUELobject)
            _drillObject = value
        End Set
    End Property

    Public Property IsOptionFile() As Boolean
        Get
            Return _isOptionFile
        End Get
        Set(ByVal value As Boolean)
            _isOptionFile = value
        End Set
    End Property

    Public Property ParameterString As String
        Get
            Return _parameterString
        End Get
        Set(ByVal value As String)
            _parameterString = value
        End Set
    End Property
End Class

End Namespace
