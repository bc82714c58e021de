' Holds the state of one view run started by RunViewProxy and implements IAsyncResult for it. The
' proxy's worker fills it through Friend setters (status, tables, formatted view, running thread).
' The worker ends with Complete, which marks the result done, signals a manual-reset wait handle
' and then calls the caller's callback. Callers read the status, the accumulated error text and
' the tables after EndInvoke or inside that callback. They can also Cancel a run in progress and
' listen to ShowMessage for progress text.
Option Explicit On
Option Strict On

Imports System.Text
Imports SEQUEL.Data
Imports System.Threading

Public Class RunViewProxyResults
    Implements IAsyncResult, IDisposable

    Public Event ShowMessage As EventHandler(Of MessageEventArgs)

    Private _asyncState As Object
    Private _complete As Boolean
    Private _completedSynchronously As Boolean
    Private _waitHandle As ManualResetEvent
    Private _currentThread As Thread
    Private _callback As AsyncCallback
    Private _view As SEQUELobject
    ''' <summary>
    ''' Error texts are appended with no separator, so the messages "A" and "B" read as "AB".
    ''' </summary>
    Private _errorMessage As StringBuilder = New StringBuilder()
    Private _resultTable As DataTable
    Private _resultDataSet As DataSet
    Private _formattedView As IFormattedObject
    ''' <summary>
    ''' Holds the enum's zero value until the worker sets a status.
    ''' </summary>
    Private _completeStatus As RunViewProxyResultStatus
    Private _canceled As Boolean

    Friend Sub New(ByVal view As SEQUELobject, ByVal callback As AsyncCallback, ByVal state As Object)
        _view = view
        _asyncState = state
        _callback = callback
        ' A missing view makes the result complete at once; the handle is then created signalled,
        ' so EndInvoke returns immediately.
        If (_view Is Nothing) Then
            _complete = True
            _completedSynchronously = True
        End If
        _waitHandle = New ManualResetEvent(CompletedSynchronously)
    End Sub

    Public ReadOnly Property AsyncState() As Object Implements IAsyncResult.AsyncState
        Get
            Return _asyncState
        End Get
    End Property

    Public ReadOnly Property AsyncWaitHandle() As System.Threading.WaitHandle Implements IAsyncResult.AsyncWaitHandle
        Get
            Return _waitHandle
        End Get
    End Property

    Public ReadOnly Property CompletedSynchronously() As Boolean Implements IAsyncResult.CompletedSynchronously
        Get
            Return _completedSynchronously
        End Get
    End Property

    Friend WriteOnly Property CurrentThread() As Thread
        Set(ByVal value As Thread)
            _currentThread = value
        End Set
    End Property

    Public ReadOnly Property FormattedView() As IFormattedObject
        Get
            Return _formattedView
        End Get
    End Property

    Friend Sub SetFormattedView(ByVal formattedView As IFormattedObject)
        _formattedView = formattedView
    End Sub

    Public ReadOnly Property IsCompleted() As Boolean Implements IAsyncResult.IsCompleted
        Get
            Return _complete
        End Get
    End Property

    ''' <summary>
    ''' Returns False if the run is already canceled or complete. Otherwise it sets the flag and, if
    ''' the worker has recorded its thread, aborts that thread; a run not yet started sees the flag
    ''' and just completes.
    ''' </summary>
    Public Function Cancel() As Boolean
        If (_canceled OrElse _complete) Then
            Return False
        Else
            _canceled = True
            If (_currentThread IsNot Nothing) Then
                _currentThread.Abort()
            End If
            Return True
        End If
    End Function

    Public Property Canceled() As Boolean
        Get
            Return _canceled
        End Get
        Set(ByVal value As Boolean)
            _canceled = value
        End Set
    End Property

    ''' <summary>
    ''' The handle is set before the callback runs, so an EndInvoke waiter can resume while the
    ''' callback is still executing; the callback runs on whichever thread calls Complete.
    ''' </summary>
    Friend Sub Complete()
        _complete = True
        _waitHandle.Set()
        If (_callback IsNot Nothing) Then
            _callback(Me)
        End If
    End Sub

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _errorMessage.ToString()
        End Get
    End Property

    Public ReadOnly Property ResultTable() As DataTable
        Get
            Return _resultTable
        End Get
    End Property

    Friend Sub SetResultTable(ByVal newTable As DataTable)
        _resultTable = newTable
    End Sub

    Public ReadOnly Property ResultDataSet() As DataSet
        Get
            Return _resultDataSet
        End Get
    End Property

    Friend Sub SetResultDataSet(ByVal resultDataSet As DataSet)
        _resultDataSet = resultDataSet
    End Sub

    Friend ReadOnly Property View() As SEQUELobject
        Get
            Return _view
        End Get
    End Property

    Public Sub AddErrorMessage(ByVal errorMessage As String)
        _errorMessage.Append(errorMessage)
    End Sub

    Public ReadOnly Property CompleteStatus() As RunViewProxyResultStatus
        Get
            Return _completeStatus
        End Get
    End Property

    Friend Sub SetCompleteStatus(ByVal completeStatus As RunViewProxyResultStatus)
        _completeStatus = completeStatus
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the result table is dropped under disposing; the wait handle is closed and the
        ' other references are cleared on either path, and repeat calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                _resultTable = Nothing
            End If

            _asyncState = Nothing
            _waitHandle.Close()
            _waitHandle = Nothing
            _currentThread = Nothing
            _callback = Nothing
            _view = Nothing
            _errorMessage = Nothing
        End If

        Me.disposedValue = True
    End Sub

#End Region

#Region "Show Message"
    ''' <summary>
    ''' Handlers run synchronously on the thread that calls this method.
    ''' </summary>
    Friend Sub RaiseMessage(ByVal message As String)
        RaiseEvent ShowMessage(Me, New MessageEventArgs(message))
    End Sub
#End Region


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
