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

    ''' <summary>
    ''' An empty licence is invalid without asking; any other is checked with the licence server.
    ''' </summary>
    Public Function ValidateLicense(strLicenseInfo As String) As Boolean
        If strLicenseInfo = "" Then Return False
        Return LicenseServer.Validate(strLicenseInfo)
    End Function

End Module
