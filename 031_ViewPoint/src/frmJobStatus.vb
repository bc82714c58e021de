' Shows live status for one remote job chosen from ConnectionList. showJobStatus stores the index,
' fills the fixed labels and shows the form. Activation enables tmrConnect, and each tick stops
' the timer and runs getJobStatus. getJobStatus queries job data through modStatus, refreshes the
' labels and re-enables the timer, so refreshes repeat while the form stays open. The End Job
' button asks whether to keep the job log and passes that choice to modStatus.EndVPJob.
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmJobStatus
    Inherits System.Windows.Forms.Form
    Public JobConnectTime As Date
    ''' <summary>
    ''' Index into ConnectionList, set by showJobStatus before the form becomes visible and read by
    ''' every refresh.
    ''' </summary>
    Public curJob As Short
    ''' <summary>
    ''' Makes only the first query pass True as the third argument to GetJobInfoData; later ones
    ''' pass False.
    ''' </summary>
    Private getJobInfoOnce As Boolean

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdEndJob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEndJob.Click

        ' Yes ends the job and keeps its log, No ends it without the log, and Cancel leaves the
        ' job and form untouched.
        Select Case MsgBox("You are about to end job QZRCSRVS/QUSER/" + ConnectionList(curJob).job + " on " + ConnectionList(curJob).system + "." + ControlChars.CrLf + ControlChars.CrLf + "Would you like to keep a copy of the job log after the job is ended?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "End ViewPoint Job")
            Case MsgBoxResult.Cancel
                Exit Sub 'do nothing, cancel
            Case MsgBoxResult.Yes
                Call modStatus.EndVPJob(curJob, True)
                Me.Close()
            Case MsgBoxResult.No
                Call modStatus.EndVPJob(curJob, False)
                Me.Close()
        End Select

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmJobStatus_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        tmrConnect.Enabled = True
    End Sub

    Private Sub tmrConnect_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrConnect.Tick

        ' Stopping the timer before the query means no further tick arrives while it runs;
        ' getJobStatus turns the timer back on when it finishes.
        tmrConnect.Enabled = False
        tmrConnect.Stop()

        getJobStatus()

    End Sub

    Private Sub getJobStatus()

        ' Any runtime error below is skipped and execution continues with the next statement.
        On Error Resume Next

        Dim rslt As Boolean
        ' The 26-character filter has fixed fields: job name in columns 1-10, user in 11-20, job
        ' number in 21-26. The fixed-length string pads with spaces, and Mid writes at most the
        ' given width, so a longer job number is cut to 6 characters.
        Dim filter As New VB6.FixedLengthString(26)
        filter.Value = "QZRCSRVS"
        Mid(filter.Value, 11, 10) = "QUSER" ' user profile
        Mid(filter.Value, 21, 6) = ConnectionList(curJob).job 'job number

        If getJobInfoOnce = False Then
            getJobInfoOnce = True 'get this info once, and only once.. since job info is static
            rslt = modStatus.GetJobInfoData((filter.Value), True, True)
        Else
            rslt = modStatus.GetJobInfoData((filter.Value), True, False)
        End If

        ' A failed query is reported as a terminated job, and the form closes without restarting
        ' the timer.
        If rslt = False Then
            MsgBox("The ViewPoint job has been terminated. No information is available.", MsgBoxStyle.Critical, "Show ViewPoint Job Information")
            Me.Close()
            Exit Sub
        End If

        _lblStatus_4.Text = translateStatus(sJobInfo.ActiveSts)
        _lblStatus_5.Text = modStatus.fmtMilliseconds(sJobInfo.ProcTime)
        _lblStatus_6.Text = sJobInfo.AuxIO

        ' The percentages arrive in tenths, so a raw 125 becomes 12.5 and shows as "12.5%".
        _lblStatus_8.Text = VB6.Format(sJobElapse.ProcUnitPcnt * 0.1, "0#.0") & "%" 'quotient
        _lblStatus_9.Text = VB6.Format(sJobElapse.ProcDbasePcnt * 0.1, "0#.0") & "%" 'quotient
        ' Whole seconds from the connection time to now, formatted by fmtSeconds.
        _lblStatus_10.Text = modStatus.fmtSeconds(DateDiff(DateInterval.Second, CDate(ConnectionList(curJob).connectionTime), Now))

        'now get rest of the stats
        Call GetJobInfoData(filter.Value, True, True)

        tmrConnect.Enabled = True

    End Sub

    ''' <summary>
    ''' Compares in upper case, so "run" also maps to "Running"; codes other than these four come
    ''' back unchanged.
    ''' </summary>
    Private Function translateStatus(ByRef stat As String) As String

        Select Case UCase(stat)
            Case "RUN"
                translateStatus = "Running"
            Case "TIMW"
                translateStatus = "Waiting (idle)"
            Case "TIMA"
                translateStatus = "Waiting (active)"
            Case "LCKW"
                translateStatus = "Lock Wait"
            Case Else
                translateStatus = stat
        End Select

    End Function

    ''' <summary>
    ''' Adds a label for the function type in front of the function name: "*" adds nothing, and an
    ''' unlisted type code is used as its own prefix.
    ''' </summary>
    Private Function formatJobStatus() As String

        Select Case sJobInfo.FuncType
            Case "C"
                formatJobStatus = "CMD - "
            Case "D"
                formatJobStatus = "DLYJOB - "
            Case "I"
                formatJobStatus = "INDEX - "
            Case "P"
                formatJobStatus = "PGM - "
            Case "R"
                formatJobStatus = "PROC - "
            Case "*"
                formatJobStatus = ""
            Case Else
                formatJobStatus = sJobInfo.FuncType
        End Select

        formatJobStatus = formatJobStatus & sJobInfo.FuncName

    End Function

    Public Sub showJobStatus(ByRef jobIndex As Short)

        curJob = jobIndex

        _lblStatus_0.Text = ConnectionList(curJob).system
        _lblStatus_1.Text = ConnectionList(curJob).user
        _lblStatus_2.Text = ConnectionList(curJob).job
        Me.Visible = True

    End Sub

    Private Sub frmJobStatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub frmJobStatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
