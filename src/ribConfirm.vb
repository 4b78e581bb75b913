' Ribbon check boxes that keep three send options in the per-user application settings under
' "ConfirmSend", section "Send". Loading the ribbon reads Confirm (default True) and Delay and
' Copy (default False). Delay and Copy can only be used while Confirm is checked.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Public Class RibConfirm

    Private Sub RibConfirm_Load(ByVal sender As System.Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load
        ' GetSetting returns text, so each value is converted to Boolean when assigned.
        chkConfirm.Checked = GetSetting("ConfirmSend", "Send", "Confirm", True)
        chkDelay.Checked = GetSetting("ConfirmSend", "Send", "Delay", False)
        chkCopy.Checked = GetSetting("ConfirmSend", "Send", "Copy", False)
        ' When Confirm is off, the other two boxes are cleared only on screen here; their stored
        ' values are not changed.
        If Not chkConfirm.Checked Then
            chkDelay.Checked = False
            chkDelay.Enabled = False
            chkCopy.Checked = False
            chkCopy.Enabled = False
        Else
            chkDelay.Enabled = True
            chkCopy.Enabled = True
        End If
    End Sub

    Private Sub chkConfirm_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles chkConfirm.Click
        SaveSetting("ConfirmSend", "Send", "Confirm", chkConfirm.Checked)
        If Not chkConfirm.Checked Then
            chkDelay.Checked = False
            chkDelay.Enabled = False
            chkCopy.Checked = False
            chkCopy.Enabled = False
        Else
            chkDelay.Enabled = True
            chkCopy.Enabled = True
        End If

        ' These saves run after the toggle, so turning Confirm off also stores Delay and Copy as
        ' False.
        SaveSetting("ConfirmSend", "Send", "Delay", chkDelay.Checked)
        SaveSetting("ConfirmSend", "Send", "Copy", chkCopy.Checked)
    End Sub

    Private Sub chkDelay_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles chkDelay.Click
        ' Each click is saved at once, and only while the box is enabled.
        SaveSetting("ConfirmSend", "Send", "Delay", chkDelay.Checked)
    End Sub

    Private Sub chkCopy_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles chkCopy.Click
        SaveSetting("ConfirmSend", "Send", "Copy", chkCopy.Checked)
    End Sub



End Class
