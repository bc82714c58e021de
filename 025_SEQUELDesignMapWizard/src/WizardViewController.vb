''' <summary>
''' Runs a multi-page wizard that reads an existing view, lets the user edit its address, text and
''' marker settings, saves it under a new name and can go on to produce a script. The WizardView it
''' builds at construction shows each page and calls back into the public On... methods.
''' _currentStep records the current page. SetWizardStep is the single gate for moving between
''' pages: it validates the page being left through CanChangeStep, unless _initializing is set, then
''' shows the new page and refreshes the buttons. Optional pages are skipped by re-entering
''' OnNextSelected or OnPreviousSelected when their WizardData Change flag is off, and a
''' FinishWizardController takes over at the end. For a chosen column it also fetches auto-complete
''' values in the background, caches them per column under _autoCompleteLock, and reports them
''' through AutoCompleteLoaded.
''' </summary>
Public Class WizardViewController
    Implements IDisposable

#Region " Constructor "

    ''' <summary>
    ''' Raised either at once with cached values or from the completion callback of a background
    ''' query; the collection in the arguments is the same instance that is kept in the per-column
    ''' cache.
    ''' </summary>
    Public Event AutoCompleteLoaded As EventHandler(Of AutoCompleteEventArgs)

    ''' <summary>
    ''' Only the overload of StartWizard that takes a view switches to WithView, so a controller
    ''' started the other way stays StandAlone.
    ''' </summary>
    Public Sub New()
        _wizardMode = WizardMode.StandAlone
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' StandAlone begins at system selection, while WithView starts from a supplied view and begins
    ''' at the address page.
    ''' </summary>
    Public Enum WizardMode
        StandAlone
        WithView
    End Enum

    ''' <summary>
    ''' The page being shown first must not be checked against a page that was never entered, so
    ''' _initializing makes SetWizardStep skip CanChangeStep for this first step.
    ''' </summary>
    Public Sub StartWizard()
        _initializing = True
        ' WizardData reads through _view, so the new data object must be attached before any
        ' WizardData call below.
        _view.WizardData = New WizardData
        WizardData.SystemAdaptor = iSeries.SystemFactory.GetSystemAdaptor
        WizardData.SystemAdaptor.SetVisibleMessages(True)
        ' The object adaptor is bound to this system adaptor, and LoadView later uses it to create
        ' the view object.
        _objectAdaptor = iSeries.ObjectFactory.GetObjectAdaptor(WizardData.SystemAdaptor)
        SetWizardStep(WizardStep.SelectSystem)
        _view.Show()
        _initializing = False
    End Sub


    ''' <summary>
    ''' Fills the system, view and library names from the supplied view and loads its columns
    ''' through SetupView, then opens on SelectAddress. SelectSystem is never validated on this
    ''' path, so no connection or view load is done here.
    ''' </summary>
    Public Sub StartWizard(ByVal connections As Data.SEQUELconnections, ByVal view As Data.SEQUELobject)
        If connections Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionConnectionsNull)
        End If
        If view Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionViewNull)
        End If
        _initializing = True
        _wizardMode = WizardMode.WithView
        _view.WizardData = New WizardData
        With WizardData
            .SystemAdaptor = iSeries.SystemFactory.GetSystemAdaptor(connections)
            .SystemAdaptor.SetVisibleMessages(True)
            _objectAdaptor = iSeries.ObjectFactory.GetObjectAdaptor(.SystemAdaptor)
            .OriginalView = view
            .SystemName = view.SEQUELconnection.SystemName
            .ViewName = view.ObjectName
            .LibraryName = view.ObjectLibrary
        End With
        ' SetupView clears SelectedViewChanged, so LoadView and the auto-complete cache treat this
        ' view as already loaded.
        SetupView()

        SetWizardStep(WizardStep.SelectAddress)
        _view.Show()
        _initializing = False
    End Sub

    ''' <summary>
    ''' After FinishWizard hides the wizard view, the finish window keeps this True until it is
    ''' closed.
    ''' </summary>
    Public Function isVisible() As Boolean
        If _view IsNot Nothing AndAlso _view.Visible = True Then
            Return True
        ElseIf _finishController IsNot Nothing AndAlso _
            _finishController.isVisible = True Then
            Return True
        End If

        Return False
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Reads through _view, so this is Nothing-dependent on _view and cannot be used after Dispose
    ''' has cleared it.
    ''' </summary>
    Private ReadOnly Property WizardData() As WizardData
        Get
            Return _view.WizardData
        End Get
    End Property

