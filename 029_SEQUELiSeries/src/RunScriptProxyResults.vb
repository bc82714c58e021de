Imports System.Threading
Imports SEQUEL.Data

''' <summary>
''' Carries one script run: the inputs the worker reads, the error text it gathers, and a
''' ManualResetEvent that Complete signals.
''' </summary>
Public Class RunScriptProxyResults
    Implements IAsyncResult, IDisposable

#Region "Variables"
    Friend _asyncState As Object
    Friend _complete As Boolean
    Friend _completedSynchronously As Boolean
    Friend _waitHandle As ManualResetEvent
    ''' <summary>
    ''' Assigned from outside this class; Cancel aborts this thread when it is set.
    ''' </summary>
    Friend _currentThread As Threading.Thread

    Friend _callback As AsyncCallback
    Friend _systemAdaptor As ISystemAdaptor
    Friend _msgLevel As Short
    Friend _script As SEQUELobject
    ''' <summary>
    ''' Appended to by AddErrorMessage and read back through ErrorMessage.
    ''' </summary>
    Friend _errorMessage As New System.Text.StringBuilder
    Private _canceled As Boolean
#End Region

#Region "Constructor"
    Friend Sub New(ByVal script As SEQUELobject, _
                   ByVal adaptor As SystemAdaptor, _
                   ByVal msgLevel As Short, _
                   ByVal callback As AsyncCallback, _
                   ByVal state As Object)

        _script = script
        _systemAdaptor = adaptor
        _msgLevel = msgLevel
        _asyncState = state
        _callback = callback

        ' A Nothing script needs no work, so the result is marked complete and synchronous when it
        ' is built.
        If _script Is Nothing Then
            _complete = True
            _completedSynchronously = True
        End If
        ' The handle starts signaled only in that synchronous case; otherwise waiters block until
        ' Complete sets it.
        _waitHandle = New ManualResetEvent(CompletedSynchronously)
    End Sub
#End Region

#Region "Public Methods"
    Public ReadOnly Property AsyncState As Object Implements System.IAsyncResult.AsyncState
        Get
            Return _asyncState
        End Get
    End Property

    Public ReadOnly Property AsyncWaitHandle As System.Threading.WaitHandle Implements System.IAsyncResult.AsyncWaitHandle
        Get
            Return _waitHandle
        End Get
    End Property

    Public ReadOnly Property CompletedSynchronously As Boolean Implements System.IAsyncResult.CompletedSynchronously
        Get
            Return _completedSynchronously
        End Get
    End Property

    Public ReadOnly Property IsCompleted As Boolean Implements System.IAsyncResult.IsCompleted
        Get
            Return _complete
        End Get
    End Property

    Public Function Cancel() As Boolean
        ' A second call, or a call after completion, returns False; only the first effective call
        ' returns True.
        If _canceled OrElse _complete Then Return False

        _canceled = True
        If _currentThread IsNot Nothing Then
            ' Cancel does not call Complete or signal the wait handle itself.
            _currentThread.Abort()
        End If

        Return True

    End Function

    Public Property Canceled As Boolean
        Get
            Return _canceled
        End Get

        Set(ByVal value As Boolean)
            ' Setting this back to False lets Cancel act again.
            _canceled = value
        End Set
    End Property

    Friend Sub Complete()
        _complete = True
        ' The flag is set before the handle and the handle before the callback, so waiters and the
        ' callback both see IsCompleted as True.
        _waitHandle.Set()
        If _callback IsNot Nothing Then
            _callback.Invoke(Me)
        End If
    End Sub

    Public ReadOnly Property ErrorMessage As String
        Get
            Return _errorMessage.ToString
        End Get
    End Property

    Public Sub AddErrorMessage(ByVal message As String)
        _errorMessage.Append(message)
    End Sub

#End Region

#Region "Dispose"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            _asyncState = Nothing
            ' After Dispose, waiting on the handle or reading ErrorMessage fails, because both are
            ' released here.
            _waitHandle.Close()
            _waitHandle = Nothing
            _currentThread = Nothing
            _callback = Nothing
            _systemAdaptor = Nothing
            _script = Nothing
            _errorMessage = Nothing
        End If

        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
