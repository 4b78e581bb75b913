' Lets the user confirm a meeting request before it goes out: they choose recipients from a
' checked list and, for non-recurring meetings, can edit the date and time, while an optional
' countdown delays sending. Load reads the delay setting, starts the timer and enables the date
' controls to match the associated appointment. Each tick lowers lngSend. Send click rebuilds the
' recipient list from the checked items and validates the input. If the countdown is still
' running, it asks before bypassing the delay. It then writes the times back and sets the shared
' blnAllowSend flag that tells the caller whether to send.
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class frmSendMeeting
    Public IsChecked As Boolean = False
    ''' <summary>
    ''' Countdown value shown on the Send button, lowered by one on each timer tick; 0 means no
    ''' delay is pending.
    ''' </summary>
    Public lngSend As Long = 10
    Public blnEnableSendCounter As Boolean = False
    Private Sub frmSendMeeting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' GetSetting reads the stored delay option, falling back to False when it is absent; the
        ' result is converted to Boolean.
        blnEnableSendCounter = GetSetting("ConfirmSend", "Send", "Delay", False)
        If blnEnableSendCounter = True Then
            cmdSend.Text = "Send (" & lngSend & ")"
            tmrSend.Enabled = True
        Else
            ' Zeroing the counter here means Send click's bypass prompt, which needs lngSend above
            ' 0, never appears.
            lngSend = 0
        End If
        Dim oMeeting As Outlook.AppointmentItem
        ' Passing False reads the appointment without adding it to the calendar.
        oMeeting = oMeetingItem.GetAssociatedAppointment(False)
        ' Date and time editing is allowed only for non-recurring meetings, because Send click
        ' writes times back only in that case.
        Select Case oMeeting.RecurrenceState
            Case Outlook.OlRecurrenceState.olApptNotRecurring
                Label1.Enabled = True
                Label2.Enabled = True
                DtpStart.Enabled = True
                dtpEnd.Enabled = True
                chkAllDay.Enabled = True
                Tstart.Enabled = True
                Tend.Enabled = True
            Case Else
                Label1.Enabled = False
                Label2.Enabled = False
                DtpStart.Enabled = False
                dtpEnd.Enabled = False
                chkAllDay.Enabled = False
                Tstart.Enabled = False
                Tend.Enabled = False
        End Select
        ' For all-day meetings only the time pickers are disabled; the date pickers keep the state
        ' set above.
        If oMeeting.AllDayEvent Then
            Tstart.Enabled = False
            Tend.Enabled = False
        End If
        Try
            ' CurrentDeployment throws when the application is not network-deployed, which sends
            ' control to the fixed-folder fallback below.
            Dim Filepath = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.UpdateLocation.ToString
            Dim LogoFolder As String = System.IO.Path.GetDirectoryName(Filepath)
            ' Keeps the text from the first "C:\" onward, dropping any prefix before the drive; if
            ' "C:\" is absent, InStr gives 0 and Mid raises an error that the Catch handles.
            LogoFolder = Mid(LogoFolder, InStr(LogoFolder, "C:\"))

            If System.IO.File.Exists(LogoFolder + "\logo.png") = True Then
                ' The current image is disposed before it is replaced; this expects pbLogo to
                ' already hold an image.
                pbLogo.Image.Dispose()
                pbLogo.Image = System.Drawing.Image.FromFile(LogoFolder + "\logo.png")
            End If
        Catch ex As Exception
            ' If loading from the fixed folder fails too, the error is swallowed and the existing
            ' logo stays.
            Try

                Dim LogoFolder As String = "C:\Program Files\ConfirmSend"
                LogoFolder = Mid(LogoFolder, InStr(LogoFolder, "C:\"))
                If System.IO.File.Exists(LogoFolder + "\logo.png") = True Then
                    pbLogo.Image.Dispose()
                    pbLogo.Image = System.Drawing.Image.FromFile(LogoFolder + "\logo.png")
                End If
            Catch ex2 As Exception

            End Try
        End Try

    End Sub

    Private Sub frmSendMeeting_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Scaling runs once the form is shown, so CreateGraphics reports the real DPI of the
        ' display.
        ScaleForm(Me)
    End Sub
    ''' <summary>
    ''' The factor is DpiX/96, used for both axes: 144 DPI gives 1.5, and 96 or less gives 1.
    ''' Scaling is applied only while AutoScaleDimensions still equals CurrentAutoScaleDimensions.
    ''' </summary>
    Private Sub ScaleForm(ByVal WindowsForm As Form)
        Using WindowsFormGraphicsObject As Drawing.Graphics = WindowsForm.CreateGraphics
            Dim xScale As Single = 1.0!
            If WindowsFormGraphicsObject.DpiX > 96.0! Then
                xScale = (WindowsFormGraphicsObject.DpiX / 96.0!)
            End If
            If ((WindowsForm.AutoScaleDimensions = WindowsForm.CurrentAutoScaleDimensions)) Then
                WindowsForm.Scale(New Drawing.SizeF(xScale, xScale))
            End If
        End Using
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' blnAllowSend is not touched here, so it keeps whatever value it already had.
        Me.Dispose()
    End Sub

    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        ' The flag is cleared first, so every early exit or exception leaves sending blocked.
        blnAllowSend = False
        Dim i As Integer
        Dim lngcount As Integer
        Dim blnGo As Boolean
        blnGo = True
        Try
            lngcount = oMeetingItem.Recipients.Count
            ' Removes recipients from the highest index down, because Recipients is 1-based and
            ' each removal shifts the later entries.
            For i = lngcount To 1 Step -1
                oMeetingItem.Recipients.Remove(i)
            Next i
            For i = 0 To lstTo.CheckedItems.Count - 1
                oMeetingItem.Recipients.Add(lstTo.CheckedItems.Item(i))
            Next i
            If oMeetingItem.Recipients.Count = 0 Then
                MsgBox("Please select at least one email address to send", , "Send Message")
                blnGo = False
            End If
            If Tend.Value < Tstart.Value Then
                MsgBox("Meeting end time can not be earlier than meeting start time")
                blnGo = False
            End If
            ' A value from 1 to 10 means the countdown is still running. The timer pauses during
            ' the prompt, whose default button is No; No resumes the countdown, and Yes clears it
            ' and proceeds.
            If lngSend > 0 And lngSend <= 10 And blnGo Then
                tmrSend.Enabled = False
                Dim sResponse As MsgBoxResult
                sResponse = MsgBox(("By choosing to bypass the delayed send, you acknowledge that you are sending this email immediately and waive any right to cancel or recall the email. Please ensure that the email content and recipients are correct before proceeding."), vbDefaultButton2 + vbYesNo + vbCritical, "Bypassing Delayed Send")

                Select Case sResponse
                    Case vbNo
                        tmrSend.Enabled = True
                        blnGo = False
                    Case Else
                        cmdSend.Text = "Send"
                        tmrSend.Enabled = False
                        lngSend = 0
                        blnGo = True
                End Select
            End If
            If blnGo Then
                Dim oMeeting As Outlook.AppointmentItem

                oMeeting = oMeetingItem.GetAssociatedAppointment(True)
                Select Case oMeeting.RecurrenceState
                    Case Outlook.OlRecurrenceState.olApptNotRecurring
                        ' Each value joins the date part of a date picker to the short time of a
                        ' time picker as a string, which Outlook converts to a date.
                        oMeetingItem.GetAssociatedAppointment(True).Start = Format(DtpStart.Value, "yyyy-MM-dd") & " " & Format(Tstart.Value, "Short Time")
                        oMeetingItem.GetAssociatedAppointment(True).End = Format(dtpEnd.Value, "yyyy-MM-dd") & " " & Format(Tend.Value, "Short Time")
                        oMeetingItem.GetAssociatedAppointment(True).AllDayEvent = chkAllDay.Checked
                    Case Else
                End Select

                ' This is set True only after recipients, times and the delay check have all
                ' passed.
                blnAllowSend = True
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "cmdSend_Click")
        End Try
    End Sub

    Private Sub lstTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTo.SelectedIndexChanged
        ' Leaving an item unchecked turns off the select-all box.
        If lstTo.GetItemChecked(lstTo.SelectedIndex) = False Then
            chkAll.Checked = False
        End If

    End Sub

    Private Sub chkAll_Click(sender As Object, e As EventArgs) Handles chkAll.Click
        Dim i As Integer
        For i = 0 To lstTo.Items.Count - 1
            ' Click fires after Checked has toggled, so the new state is copied to every item.
            lstTo.SetItemChecked(i, chkAll.Checked)
        Next
    End Sub

    Private Sub chkAllDay_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllDay.CheckedChanged
        Try
            If chkAllDay.Checked Then
                Tstart.Enabled = False
                Tend.Enabled = False
                ' Start and end are both midnight today, so the end-before-start check in Send
                ' click passes.
                Tstart.Value = "#" & Date.Today & " 12:00 AM#"
                Tend.Value = Tstart.Value
            Else
                Tstart.Enabled = True
                Tend.Enabled = True

                Tstart.Value = oMeetingItem.GetAssociatedAppointment(False).Start
                Tend.Value = oMeetingItem.GetAssociatedAppointment(False).End
                ' Rounds up to the next half hour, so 14:10 gives 14:30, 14:40 gives 15:00 and
                ' 23:40 gives 0:00, with the end 30 minutes later.
                Tstart.Value = "#" & Date.Today & " " & IIf(Minute(Now) >= 30,
                                                           (Hour(Now) + 1) Mod 24,
                                                           Hour(Now)) & ":" &
                                                           IIf(Minute(Now) < 30,
                                                           "30", "00") & "#"
                ' DateAdd with "n" adds minutes, making the end 30 minutes after the start.
                Tend.Value = DateAdd("n", 30, Tstart.Value)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "chkAllDay_CheckedChanged")
        End Try
    End Sub

    Private Sub tmrSend_Tick(sender As Object, e As EventArgs) Handles tmrSend.Tick
        ' When the count reaches 0, the timer stops and the plain label returns, so a later Send
        ' click skips the bypass prompt.
        lngSend -= 1
        cmdSend.Text = "Send (" & lngSend & ")"
        If lngSend = 0 Then
            cmdSend.Text = "Send"
            tmrSend.Enabled = False
            lngSend = 0
        End If
    End Sub


End Class
