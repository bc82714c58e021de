' Serves as the last page of the template wizard, with fixed navigation: Next is off, while Back
' and Finish (labelled "Close") are on. Each command button and its matching label send the same
' action name ("Display", "Save", "Excel" or "Email") through wizCls.raiseViewPointRequest, and
' this page does no handling of its own. Test opens a tester window that shows the formatted SQL
' of wizCls.NewSequelObject. Cancelling asks for confirmation only when that object's RunUsingSQL
' is true.
Imports SEQUEL.WizardFramework

Namespace SEQUEL.TemplateWizard
Public Class ctl07_Finish
    Implements IWizardPage

    Public Event ButtonsEnabledChange() Implements IWizardPage.ButtonsEnabledChange

    Public Property NextButtonEnabled As Boolean Implements WizardFramework.IWizardPage.NextButtonEnabled
    Public Property BackButtonEnabled As Boolean Implements WizardFramework.IWizardPage.BackButtonEnabled
    Public Property FinishButtonEnabled As Boolean Implements WizardFramework.IWizardPage.FinishButtonEnabled
    Public Property FinishButtonText As String Implements WizardFramework.IWizardPage.FinishButtonText

    Dim TemplateView As SEQUEL.Data.SEQUELobject


    ''' <summary>
    ''' Disposes the control and always reports success, so the page instance cannot be shown again
    ''' after removal.
    ''' </summary>
    Public Function Remove() As Boolean Implements WizardFramework.IWizardPage.Remove
        Call Me.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Always False, because this is the final page and the wizard ends through Finish.
    ''' </summary>
    Public ReadOnly Property OkToMoveNext() As Boolean Implements WizardFramework.IWizardPage.OkToMoveNext
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property OkToMovePrevious() As Boolean Implements WizardFramework.IWizardPage.OkToMovePrevious
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property OkToFinish() As Boolean Implements WizardFramework.IWizardPage.OkToFinish
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns confirmation text instead of a Boolean: the prompt when RunUsingSQL is true,
    ''' otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property OkToCancel() As String Implements WizardFramework.IWizardPage.OkToCancel
        Get
            If wizCls.NewSequelObject.RunUsingSQL Then
                Return "Do you want to discard this Template without saving?"
            End If

            Return ""

        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        LoadUI()
    End Sub

    ''' <summary>
    ''' Sets the button properties without raising ButtonsEnabledChange, whereas checkButtons
    ''' applies the same Next/Finish state and does raise the event.
    ''' </summary>
    Private Sub LoadUI()
        Me.Dock = DockStyle.Fill
        Me.BackButtonEnabled = True
        Me.NextButtonEnabled = False
        Me.FinishButtonEnabled = True
        Me.FinishButtonText = "Close"
        Call ClearUI()
    End Sub

    Private Sub ClearUI()

    End Sub


    ''' <summary>
    ''' Raises ButtonsEnabledChange after setting the flags so that listeners read the updated
    ''' values.
    ''' </summary>
    Private Sub checkButtons()
        Me.NextButtonEnabled = False
        Me.FinishButtonEnabled = True
        RaiseEvent ButtonsEnabledChange()
    End Sub

    ''' <summary>
    ''' The label handlers below pass the same strings as these buttons, so clicking either one
    ''' triggers the same request.
    ''' </summary>
    Private Sub cmdDisplay_Click(sender As System.Object, e As System.EventArgs) Handles cmdDisplay.Click
        wizCls.raiseViewPointRequest("Display")
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        wizCls.raiseViewPointRequest("Save")
    End Sub

    Private Sub cmdExcel_Click(sender As System.Object, e As System.EventArgs) Handles cmdExcel.Click
        wizCls.raiseViewPointRequest("Excel")
    End Sub

    Private Sub cmdEmail_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmail.Click
        wizCls.raiseViewPointRequest("Email")
    End Sub

    Private Sub lblDisplay_Click(sender As System.Object, e As System.EventArgs) Handles lblDisplay.Click
        wizCls.raiseViewPointRequest("Display")
    End Sub

    Private Sub lblSave_Click(sender As System.Object, e As System.EventArgs) Handles lblSave.Click
        wizCls.raiseViewPointRequest("Save")
    End Sub

    Private Sub lblEmail_Click(sender As System.Object, e As System.EventArgs) Handles lblEmail.Click
        wizCls.raiseViewPointRequest("Email")
    End Sub

    Private Sub lblExcel_Click(sender As System.Object, e As System.EventArgs) Handles lblExcel.Click
        wizCls.raiseViewPointRequest("Excel")
    End Sub

    Private Sub cmdTest_Click(sender As System.Object, e As System.EventArgs) Handles cmdTest.Click
        Call ShowTest()
    End Sub

    Private Sub lblTest_Click(sender As System.Object, e As System.EventArgs) Handles lblTest.Click
        Call ShowTest()
    End Sub

    ''' <summary>
    ''' Creates a new non-modal frmTester on every call, so repeated clicks leave several tester
    ''' windows open.
    ''' </summary>
    Private Sub ShowTest()
        ' Test the SQL Statement
        Dim frmT_sql As New frmTester
        ' Passes Nothing as the sqlStmtFormatted argument and fills the form's text box with the
        ' result.
        frmT_sql.TextBox1.Text = wizCls.NewSequelObject.sqlStmtFormatted(Nothing)
        frmT_sql.Show()
    End Sub
End Class
End Namespace
