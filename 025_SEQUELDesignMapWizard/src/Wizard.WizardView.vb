' A wizard form that shows one step control at a time and hands every user action to a
' WizardViewController, which decides the flow and calls back the Show methods here. Each Show
' method starts from HideAllSteps, makes its step visible, then sets the banner texts, the
' TopPanel height, the left image, the focus and the help topic. The WizardData object is the
' state the steps share. It is bound through WizardDataBindingSource and written to by the
' SelectSystem handlers. Freeze and Unfreeze nest through a counter, so only the outermost pair
' stops and restores painting of the content and left panels.
Imports SEQUEL.Common.Controls
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data

Public Class WizardView

    ''' <summary>
    ''' TopPanel height for steps with a short banner. The marker steps, balloon text and SaveView
    ''' use LARGE_TOP_HEIGHT. The value is applied only through SetTopStandard and SetTopLarge.
    ''' </summary>
    Private Const STANDARD_TOP_HEIGHT As Integer = 60
    Private Const LARGE_TOP_HEIGHT As Integer = 120

    ''' <summary>
    ''' Receives every button click and most step events. The view never moves between steps on its
    ''' own; the controller calls the Show methods.
    ''' </summary>
    Private _controller As WizardViewController
    ''' <summary>
    ''' Built with this form. Its ActiveControl receives the columns that FieldPicker adds or
    ''' removes.
    ''' </summary>
    Private _tracker As KeywordContainerTracker
    ''' <summary>
    ''' Nesting depth of Freeze calls. Only the transition from 0 to 1 freezes the windows, and only
    ''' the transition from 1 to 0 unfreezes them.
    ''' </summary>
    Private _freezeCount As Integer
#Region " Construction and Disposal "
    ''' <summary>
    ''' Set through the WizardData property so that the binding source always points at the same
    ''' object.
    ''' </summary>
    Private _wizardData As WizardData

    ''' <summary>
    ''' Default new class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal setController As WizardViewController)

        ' Assign Controller class
        _controller = setController

        ' Initialize GUI objects
        InitializeComponent()

        ' Set the cancel button
        Me.CancelButton = Cancel

        ' Set the Accept button
        Me.AcceptButton = NextButton

        ' Set the proper panels to the foreground
        FieldStepSplitter.BringToFront()
        ' These step panels are raised in z-order so they are not covered by other controls that
        ' occupy the same area.
        SelectStandardMarkerSize.BringToFront()
        SelectColorMarker.BringToFront()
        SelectCustomMarker.BringToFront()

        ' Initialize dynamic GUI objects
        InitializeLeftLine()
        ' Both lines are placed from LeftPanel and ButtonPanel sizes, so they must be positioned
        ' after InitializeComponent has created and sized those panels.
        InitializeBottomLine()

        Me.Icon = My.Resources.WizardFormIcon

        ' Created last, when every child control already exists.
        _tracker = New KeywordContainerTracker(Me)

    End Sub
