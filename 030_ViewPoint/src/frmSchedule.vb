' Edits the schedule settings of the SEQUELobject held in tmpViewObject, with one tab for the host
' scheduler and one for Robot/Schedule. On load, the object's frequency, week, day, retain,
' recovery, date and time values are copied into the first tab's controls. This step is skipped
' when SchedDate is "*ROBOT"; InitSchedule fills the second tab's name, description, run codes and
' times. The check and radio handlers keep the choices consistent through EnableSelections, which
' ends by calling EnableRelDay. OK checks the active tab and writes only that tab's values back.
' Cancel writes nothing except turning a "*ROBOT" date into "*CURRENT". LoadControlArrays must run
' before any handler fires, because the handlers index the arrays it fills.
Option Strict Off
Option Explicit On
Imports System.ComponentModel

Friend Class frmSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every tab and handler: the load handler reads its schedule fields, and OK writes
    ''' either the first tab's fields or the Robot fields back to it. The caller must set it before
    ''' the form loads, since the load handler reads it immediately.
    ''' </summary>
    Public tmpViewObject As SEQUEL.Data.SEQUELobject

    ''' <summary>
    ''' Control arrays filled by LoadControlArrays. Each slot index equals the trailing digit of the
    ''' control's name, which is how GetControlArrayIndex maps an event sender back to its slot.
    ''' </summary>
    Private chkDay(7) As CheckBox
    Private chkMonthDay(2) As CheckBox
    Private chkRelDay(6) As CheckBox
    Private optFrequency(3) As RadioButton

    ''' <summary>
    ''' Builds the arrays and attaches the shared handlers. Weekday slots 0-6, month-day slots 0-1,
    ''' week slots 0-5 and frequency slots 0-2 are filled. Handlers are added only for the weekday,
    ''' month-day and frequency controls, so changing a week box fires nothing here.
    ''' </summary>
    Private Sub LoadControlArrays()
        chkDay(0) = _chkDay_0
        chkDay(1) = _chkDay_1
        chkDay(2) = _chkDay_2
        chkDay(3) = _chkDay_3
        chkDay(4) = _chkDay_4
        chkDay(5) = _chkDay_5
        chkDay(6) = _chkDay_6
        chkMonthDay(0) = _chkMonthDay_0
        chkMonthDay(1) = _chkMonthDay_1
        Dim i As Short
        ' Attached after the arrays exist, so any check state set later (including in the load
        ' handler) runs chkDay_CheckStateChanged.
        For i = 0 To 6
            AddHandler chkDay(i).CheckStateChanged, AddressOf chkDay_CheckStateChanged
        Next i
        For i = 0 To 1
            AddHandler chkMonthDay(i).CheckStateChanged, AddressOf chkMonthDay_CheckStateChanged
        Next i
        chkRelDay(0) = _chkRelDay_0
        chkRelDay(1) = _chkRelDay_1
        chkRelDay(2) = _chkRelDay_2
        chkRelDay(3) = _chkRelDay_3
        chkRelDay(4) = _chkRelDay_4
        chkRelDay(5) = _chkRelDay_5
        optFrequency(0) = _optFrequency_0
        optFrequency(1) = _optFrequency_1
        optFrequency(2) = _optFrequency_2
        For i = 0 To 2
            AddHandler optFrequency(i).CheckedChanged, AddressOf optFrequency_CheckedChanged
        Next i
    End Sub

    ''' <summary>
    ''' Takes the digits after the last underscore of the control's name, e.g. "_chkDay_3" gives
    ''' "3". Option Strict Off lets that string convert implicitly to Short 3. A name without
    ''' trailing digits yields an empty capture, which cannot convert to a number.
    ''' </summary>
    Private Function GetControlArrayIndex(ByVal control As Control) As Short
        GetControlArrayIndex = System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value
    End Function

    ''' <summary>
    ''' Despite its name, the local flag ends up True when the week boxes should be enabled. That
    ''' happens only when monthly is chosen and at least one weekday is checked; in every other case
    ''' all six are disabled.
    ''' </summary>
    Private Sub EnableRelDay()

        Dim disable As Boolean
        If _optFrequency_2.Checked Then
            If _chkDay_0.CheckState = CheckState.Checked Then disable = True
            If _chkDay_1.CheckState = CheckState.Checked Then disable = True
            If _chkDay_2.CheckState = CheckState.Checked Then disable = True
            If _chkDay_3.CheckState = CheckState.Checked Then disable = True
            If _chkDay_4.CheckState = CheckState.Checked Then disable = True
            If _chkDay_5.CheckState = CheckState.Checked Then disable = True
            If _chkDay_6.CheckState = CheckState.Checked Then disable = True
        End If

        _chkRelDay_0.Enabled = disable
        _chkRelDay_1.Enabled = disable
        _chkRelDay_2.Enabled = disable
        _chkRelDay_3.Enabled = disable
        _chkRelDay_4.Enabled = disable
        _chkRelDay_5.Enabled = disable

        'force choice of week of month if enabled
        If disable Then
            disable = False
            If _chkRelDay_0.CheckState = CheckState.Checked Then disable = True
            If _chkRelDay_1.CheckState = CheckState.Checked Then disable = True
            If _chkRelDay_2.CheckState = CheckState.Checked Then disable = True
            If _chkRelDay_3.CheckState = CheckState.Checked Then disable = True
            If _chkRelDay_4.CheckState = CheckState.Checked Then disable = True
            If _chkRelDay_5.CheckState = CheckState.Checked Then disable = True

            If Not disable Then _chkRelDay_0.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Keeps weekdays and month-day (begin or end of month) choices mutually exclusive. Each block
    ''' runs only while its own group is enabled, so a group that the other group has disabled is
    ''' not re-evaluated here. Example: with a month-day box checked, the weekdays are disabled and
    ''' the first block is skipped, leaving the month-day boxes enabled so the user can uncheck
    ''' them.
    ''' </summary>
    Private Sub EnableSelections()

        ' Month-day boxes are disabled when any weekday is checked or when weekly is chosen.
        ' Weekly scheduling therefore never carries a begin- or end-of-month choice.
        If _chkDay_0.Enabled Then
            Dim disableMonthDay As Boolean = False
            If _chkDay_0.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_1.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_2.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_3.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_4.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_5.CheckState = CheckState.Checked Then disableMonthDay = True
            If _chkDay_6.CheckState = CheckState.Checked Then disableMonthDay = True
            If _optFrequency_1.Checked Then disableMonthDay = True
            _chkMonthDay_0.Enabled = Not disableMonthDay
            _chkMonthDay_1.Enabled = _chkMonthDay_0.Enabled
        End If

        ' Weekdays are disabled while either month-day box is checked.
        If _chkMonthDay_0.Enabled Then
            Dim disableDay As Boolean = _chkMonthDay_0.CheckState = CheckState.Checked Or _chkMonthDay_1.CheckState = CheckState.Checked
            _chkDay_0.Enabled = Not disableDay
            _chkDay_1.Enabled = Not disableDay
            _chkDay_2.Enabled = Not disableDay
            _chkDay_3.Enabled = Not disableDay
            _chkDay_4.Enabled = Not disableDay
            _chkDay_5.Enabled = Not disableDay
            _chkDay_6.Enabled = Not disableDay
        End If

        ' A specific start date applies only when no month-day is chosen and the month-day group
        ' is enabled. In every other case the date picker is off and OK stores "*NONE".
        DTPickDate1.Enabled = _chkMonthDay_0.Enabled And _chkMonthDay_0.CheckState = CheckState.Unchecked And _chkMonthDay_1.CheckState = CheckState.Unchecked

        ' Runs last, because it reads the weekday states this method has just settled.
        EnableRelDay()
    End Sub


    ''' <summary>
    ''' Fills the Robot/Schedule tab from tmpViewObject. A missing schedule name or description
    ''' falls back to the object's own name and text. Seven run codes map to seven frequency
    ''' controls, where "N" or Nothing means unchecked. Eight stored times map to eight time
    ''' pickers.
    ''' </summary>
    Public Sub InitSchedule()
        With tmpViewObject
            'display the scheduled name if it exists - otherwise show the name of the object
            If (Not .RobotSchedName Is Nothing) AndAlso .RobotSchedName.Length > 0 Then
                txtRbtName.Text = .RobotSchedName
            Else
                txtRbtName.Text = .ObjectName
            End If
            If (Not .RobotSchedDesc Is Nothing) AndAlso .RobotSchedDesc.Length > 0 Then
                ' Pads with 25 spaces, takes the left 25 and trims. A 12-character text comes back
                ' unchanged, while a 30-character text is cut to its first 25 characters. This
                ' matches the 25-character count shown by txtRbtDesc_TextChanged.
                txtRbtDesc.Text = Trim(Strings.Left(.RobotSchedDesc & Space(25), 25))
            Else
                txtRbtDesc.Text = Trim(Strings.Left(.ObjectText & Space(25), 25))
            End If

            If (Not .RobotSchedRun(0) Is Nothing) AndAlso .RobotSchedRun(0) <> "N" Then
                RbtFrequencyControl1.Checked = True
                RbtFrequencyControl1.FrequencyCode = .RobotSchedRun(0)
            Else
                RbtFrequencyControl1.Checked = False
                RbtFrequencyControl1.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(1) Is Nothing) AndAlso .RobotSchedRun(1) <> "N" Then
                RbtFrequencyControl2.Checked = True
                RbtFrequencyControl2.FrequencyCode = .RobotSchedRun(1)
            Else
                RbtFrequencyControl2.Checked = False
                RbtFrequencyControl2.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(2) Is Nothing) AndAlso .RobotSchedRun(2) <> "N" Then
                RbtFrequencyControl3.Checked = True
                RbtFrequencyControl3.FrequencyCode = .RobotSchedRun(2)
            Else
                RbtFrequencyControl3.Checked = False
                RbtFrequencyControl3.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(3) Is Nothing) AndAlso .RobotSchedRun(3) <> "N" Then
                RbtFrequencyControl4.Checked = True
                RbtFrequencyControl4.FrequencyCode = .RobotSchedRun(3)
            Else
                RbtFrequencyControl4.Checked = False
                RbtFrequencyControl4.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(4) Is Nothing) AndAlso .RobotSchedRun(4) <> "N" Then
                RbtFrequencyControl5.Checked = True
                RbtFrequencyControl5.FrequencyCode = .RobotSchedRun(4)
            Else
                RbtFrequencyControl5.Checked = False
                RbtFrequencyControl5.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(5) Is Nothing) AndAlso .RobotSchedRun(5) <> "N" Then
                RbtFrequencyControl6.Checked = True
                RbtFrequencyControl6.FrequencyCode = .RobotSchedRun(5)
            Else
                RbtFrequencyControl6.Checked = False
                RbtFrequencyControl6.FrequencyCode = "N"
            End If
            If (Not .RobotSchedRun(6) Is Nothing) AndAlso .RobotSchedRun(6) <> "N" Then
                RbtFrequencyControl7.Checked = True
                RbtFrequencyControl7.FrequencyCode = .RobotSchedRun(6)
            Else
                RbtFrequencyControl7.Checked = False
                RbtFrequencyControl7.FrequencyCode = "N"
            End If

            'Populating the selected time values for each day the user selects
            If (Not .RobotSchedTime(0) Is Nothing) AndAlso .RobotSchedTime(0) <> "0000" Then
                ' Times are stored as four "HHmm" digits: "0930" becomes "09" and "30", and is
                ' placed on today's date as 09:30. Only the time part of the picker matters. The
                ' date text round-trips through the current culture's format via CStr and CDate.
                dtpRbtTime0.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(0), 2) & ":" & Strings.Right(.RobotSchedTime(0), 2))
            Else
                dtpRbtTime0.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(1) Is Nothing) AndAlso .RobotSchedTime(1) <> "0000" Then
                dtpRbtTime1.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(1), 2) & ":" & Strings.Right(.RobotSchedTime(1), 2))
            Else
                dtpRbtTime1.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(2) Is Nothing) AndAlso .RobotSchedTime(2) <> "0000" Then
                dtpRbtTime2.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(2), 2) & ":" & Strings.Right(.RobotSchedTime(2), 2))
            Else
                dtpRbtTime2.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(3) Is Nothing) AndAlso .RobotSchedTime(3) <> "0000" Then
                dtpRbtTime3.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(3), 2) & ":" & Strings.Right(.RobotSchedTime(3), 2))
            Else
                dtpRbtTime3.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(4) Is Nothing) AndAlso .RobotSchedTime(4) <> "0000" Then
                dtpRbtTime4.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(4), 2) & ":" & Strings.Right(.RobotSchedTime(4), 2))
            Else
                dtpRbtTime4.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(5) Is Nothing) AndAlso .RobotSchedTime(5) <> "0000" Then
                dtpRbtTime5.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(5), 2) & ":" & Strings.Right(.RobotSchedTime(5), 2))
            Else
                dtpRbtTime5.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(6) Is Nothing) AndAlso .RobotSchedTime(6) <> "0000" Then
                dtpRbtTime6.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(6), 2) & ":" & Strings.Right(.RobotSchedTime(6), 2))
            Else
                dtpRbtTime6.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
            If (Not .RobotSchedTime(7) Is Nothing) AndAlso .RobotSchedTime(7) <> "0000" Then
                dtpRbtTime7.Value = CDate(CStr(DateValue(CStr(Now))) & " " & Strings.Left(.RobotSchedTime(7), 2) & ":" & Strings.Right(.RobotSchedTime(7), 2))
            Else
                dtpRbtTime7.Value = CDate(CStr(DateValue(CStr(Now))) & " " & "00:00")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns False, and leaves the status text alone, when the date picker is disabled. Otherwise
    ''' it joins the picker's date with DTPickTime1's time. If the result is earlier than Now, it
    ''' reports the problem in the status label and returns True; if not, it clears the label.
    ''' </summary>
    Private Function InValidDateTime() As Boolean
        'whether valid or not!
        'If Not valid, it also provides feedback

        If DTPickDate1.Enabled Then
            If CDate(CStr(DateValue(CStr(DTPickDate1.Value))) & " " & CStr(TimeValue(CStr(DTPickTime1.Value)))) < Now Then
                StatusLabel1.Text = "Scheduled date/time occurs in the past!"
                InValidDateTime = True
            Else
                StatusLabel1.Text = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Checked only for monthly schedules whose week boxes are enabled, which EnableRelDay allows
    ''' only when a weekday is chosen. The loop stops at the first checked box, so IsChecked stays
    ''' True if any of the six is set.
    ''' </summary>
    Private Function InvalidMonthChoice() As Boolean
        Dim IsChecked As Boolean
        Dim index As Short

        If _optFrequency_2.Checked And _chkRelDay_0.Enabled Then
            ' Check that they selected the run days
            For index = 0 To 5
                IsChecked = chkRelDay(index).CheckState = CheckState.Checked
                If IsChecked Then Exit For
            Next index
            If Not IsChecked Then
                StatusLabel1.Text = "You must select one or more week references for monthly scheduling."
                InvalidMonthChoice = True
            Else
                StatusLabel1.Text = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Applies only to weekly scheduling. At least one of the seven weekdays must be checked, and
    ''' the loop exits at the first one found.
    ''' </summary>
    Private Function InvalidWeeklyChoice() As Boolean
        Dim i As Short
        Dim IsChecked As Boolean

        ' Check that they selected a day
        If _optFrequency_1.Checked Then
            For i = 0 To 6
                IsChecked = chkDay(i).CheckState = CheckState.Checked
                If IsChecked Then Exit For
            Next i
            If Not IsChecked Then
                StatusLabel1.Text = "You must select one or more days for weekly scheduling."
                InvalidWeeklyChoice = True
            Else
                StatusLabel1.Text = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Leaves a "*ROBOT" date as "*CURRENT" after the form closes. OK has no such step, so
    ''' confirming keeps "*ROBOT".
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        If tmpViewObject.SchedDate = "*ROBOT" Then tmpViewObject.SchedDate = "*CURRENT"
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        ' Uses the form's own help keyword. F1 instead prefers the active control's keyword; see
        ' ProcessCmdKey.
        ShowHelp(HelpProvider1.GetHelpKeyword(Me))
    End Sub

    ''' <summary>
    ''' Writes back only the values on the selected tab. A failed check on the first tab exits
    ''' without closing, leaving the message in the status label.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim index As Short

        DebugPrint("frmSchedule_btnOK_Click: 1")
        If tabSchedule.SelectedTab Is TabPage1 Then
            ' Or evaluates all three checks, not stopping at the first failure. Each check whose
            ' condition applies rewrites the status label, so the label shows the outcome of the
            ' last such check.
            If Not (InValidDateTime() Or _
                    InvalidMonthChoice() Or _
                    InvalidWeeklyChoice()) Then
                With tmpViewObject
                    If DTPickDate1.Enabled Then
                        ' Stored as the culture-formatted date text from DateValue. When the
                        ' picker is disabled (month-day or no date), "*NONE" is stored instead,
                        ' which the load handler turns back into today's date.
                        .SchedDate = CStr(DateValue(CStr(DTPickDate1.Value)))
                    Else
                        .SchedDate = "*NONE"
                    End If
                    .Schedtime = CStr(TimeValue(CStr(DTPickTime1.Value)))
                    If _optFrequency_0.Checked Then
                        .SchedFreq = SEQUEL.Data.SEQUELobject.ScheduleFrequency.schonce
                    ElseIf optFrequency(1).Checked Then
                        .SchedFreq = SEQUEL.Data.SEQUELobject.ScheduleFrequency.schweekly
                    Else
                        .SchedFreq = SEQUEL.Data.SEQUELobject.ScheduleFrequency.schmonthly
                    End If
                    .SchedRetain = chkRetain.CheckState = CheckState.Checked
                    ' Six week-of-month flags are copied as-is, even when the week boxes are
                    ' disabled for non-monthly schedules.
                    For index = 0 To 5
                        .SchedWeek(index) = chkRelDay(index).CheckState = CheckState.Checked
                    Next index
                    ' CheckState is read as a Boolean here, so any state other than Unchecked
                    ' counts as set. Both month-day slots are cleared first. When begin or end of
                    ' month is set, only that slot is then set, and the weekday slots keep the
                    ' values they already held.
                    .SchedDay(0) = False
                    .SchedDay(1) = False
                    If chkMonthDay(0).CheckState Then
                        .SchedDay(0) = True
                    ElseIf chkMonthDay(1).CheckState Then
                        .SchedDay(1) = True
                    Else
                        .SchedDay(2) = _chkDay_0.CheckState = CheckState.Checked
                        .SchedDay(3) = _chkDay_1.CheckState = CheckState.Checked
                        .SchedDay(4) = _chkDay_2.CheckState = CheckState.Checked
                        .SchedDay(5) = _chkDay_3.CheckState = CheckState.Checked
                        .SchedDay(6) = _chkDay_4.CheckState = CheckState.Checked
                        .SchedDay(7) = _chkDay_5.CheckState = CheckState.Checked
                        .SchedDay(8) = _chkDay_6.CheckState = CheckState.Checked
                    End If
                    ' The combo's position is stored directly, and the load handler restores it
                    ' with the same number.
                    .SchedRecovery = cboRecovery.SelectedIndex
                End With
            Else
                Exit Sub
            End If
            'Else clause is for Robot/Schedule
        Else
            With tmpViewObject
                .RobotSchedName = txtRbtName.Text
                .RobotSchedDesc = txtRbtDesc.Text
                ' Only rbtFrequencyControl children of the group are considered. Each writes to
                ' the run slot given by its ItemIndex. On any error the slot becomes "N", the
                ' unchecked value that InitSchedule also uses.
                For Each gbox_ctl As Control In grpRbtDays.Controls
                    Dim ctlRbtFrequency As rbtFrequencyControl = TryCast(gbox_ctl, rbtFrequencyControl)
                    If ctlRbtFrequency Is Nothing Then
                        Continue For
                    End If
                    Try
                        If (ctlRbtFrequency.Checked) Then
                            .RobotSchedRun(ctlRbtFrequency.ItemIndex) = ctlRbtFrequency.FrequencyCode
                        Else
                            .RobotSchedRun(ctlRbtFrequency.ItemIndex) = "N"
                        End If
                    Catch ex As Exception
                        .RobotSchedRun(ctlRbtFrequency.ItemIndex) = "N"
                        DebugPrint(String.Format("frmSchedule_btnOK_Click error: {0} {1}", ctlRbtFrequency.Name, ex.Message))
                    End Try
                Next
                Try
                    ' Written as four digits in the form InitSchedule reads back: 14:05 gives "14"
                    ' & "05" = "1405". A formatting failure stores "0000", which InitSchedule
                    ' shows as midnight.
                    .RobotSchedTime(0) = Format(dtpRbtTime0.Value, "HH") & Format(dtpRbtTime0.Value, "mm")
                Catch
                    .RobotSchedTime(0) = "0000"
                End Try
                Try
                    .RobotSchedTime(1) = Format(dtpRbtTime1.Value, "HH") & Format(dtpRbtTime1.Value, "mm")
                Catch
                    .RobotSchedTime(1) = "0000"
                End Try
                Try
                    .RobotSchedTime(2) = Format(dtpRbtTime2.Value, "HH") & Format(dtpRbtTime2.Value, "mm")
                Catch
                    .RobotSchedTime(2) = "0000"
                End Try
                Try
                    .RobotSchedTime(3) = Format(dtpRbtTime3.Value, "HH") & Format(dtpRbtTime3.Value, "mm")
                Catch
                    .RobotSchedTime(3) = "0000"
                End Try
                Try
                    .RobotSchedTime(4) = Format(dtpRbtTime4.Value, "HH") & Format(dtpRbtTime4.Value, "mm")
                Catch
                    .RobotSchedTime(4) = "0000"
                End Try
                Try
                    .RobotSchedTime(5) = Format(dtpRbtTime5.Value, "HH") & Format(dtpRbtTime5.Value, "mm")
                Catch
                    .RobotSchedTime(5) = "0000"
                End Try
                Try
                    .RobotSchedTime(6) = Format(dtpRbtTime6.Value, "HH") & Format(dtpRbtTime6.Value, "mm")
                Catch
                    .RobotSchedTime(6) = "0000"
                End Try
                Try
                    .RobotSchedTime(7) = Format(dtpRbtTime7.Value, "HH") & Format(dtpRbtTime7.Value, "mm")
                Catch
                    .RobotSchedTime(7) = "0000"
                End Try
            End With
        End If
        DebugPrint("frmSchedule_btnOK_Click: 0")
        Me.Close()
    End Sub

    ''' <summary>
    ''' In "once" mode only one weekday may be checked. Checking one unchecks the other six, and
    ''' each of those changes re-enters this handler. Those calls find their box unchecked and just
    ''' run EnableSelections.
    ''' </summary>
    Private Sub chkDay_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim support As Short

        Dim Index As Short = GetControlArrayIndex(eventSender)

        If optFrequency(0).Checked And chkDay(Index).CheckState = CheckState.Checked Then
            For support = 0 To 6
                If support <> Index Then chkDay(support).CheckState = CheckState.Unchecked
            Next support
        End If
        EnableSelections()
    End Sub

    ''' <summary>
    ''' Begin and end of month exclude each other. Choosing either while weekly is selected switches
    ''' to once, because EnableSelections disables month days under weekly. Setting that radio also
    ''' fires optFrequency_CheckedChanged.
    ''' </summary>
    Private Sub chkMonthDay_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetControlArrayIndex(eventSender)

        If Index = 0 And chkMonthDay(0).CheckState = CheckState.Checked Then
            chkMonthDay(1).CheckState = CheckState.Unchecked
            If optFrequency(1).Checked Then optFrequency(0).Checked = True
        ElseIf Index = 1 And chkMonthDay(1).CheckState = CheckState.Checked Then
            chkMonthDay(0).CheckState = CheckState.Unchecked
            If optFrequency(1).Checked Then optFrequency(0).Checked = True
        End If
        EnableSelections()
    End Sub

    ''' <summary>
    ''' Keeps focus in the time picker while the combined date and time lie in the past. It uses the
    ''' same rule and status message as OK.
    ''' </summary>
    Private Sub DTPickTime1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel
        Cancel = InValidDateTime()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmSchedule_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Must precede everything below, because the check states set here fire handlers that
        ' index the control arrays.
        LoadControlArrays()
        'If it's Robot/Schedule, then the screen is pre-populated and the IBM tabl should be disabled
        If tmpViewObject.SchedDate <> "*ROBOT" Then
            ' For SQL-based runs whose statement is over 290 characters, help is hidden and
            ' disabled. The form is also cut to Frame1's top plus two status-label heights, which
            ' hides the controls below Frame1.
            If tmpViewObject.RunUsingSQL And Len(tmpViewObject.sqlStmt) > 290 Then
                btnHelp.Visible = False
                btnHelp.Enabled = False
                Me.Height = Frame1.Top + (StatusLabel1.Height * 2)
                StatusLabel1.Text = "Schedule functions limited by SQL statement length."
            End If

            ' Populate the form elements
            With tmpViewObject
                ' The frequency is set first, so the weekday states set below are already filtered
                ' by its rules. In "once" mode, restoring days 1 and 3 checked leaves only day 3,
                ' because checking it unchecks the others.
                Select Case .SchedFreq
                    Case SEQUEL.Data.SEQUELobject.ScheduleFrequency.schonce : _optFrequency_0.Checked = True
                    Case SEQUEL.Data.SEQUELobject.ScheduleFrequency.schweekly : _optFrequency_1.Checked = True
                    Case SEQUEL.Data.SEQUELobject.ScheduleFrequency.schmonthly : _optFrequency_2.Checked = True
                End Select
                ' A VB True converts to -1, and Math.Abs turns it into 1, which is
                ' CheckState.Checked; False stays 0, which is Unchecked.
                chkRetain.CheckState = Math.Abs(CInt(.SchedRetain))
                _chkRelDay_0.CheckState = Math.Abs(CInt(.SchedWeek(0)))
                _chkRelDay_1.CheckState = Math.Abs(CInt(.SchedWeek(1)))
                _chkRelDay_2.CheckState = Math.Abs(CInt(.SchedWeek(2)))
                _chkRelDay_3.CheckState = Math.Abs(CInt(.SchedWeek(3)))
                _chkRelDay_4.CheckState = Math.Abs(CInt(.SchedWeek(4)))
                _chkRelDay_5.CheckState = Math.Abs(CInt(.SchedWeek(5)))
                cboRecovery.SelectedIndex = .SchedRecovery
                ' Mirrors how OK saves: a month-day flag wins and the weekday flags are not
                ' restored.
                If .SchedDay(0) Then
                    _chkMonthDay_0.CheckState = CheckState.Checked
                ElseIf .SchedDay(1) Then
                    _chkMonthDay_1.CheckState = CheckState.Checked
                Else
                    _chkDay_0.CheckState = Math.Abs(CInt(.SchedDay(2)))
                    _chkDay_1.CheckState = Math.Abs(CInt(.SchedDay(3)))
                    _chkDay_2.CheckState = Math.Abs(CInt(.SchedDay(4)))
                    _chkDay_3.CheckState = Math.Abs(CInt(.SchedDay(5)))
                    _chkDay_4.CheckState = Math.Abs(CInt(.SchedDay(6)))
                    _chkDay_5.CheckState = Math.Abs(CInt(.SchedDay(7)))
                    _chkDay_6.CheckState = Math.Abs(CInt(.SchedDay(8)))
                End If
                If .SchedDate = "*CURRENT" Then
                    DTPickDate1.Value = Now
                    ' Rounds the current time to a multiple of five that is six to ten minutes
                    ' ahead. At 14:37, (47 \ 5) * 5 = 45 gives 14:45. At 14:58 it gives 65
                    ' minutes, which TimeSerial carries over to 15:05.
                    DTPickTime1.Value = CDate(CStr(DateValue(CStr(Now))) & " " & CStr(TimeSerial(Hour(Now), ((Minute(Now) + 10) \ 5) * 5, 0)))
                Else

                    If .Schedtime <> "*CURRENT" Then
                        DTPickTime1.Value = CDate(CStr(DateValue(CStr(Now))) & " " & .Schedtime)
                    Else
                        ' A "*CURRENT" time with a stored date shows midnight today.
                        DTPickTime1.Value = DateValue(CStr(Now))
                    End If
                    If .SchedDate = "*NONE" Then
                        DTPickDate1.Value = DateValue(CStr(Now))
                    Else
                        If .SchedDate <> "*ROBOT" Then DTPickDate1.Value = CDate(.SchedDate)
                        ' Runs only to show the past-date warning in the status label at load; its
                        ' return value is ignored.
                        InValidDateTime()
                    End If
                End If
                ' Sets the enabled state of the controls from the values just loaded.
                EnableSelections()
            End With
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio being cleared and the one being set, and only the
    ''' newly checked one is handled. Retain is enabled only for once.
    ''' </summary>
    Private Sub optFrequency_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short
        Dim StillChecked As Boolean
        Dim I As Object

        If eventSender.Checked Then
            Index = GetControlArrayIndex(eventSender)
            chkRetain.Enabled = Index = 0
            If Index = 0 Then
                StillChecked = True
                ' Keeps the first checked weekday and unchecks the later ones. StillChecked starts
                ' True, which becomes Checked via Abs(CInt(True)) = 1, and then drops to False,
                ' which becomes Unchecked. With days 1 and 3 checked, day 1 stays and day 3 is
                ' cleared.
                For I = 0 To 6
                    If chkDay(I).CheckState = CheckState.Checked Then
                        chkDay(I).CheckState = Math.Abs(CInt(StillChecked))
                        StillChecked = False
                    End If
                Next I
            ElseIf Index = 1 Then
                ' Weekly cannot use begin or end of month, so both are cleared. Monthly keeps
                ' whatever is set.
                chkMonthDay(0).CheckState = CheckState.Unchecked
                chkMonthDay(1).CheckState = CheckState.Unchecked
            End If
            EnableSelections()
        End If
    End Sub

    Private Sub tabSchedule_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabSchedule.SelectedIndexChanged
        ' Each mode is held to its own tab by sending the user back. Setting SelectedTab here
        ' fires this handler again, but neither condition then holds, so it does not repeat.
        If tmpViewObject.SchedDate = "*ROBOT" AndAlso tabSchedule.SelectedTab Is TabPage1 Then
            MsgBox("IBM scheduling is not supported when Robot/Schedule is installed.", MsgBoxStyle.OkOnly, "ViewPoint Scheduling")
            tabSchedule.SelectedTab = TabPage2
        End If
        If tmpViewObject.SchedDate <> "*ROBOT" AndAlso tabSchedule.SelectedTab Is TabPage2 Then
            MsgBox("Either you are not authorized to add jobs or you do not have Robot/Schedule installed on system: " & tmpViewObject.ObjectSystem & "." & vbCrLf & "Please contact FenveRix for more information at (555) 010-0199.", MsgBoxStyle.OkOnly, "ViewPoint Scheduling")
            tabSchedule.SelectedTab = TabPage1
        End If
    End Sub

    Private Sub txtRbtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRbtDesc.TextChanged
        ' Counts against the 25-character limit that InitSchedule applies, ignoring leading and
        ' trailing spaces. For example, "Daily " counts 5 and shows 20 characters left.
        lblDescChars.Text = 25 - Len(Trim(txtRbtDesc.Text)) & " characters left."
    End Sub

    Private Sub txtRbtName_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtRbtName.KeyPress
        ' Passes the typed character's code and the text box to FormatObjectName.
        FormatObjectName(txtRbtName, Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' An empty name, or one starting with a digit from "0" to "9", cancels validation so focus
    ''' stays in the box. The name is selected so the user can retype it.
    ''' </summary>
    Private Sub txtRbtName_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtRbtName.Validating
        If txtRbtName.Text.Length > 0 Then
            If Strings.Left(txtRbtName.Text, 1) >= "0" AndAlso Strings.Left(txtRbtName.Text, 1) <= "9" Then
                MsgBox("The job name may not begin with a number.", MsgBoxStyle.Exclamation, "ViewPoint Scheduling")
                e.Cancel = True
                txtRbtName.Select(0, txtRbtName.Text.Length)
            End If
        Else
            e.Cancel = True
            MsgBox("Please provide a job name.", MsgBoxStyle.Exclamation, "ViewPoint Scheduling")
        End If
    End Sub

    ''' <summary>
    ''' F1 uses the active control's help keyword, falling back to the form's keyword when that is
    ''' missing or blank. It returns True so the base class does not process the key again. Every
    ''' other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim bRet As Boolean
        If keyData = Keys.F1 Then
            ' ctrl.*.key doesn't behave correctly with help on specific controls; set
            Dim KeyVar As String = Nothing
            KeyVar = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If KeyVar Is Nothing OrElse KeyVar.Trim().Length = 0 Then
                KeyVar = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(KeyVar)
            bRet = True
        Else
            bRet = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return bRet
    End Function

End Class
