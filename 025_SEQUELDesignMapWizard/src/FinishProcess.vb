' Carries out the wizard's finish step on a thread-pool thread. It builds and saves a SEQUEL view
' from the WizardData, then, if asked, builds, saves and runs a script, reporting each step
' through a progress delegate with a text color. BeginInvoke packs the inputs into a
' FinishProcessAsyncResult shared by caller and worker, which also holds the worker thread and the
' scripts saved in this run. A failed step stops the steps after it and sets FinishResult to
' Failure. Cancel aborts the worker under a lock, the worker turns the abort into Canceled, and
' Complete signals the handle before calling the callback.
Option Strict On
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data
Imports SEQUEL.iSeries
Imports SEQUEL.Design.Builders
Imports System.Threading
Imports System.ComponentModel

Friend Class FinishProcess

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns at once. With wizardData Nothing the result is already complete and signaled,
    ''' nothing is queued and the callback never runs. state should be a FinishProcess.FinishState,
    ''' since the worker writes FinishResult through it.
    ''' </summary>
    Public Shared Function BeginInvoke( _
        ByVal wizardData As WizardData, _
        ByVal messageDelegate As ProgressMessageCallback, _
        ByVal finishCallback As AsyncCallback, _
        ByVal state As Object) _
    As IAsyncResult

        Dim ar As New FinishProcessAsyncResult(messageDelegate, finishCallback, state, wizardData)
        If Not ar.IsCompleted Then
            ThreadPool.QueueUserWorkItem(AddressOf ThreadPool_WaitCallback, ar)
        End If
        Return ar
    End Function

    ''' <summary>
    ''' Waits for completion and then closes the handle, so call it once per result; a later wait on
    ''' AsyncWaitHandle would find it closed. Any other argument, Nothing included, throws
    ''' ArgumentException.
    ''' </summary>
    Public Shared Sub EndInvoke(ByVal ar As IAsyncResult)
        Dim result As FinishProcessAsyncResult = TryCast(ar, FinishProcessAsyncResult)
        If Not result Is Nothing Then
            result.AsyncWaitHandle.WaitOne()
            result.AsyncWaitHandle.Close()
        Else
            Throw New ArgumentException(My.Resources.ExceptionInvalidArgument)
        End If
    End Sub

    Private Shared Sub ThreadPool_WaitCallback(ByVal state As Object)
        Dim myState As FinishProcessAsyncResult = TryCast(state, FinishProcessAsyncResult)
        If myState Is Nothing Then
            Return
        End If
        ' Cancelled before the pool thread started: report Canceled and complete without doing any
        ' step.
        If myState.Cancelled Then
            myState.FinishState.FinishResult = FinishProcessResultType.Canceled
            myState.Complete()
            Return
        End If

        Try
        ' Stored inside the outer Try so Cancel can abort the work, and an abort arriving at this
        ' point is still handled below.
        myState._currentThread = Thread.CurrentThread
        ' Success is the default; each failing step writes Failure itself, and an abort writes
        ' Canceled.
        myState.FinishState.FinishResult = FinishProcessResultType.Success

        Try
            ' AndAlso makes the script step run only after the view was saved. Scripts are run,
            ' and settings saved, only when both steps succeeded; RunScript's outcome does not
            ' change FinishResult.
            If BuildView(myState) AndAlso BuildScript(myState) Then
                If myState._wizardData.RunScript Then
                    ' Only scripts saved during this run are in the list, in the order they were
                    ' saved.
                    For Each script As SEQUELobject In myState._scriptsCreated
                        RunScript(myState, script)
                    Next
                End If

                'Save user settings after a successful operation
                My.Settings.Save()
            End If

        Catch ex As Threading.ThreadAbortException
            ' ResetAbort keeps the abort from being raised again, so the thread goes on to clear
            ' itself and complete.
            Thread.ResetAbort()
            myState.FinishState.FinishResult = FinishProcessResultType.Canceled
        Catch ex As Exception
            ' Anything else goes to Utility.DebugPrint with the log-only policy and ends as
            ' Failure.
            Utility.DebugPrint(ex, Utility.NotifyPolicy.LogOnlyPolicy)
            myState.FinishState.FinishResult = FinishProcessResultType.Failure
        End Try
        ' Cleared under the lock Cancel holds while aborting, so no abort arrives after this block.
        SyncLock myState
            myState._currentThread = Nothing
        End SyncLock
        Catch ex As Threading.ThreadAbortException
            ' An abort that lands before the inner block or while the thread is being cleared.
            Thread.ResetAbort()
            myState.FinishState.FinishResult = FinishProcessResultType.Canceled
        End Try
        ' Outside both Try blocks, so it runs on every path once the worker started, signaling the
        ' handle and calling the callback on this thread.
        myState.Complete()
    End Sub

    '-----------------------------------
    '-------------------------------- BuildView
    '-----------------------------------
    Private Shared Function BuildView(ByVal result As FinishProcessAsyncResult) As Boolean

        ' Translates the wizard data into view information and has the map view director build the
        ' query. It then creates an object for the wizard's system, library and view names, sets
        ' that query as its SQL and validates it before saving under the new names. Any exception
        ' is logged, shown in red and ends as Failure with False. A ThreadAbortException caught
        ' here is raised again at the end of the Catch, so a cancel still reaches the worker.
        Dim wizardData As WizardData = result._wizardData
        Dim libraryName, viewName, error_Renamed As String
        Dim sourceAdaptor As IObjectAdaptor
        Dim object_Renamed As SEQUELobject
        Dim viewInfo As IViewInformation
        Dim query As IQueryInformation
        Dim viewBuilder As IViewBuilder
        Dim viewDirector As IViewDirector
        viewDirector = New MapViewDirector
        viewBuilder = New MapViewBuilder
        query = New QueryInformation
        Dim retVal As Boolean = True

        ' Names are upper-cased with the application culture, so "mylib" and "sales" appear as
        ' MYLIB/SALES in the messages and in the saved view.
        libraryName = wizardData.NewLibraryName.ToUpper(My.Application.Culture)
        viewName = wizardData.NewViewName.ToUpper(My.Application.Culture)
        error_Renamed = ""

        sourceAdaptor = ObjectFactory.GetObjectAdaptor(wizardData.SystemAdaptor)

        Try
            viewInfo = New ViewInformation
            WizardDataToViewInfoTranslator.GetObject.Translate(wizardData, viewInfo)

            ShowMessage(result, String.Format(My.Application.Culture, "Creating SEQUEL View {0}/{1}.", libraryName, viewName))

            viewDirector.Buildup(viewBuilder, viewInfo, query)

            ShowMessage(result, String.Format(My.Application.Culture, "Saving SEQUEL View {0}/{1}.", libraryName, viewName))

            object_Renamed = sourceAdaptor.CreateObject( _
                wizardData.SystemName, _
                wizardData.LibraryName, _
                wizardData.ViewName _
            )
            object_Renamed.RunUsingSQL = True
            object_Renamed.sqlStmt = query.QueryText

            ' Invalid SQL never reaches CreateView; its error text is shown in red.
            If object_Renamed.ValidateSQLStmt(error_Renamed) Then
                retVal = BuildViewCreateView(result, object_Renamed, libraryName, viewName)
            Else
                ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL View {0}/{1} validation failed: {2}.", libraryName, viewName, error_Renamed), Color.Red)
                result.FinishState.FinishResult = FinishProcessResultType.Failure
                retVal = False
            End If
        Catch ex As Exception
            Utility.DebugPrint(ex, Utility.NotifyPolicy.LogOnlyPolicy)
            ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL View {0}/{1} creation failed: {2}.", libraryName, viewName, ex.Message), Color.Red)
            result.FinishState.FinishResult = FinishProcessResultType.Failure
            retVal = False
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Saves the view under the new names. When saving fails, the SQL is validated again to tell
    ''' the cases apart: still valid gives a plain "save failed" message, invalid gives the
    ''' validation error in red. Both end as Failure and return False.
    ''' </summary>
    Private Shared Function BuildViewCreateView(ByVal result As FinishProcessAsyncResult, ByVal viewObject As SEQUELobject, ByVal newLibraryName As String, ByVal newViewName As String) As Boolean
        Dim retVal As Boolean = True
        Dim error_Renamed As String = ""

        If viewObject.CreateView(newLibraryName, newViewName) Then
            ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL View {0}/{1} Saved.", newLibraryName, newViewName))
        ElseIf viewObject.ValidateSQLStmt(error_Renamed) Then
            ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL View {0}/{1} save failed.", newLibraryName, newViewName))
            result.FinishState.FinishResult = FinishProcessResultType.Failure
            retVal = False
        Else
            ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL View {0}/{1} validation failed: {2}.", newLibraryName, newViewName, error_Renamed), Color.Red)
            result.FinishState.FinishResult = FinishProcessResultType.Failure
            retVal = False
        End If
        Return retVal
    End Function

    '-----------------------------------
    '-------------------------------- BuildScript
    '-----------------------------------
    Private Shared Function BuildScript(ByVal result As FinishProcessAsyncResult) As Boolean
        ' Scripts are built only when CreateXml is set; otherwise it returns True and saves
        ' nothing, so the worker has no script to run.
        Dim scriptDirector As IScriptDirector
        Dim scriptBuilder As IScriptBuilder
        scriptDirector = New MapScriptDirector
        scriptBuilder = New MapScriptBuilder

        Dim wizardData As WizardData = result._wizardData
        Dim retVal As Boolean = True

        If wizardData.CreateXml Then
            Dim scriptInfo As IScriptBuilderInformation

            ShowMessage(result, My.Resources.MessageCreateScript)
            scriptInfo = New ScriptBuilderInformation
            WizardDataToScriptInfoTranslator.GetObject.Translate(wizardData, scriptInfo)
            retVal = BuildStandardScript(result, scriptDirector, scriptBuilder, scriptInfo)
        End If

        Return retVal
    End Function

    '-----------------------------------
    '-------------------------------- Build single script
    '-----------------------------------
    Private Shared Function BuildStandardScript(ByVal result As FinishProcessAsyncResult, _
                                    ByVal scriptDirector As IScriptDirector, _
                                    ByVal scriptBuilder As IScriptBuilder, _
                                    ByVal scriptInfo As IScriptBuilderInformation) _
    As Boolean
        ' The postfix stays empty here, so both name helpers return NewScriptName alone: a script
        ' named ORDSCR is announced as "Creating Standard SEQUEL Script ORDSCR." and saved as
        ' ORDSCR.
        Dim postfix As String = ""
        Dim scriptToSave As IScriptInformation = Nothing

        ShowMessage(result, String.Format(My.Application.Culture, "Creating Standard SEQUEL Script {0}.", _
            GetScriptLibraryName(result, postfix)))

        scriptToSave = New ScriptInformation
        ' Standard is always set, and WebInterface and ViewPoint are ORed in as flags. With both
        ' options on, the type is Standard Or WebInterface Or ViewPoint.
        scriptInfo.ScriptType = ScriptBuilderScriptTypes.Standard
        If result._wizardData.CreateSwiScript Then
            scriptInfo.ScriptType = scriptInfo.ScriptType Or ScriptBuilderScriptTypes.WebInterface
        End If

        If result._wizardData.CreateVPScript Then
            scriptInfo.ScriptType = scriptInfo.ScriptType Or ScriptBuilderScriptTypes.ViewPoint
        End If

        ' The director fills scriptToSave with the commands that BuildScriptSave turns into
        ' statements.
        scriptDirector.Buildup(scriptBuilder, scriptInfo, scriptToSave)

        Return BuildScriptSave(result, scriptToSave, postfix)
    End Function

    '-----------------------------------
    '-------------------------------- BuildScriptSave
    '-----------------------------------
    Private Shared Function BuildScriptSave(ByVal result As FinishProcessAsyncResult, _
                                ByVal script As IScriptInformation, _
                                ByVal postfix As String) As Boolean
        ' Adds a new script object to the connection for the wizard's system and copies the
        ' original view's variables onto it. It saves the commands as numbered statements into
        ' NewScriptLibrary and records the script for the run step. Success is judged only by the
        ' error text CreateScript fills in: any text means a red message, Failure and False, and
        ' the script is not recorded.
        Dim error_Renamed As String = ""
        Dim wrkLibraryName, wrkName As String
        Dim scriptStatements As ScriptStatements
        Dim i As Short
        Dim retVal As Boolean = True

        wrkLibraryName = result._wizardData.NewScriptLibrary
        wrkName = GetScriptName(result, postfix)

        ShowMessage(result, String.Format(My.Application.Culture, "Saving SEQUEL Script {0}\{1}.", wrkLibraryName, wrkName))

        Dim scriptObject As SEQUELobject
        Dim sourceConnection As SEQUELconnection

        sourceConnection = result._wizardData.SystemAdaptor.FindConnection(result._wizardData.SystemName)

        With sourceConnection.SEQUELobjects
            scriptObject = .Add("", "", SEQUELobject.ObjectTypeEnum.Script)
        End With

        'copy the data from the original source object to the work object
        ObjectAdaptor.CopySourceObjectsVariables(scriptObject, result._wizardData.OriginalView)

        scriptStatements = New ScriptStatements
        ' Commands are numbered from 1, so command 0 becomes statement 1; with no commands the
        ' range is 0 To -1 and no statement is added.
        For i = 0 To CShort(script.ScriptCommands.Count - 1)
            With scriptStatements
                .Add(CShort(i + 1), script.ScriptCommands(i).Command_Renamed, _
                    script.ScriptCommands(i).CmdType, 0)
            End With
        Next
        scriptObject.ScriptStatements = scriptStatements
        scriptObject.CreateScript(wrkLibraryName, wrkName, error_Renamed)
        ' Set after saving, so the recorded object carries the saved name and library for the run
        ' step and its message.
        scriptObject.ObjectName = wrkName
        scriptObject.ObjectLibrary = wrkLibraryName

        If error_Renamed.Length > 0 Then
            ShowMessage(result, String.Format(My.Application.Culture, "An error occurred while trying to save script {2}\{0}: {1}", wrkName, error_Renamed, wrkLibraryName), Color.Red)
            result.FinishState.FinishResult = FinishProcessResultType.Failure
            retVal = False
        Else
            result._scriptsCreated.Add(scriptObject)
            ShowMessage(result, String.Format(My.Application.Culture, "SEQUEL Script {0}\{1} Saved.", wrkLibraryName, wrkName))
        End If
        Return retVal
    End Function

    '-----------------------------------
    '-------------------------------- ShowMessage
    '-----------------------------------
    Private Shared Sub ShowMessage(ByVal result As FinishProcessAsyncResult, ByVal message As String)
        ' Plain progress messages are shown in black.
        ShowMessage(result, message, Color.Black)
    End Sub

    '-----------------------------------
    '-------------------------------- ShowMessage
    '-----------------------------------
    Private Shared Sub ShowMessage(ByVal result As FinishProcessAsyncResult, ByVal message As String, ByVal color As Color)
        ' Called on the worker thread, so a handler that updates controls has to marshal to the UI
        ' thread itself.
        result._messageDelegate.Invoke(message, color)
    End Sub

    '-----------------------------------
    '-------------------------------- GetScriptName
    '-----------------------------------
    Private Shared Function GetScriptName(ByVal result As FinishProcessAsyncResult, _
                            ByVal postfix As String) As String
        ' Appends a non-empty postfix to NewScriptName, e.g. ORDSCR with postfix X gives ORDSCRX.
        Dim wrkName As String
        wrkName = result._wizardData.NewScriptName
        If Not String.IsNullOrEmpty(postfix) Then
            wrkName = String.Format(My.Application.Culture, "{0}{1}", wrkName, postfix)
        End If
        return wrkName
    End Function

    '-----------------------------------
    '-------------------------------- GetScriptLibraryName
    '-----------------------------------
    Private Shared Function GetScriptLibraryName(ByVal result As FinishProcessAsyncResult, _
ByVal postfix As String) As String
        ' With a postfix returns library\name plus postfix, e.g. SCRLIB\ORDSCRX; without one only
        ' NewScriptName, with no library.
        Dim wrkName As String
        wrkName = result._wizardData.NewScriptName
        If Not String.IsNullOrEmpty(postfix) Then
            wrkName = String.Format(My.Application.Culture, "{0}\{1}{2}", result._wizardData.NewScriptLibrary, wrkName, postfix)
        End If
        return wrkName
    End Function

    '-----------------------------------
    '-------------------------------- RunScript
    '-----------------------------------
    Private Shared Sub RunScript(ByVal result As FinishProcessAsyncResult, ByVal script As SEQUELobject)
        ' Runs the saved script through the system's object adaptor and shows whatever text it
        ' returns in black; the result does not change FinishResult or stop later scripts.
        Dim error_Renamed As String
        ShowMessage(result, String.Format(My.Application.Culture, "Run {0}.", script.ObjectName))
        Dim sourceAdaptor As IObjectAdaptor

        sourceAdaptor = ObjectFactory.GetObjectAdaptor(result._wizardData.SystemAdaptor)
        error_Renamed = sourceAdaptor.RunScript(script)
        ShowMessage(result, error_Renamed)
    End Sub

    ''' <summary>
    ''' Receives each progress line and the color to show it in.
    ''' </summary>
    Public Delegate Sub ProgressMessageCallback(ByVal message As String, ByVal color As Color)

    ''' <summary>
    ''' Outcome holder the caller passes as state; the worker sets FinishResult.
    ''' </summary>
    Public Class FinishState

        Private _errorMessage As String
        Private _finishResult As FinishProcessResultType

        Public Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
            Set(ByVal value As String)
                _errorMessage = value
            End Set
        End Property

        Public Property FinishResult() As FinishProcessResultType
            Get
                Return _finishResult
            End Get
            Set(ByVal value As FinishProcessResultType)
                _finishResult = value
            End Set
        End Property

    End Class

End Class

''' <summary>
''' State shared by FinishProcess and its worker; FinishProcess's methods read and write the Friend
''' fields directly.
''' </summary>
Friend Class FinishProcessAsyncResult
    Implements System.IAsyncResult

    Friend _asyncState As Object
    Friend _messageDelegate As FinishProcess.ProgressMessageCallback
    Friend _complete As Boolean
    Friend _completedSynchronously As Boolean
    Friend _wizardData As WizardData
    Friend _waitHandle As ManualResetEvent
    Friend _currentThread As Threading.Thread
    Friend _callback As AsyncCallback
    Friend _scriptsCreated As System.Collections.Generic.IList(Of SEQUELobject)
    Private _cancelled As Boolean

    Friend Sub New( _
    ByVal messageDelegate As FinishProcess.ProgressMessageCallback, _
    ByVal callback As AsyncCallback, _
    ByVal state As Object, _
    ByVal wizardData As WizardData)

        _asyncState = state
        _messageDelegate = messageDelegate
        _callback = callback
        _wizardData = wizardData
        ' Always created, so the run loop never meets Nothing even when no script was saved.
        _scriptsCreated = New Generic.List(Of SEQUELobject)

        ' Without wizard data there is nothing to do: the result starts complete and synchronous,
        ' and the handle is created signaled.
        If wizardData Is Nothing Then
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

    Public ReadOnly Property IsCompleted() As Boolean Implements System.IAsyncResult.IsCompleted
        Get
            Return _complete
        End Get
    End Property

    Public Function Cancel() As Boolean
        'Because FinishProcessAsyncResult contains operations that complete quickly
        'Canceling may have no effect because the operation may be complete
        'when the Cancel Command is executed.
        'This makes the state of the control undetermined.  Therefore, WizardControl must
        'be checking Cancelled as well as Complete when it is called back
        If _cancelled OrElse _complete Then
            Return False
        End If

        'Signal that it should be canceled
        _cancelled = True

        ' Takes the same lock the worker holds while clearing the thread, so the abort lands
        ' inside the worker's outer Try or is not sent at all.
        SyncLock Me
        If Not _currentThread Is Nothing Then
            _currentThread.Abort()
        End If
        End SyncLock

        Return True
    End Function

    Public Property Cancelled() As Boolean
        Get
            Return _cancelled
        End Get
        Set(ByVal value As Boolean)
            _cancelled = value
        End Set
    End Property

    Friend Sub Complete()
        ' Flag, then handle, then callback, so waiters and the callback see IsCompleted True.
        _complete = True
        _waitHandle.Set()
        If Not _callback Is Nothing Then
            _callback.Invoke(Me)
        End If
    End Sub

    Public ReadOnly Property FinishState() As FinishProcess.FinishState
        Get
            ' Nothing when the state passed to BeginInvoke is not a FinishProcess.FinishState.
            Return TryCast(_asyncState, FinishProcess.FinishState)
        End Get
    End Property
End Class
