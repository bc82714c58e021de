' Drop-down editor for a single filter test value, hosting pnlFilter1 and relaying its edits back
' to the owning ctlFilterTestValue passed to the constructor. Field must be assigned before Value,
' because setting Value immediately reads Field.Filter to configure the panel. ParseSingleValue
' classifies the incoming text as a column reference, a variable or a literal and stores the
' matching part in class fields, which SetUpControlForType then copies into the panel. Panel
' events either push a new value to the owner or close the drop-down on the owner's UI thread.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.ComboBox

Namespace SEQUEL.TemplateWizard
Public Class ctlFilterTestValueDropdown

    Private mvarField As view_field
    ''' <summary>
    ''' Setting Field also hands it to pnlFilter1, so the panel works on the same filter field.
    ''' </summary>
    Friend Property Field() As view_field
        Get
            Return mvarField
        End Get
        Set(ByVal value As view_field)
            mvarField = value
            pnlFilter1.Field = value
        End Set
    End Property

    Private mvarValue As String = ""
    ''' <summary>
    ''' Assigning Value re-runs classification and refreshes the panel; reading it returns the last
    ''' assigned text, not edits made in the panel, which reach the owner through ValueChanged
    ''' instead.
    ''' </summary>
    Public Property Value() As String
        Get
            Return (mvarValue)
        End Get
        Set(ByVal value As String)
            mvarValue = value
            Call Me.SetUpControlForType() 'transfers mvarValue over to picklist
        End Set
    End Property

    ''' <summary>
    ''' Scratch values written by ParseSingleValue as a side effect and read back right after by
    ''' SetUpControlForType.
    ''' </summary>
    Dim LitVal As String = ""
    Dim VarName As String = ""
    Dim VarPrompt As String = ""
    Dim ColName As String = ""
    Dim LitVal2 As String = ""
    Dim VarName2 As String = ""
    Dim VarPrompt2 As String = ""
    Dim ColName2 As String = ""

    Public Sub New(ByRef control As ctlFilterTestValue)
        _ctlFilterTestValue = control
        ' This call is required by the designer.
        InitializeComponent()

        ' Column choices come from the display names in baseViewFieldsList, the same list
        ' ParseSingleValue matches against.
        For Each field As view_field In baseViewFieldsList
            pnlFilter1.lstCol.Items.Add(field.FieldDisplayName)
        Next

    End Sub

    Private Sub SetUpControlForType()

        ' Between and In conditions skip the single-value parsing below; for In the value-type
        ' choice is also locked.
        Dim cond As String = Field.Filter.Condition

        Select Case cond
            Case "Not Between", "Between"
                'this condition can not be dealt with here right now or with the underlying tablixmember code.
            Case "Not In", "In"
                'this condition can not be dealt with here right now or with the underlying tablixmember code.
                pnlFilter1.cboValueType.Enabled = False

            Case Else
                'prime the prompt textbox
                pnlFilter1.txtVarName.Text = Field.Filter.VariableName(0)
                pnlFilter1.txtVarPrompt.Text = Field.Filter.VariablePrompt(0)

                Select Case Me.ParseSingleValue(mvarValue)
                    Case view_field.enum_valueType.Literal
                        pnlFilter1.cboValueType.Text = "Literal Value"
                        pnlFilter1.TxtLiteral.Text = LitVal
                    Case view_field.enum_valueType.Variable
                        pnlFilter1.cboValueType.Text = "Variable"
                        pnlFilter1.txtVarName.Text = VarName
                        pnlFilter1.txtVarPrompt.Text = VarPrompt
                    Case view_field.enum_valueType.Column
                        pnlFilter1.cboValueType.Text = "Column"
                        pnlFilter1.lstCol.Text = ColName
                    Case Else
                        'do nothing
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Tests val in a fixed order, column first, then variable, with literal as the fallback, so
    ''' text matching a field name is always treated as a column.
    ''' </summary>
    Private Function ParseSingleValue(ByVal val As String) As view_field.enum_valueType

        Dim regexPattern As String = ""

        ' Builds one alternation of every field's FieldName and FieldDisplayName, escaped so that
        ' characters such as dots match literally; e.g. fields (CUSNO, Customer) and (ORDNO,
        ' Order) give CUSNO|Customer|ORDNO|Order, so "customer" matches case-insensitively. With
        ' no fields the pattern becomes ^()$, which matches only an empty value.
        For Each field As view_field In baseViewFieldsList
            If regexPattern.Length > 0 Then regexPattern = regexPattern & "|"
            regexPattern = regexPattern & Regex.Escape(field.FieldName) & "|" & Regex.Escape(field.FieldDisplayName)
        Next

        ' A variable is & followed by a letter or $, @, # and up to nine more letters, digits, $,
        ' @, #, dots or underscores: &CUST1 qualifies, while &1ABC (digit first) or a name of
        ' eleven characters after the & falls through to literal.
        If Regex.Match(val, "^(" & regexPattern & ")$", RegexOptions.IgnoreCase).Success Then
            'test if it is a column (fieldname or displayname)
            ColName = val
            Return view_field.enum_valueType.Column
        ElseIf Regex.Match(val, "^&[A-Z\$\@#][A-Z0-9\$\@#\._]{0,9}$", RegexOptions.IgnoreCase).Success Then
            'variable
            VarName = val
            ' The prompt comes from the filter's first variable, not from val.
            VarPrompt = Field.Filter.VariablePrompt(0)
            Return view_field.enum_valueType.Variable
        Else
            'assume it is a literal
            LitVal = val
            ' Anything else, including an empty string when fields exist, is kept verbatim as a
            ' literal.
            Return view_field.enum_valueType.Literal
        End If

    End Function

    Private Sub pnlFilter1_CloseTestValueDropdown(ByVal sender As Object, ByVal e As String) Handles pnlFilter1.CloseTestValueDropdown

        ' BeginInvoke queues CloseDropDown on the owner's message loop, so the close runs after
        ' this handler returns; the tool drop is hidden and the popup reference cleared at once.
        If _ctlFilterTestValue IsNot Nothing Then
            _ctlFilterTestValue.BeginInvoke(New ctlFilterTestValue.DelCloseDropDown(AddressOf _ctlFilterTestValue.CloseDropDown), _ctlFilterTestValue.cboFilterValue)
            _ctlFilterTestValue.toolDrop.Visible = False
            _ctlFilterTestValue.TestValuePopup = Nothing
        End If

    End Sub

    Private Sub pnlFilter1_ValueChanged(ByVal sender As Object, ByVal e As String) Handles pnlFilter1.ValueChanged
        ' Each panel edit is pushed straight to the owner's Value, with no check on the text here.
        If _ctlFilterTestValue IsNot Nothing Then
            _ctlFilterTestValue.Value = e
        End If

    End Sub

    Private Sub ctlFilterTestValueDropdown_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
    End Sub
End Class
End Namespace
