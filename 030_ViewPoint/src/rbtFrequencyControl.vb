''' <summary>
''' One weekday of a Robot schedule in frmSchedule: a check box naming the day and a list of the
''' frequency codes the job runs with on that day. ItemIndex is the RobotSchedRun slot (0 = Monday).
''' </summary>
Public Class rbtFrequencyControl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents chkDay As New System.Windows.Forms.CheckBox
    Private WithEvents cboFrequency As New System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Codes in the order of the list: every week, week 1 to 5 of the month, last week.
    ''' </summary>
    Private ReadOnly codes() As String = {"Y", "1", "2", "3", "4", "5", "L"}
    Private mvarFrequencyCode As String = "Y"

    Public ItemIndex As Integer

    Public Sub New()
        chkDay.SetBounds(0, 3, 110, 21)
        cboFrequency.DropDownStyle = ComboBoxStyle.DropDownList
        cboFrequency.Items.AddRange(New Object() {"Every week", "First week of the month", "Second week of the month", "Third week of the month", "Fourth week of the month", "Fifth week of the month", "Last week of the month"})
        cboFrequency.SetBounds(115, 3, 240, 21)
        cboFrequency.Enabled = False
        Controls.Add(chkDay)
        Controls.Add(cboFrequency)
    End Sub

    Public Property DayOfWeek() As String
        Get
            Return chkDay.Text
        End Get
        Set(ByVal value As String)
            chkDay.Text = value
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return chkDay.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDay.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' A code that is not in the list (such as "N" for a day that does not run) is kept as it was
    ''' set, with nothing chosen in the list.
    ''' </summary>
    Public Property FrequencyCode() As String
        Get
            Return mvarFrequencyCode
        End Get
        Set(ByVal value As String)
            mvarFrequencyCode = value
            cboFrequency.SelectedIndex = Array.IndexOf(codes, value)
        End Set
    End Property

    Private Sub chkDay_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDay.CheckedChanged
        cboFrequency.Enabled = chkDay.Checked
        If chkDay.Checked AndAlso cboFrequency.SelectedIndex < 0 Then cboFrequency.SelectedIndex = 0
    End Sub

    Private Sub cboFrequency_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFrequency.SelectedIndexChanged
        If cboFrequency.SelectedIndex >= 0 Then mvarFrequencyCode = codes(cboFrequency.SelectedIndex)
    End Sub

End Class
