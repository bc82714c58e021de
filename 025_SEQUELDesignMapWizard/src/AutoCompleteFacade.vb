' Fetches the distinct values of one field in the background: a thread-pool worker builds a SELECT
' DISTINCT query from a template view, runs it on the system's connection and keeps the returned
' table. BeginInvoke packs its arguments into an AutoCompleteResult, which is the state the caller
' and the worker share. The worker records its thread, the built query, the result table and the
' outcome there, and the outcome goes to the AutoCompleteFacadeFinishState passed as the state
' argument. Complete signals the wait handle and then calls the callback, Cancel aborts the
' running worker, and EndInvoke blocks until completion.
Option Strict On
Imports SEQUEL.Data
Imports SEQUEL.iSeries
Imports SEQUEL.Design.Builders
Imports System.Threading

''' <summary>
''' Has only shared members; the private constructor keeps it from being instantiated.
''' </summary>
Public NotInheritable Class AutoCompleteFacade

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns at once. With setField Nothing the result is created already complete and signaled,
    ''' nothing is queued and the callback is never invoked; otherwise the work runs on the thread
    ''' pool. Pass an AutoCompleteFacadeFinishState as state, since the worker writes its outcome
    ''' through FinishState.
    ''' </summary>
    Public Shared Function BeginInvoke( _
        ByVal setColumn As SEQUELcolumn, _
        ByVal setField As ISelectClauseInformation, _
        ByVal setView As SEQUELobject, _
        ByVal finishCallback As AsyncCallback, _
        ByVal state As Object, _
        ByVal systemInfo As ISystemInfo) _
    As IAsyncResult

        Dim ar As New AutoCompleteResult(finishCallback, state, setColumn, setField, setView, systemInfo)
        If Not ar.IsCompleted Then
            ThreadPool.QueueUserWorkItem(AddressOf ThreadPool_WaitCallback, ar)
        End If
        Return ar
    End Function

    ''' <summary>
    ''' Blocks until the worker has called Complete; the caller then reads ResultData and
    ''' FinishState. Anything that is not an AutoCompleteResult, Nothing included, throws
    ''' ArgumentException.
    ''' </summary>
    Public Shared Sub EndInvoke(ByVal ar As IAsyncResult)
        Dim result As AutoCompleteResult = TryCast(ar, AutoCompleteResult)
        If Not result Is Nothing Then
            result.AsyncWaitHandle.WaitOne()
        Else
            Throw New ArgumentException(My.Resources.ExceptionInvalidArgument)
        End If
    End Sub

    Private Shared Sub ThreadPool_WaitCallback(ByVal state As Object)
        Dim myState As AutoCompleteResult = TryCast(state, AutoCompleteResult)
        If myState Is Nothing Then
            Return
        End If
        ' Cancelled before the pool thread started: complete at once without building or running
        ' anything.
        If myState.Canceled Then
            myState.Complete()
            Return
        End If

        ' Stored so Cancel can abort this thread while the query runs.
        myState.CurrentThread = Thread.CurrentThread
        ' Failure is the default; only a returned table turns it into Success, and an abort turns
        ' it into Canceled.
        myState.FinishState.FinishResult = AutoCompleteResultType.Failure

        Try
            If BuildTempView(myState) Then

                Dim result As New DataTable
                result.Locale = System.Globalization.CultureInfo.InvariantCulture
                result = RunTempView(myState)
                ' A missing table leaves the outcome at Failure and ResultData at Nothing.
                If Not result Is Nothing Then
                    myState.SetResultData(result)
                    myState.FinishState.FinishResult = AutoCompleteResultType.Success
                End If
            End If

        Catch ex As Threading.ThreadAbortException
            ' ResetAbort stops the abort from being raised again at the end of the Catch, so the
            ' pool thread carries on into Finally.
            Thread.ResetAbort()
            myState.FinishState.FinishResult = AutoCompleteResultType.Canceled
        Catch ex As Exception
            ' Any other exception keeps Failure and hands its message to the caller.
            myState.FinishState.ErrorMessage = ex.Message
        Finally
            ' Complete runs in Finally, so waiters are released and the callback runs on every
            ' path, on this worker thread.
            myState.CurrentThread = Nothing
            myState.Complete()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the map view director over the view information from GetViewInfo and stores the filled
    ''' query on the result for RunTempView. It returns True whenever it returns; any exception, an
    ''' abort included, propagates to the worker.
    ''' </summary>
    Private Shared Function BuildTempView(ByVal result As AutoCompleteResult) As Boolean
        Dim retVal As Boolean = True

        Dim viewBuilder As IViewBuilder
        Dim viewDirector As IViewDirector
        Dim query As IQueryInformation
        viewDirector = New MapViewDirector
        viewBuilder = New MapViewBuilder
        query = New QueryInformation

        Try
            Dim viewInfo As IViewInformation = GetViewInfo(result)
            viewDirector.Buildup(viewBuilder, viewInfo, query)
            result.Query = query
        Catch ex As System.Threading.ThreadAbortException
            Throw
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Reuses the template view's settings with one column, the requested field, plus DISTINCT, so
    ''' each value appears once: field values A, B, A give the rows A and B.
    ''' </summary>
    Private Shared Function GetViewInfo(ByVal result As AutoCompleteResult) As IViewInformation
        Dim viewInfo As IViewInformation = New ViewInformation

        With viewInfo
            .TemplateView = result.TemplateView
            .UseTemplate = True
            .ViewColumns.Add(result.Field)
            .SelectModifiers.Add(SelectModifier.Distinct)
        End With
        Return viewInfo
    End Function

    ''' <summary>
    ''' Finds the connection for the result's system info and adds a work object whose SQL is the
    ''' built query and whose database is the template view's. It starts that object through
    ''' RunViewProxy without a callback and blocks this worker until it finishes. Returns the
    ''' proxy's table, or Nothing when the proxy result is of another type or holds no table.
    ''' </summary>
    Private Shared Function RunTempView(ByVal result As AutoCompleteResult) As DataTable
        Dim asyncResult As IAsyncResult
        Dim retVal As DataTable = Nothing
        Dim resultsObject As RunViewProxyResults
        Dim systemAdaptor As ISystemAdaptor
        systemAdaptor = SystemFactory.GetSystemAdaptor
        Dim sourceConnection As SEQUELconnection

        sourceConnection = systemAdaptor.FindConnection(result.SystemInfo)

        With sourceConnection.SEQUELobjects
            Dim tempRunView As SEQUELobject = .Add("", "")
            tempRunView.sqlStmt = result.Query.QueryText
            tempRunView.DataBase = result.TemplateView.DataBase
            tempRunView.RunUsingSQL = True

            Dim runViewProxy As New RunViewProxy
            asyncResult = runViewProxy.BeginInvoke(tempRunView, Nothing, Nothing)
        End With

        resultsObject = TryCast(asyncResult, RunViewProxyResults)
        If Not resultsObject Is Nothing Then
            resultsObject.AsyncWaitHandle.WaitOne()
            If resultsObject.IsCompleted AndAlso Not resultsObject.ResultTable Is Nothing Then
                retVal = resultsObject.ResultTable
            End If
        End If

        Return retVal
    End Function

End Class

''' <summary>
''' State shared between the caller and the AutoCompleteFacade worker: the request inputs, the
''' worker thread, the built query, the result table and the completion flags, plus a manual-reset
''' handle that stays signaled once set.
''' </summary>
Public Class AutoCompleteResult
    Implements IAsyncResult
    Implements IDisposable

    Private _asyncState As Object
    Private _complete As Boolean
    Private _completedSynchronously As Boolean
    Private _column As SEQUELcolumn
    Private _field As ISelectClauseInformation
    Private _templateView As SEQUELobject
    Private _waitHandle As ManualResetEvent
    Private _currentThread As Threading.Thread
    Private _callback As AsyncCallback
    Private _resultData As DataTable
    Private _query As IQueryInformation
    Private _systemInfo As ISystemInfo
    Private _canceled As Boolean

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Friend Sub New( _
        ByVal callback As AsyncCallback, _
        ByVal state As Object, _
        ByVal setColumn As SEQUELcolumn, _
        ByVal setField As ISelectClauseInformation, _
        ByVal setView As SEQUELobject, _
        ByVal systemInfo As ISystemInfo)

        _asyncState = state
        _callback = callback
        _column = setColumn
        _field = setField
        _templateView = setView
        _systemInfo = systemInfo

        ' No field means nothing to query, so the result starts complete and synchronous, and the
        ' handle is created signaled.
        If Field Is Nothing Then
            _complete = True
            _completedSynchronously = True
        End If

        _waitHandle = New ManualResetEvent(CompletedSynchronously)
    End Sub

    Public ReadOnly Property AsyncState() As Object Implements System.IAsyncResult.AsyncState
        Get
            Return _asyncState
        End Get
    End Property

    Public ReadOnly Property AsyncWaitHandle() As System.Threading.WaitHandle Implements System.IAsyncResult.AsyncWaitHandle
        Get
            Return _waitHandle
        End Get
    End Property

    Public ReadOnly Property CompletedSynchronously() As Boolean Implements System.IAsyncResult.CompletedSynchronously
        Get
            Return _completedSynchronously
        End Get
    End Property

    Friend Property CurrentThread() As Threading.Thread
        Get
            Return _currentThread
        End Get
        Set(ByVal value As Threading.Thread)
            _currentThread = value
        End Set
    End Property

    Friend Property Field() As ISelectClauseInformation
        Get
            Return _field
        End Get
        Set(ByVal value As ISelectClauseInformation)
            _field = value
        End Set
    End Property

    Public ReadOnly Property IsCompleted() As Boolean Implements System.IAsyncResult.IsCompleted
        Get
            Return _complete
        End Get
    End Property

    Public Function Cancel() As Boolean
        'Because AutoCompleteResult contains operations that complete quickly
        'Canceling may have no effect because the operation may be complete
        'when the Cancel Command is executed.
        'This makes the state of the control undetermined.  Therefore, AutoComplete
        'must be checking Cancelled as well as Complete when it is called back
        If _canceled OrElse _complete Then
            Return False
        End If

        'Signal that it should be canceled
        _canceled = True

        ' Copied to a local once, as the worker sets CurrentThread to Nothing in its Finally.
        Dim worker As Threading.Thread = CurrentThread
        If Not worker Is Nothing Then
            worker.Abort()
        End If

        Return True
    End Function

    Public Property Canceled() As Boolean
        Get
            Return _canceled
        End Get
        Set(ByVal value As Boolean)
            _canceled = value
        End Set
    End Property

    Friend Sub Complete()
        ' Flag first, then the handle, then the callback, so waiters and the callback both see
        ' IsCompleted True.
        _complete = True
        _waitHandle.Set()
        If Not _callback Is Nothing Then
            _callback.Invoke(Me)
        End If
    End Sub

    Friend Property Query() As IQueryInformation
        Get
            Return _query
        End Get
        Set(ByVal value As IQueryInformation)
            _query = value
        End Set
    End Property

    Public ReadOnly Property ResultData() As DataTable
        Get
            Return _resultData
        End Get
    End Property

    Friend Sub SetResultData(ByVal resultTable As DataTable)
        _resultData = resultTable
    End Sub

    Friend Property SystemInfo() As ISystemInfo
        Get
            Return _systemInfo
        End Get
        Set(ByVal value As ISystemInfo)
            _systemInfo = value
        End Set
    End Property

    Friend Property TemplateView() As SEQUELobject
        Get
            Return _templateView
        End Get
        Set(ByVal value As SEQUELobject)
            _templateView = value
        End Set
    End Property

    Public ReadOnly Property FinishState() As AutoCompleteFacadeFinishState
        Get
            ' Nothing when the state passed to BeginInvoke is not an
            ' AutoCompleteFacadeFinishState.
            Return TryCast(_asyncState, AutoCompleteFacadeFinishState)
        End Get
    End Property

    Public ReadOnly Property Column() As SEQUELcolumn
        Get
            Return _column
        End Get
    End Property

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The first call closes the wait handle and drops every reference; further calls do
        ' nothing.
        If Not Me.disposedValue Then
            _asyncState = Nothing
            _column = Nothing
            _field = Nothing
            _templateView = Nothing
            _waitHandle.Close()
            _waitHandle = Nothing
            _currentThread = Nothing
            _callback = Nothing
            _resultData = Nothing
            _query = Nothing
            _systemInfo = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class

''' <summary>
''' Outcome holder the caller passes as state: the worker sets FinishResult, and ErrorMessage only
''' when a non-abort exception occurs.
''' </summary>
Public Class AutoCompleteFacadeFinishState

    Private _errorMessage As String
    Private _finishResult As AutoCompleteResultType

    Public Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Set(ByVal value As String)
            _errorMessage = value
        End Set
    End Property

    Public Property FinishResult() As AutoCompleteResultType
        Get
            Return _finishResult
        End Get
        Set(ByVal value As AutoCompleteResultType)
            _finishResult = value
        End Set
    End Property

End Class
