''' <summary>
''' Drives the Confirm Sending dialog that a mail send opens and checks what reaches the mail and
''' the Sent Mail folder. Each test queues its answers with Answer before calling Send, then asserts
''' on text captured inside an answer, on Seen and on SentCount. Listed renders only visible lists,
''' top to bottom, so its strings also show which lists the dialog hides.
''' </summary>
Public Class MailTests
    Inherits AddInTest

    <Fact>
    Public Sub The_dialog_lists_every_recipient_and_file_ticked_and_Send_keeps_only_the_ticked_recipients()
        Load()
        Dim mail As Outlook.MailItem = NewMail("ann@example.com;bob@example.com", "carl@example.com", "dora@example.com", {"report.pdf"})
        Dim shown As String = Nothing
        Dim fileColumn, fileArea As Integer
        Answer(("Confirm Sending", Function(f)
                                       shown = Listed(f)
                                       Dim files As ListView = Find(Of ListView)(f, "lstFiles")
                                       fileColumn = files.Columns(0).Width
                                       fileArea = files.ClientSize.Width
                                       ' Index 1 of lstTo is bob, the second address on the To
                                       ' line, so only ann should stay in To while CC and BCC are
                                       ' untouched.
                                       Find(Of CheckedListBox)(f, "lstTo").SetItemChecked(1, False)
                                       Return Click(f, "cmdSend")
                                   End Function))
        mail.Send()

        Assert.Equal("lstTo: ann@example.com+ bob@example.com+ | lstCC: carl@example.com+ | lstBCC: dora@example.com+ | lstFiles: report.pdf+", shown)
        ' The file column is expected to span the list's whole client width.
        Assert.Equal(fileArea, fileColumn)
        Assert.Equal({"ann@example.com", "carl@example.com", "dora@example.com"}, {mail.To, mail.CC, mail.BCC})
        Assert.Equal(1, SentCount())
    End Sub

    <Fact>
    Public Sub A_mail_without_recipients_or_with_an_empty_To_is_refused_and_nothing_ticked_keeps_the_dialog_until_Cancel()
        Load()
        ' A mail with no recipient at all shows two messages in turn, the general one and then the
        ' To one; a mail with only a CC, below, shows just the To one.
        Answer(("Please select at least one recipient", Function(f) Click(f, "OK")),
               ("Please select at least one recipient in 'To' field", Function(f) Click(f, "OK")))
        NewMail("").Send()
        Answer(("Please select at least one recipient in 'To' field", Function(f) Click(f, "OK")))
        NewMail("", "carl@example.com").Send()
        ' All entries start ticked, so chkAll clears them; Click always returns True, so AndAlso
        ' only orders the two clicks. The refusal is answered by the nested timer while cmdSend's
        ' click still runs, and the dialog stays open for Cancel.
        Answer(("Confirm Sending", Function(f) Click(f, "chkAll") AndAlso Click(f, "cmdSend")),
               ("Please select at least one email address to send", Function(f) Click(f, "OK")),
               ("Confirm Sending", Function(f) Click(f, "cmdCancel")))
        NewMail("ann@example.com").Send()

        Assert.Equal({"Please select at least one recipient", "Please select at least one recipient in 'To' field",
                      "Please select at least one recipient in 'To' field",
                      "Confirm Sending", "Please select at least one email address to send", "Confirm Sending"}, Seen)
        Assert.Equal(0, SentCount())
    End Sub

    <Fact>
    Public Sub Send_removes_the_unticked_attachment_and_keeps_the_other()
        Load()
        Dim mail As Outlook.MailItem = NewMail("ann@example.com", attachments:={"report.pdf", "notes.txt"})
        Answer(("Confirm Sending", Function(f)
                                       ' Item 0 is report.pdf, the first attachment added, so only
                                       ' notes.txt should remain.
                                       Find(Of ListView)(f, "lstFiles").Items(0).Checked = False
                                       Return Click(f, "cmdSend")
                                   End Function))
        mail.Send()

        Assert.Equal("notes.txt", Assert.Single(mail.Attachments.Cast(Of Outlook.Attachment)()).FileName)
        Assert.Equal(1, SentCount())
    End Sub

    <Fact>
    Public Sub Exchange_users_show_their_primary_address_and_distribution_lists_their_members()
        Load()
        OutlookApp.Session.AddDirectoryEntry("EX", "Jane Doe", "jane@example.com")
        OutlookApp.Session.AddDirectoryEntry("MAPIPDL", "Sales", "sales@example.com")
        Dim team As Outlook.DistListItem = OutlookApp.CreateItem(Outlook.OlItemType.olDistributionListItem)
        team.DLName = "Team"
        For Each address As String In {"tom@example.com", "tina@example.com"}
            Dim member As Outlook.Recipient = OutlookApp.Session.CreateRecipient(address)
            ' The saved list Team, named on the CC line, is expected to appear as tom and tina in
            ' lstCC.
            member.Resolve()
            team.AddMember(member)
        Next
        team.Save()
        Dim shown As String = Nothing
        Answer(("Confirm Sending", Function(f)
                                       shown = Listed(f)
                                       Return Click(f, "cmdCancel")
                                   End Function))
        NewMail("Jane Doe;ann@example.com", "Team", "Sales").Send()

        Assert.Equal("lstTo: jane@example.com+ ann@example.com+ | lstCC: tom@example.com+ tina@example.com+ | lstBCC: sales@example.com+", shown)
        Assert.Equal(0, SentCount())
    End Sub

    <Fact>
    Public Sub Select_All_clears_and_ticks_every_recipient_in_both_dialogs()
        Load()
        Dim shown As New List(Of String)
        ' The first chkAll click clears every ticked entry and the second ticks them all again;
        ' both states are captured before Cancel.
        Dim toggleTwice As Func(Of Form, Boolean) = Function(f)
                                                        Click(f, "chkAll")
                                                        shown.Add(Listed(f))
                                                        Click(f, "chkAll")
                                                        shown.Add(Listed(f))
                                                        Return Click(f, "cmdCancel")
                                                    End Function
        Answer(("Confirm Sending", toggleTwice))
        NewMail("ann@example.com", "carl@example.com", "dora@example.com").Send()
        Answer(("Confirm Sending Meeting", toggleTwice))
        NewMeeting("ann@example.com;bob@example.com").Send()

        ' The meeting dialog shows only lstTo, and the mail without attachments shows no lstFiles,
        ' because Listed skips hidden lists.
        Assert.Equal({"lstTo: ann@example.com- | lstCC: carl@example.com- | lstBCC: dora@example.com-",
                      "lstTo: ann@example.com+ | lstCC: carl@example.com+ | lstBCC: dora@example.com+",
                      "lstTo: ann@example.com- bob@example.com-",
                      "lstTo: ann@example.com+ bob@example.com+"}, shown)
    End Sub

    <Fact>
    Public Sub With_delay_on_Send_counts_down_and_a_bypass_waits_on_No_and_sends_on_Yes()
        SaveSetting("ConfirmSend", "Send", "Delay", True)
        Load()
        ' With delay on, cmdSend counts down in its text; an act that returns False is retried on
        ' a later tick, so each step waits for its count. No returns to the counting dialog, and
        ' Yes sends at once.
        Answer(("Confirm Sending", Function(f) Find(Of Button)(f, "cmdSend").Text = "Send (9)" AndAlso Click(f, "cmdSend")),
               (BypassQuestion, Function(f) Click(f, "No")),
               ("Confirm Sending", Function(f) Find(Of Button)(f, "cmdSend").Text = "Send (8)" AndAlso Click(f, "cmdSend")),
               (BypassQuestion, Function(f) Click(f, "Yes")))
        NewMail("ann@example.com").Send()

        Assert.Equal({"Confirm Sending", BypassQuestion, "Confirm Sending", BypassQuestion}, Seen)
        Assert.Equal(1, SentCount())
    End Sub

    <Fact>
    Public Sub With_copy_on_a_ticked_mail_is_copied_to_the_picked_folder_once_it_lands_in_Sent_Items()
        SaveSetting("ConfirmSend", "Send", "Copy", True)
        Load()
        Dim projects As Outlook.MAPIFolder = OutlookApp.Session.Folders("me@example.com").Folders("Inbox").Folders.Add("Projects")
        OutlookApp.Session.FolderToPick = projects
        ' The act returns False until chkFile is visible; ticking it asks for this mail to be
        ' copied.
        Dim tickAndSend As Func(Of Form, Boolean) = Function(f) Find(Of CheckBox)(f, "chkFile").Visible AndAlso Click(f, "chkFile") AndAlso Click(f, "cmdSend")
        Answer(("Confirm Sending", tickAndSend), ("Email copied to Projects", Function(f) Click(f, "OK")))
        NewMail("ann@example.com").Send()
        ' The user cancels the folder pick: nothing is filed.
        OutlookApp.Session.FolderToPick = Nothing
        Answer(("Confirm Sending", tickAndSend))
        NewMail("bob@example.com").Send()

        Assert.Equal({"Confirm Sending", "Email copied to Projects", "Confirm Sending"}, Seen)
        Assert.Equal(2, SentCount())
        ' Outlook collections count from 1, so Items(1) is the only copy, made from ann's mail;
        ' bob's was sent but not filed.
        Assert.Equal("ann@example.com", DirectCast(projects.Items(1), Outlook.MailItem).To)
        Assert.Equal(1, projects.Items.Count)
    End Sub

End Class
