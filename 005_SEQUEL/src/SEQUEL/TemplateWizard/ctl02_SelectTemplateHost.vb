' Wizard page that lists the entries of the shared templateList and, when the wizard asks to move
' forward, validates the chosen template and loads its base fields before allowing the step. The
' list box is filled in templateList order, so a list index doubles as an index into templateList
' throughout. A template's selected flag marks that its fields were already loaded, which lets a
' repeated Next pass straight through, and LoadUI uses it to restore the highlighted entry. Back
' and Finish stay disabled on this page.
Imports System.Drawing

Namespace SEQUEL.TemplateWizard
Public Class ctl02_SelectTemplateHost
    Implements WizardFramework.IWizardPage

    Public Event ButtonsEnabledChange() Implements WizardFramework.IWizardPage.ButtonsEnabledChange

    Public Property NextButtonEnabled As Boolean Implements WizardFramework.IWizardPage.NextButtonEnabled
    Public Property BackButtonEnabled As Boolean Implements WizardFramework.IWizardPage.BackButtonEnabled
    Public Property FinishButtonEnabled As Boolean Implements WizardFramework.IWizardPage.FinishButtonEnabled
    Public Property FinishButtonText As String Implements WizardFramework.IWizardPage.FinishButtonText

    Public Function Remove() As Boolean Implements WizardFramework.IWizardPage.Remove
        'called by framework when page is unloaded
        Call Me.Dispose()
        Return (True)
    End Function

    ''' <summary>
    ''' Queried by the wizard before advancing; False keeps the wizard on this page. A template
    ''' whose library is "NONE" hands control to FinishBlankView instead of advancing.
    ''' </summary>
    Public ReadOnly Property OkToMoveNext() As Boolean Implements WizardFramework.IWizardPage.OkToMoveNext
        Get
            Dim t As struct_template

            If lstTemplates.SelectedIndex = -1 Then
                Return (False)
            End If

            If templateList(lstTemplates.SelectedIndex).UserspaceLibrary = "NONE" Then
                wizCls.FinishBlankView()
                'this is requested to get everything completed
                Return False
            End If

            ' If the highlighted template was loaded on an earlier pass, the loop returns True on
            ' its first iteration without reloading anything; otherwise it assigns False to each
            ' loop item's selected before the load below.
            For Each t In templateList
                If templateList(lstTemplates.SelectedIndex).selected Then
                    Return (True)
                Else
                    t.selected = False
                End If
            Next

            'load base fields
            Cursor.Current = Cursors.WaitCursor
            If Not validateSelectedTemplate(templateList(lstTemplates.SelectedIndex).UserspaceLibrary, templateList(lstTemplates.SelectedIndex).UserspaceName, "", "") Then
                Cursor.Current = Cursors.Default
                Return (False)
            End If
            If Not loadBaseFields() Then
                Cursor.Current = Cursors.Default
                Return (False)
            Else
                ' The template is marked only after validation and loading both succeed, so a
                ' failed load is tried again on the next Next click.
                templateList(lstTemplates.SelectedIndex).selected = True
            End If

            Cursor.Current = Cursors.Default

            Return (True)


        End Get
    End Property

    ''' <summary>
    ''' Going back is never permitted from this page, matching BackButtonEnabled = False set in
    ''' LoadUI.
    ''' </summary>
    Public ReadOnly Property OkToMovePrevious() As Boolean Implements WizardFramework.IWizardPage.OkToMovePrevious
        Get
            Return (False)
        End Get
    End Property

    Public ReadOnly Property OkToFinish() As Boolean Implements WizardFramework.IWizardPage.OkToFinish
        Get
            Return (False)
        End Get
    End Property

    Public ReadOnly Property OkToCancel() As String Implements WizardFramework.IWizardPage.OkToCancel
        Get
            Return ("")
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call LoadUI()

    End Sub

    ''' <summary>
    ''' Sets the initial button states and rebuilds the list from templateList.
    ''' </summary>
    Private Sub LoadUI()
        Me.Dock = DockStyle.Fill

        Me.NextButtonEnabled = True
        Me.BackButtonEnabled = False
        Me.FinishButtonEnabled = False
        Me.FinishButtonText = "Finish"

        ClearUI()

        Dim t As struct_template

        ' Items are added in templateList order, so the index returned by Add equals the
        ' template's position; if several templates are flagged selected, the last one keeps the
        ' highlight.
        For Each t In templateList
            Dim idx As Integer = -1
            idx = lstTemplates.Items.Add(t.description & " (" & t.UserspaceName & ")")
            If t.selected Then
                lstTemplates.SelectedIndex = idx
            End If
        Next

        ' With no flagged template the first entry is preselected so Next works at once; an empty
        ' templateList leaves SelectedIndex at -1, and OkToMoveNext then returns False.
        If templateList.Count > 0 AndAlso lstTemplates.SelectedIndex < 0 Then lstTemplates.SelectedIndex = 0

    End Sub

    Private Sub ClearUI()
        lstTemplates.Items.Clear()
    End Sub

    ''' <summary>
    ''' IndexFromPoint returns NoMatches for clicks on empty space below the items; those are
    ''' ignored, so only a real item triggers a step forward.
    ''' </summary>
    Private Sub lstTemplates_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTemplates.MouseDoubleClick
        Dim MyPoint As Point = e.Location
        Dim Index As Integer = lstTemplates.IndexFromPoint(MyPoint)
        If Index <> ListBox.NoMatches Then
            'user double-clicked something, treat it as if it's the same as the select button
            wizCls.WizardStepForward()
        End If

    End Sub

    ''' <summary>
    ''' Losing the selection does not disable Next, because OkToMoveNext rejects index -1 itself.
    ''' The event tells the framework to re-read the button properties.
    ''' </summary>
    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged

        If lstTemplates.SelectedIndex <> -1 Then
            Me.NextButtonEnabled = True
            RaiseEvent ButtonsEnabledChange()
        End If
    End Sub
End Class
End Namespace
