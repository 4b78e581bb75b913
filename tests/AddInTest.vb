' The dialogs are modal and Outlook's settings are per user, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Loads the add-in into a new stand-in Outlook through the same host as the example, answers the
''' dialogs that a send opens from a timer, and puts the user's settings back afterwards.
''' </summary>
Public MustInherit Class AddInTest
    Implements IDisposable

    Protected Const BypassQuestion As String = "By choosing to bypass the delayed send, you acknowledge that you are sending this email immediately and waive any right to cancel or recall the email. Please ensure that the email content and recipients are correct before proceeding."
    Private ReadOnly savedSettings As String(,) = GetAllSettings("ConfirmSend", "Send")
    Private ReadOnly pending As New List(Of (Key As String, Act As Func(Of Form, Boolean)))
    Private WithEvents watcher As New Timer With {.Interval = 100}
    Private idleTicks As Integer

    Protected ReadOnly OutlookApp As New Outlook.Application("me@example.com")
    Protected Host As AddInHost
    ''' <summary>Every dialog seen, in order: a message box by its message, a form by its title.</summary>
    Protected ReadOnly Seen As New List(Of String)

    Protected Sub New()
        ClearSettings()
        watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watcher.Dispose()
        If Host IsNot Nothing Then Host.Unload()
        ClearSettings()
        For i As Integer = 0 To If(savedSettings Is Nothing, -1, savedSettings.GetUpperBound(0))
            SaveSetting("ConfirmSend", "Send", savedSettings(i, 0), savedSettings(i, 1))
        Next
    End Sub

    Private Shared Sub ClearSettings()
        Try
            DeleteSetting("ConfirmSend")
        Catch ex As ArgumentException
        End Try
    End Sub

    ''' <summary>Loads the add-in; unless told otherwise, turns its licence check off as only a test may.</summary>
    Protected Sub Load(Optional passLicense As Boolean = True)
        Host = New AddInHost(GetType(ThisAddIn).Assembly, OutlookApp)
        If passLicense Then
            Host.AddIn.GetType().GetField("blnEnableLicense", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Host.AddIn, False)
        End If
    End Sub

    Protected Function NewMail(toLine As String, Optional cc As String = "", Optional bcc As String = "", Optional attachments As String() = Nothing) As Outlook.MailItem
        Dim mail As Outlook.MailItem = OutlookApp.CreateItem(Outlook.OlItemType.olMailItem)
        mail.To = toLine
        mail.CC = cc
        mail.BCC = bcc
        For Each name As String In If(attachments, {})
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
            IO.File.WriteAllText(path, name)
            mail.Attachments.Add(path)
        Next
        Return mail
    End Function

    Protected Function NewMeeting(attendees As String) As Outlook.AppointmentItem
        Dim meeting As Outlook.AppointmentItem = OutlookApp.CreateItem(Outlook.OlItemType.olAppointmentItem)
        For Each name As String In attendees.Split(";"c)
            meeting.Recipients.Add(name)
        Next
        meeting.Start = #12/21/2026 10:00 AM#
        meeting.End = #12/21/2026 11:00 AM#
        Return meeting
    End Function

    Protected Function SentCount() As Integer
        Return OutlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items.Count
    End Function

    ''' <summary>
    ''' Answers the next dialogs in order. Each answer waits for a dialog with that title or message
    ''' and acts on it; an act that returns False is tried again on a later tick.
    ''' </summary>
    Protected Sub Answer(ParamArray steps As (Key As String, Act As Func(Of Form, Boolean))())
        pending.AddRange(steps)
    End Sub

    ''' <summary>
    ''' Ticks while a dialog is open. A dialog that no answer waits for, or a wait of 20 seconds,
    ''' closes every dialog, so that the test ends and fails on what it saw.
    ''' </summary>
    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        If open.Count = 0 Then Return
        idleTicks += 1
        If pending.Count = 0 OrElse idleTicks > 200 Then
            GiveUp("unanswered: " & String.Join(", ", open.Select(AddressOf Describe)))
            Return
        End If
        Dim form As Form = open.LastOrDefault(Function(f) f.Text = pending(0).Key OrElse MessageOf(f) = pending(0).Key)
        If form Is Nothing Then Return
        ' Taken off before acting, since the act may open the next dialog and wait in it. Mono does
        ' not tick a timer again while its Tick runs, so another timer answers that dialog.
        Dim [step] = pending(0)
        pending.RemoveAt(0)
        Dim at As Integer = Seen.Count
        Dim seenAs As String = Describe(form)
        Dim acted As Boolean
        Using nested As New Timer With {.Interval = 100}
            AddHandler nested.Tick, AddressOf watcher_Tick
            nested.Start()
            Try
                acted = [step].Act(form)
            Catch ex As Exception
                GiveUp("failed: " & ex.ToString())
                Return
            End Try
        End Using
        If acted Then
            Seen.Insert(at, seenAs)
            idleTicks = 0
        Else
            pending.Insert(0, [step])
        End If
    End Sub

    ''' <summary>Records why, drops the answers still waiting and closes every dialog.</summary>
    Private Sub GiveUp(reason As String)
        Seen.Add(reason)
        pending.Clear()
        Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(f) f.Close())
    End Sub

    ''' <summary>A message box by its message, a form by its title.</summary>
    Private Shared Function Describe(form As Form) As String
        Return If(MessageOf(form), form.Text)
    End Function

    Private Shared Function MessageOf(form As Form) As String
        Return form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(form)
    End Function

    Protected Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls(name), T)
    End Function

    ''' <summary>Clicks the control of that name or text as a user does: a check box toggles first.</summary>
    Protected Shared Function Click(form As Form, nameOrText As String) As Boolean
        Dim target As Control = form.Controls.Cast(Of Control)().First(Function(c) c.Name = nameOrText OrElse c.Text = nameOrText)
        target.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
        Return True
    End Function

    ''' <summary>The visible lists from top to bottom, each entry marked + when ticked and - when not.</summary>
    Protected Shared Function Listed(form As Form) As String
        Dim lists = form.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso (TypeOf c Is CheckedListBox OrElse TypeOf c Is ListView)).OrderBy(Function(c) c.Top)
        Return String.Join(" | ", lists.Select(Function(c) c.Name & ": " & String.Join(" ", Entries(c))))
    End Function

    Private Shared Function Entries(list As Control) As IEnumerable(Of String)
        Dim files As ListView = TryCast(list, ListView)
        If files IsNot Nothing Then Return files.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & If(i.Checked, "+", "-"))
        Dim boxes As CheckedListBox = list
        Return Enumerable.Range(0, boxes.Items.Count).Select(Function(i) CStr(boxes.Items(i)) & If(boxes.GetItemChecked(i), "+", "-"))
    End Function

End Class
