Friend Class FinishWizardController
    Implements IDisposable

#Region "Member Variables"

    Private _wizardData As WizardData
    Private _view As FinishWizardView

    Private _messageDelegate As FinishProcess.ProgressMessageCallback
    Private _finishDelegate As AsyncCallback
    Private _finishAsync As IAsyncResult

    Private disposedValue As Boolean

    ''' <summary>
    ''' Signature must match InnerShowFinishResult so it can be passed to Invoke.
    ''' </summary>
    Private Delegate Sub FinishedProcessFinished(ByVal errorMessage As String, ByVal result As FinishProcessResultType)

#End Region

#Region "Constructor"

    Public Sub New(ByVal setWizardData As WizardData)
        'constructor
        _messageDelegate = AddressOf ShowProgressMessage
        _finishDelegate = AddressOf FinishCallback
        _wizardData = setWizardData
    End Sub

#End Region

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Repeated Dispose calls do nothing after the first.
        If Not Me.disposedValue Then
            If disposing Then
                'dispose of managed resources
                If Not _view Is Nothing Then
                    _view.Dispose()
                End If
                _view = Nothing
            End If

            ' Release unmanaged resources. If disposing is false,
            ' only the following code is called.

            'release unmanaged resources
            _finishDelegate = Nothing
            _messageDelegate = Nothing
            _wizardData = Nothing

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "Events"

    Public Event CloseRequested As EventHandler
    Public Event ReopenRequested As EventHandler

#End Region

#Region "Properties"

    Public Property WizardData() As WizardData
        Get
            Return _wizardData
        End Get
        Set(ByVal value As WizardData)
            _wizardData = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Sub Show(ByVal parentForm As Form)
        'this control is so simple it just starts here
        If _view Is Nothing OrElse _view.IsDisposed Then
            _view = New FinishWizardView(Me)
        End If
        'If the wizard hasn't completed, don't activate Finish
        _view.SetOkVisibility(False)
        _view.Show(parentForm)
        _view.BringToFront()
    End Sub

    Protected Sub OnCloseRequested(ByVal e As EventArgs)
        RaiseEvent CloseRequested(Me, e)
    End Sub

    Protected Sub OnReopenRequested(ByVal e As EventArgs)
        RaiseEvent ReopenRequested(Me, e)
    End Sub

    Public Sub RunFinish()
        'now the wizard is actually over.  gather finished results, output,
        'show to user here
        Dim state As New FinishProcess.FinishState
        ' The state object travels as AsyncState; FinishCallback reads ErrorMessage and
        ' FinishResult back from it, so it must stay a FinishState.
        _finishAsync = FinishProcess.BeginInvoke(_wizardData, _messageDelegate, _finishDelegate, state)
        _view.SetOkVisibility(False)
        _view.SetCancelVisibility(True)
    End Sub

    Protected Sub ShowProgressMessage(ByVal message As String, ByVal color As Color)
        ' Progress may be reported from the finishing process's own thread, so the view update is
        ' marshalled onto the view's thread; Invoke waits until the view has handled it.
        If _view.InvokeRequired Then
            _view.Invoke(New FinishProcess.ProgressMessageCallback(AddressOf InnerShowProgressMessage), New Object() {message, color})
        Else
            InnerShowProgressMessage(message, color)
        End If
    End Sub

    Private Sub InnerShowProgressMessage(ByVal message As String, ByVal color As Color)
        _view.ShowProgressMessage(message, color)
    End Sub

    Public Sub OnOKClicked()
        'User wants to exit.  Close and raise close event
        _view.Close()
        OnCloseRequested(EventArgs.Empty)
    End Sub

    Public Sub OnBackClicked()
        'User wants to go backto wizard
        _view.Close()
        OnReopenRequested(EventArgs.Empty)
    End Sub

    Public Sub OnCancelClicked()
        If Not _finishAsync Is Nothing Then
            'if the finish is still processing, cancel it now
            CancelProcess()
        End If
    End Sub

    Private Sub CancelProcess()
        ' Only a FinishProcessAsyncResult can be canceled; any other result type is left running.
        Dim processResult As FinishProcessAsyncResult = TryCast(_finishAsync, FinishProcessAsyncResult)
        If Not processResult Is Nothing Then
            'signal processing to stop.  when that happens, the callback will re-enable the close
            processResult.Cancel()
        End If
    End Sub

    Private Sub FinishCallback(ByVal ar As IAsyncResult)
        Dim processResult As FinishProcessAsyncResult = TryCast(ar, FinishProcessAsyncResult)
        If Not processResult Is Nothing Then
            ' If the state is missing or of another type, no result is shown and the buttons keep
            ' their running state.
            Dim state As FinishProcess.FinishState = TryCast(processResult.AsyncState, FinishProcess.FinishState)
            If Not state Is Nothing Then
                ShowFinishResult(state.ErrorMessage, state.FinishResult)
            End If
        End If
        ' Cleared after the result is shown, so a later Cancel or window close no longer tries to
        ' cancel a finished run.
        _finishAsync = Nothing
    End Sub

    Public Sub ShowFinishResult(ByVal errorMessage As String, ByVal result As FinishProcessResultType)
        ' Same marshalling as ShowProgressMessage, since FinishCallback can run off the view's
        ' thread.
        If _view Is Nothing OrElse _view.IsDisposed OrElse Not _view.IsHandleCreated Then
            Exit Sub
        End If
        If _view.InvokeRequired Then
            _view.Invoke(New FinishedProcessFinished(AddressOf InnerShowFinishResult), New Object() {errorMessage, result})
        Else
            InnerShowFinishResult(errorMessage, result)
        End If
    End Sub

    Private Sub InnerShowFinishResult(ByVal errorMessage As String, ByVal result As FinishProcessResultType)
        Select Case result
            Case FinishProcessResultType.Canceled
                InnerShowProgressMessage(My.Resources.MessageFinishCanceled, Color.Brown)
                ' Back is offered only after cancel or failure, never after success.
                _view.SetBackVisibility(True)
            Case FinishProcessResultType.Success
                InnerShowProgressMessage(My.Resources.MessageFinishSuccess, Color.Black)
            Case FinishProcessResultType.Failure
                InnerShowProgressMessage(My.Resources.MessageFinishFailed, Color.Red)
                _view.SetBackVisibility(True)
        End Select
        ' Any outcome ends the run, so OK replaces Cancel. A result outside the three cases shows
        ' no message but still enables OK.
        _view.SetOkVisibility(True)
        _view.SetCancelVisibility(False)
    End Sub

    Public Sub OnClosing()
        If Not _finishAsync Is Nothing Then
            'if the finish is still processing, cancel it now
            CancelProcess()
        End If
    End Sub

    Public Function isVisible() As Boolean
        'Return whether this wizard is visible

        If Not _view Is Nothing Then
            If _view.Visible = True Then
                Return True
            End If
        End If

        Return False
    End Function

#End Region

End Class
