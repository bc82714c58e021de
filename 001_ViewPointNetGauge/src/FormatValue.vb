' Edits a value's display format: a list offers a main format, and either a decimals box or a
' custom mask box holds the details for it. A change of list selection raises
' MainValueFormatChanged and then SetupMainFormat, which shows the matching input and revalidates
' it. Text edits raise their own event and revalidate. A bad entry beeps and shows InvalidIcon
' with a tooltip. DefaultShowsDecimals and RemoveCurrency change how setup and validation behave,
' so they should be set before the user picks a format.
Imports System.Text.RegularExpressions

Partial Class FormatValue
    Public Sub New()
        Me.InitializeComponent()
        Me.MainFormatSpecificsLabel.Text = My.Resources.LabelDecimal
        Me.MainValueFormatLabel.Text = My.Resources.LabelFormat
        ' The limit equals the length of the auto-select keyword, so that keyword fits in the box;
        ' numbers are capped at the same length.
        Me.DecimalsTextBox.MaxLength = My.Resources.AutoSelectValue.Length
    End Sub

    Public Event MainValueFormatChanged As EventHandler
    Public Event DecimalsChanged As EventHandler
    Public Event CustomMaskChanged As EventHandler

    Private _defaultShowsDecimals As Boolean
    Public Property DefaultShowsDecimals As Boolean
        Get
            Return _defaultShowsDecimals
        End Get
        Set(ByVal value As Boolean)
            _defaultShowsDecimals = value
        End Set
    End Property
    Public Property MainFormatValue As String
        Get
            Return TryCast(Me.MainValueFormat.SelectedItem, String)
        End Get
        Set(ByVal value As String)
            Me.MainValueFormat.SelectedItem = value
        End Set
    End Property
    Public Property Decimals As String
        Get
            Return Me.DecimalsTextBox.Text
        End Get
        Set(ByVal value As String)
            Me.DecimalsTextBox.Text = value
        End Set
    End Property
    Public Property CustomMask As String
        Get
            Return Me.CustomMaskTextBox.Text
        End Get
        Set(ByVal value As String)
            Me.CustomMaskTextBox.Text = value
        End Set
    End Property

    Private _removeCurrency As Boolean
    Public Property RemoveCurrency As Boolean
        Get
            Return _removeCurrency
        End Get
        Set(ByVal value As Boolean)
            ' Work is done only on a real change. The current selection is read before the data
            ' source is swapped, and restored only if the new list still contains it; otherwise
            ' the list keeps whatever selection the rebinding leaves.
            If _removeCurrency <> value Then
                _removeCurrency = value
                Dim selectedItem As String = MainFormatValue
                If _removeCurrency Then
                    MainFormatBindingSource.DataSource = MainValueFormatListNoCurrency.GetObject
                Else
                    MainFormatBindingSource.DataSource = MainValueFormatList.GetObject
                End If
                If MainValueFormat.Items.Contains(selectedItem) Then
                    MainFormatValue = selectedItem
                End If
            End If
        End Set
    End Property

    Private _inSetup As Boolean
    ''' <summary>
    ''' _inSetup stops a nested call from running while a setup is already in progress.
    ''' </summary>
    Private Sub SetupMainFormat()
        If _inSetup Then Return

        _inSetup = True
        If MainValueFormat.SelectedItem IsNot Nothing Then
            Dim s As String = MainValueFormat.SelectedItem.ToString
            ' The item is matched against resource strings. An item that matches none of the three
            ' leaves the controls as they were.
            If s = My.Resources.MainFormatDefault Then
                SetupDefaultMainFormat()
            ElseIf s = My.Resources.MainFormatCurrency Then
                SetupCurrencyMainFormat()
            ElseIf s = My.Resources.MainFormatCustom Then
                SetupCustomMainFormat()
            End If
        End If

        _inSetup = False
    End Sub
    Private Sub SetupDefaultMainFormat()
        Me.MainFormatSpecificsLabel.Text = My.Resources.LabelDecimal
        Me.DecimalsTextBox.Show()
        ' When the default format has no decimals, the box stays visible but disabled, and any
        ' earlier error icon is cleared instead of revalidating.
        Me.DecimalsTextBox.Enabled = Me._defaultShowsDecimals
        If Me._defaultShowsDecimals Then
            ValidateDecimals()
        Else
            Me.InvalidIcon.Visible = False
        End If
        Me.CustomMaskTextBox.Hide()
    End Sub

    Private Sub SetupCurrencyMainFormat()
        Me.MainFormatSpecificsLabel.Text = My.Resources.LabelDecimal
        Me.DecimalsTextBox.Show()
        Me.DecimalsTextBox.Enabled = True
        ValidateDecimals()
        Me.CustomMaskTextBox.Hide()
    End Sub
    Private Sub SetupCustomMainFormat()
        ' In custom mode the decimals box is hidden, and the icon shows the mask's state rather
        ' than the decimals' state.
        Me.MainFormatSpecificsLabel.Text = My.Resources.LabelCustomMask & ":"
        Me.DecimalsTextBox.Hide()
        ValidateMask()
        Me.CustomMaskTextBox.Show()
    End Sub

    Private Sub MainValueFormat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainValueFormat.SelectedValueChanged
        ' Listeners are told of the change before the controls are rearranged for the new format.
        RaiseEvent MainValueFormatChanged(Me, New EventArgs)
        SetupMainFormat()
    End Sub

    Private Sub Decimals_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecimalsTextBox.TextChanged
        RaiseEvent DecimalsChanged(Me, New EventArgs)
        ValidateDecimals()
    End Sub
    Private Sub DecimalsTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DecimalsTextBox.Validating
        ValidateDecimals()
    End Sub
    Private Sub ValidateDecimals()
        Dim numberValue As String = DecimalsTextBox.Text
        ' Empty text is accepted. Otherwise the text is rejected if it is neither the auto-select
        ' keyword (case-insensitive) nor numeric, or if it contains a period. For example, "2.5"
        ' fails, while "3" and the keyword pass.
        If Not String.IsNullOrEmpty(numberValue) AndAlso ((Not numberValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) AndAlso Not IsNumeric(numberValue)) OrElse numberValue.IndexOf("."c) > -1) Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

            Me.InvalidIcon.Visible = True
            Me.InvalidIconToolTip.SetToolTip(Me.InvalidIcon, My.Resources.ToolTipDecimalsInvalid)
        Else
            ' A numeric value above 99 is flagged and cut to its first two characters, with the
            ' caret at the end. For example, "150" becomes "15". Setting Text fires TextChanged
            ' again, which raises DecimalsChanged and revalidates "15", and that clears the icon.
            If Not String.IsNullOrEmpty(numberValue) AndAlso Not numberValue.Equals(My.Resources.AutoSelectValue, StringComparison.InvariantCultureIgnoreCase) AndAlso IsNumeric(numberValue) AndAlso (CType(numberValue, Double) > 99) Then
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

                Me.InvalidIcon.Visible = True
                Me.InvalidIconToolTip.SetToolTip(Me.InvalidIcon, My.Resources.ToolTipDecimalsInvalid)
                If numberValue.Length > 2 Then
                    Me.DecimalsTextBox.Text = numberValue.Substring(0, 2)
                    Me.DecimalsTextBox.SelectionStart = 2
                End If
            Else
                Me.InvalidIcon.Visible = False
            End If
        End If
    End Sub

    Private Function ValidateMask() As Boolean
        Dim value As String = CustomMaskTextBox.Text
        ' With RemoveCurrency on, a mask may hold only digits, spaces, '#', '-', ',', ':' and '.'.
        ' For example, "#,##0.00" passes and "$#" fails. The pattern also matches an empty mask.
        If RemoveCurrency AndAlso Not Regex.Match(value, "^[0-9 \# \-,:\.]*$").Success Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
            Me.InvalidIcon.Visible = True
            Me.InvalidIconToolTip.SetToolTip(Me.InvalidIcon, My.Resources.ToolTipCustomMaskInvalid)
            Return False
        ElseIf Not String.IsNullOrEmpty(value) AndAlso Not MainValueFormatter.IsValidCustomMask(value) Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
            Me.InvalidIcon.Visible = True
            Me.InvalidIconToolTip.SetToolTip(Me.InvalidIcon, My.Resources.ToolTipCustomMaskInvalid)
            Return False
        Else
            Me.InvalidIcon.Visible = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' The mask is validated before the event is raised, so the icon is already up to date when
    ''' listeners run. The Boolean result is not used here.
    ''' </summary>
    Private Sub CustomMask_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomMaskTextBox.TextChanged
        ValidateMask()
        RaiseEvent CustomMaskChanged(Me, New EventArgs)
    End Sub
    Private Sub CustomMaskTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CustomMaskTextBox.Validating
        ValidateMask()
    End Sub
End Class
