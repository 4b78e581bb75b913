Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class SendMail
    Public IsChecked As Boolean = False
    ''' <summary>
    ''' Starting value of the countdown. The Send click only treats 1 to 10 as a running countdown,
    ''' so a larger start would skip the bypass prompt for the first ticks.
    ''' </summary>
    Public lngSend As Long = 10 ' 10 second delay
    Public blnEnableSendCounter As Boolean = False
    Public blnEnableFileCopy As Boolean = False
    Private Sub SendMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Find out whether delayed sent is enabled
        blnEnableSendCounter = GetSetting("ConfirmSend", "Send", "Delay", False)
        blnEnableFileCopy = GetSetting("ConfirmSend", "Send", "Copy", False)
        If blnEnableFileCopy = True Then
            chkFile.Visible = True
        Else
            chkFile.Visible = False
        End If
        If blnEnableSendCounter = True Then
            cmdSend.Text = "Send (" & lngSend & ")"
            ' The interval is 1000 ms, so each tick takes one second off lngSend.
            tmrSend.Enabled = True
        Else
            ' disabled - so no delay
            lngSend = 0
        End If

        ' This will look for an update logo picture.
        ' First look in update directory, then look in the default install directory.

        Try
            ' CurrentDeployment raises when the add-in is not running as a ClickOnce deployment,
            ' which also leads to the fallback.
            Dim strUpdateDirectory As String = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.UpdateLocation.ToString()

            Dim strPath As String = System.IO.Path.GetDirectoryName(strUpdateDirectory)
            ' InStr returns 0 when the path has no "C:\", and Mid then raises, which drops to the
            ' Program Files fallback below.
            strPath = Mid(strPath, InStr(strPath, "C:\"))
            ' If logo.png exists in update directory, then use it
            If IO.File.Exists(strPath & "\logo.png") Then
                ' we want to change the picture on the PictureBox
                ' To do so, we first get rid of the current one and then assign it another one
                pbLogo.Image.Dispose()
                pbLogo.Image = Image.FromFile(strPath & "\logo.png")
            End If
        Catch ex As Exception
            Try
                ' error finding update directory??? Lets use program files as the default
                Dim strPath As String = "C:\Program Files\ConfirmSend"
                strPath = Mid(strPath, InStr(strPath, "C:\"))
                ' If logo.png exists in C:\Program Files\ConfirmSend, then use it
                If IO.File.Exists(strPath & "\logo.png") Then
                    ' we want to change the picture on the PictureBox
                    ' To do so, we first get rid of the current one and then assign it another one
                    pbLogo.Image.Dispose()
                    pbLogo.Image = Image.FromFile(strPath & "\logo.png")
                End If
            Catch ex2 As Exception

            End Try

        End Try

    End Sub
    ''' <summary>
    ''' This sub will do some basic checks on the email address before sending
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        Dim lngCount As Integer = 0
        Dim strTO As String = ""
        Dim strCC As String = ""
        Dim strBCC As String = ""

        'Handle the situation where the email was sent before the modal dialogbox is displayed
        'If a timer is disabled, then it means that we can send? All addresses should be populated.
        Dim blnSend As Boolean = True
        ' A value from 1 to 10 means the countdown is still running, so this click is a bypass and
        ' must be confirmed; at 0 (delay off or countdown finished) the mail goes without a
        ' prompt.
        If lngSend > 0 And lngSend <= 10 Then
            tmrSend.Enabled = False
            ' OK, timer is disabled because counter raches zero? Check if it the CMD Send button is still showing
            ' send(xx)?
            ' if not, then someone has overrode by pressing the send button
            If MsgBox("By choosing to bypass the delayed send, you acknowledge that you are sending this email immediately and waive any right to cancel or recall the email. Please ensure that the email content and recipients are correct before proceeding.", vbCritical + vbYesNo + vbDefaultButton2, "Bypassing Delayed Send") = vbNo Then
                ' Answering No restarts the countdown from its current value rather than from 10.
                tmrSend.Enabled = True
                blnSend = False
            Else
                cmdSend.Text = "Send"
                tmrSend.Enabled = False
                lngSend = 0
                blnSend = True
            End If
        End If

        If blnSend = True Then
            Try
                lngCount = 0

                strTO = ""
                strCC = ""
                strBCC = ""

                ' default - don't allow send
                blnAllowSend = False

                'Need to check if email addresses are correct OR not present
                '1. Add checked items
                For lngCount = 0 To lstTo.CheckedItems.Count - 1
                    strTO = strTO + ";" + lstTo.CheckedItems(lngCount).ToString
                Next
                ' Drops the leading separator and adds a trailing one, e.g. ";a@x;b@y" becomes
                ' "a@x;b@y;".
                If strTO <> "" Then strTO = Mid(strTO, 2) + ";"
                For lngCount = 0 To lstCC.CheckedItems.Count - 1
                    strCC = strCC + ";" + lstCC.CheckedItems(lngCount).ToString
                Next
                If strCC <> "" Then strCC = Mid(strCC, 2) + ";"
                For lngCount = 0 To lstBCC.CheckedItems.Count - 1
                    strBCC = strBCC + ";" + lstBCC.CheckedItems(lngCount).ToString
                Next
                If strBCC <> "" Then strBCC = Mid(strBCC, 2) + ";"

                ' if all 3 is empty then don't commence sending
                If strTO = "" And strCC = "" And strBCC = "" Then
                    MsgBox("Please select at least one email address to send", vbInformation, "Missing information")
                Else
                    ' add TO, CC and BCC to the mailitem
                    oMailItem.To = strTO
                    oMailItem.CC = strCC
                    oMailItem.BCC = strBCC

                    strAttachments = ""
                    For lngCount = 0 To lstFiles.Items.Count - 1
                        ' Unchecked attachments are collected, not checked ones, as a comma list
                        ' of their Tag values, e.g. "a.pdf,b.doc".
                        If lstFiles.Items(lngCount).Checked = False Then
                            strAttachments = strAttachments & "," & lstFiles.Items(lngCount).Tag
                        End If
                    Next
                    If strAttachments <> "" Then
                        strAttachments = Mid(strAttachments, 2)
                    End If

                    ' blnAllowSend is set True only here, after at least one recipient is checked
                    ' and the lists are copied to the mail item.
                    blnAllowSend = True
                    Me.Dispose()
                End If
            Catch ex As Exception
                MsgBox(Err.Description, vbCritical, "cmdSend_Click")
            End Try
        End If
    End Sub

    Private Sub SendMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ScaleForm(Me)
    End Sub

    Private Sub ScaleForm(WindowsForm As Form)
        Using gr As Graphics = WindowsForm.CreateGraphics()
            Dim FactorX As Single = 1.0F

            If gr.DpiX > 96.0F Then
                FactorX = gr.DpiX / 96.0F
            End If
            ' Scale only when automatic scaling has not already changed the form, to avoid scaling
            ' twice. At 144 DPI the factor is 144 / 96 = 1.5 on both axes.
            If WindowsForm.AutoScaleDimensions = WindowsForm.CurrentAutoScaleDimensions Then
                WindowsForm.Scale(New SizeF(FactorX, FactorX))
            End If
        End Using
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    Private Sub lstFiles_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lstFiles.ItemSelectionChanged
        If e.IsSelected Then
            ' Remembers the check state at selection because double-clicking a ListView with check
            ' boxes toggles the box.
            IsChecked = e.Item.Checked
        End If
    End Sub

    Private Sub lstFiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstFiles.MouseDoubleClick
        Dim olAttachment As Outlook.Attachment = Nothing
        Dim item As ListViewItem
        Dim strOpenFile As String = ""
        Try
            ' With nothing selected this raises and the error is shown in a message box.
            item = lstFiles.SelectedItems.Item(0)
            If Not System.IO.Directory.Exists("C:\Temp") Then
                System.IO.Directory.CreateDirectory("C:\Temp")
            End If
            For Each olAttachment In oMailItem.Attachments
                If olAttachment.FileName = item.Tag Then
                    ' GetFileName strips any folders from the Tag, and the next test saves only
                    ' when the result lies directly in C:\Temp.
                    strOpenFile = System.IO.Path.GetFullPath(System.IO.Path.Combine("C:\Temp", System.IO.Path.GetFileName(CStr(item.Tag))))
                    If String.Equals(System.IO.Path.GetDirectoryName(strOpenFile), "C:\Temp", StringComparison.OrdinalIgnoreCase) Then
                        ' An older copy is deleted first so SaveAsFile writes a fresh file.
                        If Dir(strOpenFile) <> "" Then
                            Kill(strOpenFile)
                        End If
                        olAttachment.SaveAsFile(strOpenFile)
                        With New Process
                            .StartInfo.FileName = strOpenFile
                            .Start()
                            ' The program that opens the file keeps running; only this handle to it is released.
                            .Dispose()
                        End With
                    End If

                End If
            Next
            ' Puts back the check state that the double-click toggled, so opening a file does not
            ' change what gets confirmed.
            item.Checked = IsChecked
            item = Nothing
            olAttachment = Nothing
        Catch ex As Exception
            MsgBox(Err.Description, vbCritical, "lstFiles_MouseDoubleClick")
        Finally
            ' On success olAttachment is already Nothing, so a release only happens after an
            ' exception.
            If Not IsNothing(olAttachment) Then
                If System.Runtime.InteropServices.Marshal.IsComObject(olAttachment) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(olAttachment)
            End If
        End Try
    End Sub

    Private Sub lstTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTo.SelectedIndexChanged
        ' Any unchecked item clears Select All; nothing here sets it back when every item is
        ' checked again.
        If lstTo.GetItemChecked(lstTo.SelectedIndex) = False Then
            chkAll.Checked = False
        End If
    End Sub

    Private Sub lstCC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCC.SelectedIndexChanged
        If lstCC.GetItemChecked(lstCC.SelectedIndex) = False Then
            chkAll.Checked = False
        End If
    End Sub

    Private Sub lstBCC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBCC.SelectedIndexChanged
        If lstBCC.GetItemChecked(lstBCC.SelectedIndex) = False Then
            chkAll.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Click fires after Checked has toggled, so chkAll.Checked is already the new state.
    ''' </summary>
    Private Sub chkAll_Click(sender As Object, e As EventArgs) Handles chkAll.Click
        Dim lngCount As Integer
        For lngCount = 0 To lstTo.Items.Count - 1
            lstTo.SetItemChecked(lngCount, chkAll.Checked)
        Next
        For lngCount = 0 To lstCC.Items.Count - 1
            lstCC.SetItemChecked(lngCount, chkAll.Checked)
        Next
        For lngCount = 0 To lstBCC.Items.Count - 1
            lstBCC.SetItemChecked(lngCount, chkAll.Checked)
        Next

    End Sub

    Private Sub tmrSend_Tick(sender As Object, e As EventArgs) Handles tmrSend.Tick
        ' take 1 second off 10 second delay
        lngSend = lngSend - 1
        cmdSend.Text = "Send (" & lngSend & ")"
        ' Once the count hits 0, a Send click goes through without the bypass prompt.
        If lngSend = 0 Then
            cmdSend.Text = "Send"
            tmrSend.Enabled = False
            lngSend = 0
        End If
    End Sub

End Class