#End Region

#Region " Wizard Controls "

    ''' <summary>
    ''' Each recursive call adds its own nested Freeze/Unfreeze pair. Skipping still passes through
    ''' the skipped page, so that page's CanChangeStep runs when it is left. For example, from
    ''' ViewMenu with ChangeBalloonText False, the controller moves to SelectBalloonText, then
    ''' re-enters this method, which validates BalloonHtml before moving to SelectMoreText.
    ''' </summary>
    Public Sub OnNextSelected()
        _view.Freeze()
        Select Case _currentStep

            Case WizardStep.SelectSystem
                SetWizardStep(WizardStep.SelectAddress)
            Case WizardStep.SelectAddress
                SetWizardStep(WizardStep.ViewMenu)
            Case WizardStep.ViewMenu
                SetWizardStep(WizardStep.SelectBalloonText)
                If WizardData.ChangeBalloonText = False Then
                    OnNextSelected()
                End If
            Case WizardStep.SelectBalloonText
                ' Leaving the balloon and more-text pages can fail validation, so these cases go
                ' through helpers that only skip ahead when the step change succeeded.
                OnNextSelectedBalloonText()
            Case WizardStep.SelectMoreText
                OnNextSelectedMoreText()
            Case WizardStep.SelectStandardMarkerSize
                SetWizardStep(WizardStep.SelectStandardMarkerId)
                If WizardData.ChangeMarkerId = False Then
                    OnNextSelected()
                End If
            Case WizardStep.SelectStandardMarkerId
                SetWizardStep(WizardStep.SelectColorMarker)
                If WizardData.ChangeMarkerColor = False Then
                    OnNextSelected()
                End If
            Case WizardStep.SelectColorMarker
                SetWizardStep(WizardStep.SelectCustomMarker)
                If WizardData.ChangeMarkerImage = False Then
                    OnNextSelected()
                End If
            Case WizardStep.SelectCustomMarker
                SetWizardStep(WizardStep.SaveView)
            ' The controller moves on when no object with the new name exists or when the user
            ' agrees to overwrite it; otherwise it stays on SaveView.
            Case WizardStep.SaveView
                If DoesObjectExist(WizardData.SystemName, WizardData.NewLibraryName, WizardData.NewViewName) = False OrElse _
                    MessageBox.Show("View name already exists.  Do you want to overwrite the view?", "Save View", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    SetWizardStep(WizardStep.ScriptMenu)
                End If
            Case WizardStep.SelectScriptOptions
                SetWizardStep(WizardStep.SaveScript)
            Case WizardStep.ScriptMenu
                OnNextSelectedScriptMenu()
            Case WizardStep.SaveScript
                FinishWizard()
            Case Else
                ' Finish has no Next case and ends up here, like any step not listed.
                Throw New NotImplementedException
        End Select
        _view.Unfreeze()
    End Sub

    ''' <summary>
    ''' If leaving SelectBalloonText fails, _currentStep stays the same. Re-entering OnNextSelected
    ''' would then retry the same failing step with no end, so the recursion is guarded by the
    ''' result.
    ''' </summary>
    Private Sub OnNextSelectedBalloonText()
        If SetWizardStep(WizardStep.SelectMoreText) = True Then
            If WizardData.ChangeMoreText = False Then
                OnNextSelected()
            End If
        End If
    End Sub

    Private Sub OnNextSelectedMoreText()
        If SetWizardStep(WizardStep.SelectStandardMarkerSize) = True Then
            If WizardData.ChangeMarkerSize = False Then
                OnNextSelected()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Declared WithEvents so the CloseRequested and ReopenRequested handlers below attach to each
    ''' new instance assigned here.
    ''' </summary>
    Private WithEvents _finishController As FinishWizardController
    ''' <summary>
    ''' The finish controller shares the same WizardData and is shown owned by the wizard view. The
    ''' view is only hidden, not closed, so a reopen request can show it again with its data and
    ''' current page intact.
    ''' </summary>
    Private Sub FinishWizard()
        If DoesObjectExist(WizardData.SystemName, WizardData.NewScriptLibrary, WizardData.NewScriptName) = False OrElse _
            MessageBox.Show("Script name already exists.  Do you want to overwrite the script?", "Save Script", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            _finishController = New FinishWizardController(WizardData)
            _finishController.Show(_view)
            _finishController.RunFinish()
            _view.Hide()
        End If
    End Sub
    ''' <summary>
    ''' The finish controller is disposed before the wizard view is closed; _view can already be
    ''' Nothing if the controller was disposed.
    ''' </summary>
    Private Sub _finishController_CloseRequested(ByVal sender As Object, ByVal e As EventArgs) Handles _finishController.CloseRequested
        _finishController.Dispose()
        _finishController = Nothing
        If _view IsNot Nothing Then
            _view.Close()
        End If
    End Sub

    ''' <summary>
    ''' The wizard view reappears on the page it was hidden on, which is the last page reached
    ''' before finishing.
    ''' </summary>
    Private Sub _finishController_ReopenRequested(ByVal sender As Object, ByVal e As EventArgs) Handles _finishController.ReopenRequested

        _finishController.Dispose()
        _finishController = Nothing
        _view.Show()
    End Sub

    ''' <summary>
    ''' The options and save-script pages exist only for XML output; without it the wizard finishes
    ''' straight from the script menu.
    ''' </summary>
    Private Sub OnNextSelectedScriptMenu()
        If WizardData.CreateXml = True Then
            SetWizardStep(WizardStep.SelectScriptOptions)
        Else
            FinishWizard()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors OnNextSelected in reverse: when a page's Change flag is off, the method re-enters
    ''' itself to step over that page. CanChangeStep still runs on the page being left, so going
    ''' back from SelectMoreText validates the tab and flyover text.
    ''' </summary>
    Public Sub OnPreviousSelected()
        _view.Freeze()
        Select Case _currentStep
            Case WizardStep.SelectAddress
                SetWizardStep(WizardStep.SelectSystem)
            Case WizardStep.ViewMenu
                SetWizardStep(WizardStep.SelectAddress)
            Case WizardStep.SelectBalloonText
                SetWizardStep(WizardStep.ViewMenu)
            Case WizardStep.SelectMoreText
                SetWizardStep(WizardStep.SelectBalloonText)
                If WizardData.ChangeBalloonText = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SelectStandardMarkerSize
                SetWizardStep(WizardStep.SelectMoreText)
                If WizardData.ChangeMoreText = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SelectStandardMarkerId
                SetWizardStep(WizardStep.SelectStandardMarkerSize)
                If WizardData.ChangeMarkerSize = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SelectColorMarker
                SetWizardStep(WizardStep.SelectStandardMarkerId)
                If WizardData.ChangeMarkerId = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SelectCustomMarker
                SetWizardStep(WizardStep.SelectColorMarker)
                If WizardData.ChangeMarkerColor = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SaveView
                SetWizardStep(WizardStep.SelectCustomMarker)
                If WizardData.ChangeMarkerImage = False Then
                    OnPreviousSelected()
                End If
            Case WizardStep.SelectScriptOptions
                SetWizardStep(WizardStep.ScriptMenu)
            Case WizardStep.SaveScript
                SetWizardStep(WizardStep.SelectScriptOptions)
            Case WizardStep.ScriptMenu
                ' Going back from the script menu skips the options pages and returns to SaveView.
                SetWizardStep(WizardStep.SaveView)
            Case WizardStep.Finish
                OnPreviousSelectedFinish()
            Case Else
                Throw New NotImplementedException
        End Select
        _view.Unfreeze()
    End Sub

    ''' <summary>
    ''' The controller returns to the options page when either script type was chosen, and otherwise
    ''' to the script menu.
    ''' </summary>
    Private Sub OnPreviousSelectedFinish()
        If WizardData.CreateVPScript = True OrElse WizardData.CreateSwiScript = True Then
            SetWizardStep(WizardStep.SelectScriptOptions)
        Else
            SetWizardStep(WizardStep.ScriptMenu)
        End If
    End Sub

    ''' <summary>
    ''' Validation applies to the page being left, not to newStep, and it runs in both directions.
    ''' When it fails, the method returns False and leaves _currentStep and the shown page
    ''' unchanged.
    ''' </summary>
    Private Function SetWizardStep(ByVal newStep As WizardStep) As Boolean
        Dim result As Boolean = True

        If _initializing = True OrElse _
            CanChangeStep() = True Then

            _currentStep = newStep
            Select Case newStep
                Case WizardStep.SelectSystem
                    _view.ShowSelectSystem()
                Case WizardStep.SelectAddress
                    _view.ShowSelectAddress()
                Case WizardStep.ViewMenu
                    _view.ShowViewMenu()
                Case WizardStep.SelectBalloonText
                    _view.ShowSelectBalloonText()
                Case WizardStep.SelectMoreText
                    _view.ShowSelectMoreText()
                Case WizardStep.SelectStandardMarkerSize
                    _view.ShowSelectStandardMarkerSize()
                Case WizardStep.SelectStandardMarkerId
                    _view.ShowSelectStandardMarkerId()
                Case WizardStep.SelectColorMarker
                    _view.ShowSelectColorMarker()
                Case WizardStep.SelectCustomMarker
                    _view.ShowSelectCustomMarker()
                Case WizardStep.SaveView
                    _view.ShowSaveView()
                Case WizardStep.SelectScriptOptions
                    _view.ShowScriptOptions()
                Case WizardStep.SaveScript
                    _view.ShowSaveScript()
                Case WizardStep.ScriptMenu
                    _view.ShowScriptMenu()
                Case WizardStep.Finish
                    _view.ShowFinishStep()
                Case Else
                    Throw New NotImplementedException
            End Select
            ' Button states depend on _currentStep, so they are refreshed only after it has been
            ' updated.
            CheckFlowButtons()
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Only four pages have checks; leaving any other page is always allowed.
    ''' </summary>
    Private Function CanChangeStep() As Boolean
        Dim value As Boolean

        Select Case _currentStep
            Case WizardStep.SelectSystem
                'Connect to the server and load the view
                value = CanChangeStepSelectSystem()
            Case WizardStep.SelectAddress
                value = CanChangeStepAddress()
            Case WizardStep.SelectBalloonText
                value = CanChangeStepBalloonText()
            Case WizardStep.SelectMoreText
                value = CanChangeStepMoreText()
            Case Else
                value = True
        End Select
        Return value
    End Function

    ''' <summary>
    ''' The result stays False unless both the connection and the view load succeed. Each failure
    ''' shows its own message, and the busy indicator is cleared on every path.
    ''' </summary>
    Private Function CanChangeStepSelectSystem() As Boolean
        Dim result As Boolean
        Dim systemName As String
        Dim libraryName As String
        Dim viewName As String

        'Get  values
        systemName = WizardData.SystemName
        libraryName = WizardData.LibraryName
        viewName = WizardData.ViewName

        'Connect to system and load view
        _view.ShowBusy(My.Resources.MessageConnectToServer)
        If ConnectToServer(systemName) = True Then
            _view.ShowBusy(My.Resources.MessageLoadView)
            If LoadView(systemName, libraryName, viewName) = True Then
                result = True
            Else
                ' Format argument {1} is viewName and {0} is libraryName, so the message names the
                ' object first even though the library is passed first.
                _view.ShowErrorMessage( _
                    String.Format(My.Application.Culture, _
                    "Unable to open object {1} in library {0}.", _
                    libraryName, viewName))
            End If
        Else
            _view.ShowErrorMessage( _
                String.Format(My.Application.Culture, _
                "Unable to connect to server {0}.", _
                systemName))
        End If
        _view.ShowFree()
        Return result
    End Function

    ''' <summary>
    ''' The address is parsed with the plain column-list adaptor, while balloon text uses the HTML
    ''' adaptor.
    ''' </summary>
    Private Function CanChangeStepAddress() As Boolean
        Dim result As Boolean = True

        _view.ShowBusy(My.Resources.MessageCheckAddress)
        If IsValidExpression(WizardData.Address, _
            SEQUELColumnListAdaptor.GetObject) = False Then

            _view.ShowErrorMessage(My.Resources.ExceptionAggregateAddress)
            result = False
        End If
        _view.ShowFree()
        Return result
    End Function

    Private Function CanChangeStepBalloonText() As Boolean
        Dim result As Boolean = True

        _view.ShowBusy(My.Resources.MessageCheckBalloon)
        If (IsValidExpression(WizardData.BalloonHtml, _
            SEQUELColumnListHtmlAdaptor.GetObject) = False) Then
            _view.ShowErrorMessage(My.Resources.ExceptionAggregateBalloon)
            result = False
        End If
        _view.ShowFree()
        Return result
    End Function

    ''' <summary>
    ''' Tab text is checked first, so when both are invalid only the tab error is shown.
    ''' </summary>
    Private Function CanChangeStepMoreText() As Boolean
        Dim result As Boolean = True

        _view.ShowBusy(My.Resources.MessageCheckText)
        If (IsValidExpression(WizardData.TabText, _
            SEQUELColumnListAdaptor.GetObject) = False) Then
            _view.ShowErrorMessage(My.Resources.ExceptionAggregateTab)
            result = False
        ElseIf (IsValidExpression(WizardData.FlyoverText, _
            SEQUELColumnListAdaptor.GetObject) = False) Then
            _view.ShowErrorMessage(My.Resources.ExceptionAggregateFlyover)
            result = False
        End If
        _view.ShowFree()
        Return result
    End Function

    ''' <summary>
    ''' Splits mergeText into expressions with the loaded view and counts the ones that do not start
    ''' with a single quote as fields, noting which of them contain an aggregate function. The text
    ''' is valid when no field aggregates or every field does. For example, SUM(A) with B gives 1
    ''' aggregate and 2 fields and is rejected; SUM(A) with COUNT(B) gives 2 and 2 and is accepted.
    ''' </summary>
    Private Function IsValidExpression(ByVal mergeText As String, _
        ByVal adaptor As Common.Controls.IDragAndDropAdaptor) As Boolean

        Dim aggregationCount As Integer
        Dim fieldCount As Integer
        Dim validExpression As Boolean = True
        Dim mergeInfo As MergeInformation = _
            New MergeInformation

        FieldTextParser.ParseMergeText(WizardData.OriginalView, _
            mergeText, adaptor, mergeInfo)
        For Each expression As String In mergeInfo.Expressions
            If expression.StartsWith("'") = False Then
                If WizardData.OriginalView.doesExpContainAggFunction(expression, False) = True Then
                    aggregationCount += 1
                End If
                fieldCount += 1
            End If
        Next

        'Aggregate fields must not be combined with non fields (fields with aggregate)
        If aggregationCount > 0 AndAlso _
            aggregationCount <> fieldCount Then

            validExpression = False
        End If

        Return validExpression
    End Function

    ''' <summary>
    ''' Called after every successful step change and whenever a name the buttons depend on is
    ''' edited.
    ''' </summary>
    Private Sub CheckFlowButtons()
        Select Case _currentStep
            Case WizardStep.SelectSystem
                CheckFlowButtonsSelectSystem()
            Case WizardStep.SelectAddress
                CheckFlowButtonsSelectAddress()
            Case WizardStep.ViewMenu
                CheckFlowButtonsViewMenu()
            Case WizardStep.SelectBalloonText
                CheckFlowButtonsSelectBalloonText()
            Case WizardStep.SelectMoreText
                CheckFlowButtonsSelectMoreText()
            Case WizardStep.SelectStandardMarkerSize
                CheckFlowButtonsSelectStandardMarkerSize()
            Case WizardStep.SelectStandardMarkerId
                CheckFlowButtonsSelectStandardMarkerId()
            Case WizardStep.SelectColorMarker
                CheckFlowButtonsSelectColorMarker()
            Case WizardStep.SelectCustomMarker
                CheckFlowButtonsSelectCustomMarker()
            Case WizardStep.SaveView
                CheckFlowButtonsSaveView()
            Case WizardStep.SelectScriptOptions
                CheckFlowButtonsSelectScriptOptions()
            Case WizardStep.SaveScript
                CheckFlowButtonsSaveScript()
            Case WizardStep.ScriptMenu
                CheckFlowButtonsScriptMenu()
            Case WizardStep.Finish
                CheckFlowButtonsFinish()
            Case Else
                Throw New NotImplementedException
        End Select
    End Sub


    ''' <summary>
    ''' Next is enabled only when both a view name and a library name have been entered.
    ''' </summary>
    Private Sub CheckFlowButtonsSelectSystem()
        With _view
            .SetPreviousButtonState(False)
            If String.IsNullOrEmpty(.WizardData.ViewName) = False AndAlso _
                String.IsNullOrEmpty(.WizardData.LibraryName) = False Then

                .SetNextButtonState(True)
            Else
                .SetNextButtonState(False)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Previous is disabled in WithView mode because that mode never visits SelectSystem.
    ''' </summary>
    Private Sub CheckFlowButtonsSelectAddress()
        With _view
            .SetNextButtonState(True)
            If _wizardMode = WizardMode.StandAlone Then
                .SetPreviousButtonState(True)
            Else
                .SetPreviousButtonState(False)
            End If
        End With
    End Sub

    Private Sub CheckFlowButtonsViewMenu()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectBalloonText()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectMoreText()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectStandardMarkerSize()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectStandardMarkerId()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectColorMarker()
        With _view
            .SetPreviousButtonState(True)
            .SetNextButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSelectCustomMarker()
        With _view
            .SetPreviousButtonState(True)
            ' Allow save to standard icon list
            .SetNextButtonState(True)
        End With
    End Sub

    ''' <summary>
    ''' Next needs a new view name. OnNewViewNameChanged also calls this directly, whatever the
    ''' current page.
    ''' </summary>
    Private Sub CheckFlowButtonsSaveView()
        With _view
            .SetPreviousButtonState(True)
            If String.IsNullOrEmpty(WizardData.NewViewName) = True Then
                .SetNextButtonState(False)
            Else
                .SetNextButtonState(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The Next and Finish states are decided by the CreateXml choice in CheckScriptMenuNextFinish.
    ''' </summary>
    Private Sub CheckFlowButtonsScriptMenu()
        With _view
            .SetPreviousButtonState(True)
            CheckScriptMenuNextFinish()
        End With
    End Sub

    ''' <summary>
    ''' Only Previous is set here, so the Next and Finish states left by the previous page stay as
    ''' they were.
    ''' </summary>
    Private Sub CheckFlowButtonsSelectScriptOptions()
        With _view
            .SetPreviousButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsSaveScript()
        With _view
            .SetPreviousButtonState(True)
            .SetFinishButtonState(True)
        End With
    End Sub

    Private Sub CheckFlowButtonsFinish()
        With _view
            .SetPreviousButtonState(True)
            .SetFinishButtonState(True)
        End With
    End Sub

    Public Sub OnCancelSelected()
        _view.Close()
    End Sub

    ''' <summary>
    ''' The argument is True when the name is invalid, so Next is enabled only for False; the next
    ''' CheckFlowButtons call can override this.
    ''' </summary>
    Public Sub OnInvalidViewNameChanged(ByVal invalidViewName As Boolean)
        _view.SetNextButtonState(invalidViewName = False)
    End Sub

    ''' <summary>
    ''' Of the button checks, only the SelectSystem check reads the library and view names.
    ''' </summary>
    Public Sub OnLibraryNameChanged()
        CheckFlowButtons()
    End Sub

    Public Sub OnViewNameChanged()
        CheckFlowButtons()
    End Sub

    ''' <summary>
    ''' Looks up the system each time from the current SystemName, so it follows any change to that
    ''' name.
    ''' </summary>
    Public Function GetSystemInfo() As iSeries.ISystemInfo
        Return WizardData.SystemAdaptor.GetSystem(WizardData.SystemName)
    End Function

    ''' <summary>
    ''' An empty or null name returns False without calling the adaptor; otherwise the result comes
    ''' from OpenConnection.
    ''' </summary>
    Private Function ConnectToServer(ByVal systemName As String) As Boolean
        Dim result As Boolean

        If String.IsNullOrEmpty(systemName) = False Then
            If WizardData.SystemAdaptor.OpenConnection(systemName) = True Then
                result = True
            End If
        Else
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Sends the view's columns to the page fields and clears SelectedViewChanged. LoadView and
    ''' OnConditionFieldChanged read this flag to decide whether to reload the view or reuse cached
    ''' values.
    ''' </summary>
    Private Sub SetupView()
        _view.SetViewFields(WizardData.OriginalView.SEQUELcolumns)
        WizardData.OriginalView = WizardData.OriginalView
        WizardData.SelectedViewChanged = False
    End Sub

    ''' <summary>
    ''' The view object is recreated only when the selection changed since the last load; otherwise
    ''' this returns True and keeps the current OriginalView. If CreateObject returns Nothing, the
    ''' result is False.
    ''' </summary>
    Private Function LoadView(ByVal systemName As String, _
        ByVal libraryName As String, ByVal viewName As String) As Boolean

        Dim result As Boolean

        If WizardData.SelectedViewChanged = True Then
            WizardData.OriginalView = _objectAdaptor.CreateObject(systemName, libraryName, viewName)
            If WizardData.OriginalView IsNot Nothing Then
                SetupView()
                result = True
            End If
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Also used for script names. The system is resolved through GetSystemInfo from
    ''' WizardData.SystemName.
    ''' </summary>
    Private Function DoesObjectExist(ByVal systemName As String, ByVal libraryName As String, _
        ByVal viewName As String) As Boolean
        Return WizardData.SystemAdaptor.ObjectExists(GetSystemInfo, libraryName, viewName)
    End Function

    Public Sub OnScriptMenuOptionsChanged()
        CheckScriptMenuNextFinish()
    End Sub

    ''' <summary>
    ''' Without XML, Finish is enabled; with it, Next is enabled. Neither button is disabled here.
    ''' </summary>
    Private Sub CheckScriptMenuNextFinish()
        With WizardData
            If .CreateXml = False Then
                _view.SetFinishButtonState(True)
            Else
                _view.SetNextButtonState(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handle of the query that is running, kept so a newer request can cancel it. Its own
    ''' completion callback sets it back to Nothing.
    ''' </summary>
    Private _autoCompleteResult As IAsyncResult
    ''' <summary>
    ''' Values cached per column, created when the first result arrives and overwritten when a
    ''' column is queried again.
    ''' </summary>
    Private _allResults As IDictionary(Of Data.SEQUELcolumn, Windows.Forms.AutoCompleteStringCollection)
    ''' <summary>
    ''' Guards _allResults and _autoCompleteResult between the UI thread and completion callbacks.
    ''' </summary>
    Private ReadOnly _autoCompleteLock As New Object

    ''' <summary>
    ''' Under the lock, any running query is cancelled first. Cached values are reused only while
    ''' the view is unchanged; otherwise a new query starts, provided a view is loaded. On a cache
    ''' hit the event is raised while the lock is still held.
    ''' </summary>
    Public Sub OnConditionFieldChanged(ByVal field As Data.SEQUELcolumn)
        Dim finishResult As AutoCompleteFacadeFinishState
        Dim selectField As iSeries.ISelectClauseInformation

        finishResult = New AutoCompleteFacadeFinishState()
        SyncLock _autoCompleteLock
        CheckForCurrentRun()
        If WizardData.SelectedViewChanged = False AndAlso _
            _allResults IsNot Nothing AndAlso _
            _allResults.ContainsKey(field) = True Then

            'Use the stored results
            OnAutoCompleteLoaded( _
                New AutoCompleteEventArgs(field, _allResults.Item(field)))
        Else
            If WizardData.OriginalView IsNot Nothing Then

                selectField = iSeries.ClauseFactory.GetSelectClauseInformation(WizardData.OriginalView)
                ' QuerySEQUELForFieldValues replaces the selectField passed in with the one found
                ' by column name.
                QuerySEQUELForFieldValues(field, selectField, finishResult)
            End If
        End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Only a handle of type AutoCompleteResult can be cancelled; any other IAsyncResult is left
    ''' running.
    ''' </summary>
    Private Sub CheckForCurrentRun()
        Dim asyncResult As AutoCompleteResult

        If _autoCompleteResult IsNot Nothing Then

            asyncResult = TryCast(_autoCompleteResult, AutoCompleteResult)
            If asyncResult IsNot Nothing Then
                asyncResult.Cancel()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The query runs through AutoCompleteFacade.BeginInvoke with AutoCompleteFinished as the
    ''' callback and finishResult as the state. The returned handle is stored so CheckForCurrentRun
    ''' can cancel it.
    ''' </summary>
    Private Sub QuerySEQUELForFieldValues(ByVal field As Data.SEQUELcolumn, _
        ByVal selectField As iSeries.ISelectClauseInformation, _
        ByVal finishResult As AutoCompleteFacadeFinishState)

        selectField = FieldTextParser.FindField(WizardData.OriginalView, field.ColumnName)
        _autoCompleteResult = AutoCompleteFacade.BeginInvoke( _
            field, selectField, _
            WizardData.OriginalView, _
            AddressOf AutoCompleteFinished, _
            finishResult, _
            WizardData.SystemAdaptor.GetSystem( _
            WizardData.SystemName))
    End Sub

    ''' <summary>
    ''' Builds a collection from the first column of each row, trimmed, so rows " A " and "B" become
    ''' "A" and "B". It stores the collection under the lock and raises the event outside the lock.
    ''' </summary>
    Private Sub AutoCompleteFinished(ByVal result As IAsyncResult)
        Dim asyncResult As AutoCompleteResult
        Dim collection As System.Windows.Forms.AutoCompleteStringCollection

        asyncResult = TryCast(result, AutoCompleteResult)
        If asyncResult IsNot Nothing AndAlso _
            asyncResult.ResultData IsNot Nothing Then

            collection = New AutoCompleteStringCollection()

            For Each row As DataRow In asyncResult.ResultData.Rows
                collection.Add(row.Item(0).ToString.Trim)
            Next

            'Store the results
            SyncLock _autoCompleteLock
                ' The cache is created here, on the first completed query, and not before.
                If _allResults Is Nothing Then
                    _allResults = New Dictionary(Of Data.SEQUELcolumn, AutoCompleteStringCollection)
                End If
                _allResults.Item(asyncResult.Column) = collection
            End SyncLock

            OnAutoCompleteLoaded( _
                New AutoCompleteEventArgs(asyncResult.Column, collection))
        End If
        ' The handle is cleared only if it still belongs to this run, so a newer query's handle is
        ' kept for cancellation. This happens even when ResultData was Nothing.
        SyncLock _autoCompleteLock
            If result Is _autoCompleteResult Then
                'mark results as complete
                _autoCompleteResult = Nothing
            End If
        End SyncLock
    End Sub

    Private Sub OnAutoCompleteLoaded(ByVal e As AutoCompleteEventArgs)
        RaiseEvent AutoCompleteLoaded(Me, e)
    End Sub

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Created as the controller is built, passing the controller itself, so both StartWizard
    ''' overloads can use _view at once.
    ''' </summary>
    Private _view As WizardView = New WizardView(Me)
    Private _currentStep As WizardStep
    Private _objectAdaptor As iSeries.IObjectAdaptor
    Private _wizardMode As WizardMode
    ''' <summary>
    ''' True only while a StartWizard overload is setting its first page, so that step bypasses
    ''' CanChangeStep.
    ''' </summary>
    Private _initializing As Boolean

#End Region

#Region " IDisposable Support "

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Failures while disposing the view are swallowed so the object adaptor is still disposed.
        ' Afterwards _view is Nothing, and the wizard methods that go through _view or WizardData
        ' must not be called.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If _view IsNot Nothing Then
                        _view.Dispose()
                        _view = Nothing
                    End If
                Catch ex As Exception

                End Try

                If _objectAdaptor IsNot Nothing Then
                    _objectAdaptor.Dispose()
                End If
                _objectAdaptor = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Refreshes the SaveView buttons whatever page is current.
    ''' </summary>
    Public Sub OnNewViewNameChanged()
        CheckFlowButtonsSaveView()
    End Sub

End Class
