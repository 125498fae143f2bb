Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub WithoutPaymentServerOnlyKeyEntryIsOffered()
        Using Run As New Wizard()
            ' The proxy points at a port with nothing listening, so the wizard's gateway call
            ' fails as if no payment server were running.
            Dim Form = Run.Start(Wizard.UnusedPort())

            Assert.True(Form.fmWelcome.Visible)
            Assert.Equal("Welcome : CylaTia Registration", Form.lblStep.Text)
            Assert.StartsWith("Note: If you are experience licensing difficulties", Form.lblNote.Text)
            Assert.Equal(4, Form.lstCard.Items.Count)
            Assert.Contains("United Kingdom", Form.lstCountry.Items.Cast(Of String)())
            ' Assert.Single requires that the Wizard's watcher captured exactly one message box
            ' during start-up, the failed-contact notice.
            Assert.Contains("Could not contact Payment Server", Assert.Single(Run.Messages))
            Assert.False(Form.optRegAction(0).Enabled)
            Assert.True(Form.optRegAction(1).Enabled And Form.optRegAction(1).Checked)
            Assert.False(Form.optRegAction(2).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub KeyStepShowsThisServerAndRefusesKeysNotForIt()
        Using Run As New Wizard()
            Dim Form = Run.Start(Wizard.UnusedPort())
            ' Key entry is the only enabled option and is already checked, so Next leads straight
            ' to the key step.
            Run.Click(Form.CmdNext)

            Assert.True(Form.fmLicenseKey.Visible)
            Assert.Equal("CylaTia Professional Edition (V1)", Form.lblProduct.Text)
            Assert.Equal(Net.Dns.GetHostName(), Form.lblServer.Text)
            Assert.Equal(CStr(Environment.ProcessorCount), Form.lblCPUs.Text)

            Form.TxtLicenseKey.Text = "0123456789"
            ' A ten-character key is refused as invalid before any version check, and the wizard
            ' stays on the key step.
            Run.Click(Form.CmdNext)
            Assert.Equal("Please enter a valid license key.", Run.LastMessage)
            Assert.True(Form.fmLicenseKey.Visible)

            Form.TxtLicenseKey.Text = "0123456789ABCDEF0123456789ABCDEF"
            Run.Click(Form.CmdNext)
            Assert.Contains("is for a different version of CylaTia", Run.LastMessage)
            Assert.Contains("Your installed product is CylaTia Professional Edition (V1)", Run.LastMessage)
            Assert.True(Form.fmLicenseKey.Visible)
            ' Wizard's constructor seeded only Product Code and Product Version, so a refused key
            ' must leave "License Key" unset.
            Assert.Null(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Wizard.Registration).GetValue("License Key"))
        End Using
    End Sub

End Class
