' Serves as the wizard's opening page and implements IWizardPage so the wizard can read its button
' state and ask whether navigation is allowed. The constructor builds the designer controls, and
' LoadUI then starts with Back, Next and Finish all disabled. OkToMoveNext decides whether the
' wizard may go forward by reading the connection mode through wizCls. In host mode it also checks
' the size of templateList. Moving back and finishing are never allowed from this page.
Namespace SEQUEL.TemplateWizard
Friend Class ctl01_Initialize
    Implements WizardFramework.IWizardPage

#Region "Properties"
    Public Event ButtonsEnabledChange() Implements WizardFramework.IWizardPage.ButtonsEnabledChange
    Public Property NextButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.NextButtonEnabled
    Public Property BackButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.BackButtonEnabled
    Public Property FinishButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.FinishButtonEnabled
    Public Property FinishButtonText() As String Implements WizardFramework.IWizardPage.FinishButtonText

    ''' <summary>
    ''' Disposes the control, so this instance can't be used after the wizard removes it; it always
    ''' reports success.
    ''' </summary>
    Public Function Remove() As Boolean Implements WizardFramework.IWizardPage.Remove
        Me.Dispose()
        Return True
    End Function

    ReadOnly Property OkToMoveNext() As Boolean Implements WizardFramework.IWizardPage.OkToMoveNext
        Get
            ' In host mode the page moves on only once templateList holds entries. In repository
            ' mode it always moves on.
            If wizCls.SequelConnection.SEQUELconnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.host Then
                If templateList.Count > 0 Then
                    Return True
                Else
                    ' Nothing converted to Boolean is False, so an empty templateList in host mode
                    ' keeps the wizard on this page.
                    Return Nothing
                End If

            Else
                Return True
            End If


        End Get
    End Property

    ReadOnly Property OkToMovePrevious() As Boolean Implements WizardFramework.IWizardPage.OkToMovePrevious
        Get
            ' Nothing comes before this page, so moving back is refused unconditionally.
            Return False
        End Get
    End Property

    ReadOnly Property OkToFinish() As Boolean Implements WizardFramework.IWizardPage.OkToFinish
        Get
            Return False
        End Get
    End Property

    ReadOnly Property OkToCancel() As String Implements WizardFramework.IWizardPage.OkToCancel
        Get
            Return ""
        End Get
    End Property
#End Region

#Region "Form"
    Public Sub New()

        InitializeComponent()
        LoadUI()

    End Sub
#End Region

#Region "UI Methods"

    Private Sub LoadUI()

        ' All three buttons start disabled; only OkToMoveNext governs moving forward from here.
        Me.BackButtonEnabled = False
        Me.NextButtonEnabled = False
        Me.FinishButtonEnabled = False
        Me.FinishButtonText = "Finish"

    End Sub

#End Region

End Class
End Namespace
