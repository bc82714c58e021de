''' <summary>
''' Extends the date picker with a check box and an overlaid text box, so the field can hold text
''' instead of a date. Unchecking the box covers the date with the text box, which shows *ALL or the
''' current date text. Checking the box hides the text box again. Value reads and writes whichever
''' of the two is visible. The built-in Checked state and the check box are kept in step in both
''' directions.
''' </summary>
Public Class HSDateTimePicker : Inherits DateTimePicker
    Private mvarOMIT As Boolean = False
    Private mvarSPCVAL As Boolean = False

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox1.Visible = False
            Me.Checked = True
        Else
            ' Places the text box just right of the check box and leaves a strip at the right edge
            ' as wide as the control is tall. OMIT and SPCVAL are read only here, so changing them
            ' takes effect at the next uncheck.
            TextBox1.Left = CheckBox1.Left + CheckBox1.Width
            TextBox1.Width = Me.Width - TextBox1.Left - Me.Height
            TextBox1.Top = 2
            TextBox1.Visible = True
            If mvarSPCVAL = False Then TextBox1.Enabled = False
            If mvarOMIT = True Then
                TextBox1.Text = "*ALL"
            Else
                TextBox1.Text = Me.Text
            End If
            Me.Checked = False
        End If
    End Sub
    Private Sub UserControl1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
        ' Copies a change in the built-in check state to the check box only when the two differ.
        ' That change then drives CheckedChanged above.
        If Me.Checked <> CheckBox1.Checked Then
            CheckBox1.Checked = Me.Checked
        End If
    End Sub
    ''' <summary>
    ''' When the text box is hidden, the string is converted to and from the underlying Date, so a
    ''' value that is not a date fails on Set.
    ''' </summary>
    Public Property Value() As String
        Get
            If TextBox1.Visible Then
                Value = TextBox1.Text
            Else
                Value = MyBase.Value
            End If
        End Get
        Set(ByVal Value As String)
            If TextBox1.Visible Then
                TextBox1.Text = Value
            Else
                MyBase.Value = Value
            End If
        End Set
    End Property
    Public Shadows Property ShowCheckBox() As Boolean
        Get
            Return MyBase.ShowCheckBox
        End Get
        Set(ByVal Value As Boolean)
            MyBase.ShowCheckBox = Value
            ' Hiding the check box also hides the text box, so the text overlay cannot stay stuck
            ' over the picker.
            If Value = True Then
                CheckBox1.Visible = True
            Else
                CheckBox1.Visible = False
                TextBox1.Visible = False
            End If
        End Set
    End Property
    Public Property OMIT() As Boolean
        Get
            Return mvarOMIT
        End Get
        Set(ByVal Value As Boolean)
            mvarOMIT = Value
        End Set
    End Property
    Public Property SPCVAL() As Boolean
        Get
            Return mvarSPCVAL
        End Get
        Set(ByVal Value As Boolean)
            mvarSPCVAL = Value
        End Set
    End Property

    Sub New()
        'Fix problem of maxdate earlier than current date
        Dim pickerType As Object = GetType(DateTimePicker)
        ' The field is static, so the new picker passed to SetValue only satisfies the call. This
        ' must run before InitializeComponent sets any dates.
        Dim x As Object = pickerType.GetField("MaxDateTime", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If Not (x Is Nothing) Then
            x.SetValue(New DateTimePicker, DateTime.MaxValue)
        End If
        InitializeComponent()
    End Sub

End Class
