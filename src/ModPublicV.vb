Imports Microsoft.Office.Interop
Module modPublicV

    ''' <summary>
    ''' Values match Outlook's OlObjectClass codes for mail and meeting request items.
    ''' </summary>
    Public Enum OutlookEnum
        olMail = 43
        olMeetingRequest = 53
    End Enum
    Public oMailItem As Outlook.MailItem
    Public oMeetingItem As Outlook.MeetingItem
    Public blnAllowSend As Boolean = False
    Public strAttachments As String = ""

End Module
