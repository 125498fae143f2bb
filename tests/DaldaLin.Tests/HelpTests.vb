Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test drives the form through the Wizard helper, which returns the address a help link would
''' open from ClickLink instead of opening it. Message-box answers are taken in order from
''' Run.Answers.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub HelpOpensThePageOfTheCurrentStep()
        Using Run As New Wizard()
            Dim Form = Run.Start(Wizard.UnusedPort())
            Run.Click(Form.CmdNext)
            ' One Next from the welcome page reaches the details step, and the help address
            ' carries that step's number in its Step query value.
            Assert.Equal("https://www.vendor.example/register/Help.asp?Step=2", Run.ClickLink(Form.lblHelp))
        End Using
    End Sub

    <Fact>
    Public Sub CardAndProductHelpNameTheirChoice()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.StartAtProducts(Server)
            Run.Click(Form.CmdNext)
            ' The card help address names whichever card is selected in lstCard when the link is
            ' clicked.
            Form.lstCard.SelectedItem = "AMEX"
            Assert.Equal("https://www.vendor.example/register/CardHelp.asp?Card=AMEX", Run.ClickLink(Form.lblCCMoreInfo))

            Run.Click(Form.CmdBack)
            Form.lvwProducts.Items(0).Checked = False
            ' The third product is checked and given focus because the product help link names the
            ' focused item. The item's name goes into the address as it stands, with its spaces
            ' and plus sign unescaped.
            Form.lvwProducts.Items(2).Checked = True
            Form.lvwProducts.Items(2).Focused = True
            Run.Click(Form.CmdNext)
            Assert.Equal("https://www.vendor.example/register/ProductHelp.asp?Product=CylaTia Standard Edition + WebMail",
                Run.ClickLink(Form.lblProductMoreInfo))

            ' With no item focused, the link opens nothing, so a plain Click is used and only the
            ' message box is checked.
            Form.lvwProducts.Items(2).Focused = False
            Run.Click(Form.lblProductMoreInfo)
            Assert.Equal("No Help Available on this topic.", Run.LastMessage)
        End Using
    End Sub

    <Fact>
    Public Sub BackReturnsToTheStepBefore()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.StartAtProducts(Server)
            Run.Click(Form.CmdNext)
            Run.Click(Form.CmdBack)
            Assert.Equal("Step 2 of 4: Select Product", Form.lblStep.Text)
            ' Back steps down one step at a time: card step, products, details and then welcome.
            Run.Click(Form.CmdBack)
            Assert.Equal("Step 1 of 4: Registration Details", Form.lblStep.Text)
            Run.Click(Form.CmdBack)
            Assert.True(Form.fmWelcome.Visible)

            ' The second action's route also returns straight to the welcome page after a single
            ' Next and Back.
            Form.optRegAction(1).Checked = True
            Run.Click(Form.CmdNext)
            Run.Click(Form.CmdBack)
            Assert.True(Form.fmWelcome.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CancelQuitsOnlyWhenTheUserIsSure()
        Using Run As New Wizard()
            Dim Form = Run.Start(Wizard.UnusedPort())
            ' The first Cancel gets No, so the quit question is asked and the form stays shown.
            ' The second Cancel gets Yes and hides it.
            Run.Answers.Enqueue(DialogResult.No)
            Run.Click(Form.CmdCancel)
            Assert.Equal("Are you sure you want to quit?", Run.LastMessage)
            Assert.True(Form.Visible)

            Run.Answers.Enqueue(DialogResult.Yes)
            Run.Click(Form.CmdCancel)
            Assert.False(Form.Visible)
            ' Application.Exit leaves a quit message for the next message loop: take it, as the
            ' program's own loop does, so that it does not end the next test's message boxes.
            Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub FinishClosesTheWizard()
        Using Run As New Wizard()
            Dim Form = Run.Start(Wizard.UnusedPort())
            ' The status step, where Finish shows, follows only a key or a server's success, which
            ' nothing here gives: show Finish as that step does.
            Form.CmdFinish.Visible = True
            Run.Click(Form.CmdFinish)
            Assert.True(Form.IsDisposed)
            ' Finish closes and disposes the form without asking the quit question that Cancel
            ' asks.
            Assert.DoesNotContain("Are you sure you want to quit?", Run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SavedDetailsAreFilledInAtTheNextStart()
        Using Server As New PaymentServer(), Run As New Wizard()
            ' Seeds the registry before the first start. The company name and the SMTP sender
            ' address become the purchaser and e-mail fields.
            Wizard.SetValue(Wizard.Registration, "Company", "Registry Company")
            Wizard.SetValue("SOFTWARE\Wow6432Node\CylaTia\CylaTia\Connectors\SMTP", "Bad Mail Notification Sender Address", "postmaster@acme.example")
            Dim Form = Run.Start(Server.Port)
            Assert.Equal("Registry Company", Form.txtPurchaser.Text)
            Assert.Equal("postmaster@acme.example", Form.txtEmail.Text)

            ' The third action with a password takes two Nexts: one to confirmation, one to send
            ' the request. This stores the typed details even though the request is refused.
            Form.optRegAction(2).Checked = True
            Run.Click(Form.CmdNext)
            Run.FillDetails("secret")
            Run.Click(Form.CmdNext)
            Run.Click(Form.CmdNext)
            Form = Run.Start(Server.Port)

            ' At the second start the details typed in the last run replace the company name
            ' seeded in the registry.
            Assert.Equal("Acme Mail Pty Ltd", Form.txtPurchaser.Text)
            Assert.Equal("1 Harbour Street", Form.txtAddress.Text)
            Assert.Equal("Australia", Form.lstCountry.Text)
            Assert.Equal("2000", Form.txtPostCode.Text)
            Assert.Equal("buyer@acme.example", Form.txtEmail.Text)
        End Using
    End Sub

End Class
