' A user control for entering a filter's test value in one of three ways: typed literal text, a
' variable name, or a column picked from a list. The value type combo selects the matching page of
' a tab control whose tab strip is hidden. Each input writes through the Value property, which
' raises ValueChanged only when the text really changes. Variable name and prompt edits are also
' stored in Field.Filter at index 0, so Field must be assigned before those boxes are edited while
' focus is inside the control.
Namespace SEQUEL.TemplateWizard
Public Class ctlFilterTestValuePanel

    Friend Property Field As view_field

    Private _Value As String = ""
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing as equal to "", so setting Nothing while _Value
            ' is "" raises no event.
            If _Value <> value Then
                _Value = value
                RaiseEvent ValueChanged(Me, _Value)
            End If
        End Set
    End Property

    Public Sub New()

        InitializeComponent()

        ' FlatButtons, a one-pixel item height and fixed sizing together collapse the tab headers,
        ' so pages can only be switched through cboValueType.
        tabFilterValueType.Appearance = TabAppearance.FlatButtons
        tabFilterValueType.ItemSize = New Size(0, 1)
        tabFilterValueType.SizeMode = TabSizeMode.Fixed

        ' Keeps the combo from being drawn behind the tab control.
        cboValueType.BringToFront()

    End Sub

    
    Private Sub txtLiteral_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtLiteral.KeyUp

        highlightKeyword()

    End Sub

    Private Sub txtLiteral_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtLiteral.MouseClick

        highlightKeyword()

    End Sub

    ''' <summary>
    ''' If the caret sits inside or at either edge of a placeholder token, the whole token is
    ''' selected so the next keystroke replaces it. For example, in "&lt;date&gt;" with the caret at
    ''' 3, the match has index 0 and length 6, and 0 ≤ 3 ≤ 6, so all six characters are selected.
    ''' </summary>
    Private Sub highlightKeyword()
        With txtLiteral
            ' A full-text selection would otherwise hide the caret position, so it is first
            ' collapsed to a caret at position 1.
            If .SelectionStart = 0 And .SelectionLength = .Text.Length Then
                .SelectionStart = 1
                .SelectionLength = 0
            End If

            Dim mcList As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(.Text, "<character>|<number>|<date>|<time>|<timestamp>")

            For Each mc As System.Text.RegularExpressions.Match In mcList
                If .SelectionStart >= mc.Index And .SelectionStart <= mc.Index + mc.Length Then
                    .SelectionStart = mc.Index
                    .SelectionLength = mc.Length
                    Exit Sub
                End If
            Next
        End With
    End Sub

    Private Sub cboValueType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboValueType.SelectedIndexChanged

        ' Combo indexes map one to one onto tab pages: 0 is literal, 1 is variable and 2 is
        ' column, as UpdateValue expects.
        tabFilterValueType.SelectedIndex = cboValueType.SelectedIndex

    End Sub


    Public Event ValueChanged(sender As Object, e As String)

    Private Sub txtLiteral_TextChanged(sender As Object, e As System.EventArgs) Handles txtLiteral.TextChanged

        Value = txtLiteral.Text

    End Sub

    Private Sub lstCol_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstCol.SelectedIndexChanged

        If lstCol.SelectedIndex > -1 Then
            Value = lstCol.SelectedItem.ToString
        End If

    End Sub

    Private Sub txtVarName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtVarName.TextChanged

        ' The write is skipped when no child of this control holds focus.
        If Me.ActiveControl IsNot Nothing Then
            Value = txtVarName.Text
            Field.Filter.VariableName(0) = txtVarName.Text
        End If

    End Sub

    ''' <summary>
    ''' Indexes other than 0, 1 and 2 leave Value unchanged. With no column selected, Value becomes
    ''' "".
    ''' </summary>
    Private Sub UpdateValue()

        Select Case cboValueType.SelectedIndex
            Case 0
                Value = txtLiteral.Text

            Case 1
                Value = txtVarName.Text
            Case 2
                If lstCol.SelectedIndex > -1 Then
                    Value = lstCol.SelectedItem.ToString
                Else
                    Value = ""
                End If

        End Select

    End Sub

    Private Sub tabFilterValueType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles tabFilterValueType.SelectedIndexChanged

        ' Value is recomputed only when focus is in one of the three inputs or the value type combo.
        If Me.ActiveControl IsNot Nothing Then
            If Me.ActiveControl Is txtLiteral Then

                UpdateValue()

                Exit Sub

            ElseIf Me.ActiveControl Is txtVarName Then

                UpdateValue()

                Exit Sub

            ElseIf Me.ActiveControl Is lstCol Then

                UpdateValue()

                Exit Sub

            ElseIf Me.ActiveControl Is cboValueType Then

                UpdateValue()

                Exit Sub

            End If
        End If

    End Sub

    Private Sub txtVarPrompt_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtVarPrompt.TextChanged

        If Me.ActiveControl IsNot Nothing Then
            ' The prompt goes only into the filter and never into Value, so editing it raises no
            ' ValueChanged.
            Field.Filter.VariablePrompt(0) = txtVarPrompt.Text

        End If

    End Sub


    Public Event CloseTestValueDropdown(sender As Object, e As String)
    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click

        ' The event carries the fixed string "close" rather than the current value.
        RaiseEvent CloseTestValueDropdown(Me, "close")

    End Sub
End Class
End Namespace
