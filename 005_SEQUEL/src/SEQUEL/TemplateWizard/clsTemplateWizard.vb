' Runs a step-by-step template wizard on top of clsWizard. Show opens the form and picks a
' starting page based on whether a base object is already set. LoadTemplatePage swaps in the
' control for a step and records CurrentStep and HelpContextId, and WizardStepForward and
' WizardStepBack map the current step to its neighbour. The forward order is Initialize, then the
' host or repository template page chosen by the connection mode, then SelectColumns, Filters,
' OrderBy and Finish. Button events from the base class route to these methods, and closing the
' form may rebuild the SQL and ask for confirmation.
Imports SEQUEL.WizardFramework
Imports SEQUEL.Data
Imports System.Windows.Forms

Namespace SEQUEL.TemplateWizard


Public Class clsTemplateWizard
    Inherits clsWizard
    ''' <summary>
    ''' Show sets this to False when a base object is already set, so the template pages are
    ''' skipped, and to True otherwise.
    ''' </summary>
    Friend allowTemplateSelection As Boolean = False


    ''' <summary>
    ''' The argument is ByRef, but raiseViewPointRequest passes its own ByVal copy, so a value a
    ''' handler writes back does not reach that method's caller.
    ''' </summary>
    Public Event ViewPointRequest(ByRef ReturnData As String)
    ''' <summary>Show help at the current context.</summary>
    Public Event ShowHelp(ByVal HelpContextId As Integer)
    ''' <summary>
    ''' Passes the object ByRef, so modData.validateSelectedTemplate may replace the caller's
    ''' reference as well as return the result.
    ''' </summary>
    Public Function validateSelectedTemplate(ByRef newSequelObject As SEQUELobject) As Boolean
        Return modData.validateSelectedTemplate(newSequelObject)
    End Function

    Property NewViewSaved As Boolean = False
    Private WithEvents mvarSequelConnection As SEQUELconnection
    Public Property SequelConnection() As SEQUELconnection
        Get
            SequelConnection = mvarSequelConnection
        End Get
        Set(value As SEQUELconnection)
            mvarSequelConnection = value
        End Set
    End Property


    Private mvarBaseSequelObject As SEQUELobject
    Public Property BaseSequelObject() As SEQUELobject
        Get
            BaseSequelObject = mvarBaseSequelObject
        End Get
        Set(value As SEQUELobject)
            mvarBaseSequelObject = value
        End Set
    End Property

    Private mvarNewSequelObject As SEQUELobject
    Public Property NewSequelObject() As SEQUELobject
        Get
            NewSequelObject = mvarNewSequelObject
        End Get
        Set(value As SEQUELobject)
            mvarNewSequelObject = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at Start, which no case in the step methods handles, so Next and Back do nothing
    ''' until a page has been loaded.
    ''' </summary>
    Private CurrentStep As modController.PageEnum = modController.PageEnum.Start
    Friend HelpContextId As Integer = 0

    Public Sub New()
        MyBase.New()
        ' Show and LoadTemplatePage reach the base object and connection through wizCls, so it
        ' must refer to this instance before Show runs.
        wizCls = Me

    End Sub

    ''' <summary>
    ''' The form is shown before any page is loaded. If a base object exists but loadBaseFields
    ''' returns False, no page is loaded at all.
    ''' </summary>
    Public Overloads Sub Show()
        MyBase.Show()

        WizardFormRef.Show()
        If Not wizCls.BaseSequelObject Is Nothing Then
            allowTemplateSelection = False
            If loadBaseFields() Then
                LoadTemplatePage(modController.PageEnum.SelectColumns)
            End If ' base fields not open

        Else ' base table is not loaded then go to template
            allowTemplateSelection = True
            LoadTemplatePage(modController.PageEnum.Initialize)
        End If


    End Sub

    Private Sub LoadTemplatePage(ByVal page As modController.PageEnum)
        ' A Static local keeps one repository page for later calls, so it keeps its state when the
        ' user steps back to it. Every other page is created new each time.
        Static wizSelectRepo As ctl03_SelectTemplateRepo
        Select Case page
            Case PageEnum.Initialize

                HelpContextId = 7502

                Me.CurrentStep = PageEnum.Initialize
                LoadPage(New ctl01_Initialize)
                ' The wizard advances on its own from Initialize. In host mode this happens only
                ' if at least one template was loaded, so an empty list leaves the user on
                ' Initialize. In repository mode it always advances. Either way WizardStepForward
                ' still needs the Initialize page's OkToMoveNext.
                Select Case SequelConnection.SEQUELconnections.Mode
                    Case SEQUELconnections.enum_mode.host
                        Load_HostTemplateList(wizCls.SequelConnection)
                        If modController.templateList.Count > 0 Then
                            WizardStepForward()
                        End If


                    Case SEQUELconnections.enum_mode.repository
                        Load_RepoTemplateList(wizCls.SequelConnection)
                        WizardStepForward()

                End Select


            Case PageEnum.SelectTemplateHost
                HelpContextId = 7502

                Me.CurrentStep = PageEnum.SelectTemplateHost
                LoadPage(New ctl02_SelectTemplateHost)

            Case PageEnum.SelectTemplateRepo


                HelpContextId = 7502

                Me.CurrentStep = PageEnum.SelectTemplateRepo
                If wizSelectRepo Is Nothing Then
                    wizSelectRepo = New ctl03_SelectTemplateRepo
                End If
                LoadPage(wizSelectRepo)
                ' Reads the page back from currentWizardPage after LoadPage. The CType throws if
                ' currentWizardPage is not a ctl03_SelectTemplateRepo.
                wizSelectRepo = CType(currentWizardPage, ctl03_SelectTemplateRepo)
                wizSelectRepo.Visible = True
            Case PageEnum.SelectColumns

                HelpContextId = 7503


                Me.CurrentStep = PageEnum.SelectColumns
                LoadPage(New ctl04_SelectColumns)

            Case PageEnum.Filters

                HelpContextId = 7504

                Me.CurrentStep = PageEnum.Filters
                LoadPage(New ctl05_Filters)

            Case PageEnum.OrderBy

                HelpContextId = 7505

                Me.CurrentStep = PageEnum.OrderBy
                LoadPage(New ctl06_SortResults)

            Case PageEnum.Finish

                HelpContextId = 7506

                Me.CurrentStep = PageEnum.Finish
                ' The SQL is built before the Finish page is created, so the page is created after
                ' the SQL is up to date.
                buildSql()
                LoadPage(New ctl07_Finish)

        End Select

    End Sub
    ''' <summary>
    ''' Nothing moves unless the current page's OkToMoveNext returns True. Each step loads only its
    ''' immediate successor.
    ''' </summary>
    Friend Sub WizardStepForward()
        If currentWizardPage.OkToMoveNext Then

            Select Case CurrentStep
                Case PageEnum.Initialize
                    ' Mirrors the choice made in LoadTemplatePage: host mode goes to the host
                    ' page, and any other mode goes to the repository page.
                    If SequelConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.host Then
                        LoadTemplatePage(modController.PageEnum.SelectTemplateHost)
                    Else
                        LoadTemplatePage(modController.PageEnum.SelectTemplateRepo)

                    End If


                Case PageEnum.SelectTemplateHost, PageEnum.SelectTemplateRepo
                    LoadTemplatePage(modController.PageEnum.SelectColumns)

                Case PageEnum.SelectColumns
                    LoadTemplatePage(modController.PageEnum.Filters)

                Case PageEnum.Filters

                    LoadTemplatePage(modController.PageEnum.OrderBy)

                Case PageEnum.OrderBy

                    LoadTemplatePage(modController.PageEnum.Finish)

                Case PageEnum.Finish
                    ' Finish has no following page, so it only shows a message.
                    MessageBox.Show("can't finish from finish page")

            End Select
        End If
    End Sub
    ''' <summary>
    ''' From any step other than Finish, an accepted OkToFinish jumps straight to Finish and skips
    ''' the pages in between. On Finish, the form closes at once if OkToCancel returns an empty
    ''' message. Otherwise it closes only when the user answers Yes.
    ''' </summary>
    Friend Sub WizardGotoFinish()
        If currentWizardPage.OkToFinish Then
            If CurrentStep = PageEnum.Finish Then
                Dim msg As String = currentWizardPage.OkToCancel
                If msg.Length = 0 Then
                    WizardFormRef.Close()
                Else
                    If MessageBox.Show(WizardFormRef, msg, "Close the Template Wizard?", MessageBoxButtons.YesNoCancel) = DialogResult.Yes Then
                        WizardFormRef.Close()
                    End If
                End If
            Else
                LoadTemplatePage(modController.PageEnum.Finish)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Raises ViewPointRequest with "BlankView" before closing, so handlers run while the form is
    ''' still open.
    ''' </summary>
    Friend Sub FinishBlankView()
        raiseViewPointRequest("BlankView")
        WizardFormRef.Close()
    End Sub

    Friend Sub WizardStepBack()
        If currentWizardPage.OkToMovePrevious Then

            Select Case CurrentStep

                ' The first pages have no previous step, so Back does nothing here.
                Case PageEnum.Initialize, PageEnum.SelectTemplateHost, PageEnum.SelectTemplateRepo

                Case PageEnum.SelectColumns

                    ' Returns to the template page that matches the connection mode, as
                    ' WizardStepForward chose it.
                    If SequelConnection.SEQUELconnections.Mode = SEQUELconnections.enum_mode.host Then
                        LoadTemplatePage(modController.PageEnum.SelectTemplateHost)
                    Else
                        LoadTemplatePage(modController.PageEnum.SelectTemplateRepo)
                    End If


                Case PageEnum.Filters
                    LoadTemplatePage(modController.PageEnum.SelectColumns)

                Case PageEnum.OrderBy
                    LoadTemplatePage(modController.PageEnum.Filters)

                Case PageEnum.Finish
                    LoadTemplatePage(modController.PageEnum.OrderBy)

            End Select
        End If

    End Sub

    Private Sub clsTemplateWizard_cmdBackClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.cmdBackClick
        WizardStepBack()
    End Sub

    Private Sub clsTemplateWizard_cmdCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.cmdCancelClick
        ' Closing runs WizardClosing, which decides whether confirmation is needed.
        WizardFormRef.Close()
    End Sub

    Private Sub clsTemplateWizard_cmdFinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.cmdFinishClick
        WizardGotoFinish()
    End Sub

    Private Sub clsTemplateWizard_cmdHelpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.cmdHelpClick
        RaiseEvent ShowHelp(HelpContextId)
    End Sub

    Private Sub clsTemplateWizard_cmdNextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.cmdNextClick
        WizardStepForward()
    End Sub

    Private Sub clsTemplateWizard_WizardCancelled(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.WizardCancelled
    End Sub

    Private Sub clsTemplateWizard_WizardClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.WizardClosing

        ' The check is skipped on Finish and on both template pages. It applies on Initialize,
        ' SelectColumns, Filters, OrderBy and Start.
        If Not CurrentStep = modController.PageEnum.Finish And
            Not CurrentStep = modController.PageEnum.SelectTemplateHost And
            Not CurrentStep = modController.PageEnum.SelectTemplateRepo Then


            ' Rebuilds the SQL before the current page is asked for its OkToCancel message.
            buildSql()

            Dim msg As String = currentWizardPage.OkToCancel
            If msg.Length <> 0 Then
                ' No and Cancel both keep the wizard open; only Yes lets it close.
                If MessageBox.Show(WizardFormRef, msg, "Close the Template Wizard?", MessageBoxButtons.YesNoCancel) <> DialogResult.Yes Then
                    e.Cancel = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Gives the wizard's pages a Friend entry point for raising ViewPointRequest.
    ''' </summary>
    Friend Sub raiseViewPointRequest(ByVal func As String)
        RaiseEvent ViewPointRequest(func)

    End Sub


End Class
End Namespace
