' Outlook's part and no more: starts the stand-in Outlook on me@example.com, loads the add-in as
' Outlook does, carries out one command as a user would, prints the result and unloads the add-in.
'   ribbon [--click chkConfirm|chkDelay|chkCopy]...
'   send --to LIST [--cc LIST] [--bcc LIST] [--attach FILE]... [--exchange "NAME=ADDRESS"]...
'        [--list "NAME=ADDRESS;ADDRESS"]... [--pick FOLDER]
'   meeting --to LIST --start "yyyy-MM-dd HH:mm" --end "yyyy-MM-dd HH:mm" [--all-day] [--recurring]
'        [--update] [--exchange "NAME=ADDRESS"]...
Module Program

    Private arguments As String()

    Function Main(args As String()) As Integer
        arguments = args
        Dim outlook As New Application("me@example.com")
        Dim host As New AddInHost(GetType(ConfirmSendWithselrovanlogo.ThisAddIn).Assembly, outlook)
        Try
            Select Case If(args.Length > 0, args(0), "")
                Case "ribbon"
                    Ribbon(host.Ribbons(0))
                Case "send"
                    SendMail(outlook)
                Case "meeting"
                    SendMeeting(outlook)
                Case Else
                    Console.Error.WriteLine("usage: ribbon | send | meeting (see README.md)")
                    Return 2
            End Select
        Finally
            host.Unload()
        End Try
        Return 0
    End Function

    ''' <summary>Every value given to the option, in order.</summary>
    Private Function Values(name As String) As List(Of String)
        Dim found As New List(Of String)
        For i As Integer = 1 To arguments.Length - 2
            If arguments(i) = name Then found.Add(arguments(i + 1))
        Next
        Return found
    End Function

    Private Function Value(name As String) As String
        Return Values(name).DefaultIfEmpty("").Last()
    End Function

    Private Sub Ribbon(ribbon As RibbonBase)
        Dim tab As RibbonTab = ribbon.Tabs(0)
        Dim boxes As List(Of RibbonCheckBox) = tab.Groups(0).Items.OfType(Of RibbonCheckBox)().ToList()
        For Each name As String In Values("--click")
            boxes.Single(Function(b) b.Name = name).PerformClick()
        Next
        Console.WriteLine("Tab: " & tab.Label)
        Console.WriteLine("Group: " & tab.Groups(0).Label)
        For Each box As RibbonCheckBox In boxes
            Console.WriteLine(box.Label & "  checked: " & box.Checked & "  enabled: " & box.Enabled)
        Next
    End Sub

    ''' <summary>Adds each --exchange user to the directory; what it returns tells whether the item reached Sent Items.</summary>
    Private Function Prepare(outlook As Application) As Func(Of Boolean)
        For Each entry As String In Values("--exchange")
            Dim parts As String() = entry.Split("="c)
            outlook.Session.AddDirectoryEntry("EX", parts(0), parts(1))
        Next
        Dim sent As Boolean = False
        AddHandler outlook.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail).Items.ItemAdd, Sub(item) sent = True
        Return Function() sent
    End Function

    Private Sub SendMail(outlook As Application)
        Dim wasSent As Func(Of Boolean) = Prepare(outlook)
        For Each entry As String In Values("--list")
            Dim parts As String() = entry.Split("="c)
            Dim list As DistListItem = outlook.CreateItem(OlItemType.olDistributionListItem)
            list.DLName = parts(0)
            For Each address As String In parts(1).Split(";"c)
                Dim member As Recipient = outlook.Session.CreateRecipient(address)
                member.Resolve()
                list.AddMember(member)
            Next
            list.Save()
        Next
        Dim filed As New List(Of String)
        If Value("--pick") <> "" Then
            ' The folder that the user will pick, made if the mailbox lacks it.
            Dim folder As MAPIFolder = outlook.Session.Folders("me@example.com")
            For Each name As String In Value("--pick").Split("\"c)
                folder = If(folder.Folders(name), folder.Folders.Add(name))
            Next
            outlook.Session.FolderToPick = folder
            AddHandler folder.Items.ItemAdd, Sub(item) filed.Add(folder.FolderPath)
        End If

        Dim mail As MailItem = outlook.CreateItem(OlItemType.olMailItem)
        mail.To = Value("--to")
        mail.CC = Value("--cc")
        mail.BCC = Value("--bcc")
        For Each file As String In Values("--attach")
            mail.Attachments.Add(IO.Path.GetFullPath(file))
        Next
        mail.Send()

        Console.WriteLine(If(wasSent(), "sent", "cancelled"))
        Console.WriteLine("To: " & mail.To)
        Console.WriteLine("CC: " & mail.CC)
        Console.WriteLine("BCC: " & mail.BCC)
        Console.WriteLine("Attachments: " & String.Join(", ", mail.Attachments.Cast(Of Attachment)().Select(Function(a) a.FileName)))
        For Each path As String In filed
            Console.WriteLine("Filed: " & path)
        Next
    End Sub

    Private Sub SendMeeting(outlook As Application)
        Dim wasSent As Func(Of Boolean) = Prepare(outlook)
        Dim meeting As AppointmentItem = outlook.CreateItem(OlItemType.olAppointmentItem)
        For Each name As String In Value("--to").Split(";"c)
            meeting.Recipients.Add(name.Trim())
        Next
        meeting.Start = Date.ParseExact(Value("--start"), "yyyy-MM-dd HH:mm", Nothing)
        meeting.End = Date.ParseExact(Value("--end"), "yyyy-MM-dd HH:mm", Nothing)
        meeting.AllDayEvent = arguments.Contains("--all-day")
        If arguments.Contains("--recurring") Then meeting.RecurrenceState = OlRecurrenceState.olApptMaster
        ' An update: the meeting was saved before, so it has an EntryID.
        If arguments.Contains("--update") Then meeting.Save()
        meeting.Send()

        Console.WriteLine(If(wasSent(), "sent", "cancelled"))
        Console.WriteLine("Recipients: " & String.Join("; ", Enumerable.Range(1, meeting.Recipients.Count).Select(Function(i) meeting.Recipients(i).Name)))
        Console.WriteLine("Start: " & meeting.Start.ToString("yyyy-MM-dd HH:mm"))
        Console.WriteLine("End: " & meeting.End.ToString("yyyy-MM-dd HH:mm"))
        Console.WriteLine("All day: " & meeting.AllDayEvent)
    End Sub

End Module
