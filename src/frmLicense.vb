Public Class frmLicense
    ''' <summary>
    ''' True only once a key has been accepted by the licence server and saved; Cancel or closing
    ''' the dialog leaves it False.
    ''' </summary>
    Public Success As Boolean = False

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If txtLicense.Text = "" Then
            MsgBox("Please enter your license key", MsgBoxStyle.Information, "Missing information")
        ElseIf ValidateLicense(txtLicense.Text) Then
            ' Stored where ItemSend reads the licence on every send.
            SaveSetting("ConfirmSend", "Send", "Data", txtLicense.Text)
            Success = True
            Me.Dispose()
        Else
            MsgBox("This license key is not valid", MsgBoxStyle.Critical, "License")
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

End Class
