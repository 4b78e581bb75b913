' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook), which needs Outlook and COM:
' an in-memory Outlook session on one mailbox, with only the members that the add-in and the example
' call. Members marked "stand-in only" take what a user or Exchange would give Outlook.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olDistributionListItem = 7
    End Enum

    Public Enum OlObjectClass
        olMail = 43
        olMeetingRequest = 53
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderCalendar = 9
        olFolderContacts = 10
    End Enum

    Public Enum OlMailRecipientType
        olTo = 1
        olCC = 2
        olBCC = 3
    End Enum

    Public Enum OlMeetingRecipientType
        olRequired = 1
        olOptional = 2
        olResource = 3
    End Enum

    Public Enum OlRecurrenceState
        olApptNotRecurring = 0
        olApptMaster = 1
    End Enum

    ''' <summary>
    ''' The running Outlook. Every Application reaches the one running session, as in Outlook.
    ''' </summary>
    Public Class Application
        Private Shared running As [NameSpace]

        Public ReadOnly Property Session As [NameSpace]

        Public Event ItemSend(Item As Object, ByRef Cancel As Boolean)

        ''' <summary>Starts Outlook with a new session on the mailbox (stand-in only).</summary>
        Public Sub New(mailbox As String)
            running = New [NameSpace](mailbox)
            Session = running
        End Sub

        Public Sub New()
            Session = running
        End Sub

        Public Function GetNamespace(type As String) As [NameSpace]
            Return Session
        End Function

        Public Function ActiveExplorer() As Explorer
            Return New Explorer()
        End Function

        Public Function CreateItem(itemType As OlItemType) As Object
            Select Case itemType
                Case OlItemType.olMailItem
                    Return New MailItem(Me)
                Case OlItemType.olAppointmentItem
                    Return New AppointmentItem(Me)
                Case Else
                    Return New DistListItem(Me)
            End Select
        End Function

        ''' <summary>
        ''' Sends as Outlook does: resolves the recipients, raises ItemSend and, unless a handler
        ''' cancels, files the item in Sent Items. Returns whether it was sent.
        ''' </summary>
        Friend Function Submit(item As OutlookItem, recipients As Recipients) As Boolean
            If Not recipients.ResolveAll() Then Throw New InvalidOperationException("Outlook does not recognize one or more names.")
            Dim cancel As Boolean = False
            RaiseEvent ItemSend(item, cancel)
            If Not cancel Then Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail).Items.Add(item)
            Return Not cancel
        End Function
    End Class

    ''' <summary>An Outlook window. There is none here, so Activate has nothing to bring forward.</summary>
    Public Class Explorer
        Public Sub Activate()
        End Sub
    End Class

    ''' <summary>An item's window; the add-in's ribbon code only names the type.</summary>
    Public Class Inspector
    End Class

    Public Class [NameSpace]
        Private ReadOnly store As MAPIFolder
        Private ReadOnly directory As New List(Of AddressEntry)

        Public ReadOnly Property Folders As New Folders(Nothing)

        ''' <summary>
        ''' The folder that the user picks when PickFolder asks; Nothing when the user cancels
        ''' (stand-in only).
        ''' </summary>
        Public Property FolderToPick As MAPIFolder

        Friend Sub New(mailbox As String)
            store = Folders.Add(mailbox)
            For Each name In {"Inbox", "Sent Items", "Calendar", "Contacts"}
                store.Folders.Add(name)
            Next
        End Sub

        Public Function GetDefaultFolder(folder As OlDefaultFolders) As MAPIFolder
            Select Case folder
                Case OlDefaultFolders.olFolderSentMail
                    Return store.Folders("Sent Items")
                Case OlDefaultFolders.olFolderCalendar
                    Return store.Folders("Calendar")
                Case Else
                    Return store.Folders("Contacts")
            End Select
        End Function

        Public Function PickFolder() As MAPIFolder
            Return FolderToPick
        End Function

        Public Function CreateRecipient(name As String) As Recipient
            Return New Recipient(Me, name)
        End Function

        ''' <summary>
        ''' Adds a user ("EX") or a distribution list ("MAPIPDL") to the Exchange directory that
        ''' names resolve in (stand-in only: Exchange keeps the directory).
        ''' </summary>
        Public Sub AddDirectoryEntry(type As String, name As String, smtpAddress As String)
            Dim x500 As String = "/o=Example/ou=Exchange/cn=Recipients/cn=" & name
            directory.Add(If(type = "EX", New ExchangeUser(name, x500, smtpAddress), New AddressEntry(type, name, x500, smtpAddress)))
        End Sub

        ''' <summary>
        ''' Finds what a name or address stands for: a directory entry, else a distribution list in
        ''' Contacts, else any SMTP address. Nothing when none fits.
        ''' </summary>
        Friend Function FindEntry(text As String) As AddressEntry
            Dim found As AddressEntry = directory.Find(Function(e) Same(e.Name, text) OrElse Same(e.Address, text) OrElse Same(e.SmtpAddress, text))
            If found IsNot Nothing Then Return found
            Dim contacts As Items = GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items
            For i As Integer = 1 To contacts.Count
                Dim list As DistListItem = TryCast(contacts(i), DistListItem)
                If list IsNot Nothing AndAlso Same(list.DLName, text) Then Return New AddressEntry("MAPIPDL", list.DLName, "", "")
            Next
            If text.Contains("@") Then Return New AddressEntry("SMTP", text, text, text)
            Return Nothing
        End Function

        Friend Shared Function Same(a As String, b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class Folders
        Private ReadOnly parent As MAPIFolder
        Private ReadOnly list As New List(Of MAPIFolder)

        Friend Sub New(parent As MAPIFolder)
            Me.parent = parent
        End Sub

        ''' <summary>The subfolder of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As MAPIFolder
            Get
                Return list.Find(Function(f) [NameSpace].Same(f.Name, name))
            End Get
        End Property

        Public Function Add(name As String) As MAPIFolder
            Dim folder As New MAPIFolder(name, parent)
            list.Add(folder)
            Return folder
        End Function
    End Class

    Public Class MAPIFolder
        Private ReadOnly parent As MAPIFolder

        Public ReadOnly Property Name As String
        Public ReadOnly Property Folders As Folders
        Public ReadOnly Property Items As Items

        Friend Sub New(name As String, parent As MAPIFolder)
            Me.Name = name
            Me.parent = parent
            Folders = New Folders(Me)
            Items = New Items(Me)
        End Sub

        ''' <summary>The path from the mailbox, such as \\me@example.com\Inbox\Projects.</summary>
        Public ReadOnly Property FolderPath As String
            Get
                Return If(parent Is Nothing, "\\" & Name, parent.FolderPath & "\" & Name)
            End Get
        End Property
    End Class

    Public Class Items
        Private ReadOnly folder As MAPIFolder
        Private ReadOnly list As New List(Of OutlookItem)

        Public Event ItemAdd(Item As Object)

        Friend Sub New(folder As MAPIFolder)
            Me.folder = folder
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return list(index - 1)
            End Get
        End Property

        ''' <summary>
        ''' Files the item here, taking it out of the folder that held it and giving it an EntryID.
        ''' ItemAdd is raised unless silent is set.
        ''' </summary>
        Friend Sub Add(item As OutlookItem, Optional silent As Boolean = False)
            If item.Folder IsNot Nothing Then item.Folder.Items.list.Remove(item)
            item.Folder = folder
            If item.EntryID = "" Then item.EntryID = Guid.NewGuid().ToString("N")
            list.Add(item)
            If Not silent Then RaiseEvent ItemAdd(item)
        End Sub
    End Class

    ''' <summary>What every item has: its Outlook, the folder that holds it and its EntryID.</summary>
    Public MustInherit Class OutlookItem
        Friend ReadOnly Application As Application
        Friend Folder As MAPIFolder

        ''' <summary>Empty until the item is saved in a folder.</summary>
        Public Property EntryID As String = ""

        Public ReadOnly Property PropertyAccessor As PropertyAccessor

        Friend Sub New(application As Application)
            Me.Application = application
            PropertyAccessor = New PropertyAccessor(Me)
        End Sub

        Protected Sub SaveIn(defaultFolder As OlDefaultFolders)
            If Folder Is Nothing Then Application.Session.GetDefaultFolder(defaultFolder).Items.Add(Me)
        End Sub
    End Class

    Public Class PropertyAccessor
        Private Const PR_SMTP_ADDRESS As String = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"

        Public ReadOnly Property Parent As Object

        Friend Sub New(parent As Object)
            Me.Parent = parent
        End Sub

        ''' <summary>
        ''' Reads a MAPI property. The only one kept here is a resolved recipient's SMTP address;
        ''' asking for any other raises, as Outlook does for a property that is not there.
        ''' </summary>
        Public Function GetProperty(schemaName As String) As Object
            Dim recipient As Recipient = TryCast(Parent, Recipient)
            If schemaName = PR_SMTP_ADDRESS AndAlso recipient IsNot Nothing AndAlso recipient.Resolved Then
                Return recipient.AddressEntry.SmtpAddress
            End If
            Throw New ArgumentException("The property """ & schemaName & """ is unknown or cannot be found.")
        End Function
    End Class

    Public Class AddressEntry
        Friend ReadOnly SmtpAddress As String

        Public ReadOnly Property Type As String
        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String

        Friend Sub New(type As String, name As String, address As String, smtpAddress As String)
            Me.Type = type
            Me.Name = name
            Me.Address = address
            Me.SmtpAddress = smtpAddress
        End Sub

        Public Function GetExchangeUser() As ExchangeUser
            Return TryCast(Me, ExchangeUser)
        End Function
    End Class

    Public Class ExchangeUser
        Inherits AddressEntry

        Friend Sub New(name As String, address As String, smtpAddress As String)
            MyBase.New("EX", name, address, smtpAddress)
        End Sub

        Public ReadOnly Property PrimarySmtpAddress As String
            Get
                Return SmtpAddress
            End Get
        End Property
    End Class

    Public Class Recipient
        Private ReadOnly session As [NameSpace]

        Public ReadOnly Property Name As String
        Public Property Type As Integer = 1
        Public ReadOnly Property AddressEntry As AddressEntry
        Public ReadOnly Property PropertyAccessor As PropertyAccessor

        Friend Sub New(session As [NameSpace], name As String)
            Me.session = session
            Me.Name = name
            PropertyAccessor = New PropertyAccessor(Me)
        End Sub

        Public ReadOnly Property Resolved As Boolean
            Get
                Return AddressEntry IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Address As String
            Get
                Return If(Resolved, AddressEntry.Address, "")
            End Get
        End Property

        Public Function Resolve() As Boolean
            _AddressEntry = session.FindEntry(Name)
            Return Resolved
        End Function
    End Class

    Public Class Recipients
        Private ReadOnly session As [NameSpace]
        Friend ReadOnly List As New List(Of Recipient)

        Friend Sub New(session As [NameSpace])
            Me.session = session
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Recipient
            Get
                Return List(index - 1)
            End Get
        End Property

        Public Function Add(name As String) As Recipient
            Dim recipient As New Recipient(session, name)
            List.Add(recipient)
            Return recipient
        End Function

        Public Sub Remove(index As Integer)
            List.RemoveAt(index - 1)
        End Sub

        ''' <summary>Resolves every recipient; True when all of them resolved.</summary>
        Public Function ResolveAll() As Boolean
            Return List.Where(Function(r) Not r.Resolve()).Count() = 0
        End Function
    End Class

    Public Class Attachments
        Implements IEnumerable

        Friend ReadOnly List As New List(Of Attachment)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Attachment
            Get
                Return List(index - 1)
            End Get
        End Property

        ''' <summary>Attaches a copy of the file at the path.</summary>
        Public Function Add(source As String) As Attachment
            Dim attachment As New Attachment(Me, IO.Path.GetFileName(source), IO.File.ReadAllBytes(source))
            List.Add(attachment)
            Return attachment
        End Function

        ''' <summary>Walks a snapshot, so that an attachment can be deleted on the way.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Attachment
        Private ReadOnly owner As Attachments
        Friend ReadOnly Content As Byte()

        Public ReadOnly Property FileName As String

        Friend Sub New(owner As Attachments, fileName As String, content As Byte())
            Me.owner = owner
            Me.FileName = fileName
            Me.Content = content
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return FileName
            End Get
        End Property

        Public Sub Delete()
            owner.List.Remove(Me)
        End Sub

        Public Sub SaveAsFile(path As String)
            IO.File.WriteAllBytes(path, Content)
        End Sub
    End Class

    Public Class MailItem
        Inherits OutlookItem

        Public ReadOnly Property [Class] As OlObjectClass = OlObjectClass.olMail
        Public ReadOnly Property Recipients As Recipients
        Public ReadOnly Property Attachments As New Attachments()

        Friend Sub New(application As Application)
            MyBase.New(application)
            Recipients = New Recipients(application.Session)
        End Sub

        ''' <summary>
        ''' To, CC and BCC list the names of the recipients of their type, "; " between them.
        ''' Setting one replaces those recipients with the names that it lists, ";" between them.
        ''' </summary>
        Public Property [To] As String
            Get
                Return Line(OlMailRecipientType.olTo)
            End Get
            Set(value As String)
                SetLine(OlMailRecipientType.olTo, value)
            End Set
        End Property

        Public Property CC As String
            Get
                Return Line(OlMailRecipientType.olCC)
            End Get
            Set(value As String)
                SetLine(OlMailRecipientType.olCC, value)
            End Set
        End Property

        Public Property BCC As String
            Get
                Return Line(OlMailRecipientType.olBCC)
            End Get
            Set(value As String)
                SetLine(OlMailRecipientType.olBCC, value)
            End Set
        End Property

        Private Function Line(type As OlMailRecipientType) As String
            Return String.Join("; ", Recipients.List.Where(Function(r) r.Type = type).Select(Function(r) r.Name))
        End Function

        Private Sub SetLine(type As OlMailRecipientType, names As String)
            Recipients.List.RemoveAll(Function(r) r.Type = type)
            For Each name As String In names.Split(";"c).Select(Function(n) n.Trim()).Where(Function(n) n <> "")
                Recipients.Add(name).Type = type
            Next
        End Sub

        Public Sub Send()
            Application.Submit(Me, Recipients)
        End Sub

        ''' <summary>
        ''' Puts a copy beside the mail. Outlook tells ItemAdd of a copy only later, so a handler
        ''' that copies is not run again on its own copy.
        ''' </summary>
        Public Function Copy() As Object
            Dim twin As New MailItem(Application)
            For Each recipient As Recipient In Recipients.List
                twin.Recipients.Add(recipient.Name).Type = recipient.Type
            Next
            For Each attachment As Attachment In Attachments.List
                twin.Attachments.List.Add(New Attachment(twin.Attachments, attachment.FileName, attachment.Content))
            Next
            Folder.Items.Add(twin, silent:=True)
            Return twin
        End Function

        Public Function Move(destination As MAPIFolder) As Object
            destination.Items.Add(Me)
            Return Me
        End Function
    End Class

    ''' <summary>A contact; the add-in only tells contacts from distribution lists.</summary>
    Public Class ContactItem
    End Class

    Public Class DistListItem
        Inherits OutlookItem

        Private ReadOnly members As New List(Of Recipient)

        Public Property DLName As String

        Friend Sub New(application As Application)
            MyBase.New(application)
        End Sub

        Public ReadOnly Property MemberCount As Integer
            Get
                Return members.Count
            End Get
        End Property

        Public Function GetMember(index As Integer) As Recipient
            Return members(index - 1)
        End Function

        Public Sub AddMember(recipient As Recipient)
            members.Add(recipient)
        End Sub

        Public Sub Save()
            SaveIn(OlDefaultFolders.olFolderContacts)
        End Sub
    End Class

    Public Class AppointmentItem
        Inherits OutlookItem

        Public ReadOnly Property Recipients As Recipients
        Public Property Start As Date
        Public Property [End] As Date
        Public Property AllDayEvent As Boolean

        ''' <summary>Settable here (stand-in only); Outlook takes it from the recurrence pattern.</summary>
        Public Property RecurrenceState As OlRecurrenceState

        Friend Sub New(application As Application)
            MyBase.New(application)
            Recipients = New Recipients(application.Session)
        End Sub

        Public Sub Save()
            SaveIn(OlDefaultFolders.olFolderCalendar)
        End Sub

        ''' <summary>
        ''' Sends the meeting request. A sent meeting is saved in the calendar, so sending it again
        ''' sends an update.
        ''' </summary>
        Public Sub Send()
            If Application.Submit(New MeetingItem(Me), Recipients) Then Save()
        End Sub
    End Class

    ''' <summary>The request that sending a meeting makes; its attendees are the meeting's.</summary>
    Public Class MeetingItem
        Inherits OutlookItem

        Private ReadOnly appointment As AppointmentItem

        Public ReadOnly Property [Class] As OlObjectClass = OlObjectClass.olMeetingRequest

        Friend Sub New(appointment As AppointmentItem)
            MyBase.New(appointment.Application)
            Me.appointment = appointment
        End Sub

        Public ReadOnly Property Recipients As Recipients
            Get
                Return appointment.Recipients
            End Get
        End Property

        Public Function GetAssociatedAppointment(addToCalendar As Boolean) As AppointmentItem
            Return appointment
        End Function
    End Class

End Namespace