#End Region
#Region " Initialization "

    ''' <summary>
    ''' Move and resize the left line giving it a 3D like effect
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLeftLine()
        ' The line sits on LeftPanel's right edge and reaches 2 pixels below the top of
        ' ButtonPanel. For example, a LeftPanel 160 wide with ButtonPanel at top 400 gives a 2x402
        ' line at x=160.
        LeftLine.Left = LeftPanel.Width
        LeftLine.Top = 0
        LeftLine.Height = ButtonPanel.Top + 2
        LeftLine.Width = 2
        LeftLine.BringToFront()
    End Sub

    ''' <summary>
    ''' Move and resize the bottom line giving it a 3D like effect
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeBottomLine()
        ' Runs along LeftPanel's bottom edge across the full ButtonPanel width, meeting LeftLine
        ' to form the 3D corner.
        BottomLine.Left = 0
        BottomLine.Top = LeftPanel.Height
        BottomLine.Height = 2
        BottomLine.Width = ButtonPanel.Width
        BottomLine.BringToFront()
    End Sub

    ''' <summary>
    ''' Every Show method calls this first so that exactly one step is left visible. A new step
    ''' control must be added here as well, or it stays on screen under the next step.
    ''' </summary>
    Private Sub HideAllSteps()
        SelectSystem.Visible = False
        FieldStepSplitter.Visible = False
        CType(SelectAddress, Control).Visible = False
        CType(SelectBalloonText, Control).Visible = False
        CType(SelectMoreText, Control).Visible = False
        SelectStandardMarkerSize.Visible = False
        SelectStandardMarkerID.Visible = False
        SelectColorMarker.Visible = False
        SelectCustomMarker.Visible = False
        SaveView.Visible = False
        SelectScriptOptions.Visible = False
        SaveScript.Visible = False
        ScriptMenu.Visible = False
        FinishScript.Visible = False
        ViewMenu.Visible = False
    End Sub

    ''' <summary>
    ''' The image is stretched only when the panel is taller than it, and otherwise drawn unscaled.
    ''' For example, a 300-high image in a 400-high panel stretches, while a 400-high image in the
    ''' same panel does not. The image's Height is read, so it must not be Nothing.
    ''' </summary>
    Private Sub SetLeftPanelImage(ByVal image As Image)
        LeftPanel.BackgroundImage = image
        If LeftPanel.Height > image.Height Then
            LeftPanel.BackgroundImageLayout = ImageLayout.Stretch
        Else
            LeftPanel.BackgroundImageLayout = ImageLayout.None
        End If
    End Sub

#End Region


#Region " Step Showing "

    ''' <summary>
    ''' Show the Select System Control in the wizard
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectSystem()
        ' ShowSelectSystemData reads WizardData directly, so WizardData must be assigned before
        ' this step is shown.
        HideAllSteps()

        SelectSystem.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectSystem
        BannerTextMinor.Text = My.Resources.BannerMinorSelectSystem

        ' Copies the stored system, library and view names into the control so that returning to
        ' this step restores what was entered. No help keyword is set here, so the previous topic
        ' stays in effect.
        ShowSelectSystemData()

        SetTopStandard()
        SetLeftPanelImage(My.Resources.LeftBannerStandard)

        ' Get focus on Windows aware control
        SelectSystem.InitialControl.Select()
    End Sub

    ''' <summary>
    ''' Show the Select Address Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectAddress()
        HideAllSteps()

        ' The address, balloon text and more text steps are shown inside FieldStepSplitter
        ' together with FieldPicker, so the splitter must be made visible too. Focus goes to the
        ' picker rather than to the step itself.
        FieldStepSplitter.Visible = True
        CType(SelectAddress, Control).Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectAddress
        BannerTextMinor.Text = My.Resources.BannerMinorSelectAddress

        SetTopStandard()
        SetLeftPanelImage(My.Resources.LeftBannerStandard)

        ' Get focus on Windows aware control
        FieldPicker.InitialControl.Select()

        ' The keyword is used as a topic id by ShowHelp_Click. Steps that do not set it keep
        ' whatever topic the previous step set.
        HelpProvider1.SetHelpKeyword(Me, "66")
    End Sub

    ''' <summary>
    ''' The TopPanel height is not changed here, so this step keeps the height left by the previous
    ''' step.
    ''' </summary>
    Public Sub ShowViewMenu()
        HideAllSteps()

        ViewMenu.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorViewMenu
        BannerTextMinor.Text = My.Resources.BannerMinorViewMenu

        SetLeftPanelImage(My.Resources.LeftBannerStandard)

        ' Get focus on Windows aware control
        ViewMenu.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the Select Balloon Text Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectBalloonText()
        HideAllSteps()

        FieldStepSplitter.Visible = True
        CType(SelectBalloonText, Control).Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectBalloonText
        BannerTextMinor.Text = My.Resources.BannerMinorSelectBallonText

        ' The large top leaves room for the longer balloon text banner.
        SetTopLarge()
        SetLeftPanelImage(My.Resources.LeftBannerBalloon)

        ' Get focus on Windows aware control
        FieldPicker.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the Select More Text Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectMoreText()
        HideAllSteps()

        FieldStepSplitter.Visible = True
        CType(SelectMoreText, Control).Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorMoreOptions
        BannerTextMinor.Text = My.Resources.BannerMinorMoreOptions

        SetTopStandard()
        SetLeftPanelImage(My.Resources.LeftBannerTabFlyoverNew)

        ' Get focus on Windows aware control
        FieldPicker.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the Select Standard Marker Size Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectStandardMarkerSize()
        HideAllSteps()

        SelectStandardMarkerSize.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectStandardMarkerSize
        BannerTextMinor.Text = My.Resources.BannerMinorSelectStandardMarkerSize

        SetTopLarge()
        SetLeftPanelImage(My.Resources.LeftBannerMarkerSize)

        ' Get focus on Windows aware control
        SelectStandardMarkerSize.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the Select Standard Marker ID Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectStandardMarkerId()
        HideAllSteps()

        SelectStandardMarkerID.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectStandardMarkerID
        BannerTextMinor.Text = My.Resources.BannerMinorSelectStandardMarkerID

        SetTopLarge()
        SetLeftPanelImage(My.Resources.LeftBannerMarkerID)

        'Get focus on Windows aware control
        SelectStandardMarkerID.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the SelectColorMarker in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectColorMarker()
        HideAllSteps()

        SelectColorMarker.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectColorMarker
        BannerTextMinor.Text = My.Resources.BannerMinorSelectColorMarker

        SetTopLarge()
        SetLeftPanelImage(My.Resources.LeftBannerMarkerColor)

        'Get focus on Windows aware control
        SelectColorMarker.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the SelectCustomMarker in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSelectCustomMarker()
        HideAllSteps()

        SelectCustomMarker.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorSelectCustomMarker
        BannerTextMinor.Text = My.Resources.BannerMinorSelectCustomMarkerSetConditions

        SetTopLarge()
        SetLeftPanelImage(My.Resources.LeftBannerMarkerCustom)

        ' No control is given focus here. The minor banner starts at the set-conditions text and
        ' is later switched by SelectCustomMarker_StateChanged.
        HelpProvider1.SetHelpKeyword(Me, "67")
    End Sub

    ''' <summary>
    ''' Show the Finish Script screen in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowFinishStep()
        ' Neither the left image nor the help keyword is changed, so both are carried over from
        ' the step shown before.
        HideAllSteps()

        FinishScript.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorFinishScript
        BannerTextMinor.Text = My.Resources.BannerMinorFinishScript

        SetTopStandard()
    End Sub

    ''' <summary>
    ''' Show the SaveView control on the wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSaveView()
        HideAllSteps()
        SaveView.Visible = True

        ' SystemInfo is fetched from the controller on every show, so the step always sees the
        ' current system selection.
        SaveView.SystemInfo = _controller.GetSystemInfo()
        BannerTextMajor.Text = My.Resources.BannerMajorSaveView
        BannerTextMinor.Text = My.Resources.BannerMinorSaveView

        SetTopStandard()
        SetLeftPanelImage(My.Resources.LeftBannerStandard)

        ' Coming after SetTopStandard, this call leaves the final height at LARGE_TOP_HEIGHT,
        ' which is 120.
        SetTopLarge()
        SaveView.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "68")
    End Sub

    ''' <summary>
    ''' Show the Script Menu Control in the Wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowScriptMenu()
        HideAllSteps()
        ScriptMenu.Visible = True

        BannerTextMajor.Text = My.Resources.BannerMajorScriptMenu
        BannerTextMinor.Text = My.Resources.BannerMinorScriptMenu

        SetTopStandard()

        ScriptMenu.InitialControl.Select()
        HelpProvider1.SetHelpKeyword(Me, "69")
    End Sub

    ''' <summary>
    ''' Show the select script options control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowScriptOptions()
        HideAllSteps()
        SelectScriptOptions.Visible = True

        SelectScriptOptions.SystemInfo = _controller.GetSystemInfo()
        BannerTextMajor.Text = My.Resources.BannerMajorScriptOptions
        BannerTextMinor.Text = My.Resources.BannerMinorScriptOptions

        ' Must run after WizardData is set, since the visibility is taken from its script and FTP
        ' flags.
        SetScriptOptionVisibility()

        SetTopStandard()

        SelectScriptOptions.InitialControl.Select()
        ' Sets the Next button from the options' current validity as soon as the step appears.
        ' SelectScriptOptions_Changed repeats this check on each edit.
        CheckScriptOptionsFlow()

        HelpProvider1.SetHelpKeyword(Me, "70")
    End Sub

    Private Sub SetScriptOptionVisibility()
        ' The FTP fields show if either FTP flag is set, and the HTML page field shows if either
        ' script flag is set. For example, CreateVPScript True with both FTP flags False shows
        ' only the HTML page field.
        SelectScriptOptions.SetFtpFileVisible(WizardData.FtpXmlFile OrElse WizardData.FtpMapPage)
        SelectScriptOptions.SetHtmlPageVisible(WizardData.CreateSwiScript OrElse WizardData.CreateVPScript)
    End Sub

    Private Sub SetTopLarge()
        TopPanel.Height = LARGE_TOP_HEIGHT
    End Sub

    Private Sub SetTopStandard()
        TopPanel.Height = STANDARD_TOP_HEIGHT
    End Sub

    ''' <summary>
    ''' Show the SaveScript control in the wizard form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowSaveScript()
        HideAllSteps()
        SaveScript.Visible = True

        SaveScript.SystemInfo = _controller.GetSystemInfo()
        BannerTextMajor.Text = My.Resources.BannerMajorSaveScript
        BannerTextMinor.Text = My.Resources.BannerMinorSaveScript

        SetTopStandard()

        SaveScript.InitialControl.Select()

        HelpProvider1.SetHelpKeyword(Me, "71")
    End Sub

#End Region
#Region " Set Wizard Field Data "

    ''' <summary>
    ''' The same column set is given to the picker and all four marker steps, then turned into
    ''' keywords for the text steps.
    ''' </summary>
    Public Sub SetViewFields(ByVal columns As SEQUELcolumns)
        FieldPicker.AvailableFields = columns
        SelectStandardMarkerSize.AvailableFields = columns
        SelectStandardMarkerID.AvailableFields = columns
        SelectColorMarker.AvailableFields = columns
        SelectCustomMarker.AvailableFields = columns

        Me.SetAvailableKeywords(columns)
    End Sub

    Private Sub SetAvailableKeywords(ByVal columns As SEQUELcolumns)
        ' The keyword list is built once and the same list is passed to all three text steps.
        Dim KeywordList As IList(Of String) = SEQUELColumnListAdaptor.GenerateKeywordList(columns)

        SelectAddress.SetKeywordList(KeywordList)
        SelectMoreText.SetKeywordList(KeywordList)
        SelectBalloonText.SetKeywordList(KeywordList)

    End Sub

#End Region
#Region " Form Flow controls "

    ''' <summary>
    ''' Notify wizard controller that the NextButton has been selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' Only notifies the controller; which step follows is decided there.
        _controller.OnNextSelected()
    End Sub 'NextButton_Click

    ''' <summary>
    ''' Notify the wizard controller that the PreviousButton has been selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreviousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
        _controller.OnPreviousSelected()
    End Sub 'PreviousButton_Click

    ''' <summary>
    ''' Notify the wizard controller that the cancel button has been selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        _controller.OnCancelSelected()
    End Sub 'Cancel_Click

    ''' <summary>
    ''' Set the Next Button to the enabled state
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetNextButtonState(ByVal enabled As Boolean)
        ' Always resets the caption to Next, which undoes any Finish caption set by
        ' SetFinishButtonState.
        Me.NextButton.Enabled = enabled
        NextButton.Text = My.Resources.ButtonNext
    End Sub

    ''' <summary>
    ''' Set the previous button to the enabled state
    ''' </summary>
    ''' <param name="enabled"></param>
    ''' <remarks></remarks>
    Public Sub SetPreviousButtonState(ByVal enabled As Boolean)
        PreviousButton.Enabled = enabled
    End Sub

    ''' <summary>
    ''' With False nothing changes at all. To disable the button use SetNextButtonState(False).
    ''' </summary>
    Public Sub SetFinishButtonState(ByVal enabled As Boolean)
        If enabled Then
            NextButton.Enabled = enabled
            NextButton.Text = My.Resources.ButtonFinish
        End If
    End Sub

    Public Sub Freeze()
        ' Calls made while the form has no handle or is hidden are not counted, so a later
        ' Unfreeze with the count at 0 does nothing.
        If IsHandleCreated And Visible Then
            ' Only the outermost Freeze touches the window handles.
            If _freezeCount = 0 Then
                Utility.FreezeWindow(ContentPanel.Handle)
                Utility.FreezeWindow(LeftPanel.Handle)
            End If
            _freezeCount += 1
        End If
    End Sub

    Public Sub Unfreeze()
        ' This guard keeps an unmatched Unfreeze from driving the count below zero.
        If _freezeCount > 0 Then
            _freezeCount -= 1
            ' For example, two Freeze calls followed by one Unfreeze leave the count at 1 and the
            ' panels still frozen; only the second Unfreeze releases them.
            If _freezeCount = 0 Then
                Utility.UnfreezeWindow(ContentPanel.Handle)
                Utility.UnfreezeWindow(LeftPanel.Handle)

                ' We do this in order to get the entire screen to refresh
                Invalidate(True)
            End If
        End If
    End Sub
#End Region

#Region " Wizard Data Access "

    Public Property WizardData() As WizardData
        Get
            Return _wizardData
        End Get
        Set(ByVal value As WizardData)
            ' Rebinding the binding source keeps the bound controls in step with the new data
            ' object.
            _wizardData = value
            WizardDataBindingSource.DataSource = value
        End Set
    End Property

#End Region

#Region " SelectSystem Interactions "

    ''' <summary>
    ''' Throws if WizardData is Nothing, because the With block reads its members directly.
    ''' </summary>
    Private Sub ShowSelectSystemData()
        With Me.WizardData
            SelectSystem.SystemName = .SystemName
            SelectSystem.LibraryName = .LibraryName
            SelectSystem.ViewName = .ViewName
        End With
    End Sub

    ''' <summary>
    ''' A view name change is stored in WizardData and then reported to the controller. Nothing
    ''' happens while no WizardData is assigned.
    ''' </summary>
    Private Sub SelectSystem_ViewNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectSystem.ViewNameChanged
        If Me.WizardData IsNot Nothing Then
            Me.WizardData.ViewName = Me.SelectSystem.ViewName
            _controller.OnViewNameChanged()
        End If
    End Sub

    ''' <summary>
    ''' Only stores the new name; the controller is not notified of a system name change.
    ''' </summary>
    Private Sub SelectSystem_SystemNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectSystem.SystemNameChanged
        If Me.WizardData IsNot Nothing Then
            Me.WizardData.SystemName = Me.SelectSystem.SystemName
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the free events raised by four step controls.
    ''' </summary>
    Private Sub SelectSystem_ShowFree(ByVal sender As Object, ByVal e As EventArgs) Handles SelectSystem.ShowFree, SaveView.ShowFree, SaveScript.ShowFree, SelectScriptOptions.ShowFree
        ShowFree()
    End Sub

    ''' <summary>
    ''' One handler serves the busy events from the same four controls and shows their message in
    ''' the status bar.
    ''' </summary>
    Private Sub SelectSystem_ShowBusy(ByVal sender As Object, ByVal e As MessageEventArgs) Handles SelectSystem.ShowBusy, SaveView.ShowBusy, SaveScript.ShowBusy, SelectScriptOptions.ShowBusy
        ShowBusy(e.Message)
    End Sub

    Private Sub SelectSystem_LibraryNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectSystem.LibraryNameChanged
        If Me.WizardData IsNot Nothing Then
            Me.WizardData.LibraryName = Me.SelectSystem.LibraryName
            _controller.OnLibraryNameChanged()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other SelectSystem handlers, this one does not check WizardData; it passes the
    ''' control's InvalidViewName value straight to the controller.
    ''' </summary>
    Private Sub SelectSystem_InvalidViewNameChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SelectSystem.InvalidViewNameChanged
        _controller.OnInvalidViewNameChanged(Me.SelectSystem.InvalidViewName)
    End Sub

