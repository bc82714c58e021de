Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

Public Class RunScriptProxy
    Implements IDisposable

#Region "Variables"
    Private WithEvents _script As SEQUELobject
    Private _result As RunScriptProxyResults
#End Region

#Region "Public Methods"
    Public Function BeginInvoke(ByVal script As SEQUELobject, _
                                ByVal adaptor As SystemAdaptor, _
                                ByVal msgLevel As Short, _
                                ByVal finishCallback As AsyncCallback, _
                                ByVal state As Object) As IAsyncResult
        _script = script
        _result = New RunScriptProxyResults(script, adaptor, msgLevel, finishCallback, state)
        If Not _result.IsCompleted Then
            System.Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf ThreadPool_WaitCallback), _result)
        End If
        Return _result
    End Function

    Public Shared Sub EndInvoke(ByVal ar As IAsyncResult)
        Dim result As RunScriptProxyResults = TryCast(ar, RunScriptProxyResults)
        If result IsNot Nothing Then
            result.AsyncWaitHandle.WaitOne()
        Else
            Throw New ArgumentException(My.Resources.ExceptionInvalidArgument)
        End If
    End Sub

    Private Sub ThreadPool_WaitCallback(ByVal state As Object)
        If _result IsNot Nothing AndAlso Not _result.Canceled Then
            Try
                'Set the result thread to the current thread so that it can
                'be cancelled.
                _result._currentThread = Threading.Thread.CurrentThread

                RunScript()
            Catch ex As Threading.ThreadAbortException
                'If this thread was cancelled, catch the ThreadAbortException so that the 
                'thread is not terminated, and call Thread.ResetAbort.
                Threading.Thread.ResetAbort()

                _result.Complete()
                _result._currentThread = Nothing
            Catch ex As Exception
                _result.AddErrorMessage(ex.Message)
                _result.Complete()
                _result._currentThread = Nothing
            End Try
        ElseIf _result IsNot Nothing Then
            _result.Complete()
        End If
    End Sub

    Private Function GetProgress() As Object
        Return _result._systemAdaptor.GetProgress()
    End Function

    Private Sub RunScript()
        Dim SEQUELscript As SEQUELobject = _script
        With SEQUELscript
            If .ObjectRunTime_First > 1 Then
                ShowProcessing(True, .ObjectRunTime_First)
            Else
                ShowProcessing(True)
            End If
            .ASoutJobDescription = "*NONE"
            .ObjectAction = SEQUELobject.ObjectActionEnum.RunObject
            .Run()
        End With

    End Sub

    Private Sub ShowProcessing(ByRef ShowForm As Boolean, Optional ByRef estTime As Integer = 0)
        Dim progDlg As Object = GetProgress()
        If progDlg Is Nothing Then Exit Sub
        'Show the processing form before running the script.  Make sure that
        'the form is not shown if the message level is quiet since it is not
        'necessary with this message level.

        If ShowForm Then
            If _result._msgLevel < 3 Then progDlg.Show( _
            "Processing ViewPoint Request", "ViewPoint", True, estTime)
        Else
            progDlg.Hide()
        End If
    End Sub

    Private Sub _script_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles _script.RequestComplete
        Select Case ReturnCode
            Case RequestReturnCodes.ScriptStep
                If ReturnData.Length > 7 AndAlso ReturnData.Substring(0, 7) = "VPSHELL" Then

                    Try
                        Utility.RunAppRequest(IntPtr.Zero, ReturnData.Substring(8), 1)
                    Catch ex As ApplicationException
                        _result.AddErrorMessage(ex.Message)
                    End Try
                End If

            Case RequestReturnCodes.Normal

            Case RequestReturnCodes.EndOfList
                ShowProcessing(False)
                _result.Complete()

            Case Else 'Exception
                _result.AddErrorMessage(ReturnData)
                ShowProcessing(False)
                _result.Complete()


        End Select
    End Sub
#End Region

#Region "Dispose"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _result IsNot Nothing Then _result.Dispose()
                _result = Nothing
            End If

            _script = Nothing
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
