Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Outlook
Imports Outlook = Microsoft.Office.Interop.Outlook

Public NotInheritable Class ThisAddIn

    ''' <summary>
    ''' Kept as a class field rather than a local so the Items reference, and with it the ItemAdd
    ''' handler below, stays alive for the whole session.
    ''' </summary>
    Dim WithEvents sentItems As Items

    ''' <summary>
    ''' When True, every send checks the stored licence with ValidateLicense; when False, the
    ''' licence counts as valid and the licence dialog never appears.
    ''' </summary>
    Private blnEnableLicense As Boolean = True
    ''' <summary>
    ''' Set in ItemSend when the user picks a folder and cleared in sentItems_ItemAdd. It carries
    ''' the choice across the gap between sending and the item landing in Sent Items. Only one
    ''' folder is pending at a time, so a later pick replaces an earlier one.
    ''' </summary>
    Private movedFolder As MAPIFolder = Nothing

    Private Sub ThisAddIn_Startup() Handles Me.Startup

        Dim sentFolder As MAPIFolder
        ' Only the default Sent Items folder is watched, so mail saved to any other folder after
        ' sending is never copied.
        sentFolder = Application.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail)

        sentItems = sentFolder.Items
    End Sub

    ''' <summary>
    ''' Adds one recipient's address or addresses to the To, CC or BCC list, with olTo, olCC or olBCC
    ''' choosing the list. Any other value adds nothing. The address entry and the recipient are both
    ''' released on the way out, and the caller's variable is set to Nothing, so the caller cannot
    ''' use or release that recipient again after this call.
    ''' </summary>
    Private Sub PopulateSendEmail(ByRef frmSendEmail As SendMail,
ByRef oTempRecipient As Recipient,
ByVal intEmailType As Integer)
        ' this procedure adds all the email addresses
        ' to the list box on the frmSendEmail form

        ' create variable to hold email address
        Dim strEmailAddress As String = ""

        If Not oTempRecipient Is Nothing Then

            Try
                Dim oAE As AddressEntry = oTempRecipient.AddressEntry

                If Not oAE Is Nothing Then
                    Try
                        '~~> Check for Exchange User
                        '~~> Remember that it could be a recipient from an address book....
                        If oAE.Type = "EX" Or oAE.Type = "MAPIPDL" Then

                            strEmailAddress = GetSMTPAddressViaOutlookObjectModel(oAE)

                        Else
                            '~~> Also the above code needs to be on another thread if you want to continously loop recipients
                            '~~> for a LOT of email addresses. i.e. in case the membercount is a lot.
                            '~~> This would accomplish the same as checking for Exchange User but also gets those users not in your address book.
                            strEmailAddress = oAE.Address

                        End If

                        ' just in case Outlook returns multiple email addresses
                        Dim strToArray() As String = Split(strEmailAddress, ";", , vbTextCompare)
                        ' A result with no ";" is added whole, even when it is empty.
                        If UBound(strToArray) = 0 Then
                            If intEmailType = OlMailRecipientType.olTo Then
                                'add email address for specific email account
                                frmSendEmail.lstTo.Items.Add(strEmailAddress, True)
                            End If

                            ' for the Cc lstCC
                            If intEmailType = OlMailRecipientType.olCC Then
                                'add email address for specific email account
                                frmSendEmail.lstCC.Items.Add(strEmailAddress, True)
                            End If

                            'for the Bcc lstBcc
                            If intEmailType = OlMailRecipientType.olBCC Then
                                'add email address for specific email account
                                frmSendEmail.lstBCC.Items.Add(strEmailAddress, True)
                            End If
                        Else
                            ' A list result such as "a@x;b@x;" splits into three parts. The
                            ' trailing ";" leaves an empty last part, and the check below skips
                            ' it.
                            For intReciept As Integer = 0 To UBound(strToArray)
                                If strToArray(intReciept) <> "" Then
                                    If intEmailType = OlMailRecipientType.olTo Then
                                        'add email address for specific email account
                                        frmSendEmail.lstTo.Items.Add(strToArray(intReciept), True)
                                    End If

                                    ' for the Cc lstCC
                                    If intEmailType = OlMailRecipientType.olCC Then
                                        'add email address for specific email account
                                        frmSendEmail.lstCC.Items.Add(strToArray(intReciept), True)
                                    End If

                                    'for the Bcc lstBcc
                                    If intEmailType = OlMailRecipientType.olBCC Then
                                        'add email address for specific email account
                                        frmSendEmail.lstBCC.Items.Add(strToArray(intReciept), True)
                                    End If

                                End If
                            Next
                        End If
                    Finally
                        If System.Runtime.InteropServices.Marshal.IsComObject(oAE) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oAE)
                    End Try
                End If
            Finally
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempRecipient) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempRecipient)
                oTempRecipient = Nothing
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Unlike the mail version, only "EX" entries go through the lookup, and the result is added as
    ''' one entry without splitting on ";".
    ''' </summary>
    Private Sub PopulateSendMeeting(ByRef frmSendMeeting As frmSendMeeting,
ByRef oTempRecipient As Recipient)
        ' this procedure adds all the email addresses
        ' to the list box on the frmSendMeeting form

        ' create variable to hold email address
        Dim strEmailAddress As String = ""

        If Not oTempRecipient Is Nothing Then
            Try
                Dim oAE As AddressEntry = oTempRecipient.AddressEntry

                If Not oAE Is Nothing Then
                    Try
                        '~~> Check for Exchange User
                        '~~> Remember that it could be a recipient from an address book....
                        If oAE.Type = "EX" Then
                            strEmailAddress = GetSMTPAddressViaOutlookObjectModel(oAE)
                        Else
                            '~~> Also the above code needs to be on another thread if you want to continously loop recipients
                            '~~> for a LOT of email addresses. i.e. in case the membercount is a lot.
                            '~~> This would accomplish the same as checking for Exchange User but also gets those users not in your address book.
                            strEmailAddress = oAE.Address
                        End If

                        'add email address for specific email account
                        frmSendMeeting.lstTo.Items.Add(strEmailAddress, True)
                    Finally
                        If System.Runtime.InteropServices.Marshal.IsComObject(oAE) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oAE)
                    End Try
                End If
            Finally
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempRecipient) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempRecipient)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Setting blnCancel to True stops Outlook sending the item. Every path that leaves it False
    ''' lets the send go ahead, including items that are neither mail nor meeting requests.
    ''' </summary>
    Private Sub Application_ItemSend(ByVal Item As Object, ByRef blnCancel As Boolean) Handles Application.ItemSend

        Dim intCounter As Integer
        Dim strLicenseInfo As String
        Dim blnEnabled As Boolean
        Dim blnLicense As Boolean
        Dim blnContinue As Boolean = True

        ' Each list shown below adds 80 to this, and the form height and bottom controls then
        ' shift by the total. With To and attachments, -100 + 80 + 80 = 60, so the form grows by
        ' 60. With To only, -100 + 80 = -20, so the form shrinks by 20.
        Dim lngHeightIncrement As Long = -100

        Dim oTempMeetingItem As MeetingItem
        Dim oTempAppointmentItem As AppointmentItem
        Dim olTempMailItem As MailItem
        Dim oTempRecipient As Recipient
        Dim oAttachment As Attachment
        Dim frmSendEmail As New SendMail
        Dim frmLicense As New frmLicense
        Dim strToArray() As String
        Try

            ' A missing "Confirm" value defaults to "True", so the dialog is on until turned off.
            ' Text that CBool cannot convert throws, and the Catch below then cancels the send.
            blnEnabled = CBool(GetSetting("ConfirmSend", "Send", "Confirm", "True"))
            strLicenseInfo = GetSetting("ConfirmSend", "Send", "Data", "")
            'check if this user has purchased a license
            If blnEnableLicense Then
                blnLicense = ValidateLicense(strLicenseInfo)
            Else
                blnLicense = True
            End If

            ' The licence dialog appears only while confirmation is enabled. With confirmation
            ' off, nothing is shown and the send goes through unchecked.
            If blnLicense = False And blnEnabled = True Then
                'show the user the license screen
                With frmLicense
                    .ShowDialog()
                    ' Closing the licence dialog without success blocks this send.
                    If .Success = False Then
                        blnCancel = True
                        blnAllowSend = False
                    Else
                        blnLicense = True
                    End If
                End With
            End If
            If blnEnabled = True And blnLicense = True Then
                'see if the email is being sent through a specific account
                If Item.class = OutlookEnum.olMail Then
                    olTempMailItem = Item
                    oMailItem = olTempMailItem
                    If olTempMailItem.Recipients.Count = 0 Then
                        MsgBox("Please select at least one recipient", MsgBoxStyle.Information, "Missing information")
                        blnContinue = False
                    End If
                    ' An empty To line cancels the send even when CC or BCC hold recipients.
                    If olTempMailItem.To = "" Then
                        MsgBox("Please select at least one recipient in 'To' field", MsgBoxStyle.Information, "Missing information")
                        blnCancel = True
                        blnContinue = False
                    End If

                ElseIf Item.class = OutlookEnum.olMeetingRequest Then
                    oTempMeetingItem = Item
                    oMeetingItem = oTempMeetingItem

                    'get the non-existing meeting
                    oTempAppointmentItem = oTempMeetingItem.GetAssociatedAppointment(False)
                    Dim blnExists As Boolean = False
                    ' An empty EntryId means the appointment was never saved. That marks a new
                    ' meeting request, which gets the confirmation dialog; updates to existing
                    ' meetings are sent without it.
                    If oTempAppointmentItem.PropertyAccessor.Parent.EntryId = "" Then
                        'if there is no meeting
                        blnExists = False
                    Else
                        'if there is an appontment
                        blnExists = True
                    End If
                    If blnExists = False Then
                        ' SendMeeting returns True when the meeting must not be sent.
                        If SendMeeting(oTempMeetingItem) Then
                            blnCancel = True
                        End If
                    End If
                    ' Meeting requests never reach the mail dialog below.
                    blnContinue = False
                Else
                    blnContinue = False
                End If

                If blnContinue Then
                    ' The form made with the declaration is never shown, so it is disposed here.
                    frmSendEmail.Dispose()
                    'make the sendemail form
                    frmSendEmail = New SendMail()

                    'hide the list but populate the
                    'various entries
                    With frmSendEmail
                        ' Every list starts hidden, and each section below shows only the lists
                        ' that have recipients.
                        .lstBCC.Visible = False
                        .lstCC.Visible = False
                        .lstTo.Visible = False
                    End With

                    ' determine how many recipients the email has

                    '=================================
                    '~~>TO 
                    'this becomes messy with setting of searates list boxes.
                    'Empty To - have from next route (cc or bcc) move completely. (to lable as well)
                    'Has data to - have canbe empty cc, bcc - otherlists in default spots.
                    'regardless always make sure the lstFiles is always default.
                    '==================================

                    'to
                    If olTempMailItem.To = "" Then
                        'if there's no value in the To list hide the related objects
                        frmSendEmail.lblTo.Height = 0
                        frmSendEmail.lblTo.Visible = False
                        frmSendEmail.lstTo.Visible = False
                        frmSendEmail.lstTo.Height = 0
                    Else
                        'Populate TO
                        strToArray = Split(olTempMailItem.To, ";", , vbTextCompare)
                        ' Outlook collections are 1-based, so the loop runs from 1 to Count.
                        For intCounter = 1 To olTempMailItem.Recipients.Count
                            oTempRecipient = olTempMailItem.Recipients(intCounter)

                            'if recipient type is 1 then they are a To line user
                            If olTempMailItem.Recipients(intCounter).Type = OlMailRecipientType.olTo Then
                                PopulateSendEmail(frmSendEmail, oTempRecipient, OlMailRecipientType.olTo)
                            End If
                        Next
                        ' size it to enough for 1-3 users

                        lngHeightIncrement = lngHeightIncrement + 80

                        'set 'To' box to modified size and position
                        frmSendEmail.lstTo.Visible = True
                        ' Lists are 76 high and sit 6 below the list above. Labels are 18 high and
                        ' align with the top of their list.
                        frmSendEmail.lstTo.Height = 76


                    End If


                    'CC
                    If olTempMailItem.CC <> "" Then
                        'get the total number of recipients for teh email
                        strToArray = Split(olTempMailItem.To & ";" & olTempMailItem.CC, ";", , vbTextCompare)
                        'loop through all the recipients and see if any of them are 'CC' recipents
                        For intCounter = 1 To olTempMailItem.Recipients.Count
                            oTempRecipient = olTempMailItem.Recipients(intCounter)

                            'if recipient type is 2 then they are a CC line user
                            If olTempMailItem.Recipients(intCounter).Type = OlMailRecipientType.olCC Then
                                ' add their name and email address to the form
                                PopulateSendEmail(frmSendEmail, oTempRecipient, OlMailRecipientType.olCC)
                            End If
                        Next

                        If olTempMailItem.To = "" Then

                            frmSendEmail.lstCC.Top = frmSendEmail.lstTo.Top
                            frmSendEmail.lstCC.Visible = True
                            frmSendEmail.lstCC.Height = 76
                            frmSendEmail.lblcc.Visible = True
                            frmSendEmail.lblcc.Height = 18
                            frmSendEmail.lblcc.Top = frmSendEmail.lstCC.Top
                        Else
                            frmSendEmail.lstCC.Visible = True
                            frmSendEmail.lstCC.Height = 76
                            frmSendEmail.lblcc.Visible = True
                            frmSendEmail.lblcc.Height = 18
                            frmSendEmail.lstCC.Top = frmSendEmail.lstTo.Top + frmSendEmail.lstTo.Height + 6
                            frmSendEmail.lblcc.Top = frmSendEmail.lstCC.Top

                        End If

                        lngHeightIncrement = lngHeightIncrement + 80
                    End If

                    'BCC
                    If olTempMailItem.BCC <> "" Then
                        'get the totoal number of recipients for the email
                        'create a varient array listing each recipient
                        'so we can loop through them all

                        If olTempMailItem.CC <> "" Then
                            strToArray = Split(olTempMailItem.To & ";" & olTempMailItem.CC & ";" & olTempMailItem.BCC, ";", , vbTextCompare)
                        Else
                            strToArray = Split(olTempMailItem.To & ";" & olTempMailItem.BCC, ";", , vbTextCompare)
                        End If

                        ' loop through all the recipients and see if any of them are 'BCC' recipents
                        For intCounter = 1 To olTempMailItem.Recipients.Count
                            oTempRecipient = olTempMailItem.Recipients(intCounter)

                            'if recipiet type is 3 then it is a BCC line user
                            If olTempMailItem.Recipients(intCounter).Type = OlMailRecipientType.olBCC Then
                                ' add their name and email address to the form
                                PopulateSendEmail(frmSendEmail, oTempRecipient, OlMailRecipientType.olBCC)
                            End If
                        Next

                        ' size it to enough for 1-3 users
                        lngHeightIncrement = lngHeightIncrement + 80

                        'set 'bcc' box to modified size and position
                        'change to dynamic

                        If olTempMailItem.To > "" Then
                            If olTempMailItem.CC = "" Then


                                ' With To and no CC, the BCC list keeps its designer position and
                                ' only its label is aligned to it.
                                frmSendEmail.lblBCC.Top = frmSendEmail.lstBCC.Top
                                frmSendEmail.lstBCC.Height = 76

                                frmSendEmail.lblBCC.Height = 18
                                frmSendEmail.lblBCC.Visible = True
                                frmSendEmail.lstBCC.Visible = True
                            Else
                                frmSendEmail.lstBCC.Top = frmSendEmail.lstCC.Top + frmSendEmail.lstCC.Height + 6
                                frmSendEmail.lstBCC.Visible = True
                                frmSendEmail.lblBCC.Height = 18
                                frmSendEmail.lblBCC.Top = frmSendEmail.lstBCC.Top
                                frmSendEmail.lblBCC.Visible = True
                                frmSendEmail.lstBCC.Height = 76
                            End If
                        Else
                            If olTempMailItem.CC > "" Then
                                frmSendEmail.lstBCC.Top = frmSendEmail.lstCC.Height + frmSendEmail.lstCC.Top + 6
                                frmSendEmail.lstBCC.Height = 76
                                frmSendEmail.lstBCC.Visible = True
                                frmSendEmail.lblBCC.Visible = True
                                frmSendEmail.lblBCC.Top = frmSendEmail.lstBCC.Top

                            Else

                                frmSendEmail.lstBCC.Height = 76
                                frmSendEmail.lstBCC.Visible = True
                                frmSendEmail.lblBCC.Visible = True
                                frmSendEmail.lblBCC.Height = 18
                                frmSendEmail.lstBCC.Top = frmSendEmail.lstTo.Top
                                frmSendEmail.lblBCC.Top = frmSendEmail.lstBCC.Top


                            End If

                        End If

                    End If


                    'check if there are any email attachments
                    If olTempMailItem.Attachments.Count > 0 Then
                        'make sure the label for attachments is visible
                        'and make sure the list has enough height for teh attachments
                        frmSendEmail.lblAttach.Visible = True

                        For intCounter = 1 To olTempMailItem.Attachments.Count
                            'loop through all the attachments and populate the form
                            oAttachment = olTempMailItem.Attachments(intCounter)

                            'add attachment name and file location to the attachment listbox on the form
                            Dim LAttachmentName As New ListViewItem
                            LAttachmentName.Text = oAttachment.DisplayName
                            ' Tag holds the file name because removed attachments are later
                            ' matched by FileName, not by display name.
                            LAttachmentName.Tag = oAttachment.FileName
                            frmSendEmail.lstFiles.Items.Add(LAttachmentName)
                            LAttachmentName.Checked = True
                        Next

                        ' set the width of the one column to fill the lst
                        intCounter = 0
                        With frmSendEmail
                            .lstFiles.Columns(0).Width = .lstFiles.ClientSize.Width
                            .lstFiles.View = System.Windows.Forms.View.Details
                        End With
                        oAttachment = Nothing

                        ' Bit flags record which lists are shown: To = 1, CC = 2, BCC = 4. The
                        ' attachment list goes under the lowest shown list. For example, To plus
                        ' BCC gives 5, which puts it under BCC.
                        If olTempMailItem.To <> "" Then
                            intCounter = 1
                        End If
                        If olTempMailItem.CC <> "" Then
                            intCounter = (intCounter + 2)
                        End If
                        If olTempMailItem.BCC <> "" Then
                            intCounter = (intCounter + 4)
                        End If
                        Select Case intCounter 'move down
                            Case 1
                                frmSendEmail.lstFiles.Top = frmSendEmail.lstTo.Top + frmSendEmail.lstTo.Height + 6
                            Case 2, 3
                                frmSendEmail.lstFiles.Top = frmSendEmail.lstCC.Top + 6 + frmSendEmail.lstCC.Height
                            Case 4, 5, 6, 7
                                frmSendEmail.lstFiles.Top = (frmSendEmail.lstBCC.Top + 6 + frmSendEmail.lstBCC.Height)
                        End Select
                        frmSendEmail.lblFiles.Top = frmSendEmail.lstFiles.Top

                        frmSendEmail.lstFiles.Visible = True
                        frmSendEmail.lstFiles.Height = 76
                        frmSendEmail.lblFiles.Visible = True
                        lngHeightIncrement = lngHeightIncrement + 80
                        frmSendEmail.lblFiles.Height = 18
                    Else
                        ' doesn't have any attachments
                        frmSendEmail.lblAttach.Visible = False
                        frmSendEmail.lblFiles.Visible = False
                        frmSendEmail.lstFiles.Visible = False ' hide the lstitem
                    End If
                    ' Reset before the dialog so a value left from an earlier send cannot let this
                    ' one through. Only code run while the dialog is open can set it back to True
                    ' before the check below.
                    blnAllowSend = False

                    'set the height of the form to be the original height plus
                    'the height of the list growth
                    frmSendEmail.Height = lngHeightIncrement + frmSendEmail.Height

                    'move the buttons and logo down to keep them all at the bottom
                    frmSendEmail.cmdCancel.Top = frmSendEmail.cmdCancel.Top + lngHeightIncrement
                    frmSendEmail.cmdSend.Top = frmSendEmail.cmdSend.Top + lngHeightIncrement
                    frmSendEmail.pbLogo.Top = frmSendEmail.pbLogo.Top + lngHeightIncrement
                    frmSendEmail.txtGDPR.Top = frmSendEmail.txtGDPR.Top + lngHeightIncrement

                    blnAllowSend = False
                    frmSendEmail.ShowDialog()

                    'if the user is cancelling the send operation.
                    If blnAllowSend = False Then
                        blnCancel = True
                    End If
                    ' Here we have allowed the email to be sent
                    ' we now work on the list of attachments that the user chose
                    If blnAllowSend Then

                        ' oMailItem refers to the same item as olTempMailItem, so this resolves
                        ' the recipients of the mail being sent.
                        oMailItem.Recipients.ResolveAll()


                        'remove any files that were removed
                        strToArray = Split(strAttachments, ",", , vbTextCompare)

                        If UBound(strToArray) = 0 Then
                            'if only one file
                            If strAttachments <> "" Then
                                ' Only the first attachment with a matching file name is deleted
                                ' for each entry. The loop exits right after Delete, so the
                                ' changed collection is not walked further.
                                For Each oAttachment In oMailItem.Attachments
                                    If oAttachment.FileName = strAttachments Then
                                        oAttachment.Delete()
                                        Exit For
                                    End If
                                Next
                            End If
                        Else
                            For intCounter = 0 To UBound(strToArray)
                                For Each oAttachment In oMailItem.Attachments
                                    'When I added the listview the following seem to show the removed items and not the checked. So changed.
                                    If oAttachment.FileName = strToArray(intCounter) Then
                                        oAttachment.Delete()
                                        Exit For
                                    End If
                                Next

                            Next
                        End If


                        If frmSendEmail.chkFile.Checked = True Then

                            Dim oTargetFolder As MAPIFolder

                            ' PickFolder returns Nothing when the user cancels, and then no copy
                            ' is filed.
                            oTargetFolder = Application.Session.PickFolder


                            If Not oTargetFolder Is Nothing Then
                                Dim oNameSpace As [NameSpace] = Application.GetNamespace("MAPI")

                                'walk through the folder path so we can stuff the path to an object we use to move our selected mail item

                                Dim arrFolders() As String = oTargetFolder.FolderPath.Split("\")

                                Dim oFolder As MAPIFolder = oNameSpace.Folders(arrFolders(2))

                                For Count As Integer = 3 To arrFolders.Length - 1
                                    oFolder = oFolder.Folders(arrFolders(Count))
                                Next
                                movedFolder = oFolder

                            End If

                        End If
                    End If
                End If

            End If

        Catch ex As System.Exception
            ' Any error while checking or showing the dialog cancels the send, so a mail never
            ' leaves unconfirmed because of an exception.
            MsgBox(Err.Description & "-" & Err.Erl, vbCritical + vbOKOnly, "Item Sending")
            blnCancel = True
        Finally

            'release objecrs to free memory
            frmSendEmail.Dispose()
            frmSendEmail = Nothing
            frmLicense.Dispose()
            frmLicense = Nothing


            If IsNothing(oTempMeetingItem) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempMeetingItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempMeetingItem)
            End If
            If IsNothing(oTempAppointmentItem) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempAppointmentItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempAppointmentItem)
            End If
            If IsNothing(olTempMailItem) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(olTempMailItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(olTempMailItem)

            End If
            If IsNothing(oTempRecipient) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempRecipient) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempRecipient)
            End If
            If IsNothing(oAttachment) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oAttachment) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oAttachment)
            End If
            If IsNothing(oMailItem) = False Then
                ' oMailItem holds the same wrapper as olTempMailItem, released above, so that one
                ' is only cleared.
                If oMailItem IsNot olTempMailItem Then If System.Runtime.InteropServices.Marshal.IsComObject(oMailItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oMailItem)
                oMailItem = Nothing
            End If


            If blnAllowSend = True Then 'makes SuperLook reactive flaky in new Outlook versions.
                'bring outlook to the front
                Application.ActiveExplorer().Activate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fires for every item added to Sent Items. The first mail to arrive after a pick is copied,
    ''' and the Finally clears the pending folder whatever arrives, even a non-mail item or one that
    ''' fails.
    ''' </summary>
    Private Sub sentItems_ItemAdd(ByVal Item As Object) Handles sentItems.ItemAdd
        Try
            If movedFolder IsNot Nothing Then
                Dim m As Outlook.MailItem = TryCast(Item, Outlook.MailItem)
                If m IsNot Nothing Then

                    ' A copy is moved, so the sent mail itself stays in Sent Items. Move returns
                    ' the item in its new folder.
                    Dim copied As Outlook.MailItem = m.Copy
                    copied = copied.Move(movedFolder)
                    MessageBox.Show("Email copied to " & movedFolder.Name, "Copied successfully", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If


        Catch ex As SystemException

            MsgBox(Err.Description & "-" & Err.Erl, vbCritical + vbOKOnly, "Item Sent")

        Finally
            movedFolder = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Returns True to cancel the send: when there are no recipients, when the dialog closes
    ''' without sending, or when an error occurs. Returns False when the user confirms.
    ''' </summary>
    Private Function SendMeeting(ByVal oTempMeetingItem As MeetingItem) As Boolean
        oMeetingItem = oTempMeetingItem
        'set return value
        SendMeeting = False

        Dim oTempAppointmentItem As AppointmentItem
        Dim blnContinue As Boolean = True
        Dim intCounter As Integer = 0

        Dim lngHeightIncrement As Long = -100

        Dim oTempRecipient As Recipient

        Dim frmSendMeeting As New frmSendMeeting

        Try
            'check if there are no recipients
            If oTempMeetingItem.Recipients.Count = 0 Then
                MsgBox("Please select at least one recipient", MsgBoxStyle.Information, "Missing information")
                SendMeeting = True
                blnContinue = False
            End If

            If blnContinue Then
                With frmSendMeeting
                    'hide the list but populate the
                    'various entries
                    .lstTo.Visible = False
                    .pbLogo.Visible = True
                End With

                'add all the recipients
                For intCounter = 1 To oTempMeetingItem.Recipients.Count
                    oTempRecipient = oTempMeetingItem.Recipients(intCounter)
                    'get all the recipients
                    If oTempMeetingItem.Recipients(intCounter).Type = OlMeetingRecipientType.olRequired Or
                oTempMeetingItem.Recipients(intCounter).Type = OlMeetingRecipientType.olResource Or
                oTempMeetingItem.Recipients(intCounter).Type = OlMeetingRecipientType.olOptional Then
                        'need to add all the people from the CC and To lines
                        'since thier type will be set
                        PopulateSendMeeting(frmSendMeeting, oTempRecipient)
                    End If

                Next
                ' -100 + 100 = 0, so the meeting form keeps its designer height.
                lngHeightIncrement = lngHeightIncrement + 100

                'get the start and end time for the meeting
                'and populate the date and time selectors
                frmSendMeeting.lstTo.Visible = True
                frmSendMeeting.lstTo.Height = 76
                oTempAppointmentItem = oTempMeetingItem.GetAssociatedAppointment(False)
                ' DateValue drops the time, so the date pickers get the date only while the time
                ' pickers get the full value.
                frmSendMeeting.DtpStart.Value = DateValue(oTempAppointmentItem.Start)
                frmSendMeeting.dtpEnd.Value = DateValue(oTempAppointmentItem.End)
                frmSendMeeting.Tstart.Value = oTempAppointmentItem.Start
                frmSendMeeting.Tend.Value = oTempAppointmentItem.End
                frmSendMeeting.chkAllDay.Checked = oTempAppointmentItem.AllDayEvent


                blnAllowSend = False
                ' size it to enough for 1-3 users
                frmSendMeeting.Height = (lngHeightIncrement) + frmSendMeeting.Height

                frmSendMeeting.ShowDialog()
                If blnAllowSend = False Then
                    SendMeeting = True
                Else
                    ' Here we have allowed the meeting details to be sent to the 'resolve all' list
                    oMeetingItem.Recipients.ResolveAll()

                End If
            End If


        Catch ex As System.Exception
            MsgBox(Err.Description & "-" & Err.Erl, vbCritical + vbOKOnly, "SendMeeting")
            SendMeeting = True
            Exit Function
        Finally

            'release objecrs to free memory

            frmSendMeeting = Nothing

            If IsNothing(oMeetingItem) = False Then
                ' oMeetingItem is the caller's oTempMeetingItem, which ItemSend releases, so it is
                ' only cleared here.
                If oMeetingItem IsNot oTempMeetingItem Then If System.Runtime.InteropServices.Marshal.IsComObject(oMeetingItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oMeetingItem)
                oMeetingItem = Nothing
            End If
            If IsNothing(oMailItem) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oMailItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oMailItem)
                oMailItem = Nothing
            End If
            If IsNothing(oTempAppointmentItem) = False Then
                If System.Runtime.InteropServices.Marshal.IsComObject(oTempAppointmentItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oTempAppointmentItem)
            End If

            If blnAllowSend = True Then 'makes SuperLook reactive flaky in new Outlook versions.
                'bring outlook to the front
                Application.ActiveExplorer().Activate()
            End If
        End Try

    End Function
    '====================================================================================
    '==================================Helpers===========================================
    '====================================================================================

    Private Function GetSMTPAddressViaOutlookObjectModel(ByVal oEntry As Object) As String
        If Not oEntry Is Nothing Then
            ' AddressEntry object stored in "oEntry"
            Dim oExchUser As Object = oEntry.GetType.InvokeMember("GetExchangeUser", Reflection.BindingFlags.InvokeMethod, Nothing, oEntry, New Object() {})

            If Not oExchUser Is Nothing Then
                Try
                    Return oExchUser.GetType.InvokeMember("PrimarySmtpAddress", System.Reflection.BindingFlags.GetProperty, Nothing, oExchUser, New Object() {}).ToString
                Finally
                    If System.Runtime.InteropServices.Marshal.IsComObject(oExchUser) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oExchUser)
                End Try
            Else
                Dim oRecipient As Recipient = Application.Session.CreateRecipient(oEntry.Address)
                ' Resolving by the entry's address lets recipients picked from an address book
                ' still be matched to an Exchange user.
                oRecipient.Resolve()
                If oRecipient.Resolved Then
                    Dim xUser As ExchangeUser = oRecipient.AddressEntry.GetExchangeUser

                    If Not xUser Is Nothing Then
                        Return xUser.PrimarySmtpAddress
                    Else
                        Dim strPropAddress As String
                        strPropAddress = GetSMTPAddressForRecipients(oRecipient)
                        If System.Runtime.InteropServices.Marshal.IsComObject(oRecipient) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecipient) 'cleanup
                        Return strPropAddress
                    End If
                Else
                    Dim oContacts As Items = Nothing
                    Dim oNameSpace As [NameSpace] = Nothing
                    Dim oFolder As MAPIFolder = Nothing
                    Dim oItem As Object = Nothing ' or As Outlook.PostItem, or what ever


                    ' Just in case you are checking for Contacts
                    ' They won't respond to the GetExchangeUser,
                    ' but can be read via the Items collection of the Contacts folder
                    ' Given the normal ContactItem, we can simply grab the smtp address of that recipient.

                    Dim strSMTPAddress As String = ""
                    Dim oApplication As New Outlook.Application
                    Try
                        oNameSpace = oApplication.GetNamespace("MAPI")
                        oFolder = oNameSpace.GetDefaultFolder(OlDefaultFolders.olFolderContacts)
                        oContacts = oFolder.Items

                        Dim lngMemberCount As Integer = oContacts.Count

                        For i As Integer = 1 To lngMemberCount

                            oItem = oContacts.Item(i)
                            If (TypeOf oItem Is ContactItem) Then

                            ElseIf (TypeOf oItem Is DistListItem) And (oEntry.name = oItem.dlname) Then
                                Dim oCntctList As Outlook.DistListItem
                                Dim xCtr As Integer = 0
                                oCntctList = oContacts.Item(i)
                                For xCtr = 1 To oCntctList.MemberCount
                                    ' Two members give "a@x;b@x;". The caller splits on ";" and
                                    ' drops the empty last part.
                                    strSMTPAddress &= oCntctList.GetMember(xCtr).Address & ";"
                                Next

                                oCntctList = Nothing
                            Else
                                If System.Runtime.InteropServices.Marshal.IsComObject(oItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oItem)
                                ' oContacts don't release, needs to be available after the loop
                            End If

                        Next

                        ' Set to Nothing right after release so the Finally below does not release
                        ' the same collection a second time.
                        If System.Runtime.InteropServices.Marshal.IsComObject(oContacts) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oContacts)
                        oContacts = Nothing
                        Return strSMTPAddress

                    Finally
                        If Not IsNothing(oContacts) Then If System.Runtime.InteropServices.Marshal.IsComObject(oContacts) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oContacts)
                        If Not IsNothing(oFolder) Then If System.Runtime.InteropServices.Marshal.IsComObject(oFolder) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oFolder)
                        If Not IsNothing(oNameSpace) Then If System.Runtime.InteropServices.Marshal.IsComObject(oNameSpace) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oNameSpace)
                    End Try
                End If
            End If

        Else
            Return String.Empty
        End If
    End Function

    Private Function GetSMTPAddressForRecipients(ByVal oRecipient As Recipient) As String
        ' The SMTP address is read as a raw MAPI property through the PropertyAccessor schema
        ' name, for recipients that have no Exchange user.
        Const PR_SMTP_ADDRESS As String = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"

        Dim oPA As Outlook.PropertyAccessor = oRecipient.PropertyAccessor
        Return oPA.GetProperty(PR_SMTP_ADDRESS).ToString()
    End Function
End Class
