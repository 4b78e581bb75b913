''' <summary>
''' Checks how the add-in loads and unloads, how the ribbon's three check boxes show and save the
''' user's send settings, and the licence dialog a send opens when the check is left on. Each test
''' starts with the ConfirmSend settings cleared by the base class and saves only what it needs
''' before Load, since the ribbon takes them at load. A test that reloads calls Host.Unload first,
''' so only one host is live at a time.
''' </summary>
Public Class LoadRibbonAndLicenseTests
    Inherits AddInTest

    ''' <summary>
    ''' Single throws unless exactly one check box in the first group of the first tab has that
    ''' name, so a renamed or duplicated box fails here.
    ''' </summary>
    Private Function Box(name As String) As RibbonCheckBox
        Return Host.Ribbons(0).Tabs(0).Groups(0).Items.OfType(Of RibbonCheckBox)().Single(Function(b) b.Name = name)
    End Function

    Private Function Boxes() As String
        ' Example: confirm ticked, delay and copy unticked and disabled gives "chkConfirm+
        ' chkDelay- locked chkCopy- locked"; an enabled box adds nothing after its mark.
        Return String.Join(" ", {"chkConfirm", "chkDelay", "chkCopy"}.Select(Function(name) name & If(Box(name).Checked, "+", "-") & If(Box(name).Enabled, "", " locked")))
    End Function

    Private Shared Function Saved() As String
        ' A value never saved reads as the empty default, so "Confirm=" means that box was never
        ' clicked, not that it is False.
        Return String.Join(" ", {"Confirm", "Delay", "Copy"}.Select(Function(name) name & "=" & GetSetting("ConfirmSend", "Send", name, "")))
    End Function

    <Fact>
    Public Sub Loading_watches_Sent_Items_and_loads_the_ribbon_and_unloading_disposes_the_task_panes()
        SaveSetting("ConfirmSend", "Send", "Delay", True)
        Load()
        Dim watched As Object = GetType(ThisAddIn).GetProperty("sentItems", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Host.AddIn)
        Assert.Same(OutlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items, watched)
        Assert.Equal("CONFIRM SEND", Assert.Single(Host.Ribbons).Tabs(0).Label)
        Assert.True(Box("chkDelay").Checked)

        Dim panes As ComponentModel.Component = GetType(ThisAddIn).GetProperty("CustomTaskPanes", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Host.AddIn)
        Dim disposed As Boolean = False
        AddHandler panes.Disposed, Sub() disposed = True
        ' Host is cleared after this explicit unload so that the base class's Dispose does not
        ' unload it a second time.
        Host.Unload()
        Host = Nothing
        Assert.True(disposed)
    End Sub

    <Fact>
    Public Sub The_ribbon_shows_the_saved_settings_and_locks_delay_and_copy_while_confirm_is_off()
        Load()
        Assert.Equal("chkConfirm+ chkDelay- chkCopy-", Boxes())
        Host.Unload()

        ' Delay and Copy are saved True, yet they must show unticked and locked because Confirm is
        ' off.
        SaveSetting("ConfirmSend", "Send", "Confirm", False)
        SaveSetting("ConfirmSend", "Send", "Delay", True)
        SaveSetting("ConfirmSend", "Send", "Copy", True)
        Load()
        Assert.Equal("chkConfirm- chkDelay- locked chkCopy- locked", Boxes())
    End Sub

    <Fact>
    Public Sub Each_click_saves_its_box_and_switching_confirm_off_saves_delay_and_copy_off()
        Load()
        Box("chkDelay").PerformClick()
        Box("chkCopy").PerformClick()
        Assert.Equal("Confirm= Delay=True Copy=True", Saved())

        Box("chkConfirm").PerformClick()
        Assert.Equal("chkConfirm- chkDelay- locked chkCopy- locked", Boxes())
        Assert.Equal("Confirm=False Delay=False Copy=False", Saved())

        Box("chkConfirm").PerformClick()
        Assert.Equal("chkConfirm+ chkDelay- chkCopy-", Boxes())
        Assert.Equal("Confirm=True Delay=False Copy=False", Saved())
    End Sub

    <Fact>
    Public Sub A_send_without_a_valid_license_asks_for_a_key_refuses_it_and_Cancel_stops_the_send()
        Load(passLicense:=False)
        Answer(("Confirm Send License", Function(f) Click(f, "cmdOK")),
               ("Please enter your license key", Function(f) Click(f, "OK")),
               ("Confirm Send License", Function(f)
                                            Find(Of TextBox)(f, "txtLicense").Text = "ABCD-1234"
                                            Return Click(f, "cmdOK")
                                        End Function),
               ("This license key is not valid", Function(f) Click(f, "OK")),
               ("Confirm Send License", Function(f) Click(f, "cmdCancel")))
        NewMail("ann@example.com").Send()

        ' Seen records a dialog only after its answer acted, so this order shows that an empty key
        ' and a refused key each bring the licence form back.
        Assert.Equal({"Confirm Send License", "Please enter your license key", "Confirm Send License", "This license key is not valid", "Confirm Send License"}, Seen)
        Assert.Equal(0, SentCount())
        Assert.Equal("", GetSetting("ConfirmSend", "Send", "Data", ""))
    End Sub

    <Fact>
    Public Sub With_confirmation_off_a_mail_goes_without_any_dialog()
        SaveSetting("ConfirmSend", "Send", "Confirm", False)
        Load(passLicense:=False)
        NewMail("ann@example.com").Send()

        ' With no answer pending, any visible dialog would be closed and logged in Seen as
        ' unanswered, so an empty Seen shows the licence form never opened.
        Assert.Empty(Seen)
        Assert.Equal(1, SentCount())
    End Sub

End Class
