''' <summary>
''' Drives the Confirm Sending Meeting dialog that a meeting send opens: its attendee list, its
''' start and end pickers and the all-day box. NewMeeting fixes the times at 10:00 to 11:00, so
''' expected values are fixed except where clearing all day makes the dialog take a time from the
''' clock. Answers read and set the pickers, and the tests then check what the meeting item holds
''' after Send.
''' </summary>
Public Class MeetingTests
    Inherits AddInTest

    ''' <summary>The meeting dialog's start and end as date and time pickers show them, and all day.</summary>
    Private Shared Function Times(form As Form) As String
        ' Each side joins the date of one picker with the hour and minute of another, so the
        ' default meeting reads as its day at 10:00 " to " its day at 11:00, with " all day" added
        ' only when that box is ticked.
        Dim at As Func(Of String, String, String) = Function(day, time) Find(Of DateTimePicker)(form, day).Value.ToString("yyyy-MM-dd ") & Find(Of DateTimePicker)(form, time).Value.ToString("HH:mm")
        Return at("DtpStart", "Tstart") & " to " & at("dtpEnd", "Tend") & If(Find(Of CheckBox)(form, "chkAllDay").Checked, " all day", "")
    End Function

    <Fact>
    Public Sub A_new_meeting_shows_attendees_and_times_and_Send_keeps_the_ticked_attendees_and_the_new_times()
        Load()
        OutlookApp.Session.AddDirectoryEntry("EX", "Jane Doe", "jane@example.com")
        Dim meeting As Outlook.AppointmentItem = NewMeeting("ann@example.com;Jane Doe")
        Dim shown As String = Nothing
        Answer(("Confirm Sending Meeting", Function(f)
                                               shown = Listed(f) & " | " & Times(f)
                                               Find(Of CheckedListBox)(f, "lstTo").SetItemChecked(1, False)
                                               Find(Of DateTimePicker)(f, "Tend").Value = #12/21/2026 11:30 AM#
                                               Return Click(f, "cmdSend")
                                           End Function))
        meeting.Send()

        Assert.Equal("lstTo: ann@example.com+ jane@example.com+ | 2026-12-21 10:00 to 2026-12-21 11:00", shown)
        Assert.Equal(1, meeting.Recipients.Count)
        Assert.Equal("ann@example.com", meeting.Recipients(1).Name)
        Assert.Equal({#12/21/2026 10:00 AM#, #12/21/2026 11:30 AM#}, {meeting.Start, meeting.End})
        Assert.Equal(1, SentCount())
    End Sub

    <Fact>
    Public Sub An_end_before_the_start_or_no_ticked_attendee_is_refused_and_Cancel_stops_the_send()
        Load()
        Answer(("Confirm Sending Meeting", Function(f)
                                               ' 9:00 is before the 10:00 start, so the dialog
                                               ' refuses it and stays open; the next answer puts
                                               ' 11:00 back so only the empty attendee list is
                                               ' refused.
                                               Find(Of DateTimePicker)(f, "Tend").Value = #12/21/2026 9:00 AM#
                                               Return Click(f, "cmdSend")
                                           End Function),
               ("Meeting end time can not be earlier than meeting start time", Function(f) Click(f, "OK")),
               ("Confirm Sending Meeting", Function(f)
                                               Find(Of DateTimePicker)(f, "Tend").Value = #12/21/2026 11:00 AM#
                                               Return Click(f, "chkAll") AndAlso Click(f, "cmdSend")
                                           End Function),
               ("Please select at least one email address to send", Function(f) Click(f, "OK")),
               ("Confirm Sending Meeting", Function(f) Click(f, "cmdCancel")))
        NewMeeting("ann@example.com").Send()

        Assert.Equal({"Confirm Sending Meeting", "Meeting end time can not be earlier than meeting start time",
                      "Confirm Sending Meeting", "Please select at least one email address to send", "Confirm Sending Meeting"}, Seen)
        Assert.Equal(0, SentCount())
    End Sub

    <Fact>
    Public Sub A_recurring_meeting_has_its_times_locked_and_kept_and_an_update_goes_without_the_dialog()
        Load()
        Dim recurring As Outlook.AppointmentItem = NewMeeting("ann@example.com")
        ' As a recurrence master, the meeting's five time controls are expected disabled, and the
        ' 12:00 end set below must not reach the item.
        recurring.RecurrenceState = Outlook.OlRecurrenceState.olApptMaster
        Dim locked As Boolean
        Answer(("Confirm Sending Meeting", Function(f)
                                               locked = {"DtpStart", "dtpEnd", "Tstart", "Tend", "chkAllDay"}.All(Function(name) Not f.Controls(name).Enabled)
                                               Find(Of DateTimePicker)(f, "Tend").Value = #12/21/2026 12:00 PM#
                                               Return Click(f, "cmdSend")
                                           End Function))
        recurring.Send()
        Dim update As Outlook.AppointmentItem = NewMeeting("bob@example.com")
        ' Saved before Send, this meeting goes out without the dialog, so Seen holds only the
        ' first dialog while both meetings are sent.
        update.Save()
        update.Send()

        Assert.True(locked)
        Assert.Equal(#12/21/2026 11:00 AM#, recurring.End)
        Assert.Equal({"Confirm Sending Meeting"}, Seen)
        Assert.Equal(2, SentCount())
    End Sub

    <Fact>
    Public Sub All_day_sets_both_times_to_midnight_and_locks_them_and_clearing_it_starts_at_the_next_half_hour()
        Load()
        Dim shown As New List(Of String)
        Dim expected As New List(Of String)
        Dim nextHalfHour As Func(Of String) = Function()
                                                  ' Rounds now up to the next half hour: at 14:10
                                                  ' start is 14:30 and end 15:00; at 14:45 start is
                                                  ' 15:00 and end 15:30. " True" means Tstart is
                                                  ' enabled.
                                                  Dim start As Date = Date.Today.AddMinutes(If(Minute(Now) >= 30, 60, 30) + 60 * Hour(Now))
                                                  Return start.ToString("HH:mm") & " " & start.AddMinutes(30).ToString("HH:mm") & " True"
                                              End Function
        Dim clock As Func(Of Form, String) = Function(f) Find(Of DateTimePicker)(f, "Tstart").Value.ToString("HH:mm") & " " & Find(Of DateTimePicker)(f, "Tend").Value.ToString("HH:mm") & " " & f.Controls("Tstart").Enabled
        Answer(("Confirm Sending Meeting", Function(f)
                                               Click(f, "chkAllDay")
                                               shown.Add(clock(f))
                                               ' One sample is taken before and one after the
                                               ' dialog computes its times on the second click, so
                                               ' a half-hour boundary passing in between still
                                               ' leaves a sample equal to shown(1).
                                               expected.Add(nextHalfHour())
                                               Click(f, "chkAllDay")
                                               shown.Add(clock(f))
                                               expected.Add(nextHalfHour())
                                               Return Click(f, "cmdCancel")
                                           End Function))
        NewMeeting("ann@example.com").Send()

        Assert.Equal("00:00 00:00 False", shown(0))
        Assert.Contains(shown(1), expected)
    End Sub

    <Fact>
    Public Sub With_delay_on_the_meeting_dialog_asks_before_bypassing_and_sends_without_asking_once_the_count_ends()
        SaveSetting("ConfirmSend", "Send", "Delay", True)
        Load()
        ' Clicking Send during the count asks the bypass question; after No, the third act returns
        ' False on each tick until the button reads plain "Send", then sends without asking, all
        ' within the base class's 200 idle ticks.
        Answer(("Confirm Sending Meeting", Function(f) Find(Of Button)(f, "cmdSend").Text = "Send (9)" AndAlso Click(f, "cmdSend")),
               (BypassQuestion, Function(f) Click(f, "No")),
               ("Confirm Sending Meeting", Function(f) Find(Of Button)(f, "cmdSend").Text = "Send" AndAlso Click(f, "cmdSend")))
        NewMeeting("ann@example.com").Send()

        Assert.Equal({"Confirm Sending Meeting", BypassQuestion, "Confirm Sending Meeting"}, Seen)
        Assert.Equal(1, SentCount())
    End Sub

End Class