#End Region
#Region " Show Messages "

    ''' <summary>
    ''' Show the supplied error message
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Public Sub ShowErrorMessage(ByVal message As String)
        ' The box is owned by this form and has only an OK button.
        RtlAwareMessageBox.Show(Me, message, My.Resources.TitleWizardMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Sub


#End Region
#Region " Busy Indicator "

    ''' <summary>
    ''' DoEvents processes pending messages so the wait cursor and status text are painted before
    ''' the busy work continues on this thread. Any queued input is processed at that point as well.
    ''' </summary>
    Public Sub ShowBusy(ByVal message As String)
        Me.Cursor = Cursors.WaitCursor
        StatusLabel.Text = message
        Application.DoEvents()
    End Sub 'Busy


    ''' <summary>
    ''' Restores the default cursor and the idle status text; it is also paired with ShowBusy
    ''' through the step controls' ShowFree events.
    ''' </summary>
    Public Sub ShowFree()
        Me.Cursor = Cursors.Default
        StatusLabel.Text = My.Resources.MessageFree
        Application.DoEvents()
    End Sub 'Free

#End Region
#Region " FieldPicker Interactions "

    ''' <summary>
    ''' Fields go to whichever container the tracker reports as active. If none is active, the
    ''' request is dropped.
    ''' </summary>
    Private Sub FieldPicker_AddFields(ByVal sender As Object, ByVal e As AddFieldsEventArgs) Handles FieldPicker.AddFields
        If _tracker.ActiveControl IsNot Nothing Then
            _tracker.ActiveControl.AddColumns(e.SelectedFields)
        End If
    End Sub

    ''' <summary>
    ''' Clears every column from the active container, or does nothing if there is none.
    ''' </summary>
    Private Sub FieldPicker_RemoveFields(ByVal sender As Object, ByVal e As EventArgs) Handles FieldPicker.RemoveAllFields
        If _tracker.ActiveControl IsNot Nothing Then
            _tracker.ActiveControl.RemoveAllColumns()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' The left line and the stretch choice both depend on LeftPanel's size, so both are recomputed
    ''' on each resize.
    ''' </summary>
    Private Sub LeftPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles LeftPanel.Resize
        InitializeLeftLine()
        SetLeftPanelImage(LeftPanel.BackgroundImage)
    End Sub

#Region " SetupScriptMenu "


    ''' <summary>
    ''' Four script menu events share this handler; the controller re-reads the menu options itself.
    ''' </summary>
    Private Sub ScriptMenu_OptionsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ScriptMenu.VPScriptChanged, ScriptMenu.SwiScriptChanged, ScriptMenu.FtpXmlFileChanged, ScriptMenu.CreateXmlChanged
        _controller.OnScriptMenuOptionsChanged()
    End Sub


#End Region


    ''' <summary>
    ''' Handles condition-field changes from all four marker steps. The step is first removed and
    ''' then re-added as a handler of AutoCompleteLoaded, so repeated field changes leave it
    ''' subscribed only once. The controller is then asked to load values for the new field.
    ''' </summary>
    Private Sub AutoCompleteFieldPage_IDFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SelectStandardMarkerSize.SizeFieldChanged, SelectStandardMarkerID.IdFieldChanged, SelectColorMarker.ColorConditionFieldChanged, SelectCustomMarker.CustomConditionFieldChanged
        Dim selectStep As IAutoCompleteFieldPage = TryCast(sender, IAutoCompleteFieldPage)
        If selectStep IsNot Nothing Then
            ' A change that leaves no condition field selected does nothing.
            If selectStep.ConditionField IsNot Nothing Then
                RemoveHandler _controller.AutoCompleteLoaded, AddressOf selectStep.AutoCompleteLoaded
                AddHandler _controller.AutoCompleteLoaded, AddressOf selectStep.AutoCompleteLoaded
                _controller.OnConditionFieldChanged(selectStep.ConditionField)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The minor banner follows the custom marker's sub-state. States other than these two leave
    ''' the current text in place.
    ''' </summary>
    Private Sub SelectCustomMarker_StateChanged(ByVal sender As Object, ByVal e As SelectCustomMarker.StateChangedEventArgs) Handles SelectCustomMarker.StateChanged
        Select Case e.NewState
            Case SelectCustomMarker.SelectCustomMarkerStates.GetURL
                BannerTextMinor.Text = My.Resources.BannerMinorSelectCustomMarkerGetURL
            Case SelectCustomMarker.SelectCustomMarkerStates.SetConditions
                BannerTextMinor.Text = My.Resources.BannerMinorSelectCustomMarkerSetConditions
        End Select
    End Sub

    ''' <summary>
    ''' Hovering over a menu option previews its left image. Any option not listed here falls back
    ''' to the standard image.
    ''' </summary>
    Private Sub ViewMenu_MenuOptionOver(ByVal sender As Object, ByVal e As ViewMenu.MenuOptionOverEventArgs) Handles ViewMenu.MenuOptionOver
        Select Case e.NewMenuOption
            Case ViewMenu.MenuOptions.BalloonText
                SetLeftPanelImage(My.Resources.LeftBannerBalloon)
            Case ViewMenu.MenuOptions.MarkerColor
                SetLeftPanelImage(My.Resources.LeftBannerMarkerColor)
            Case ViewMenu.MenuOptions.MarkerID
                SetLeftPanelImage(My.Resources.LeftBannerMarkerID)
            Case ViewMenu.MenuOptions.MarkerImage
                SetLeftPanelImage(My.Resources.LeftBannerMarkerCustom)
            Case ViewMenu.MenuOptions.MarkerSize
                SetLeftPanelImage(My.Resources.LeftBannerMarkerSize)
            Case ViewMenu.MenuOptions.MoreText
                SetLeftPanelImage(My.Resources.LeftBannerTabFlyoverNew)

            Case Else
                SetLeftPanelImage(My.Resources.LeftBannerStandard)
        End Select
    End Sub

    Private Sub SelectScriptOptions_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles SelectScriptOptions.FtpLocationChanged, SelectScriptOptions.HtmlPageChanged, SelectScriptOptions.LocationChanged, SelectScriptOptions.PasswordChanged, SelectScriptOptions.UserNameChanged, SelectScriptOptions.XmlFileChanged
        CheckScriptOptionsFlow()
    End Sub

    ''' <summary>
    ''' The Next button is enabled exactly when the script options report themselves valid.
    ''' </summary>
    Private Sub CheckScriptOptionsFlow()
        If SelectScriptOptions.isValid() Then
            SetNextButtonState(True)
        Else
            SetNextButtonState(False)
        End If
    End Sub

    Private Sub ShowHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowHelp.Click
        ' Opens the help file at the topic id most recently stored by a Show method.
        System.Windows.Forms.Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TopicId, HelpProvider1.GetHelpKeyword(Me))
    End Sub

    ''' <summary>
    ''' Reports the change to the controller only; WizardData is not updated here.
    ''' </summary>
    Private Sub SaveView_ViewNameChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SaveView.ViewNameChanged
        _controller.OnNewViewNameChanged()
    End Sub

End Class
