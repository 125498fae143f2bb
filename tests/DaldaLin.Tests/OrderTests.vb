Imports System.Linq
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test runs the wizard against the local payment server. Server.Received returns the XML of
''' the request with the given root element, or "" when none came.
''' </summary>
Public Class OrderTests

    <Fact>
    Public Sub ReachedGatewayOffersEveryOption()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.Start(Server.Port)

            Assert.Empty(Run.Messages)
            Assert.True(Form.optRegAction(0).Checked)
            ' All three registration actions must be enabled once the gateway answers with its
            ' server address.
            Assert.True(Form.optRegAction(0).Enabled And Form.optRegAction(1).Enabled And Form.optRegAction(2).Enabled)
            ' The gateway request must carry a LICENSECODE element of 200.
            Assert.Contains("<LICENSECODE>200</LICENSECODE>", Server.Received("GETPAYMENTPROVIDER"))
            ' Starting the wizard must leave SSL 3 out of the process-wide protocol flags.
            Assert.False(Net.ServicePointManager.SecurityProtocol.HasFlag(Net.SecurityProtocolType.Ssl3))
        End Using
    End Sub

    <Theory>
    <InlineData("disabled", "CylaTia has disabled ordering", True)>
    <InlineData("error", "Payment Server returned an error", False)>
    Public Sub GatewayRefusalWarnsAndSwitchesPurchaseOff(ByVal State As String, ByVal Warning As String, ByVal RetrieveStaysOn As Boolean)
        Using Server As New PaymentServer(State), Run As New Wizard()
            Dim Form = Run.Start(Server.Port)

            ' Exactly one warning is shown at start. Purchase is switched off and the second
            ' action is checked in its place.
            Assert.Contains(Warning, Assert.Single(Run.Messages))
            Assert.False(Form.optRegAction(0).Enabled)
            Assert.True(Form.optRegAction(1).Checked)
            ' A DISABLED answer leaves the third action usable, while an ERROR answer switches it
            ' off as well: the two InlineData rows check both cases.
            Assert.Equal(RetrieveStaysOn, Form.optRegAction(2).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CardOrderIsSentAndTheRefusalShown()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.StartAtProducts(Server)

            Assert.Equal("Step 2 of 4: Select Product", Form.lblStep.Text)
            ' Only the item tagged MEPRO is checked when the products step opens; an item's Tag
            ' holds its product code.
            Assert.Equal({"MEPRO"}, Form.lvwProducts.CheckedItems.Cast(Of ListViewItem).Select(Function(Item) CStr(Item.Tag)))
            Form.lvwProducts.Items(1).Checked = True
            Run.Click(Form.CmdNext)

            Assert.Equal("Step 3 of 4: Credit Card Payment", Form.lblStep.Text)
            Assert.Equal(2, Form.InvoiceDisplay.Items.Count)
            ' The invoice total shows cents, while the card amount label shows the same sum
            ' without them.
            Assert.Equal("$700.00", Form.InvoiceTotalDisplay.Text)
            Assert.Equal("$700", Form.lblCCAmount.Text)
            Assert.Equal("(" & Environment.ProcessorCount & " Processor License)", Form.lblCCLicense.Text)
            ' The checked codes are sent comma-joined in list order. The server splits them on
            ' commas to price them.
            Assert.Contains("<SELECTEDPRODUCT>MEPRO,MEENT</SELECTEDPRODUCT>", Server.Received("PRODUCTINFO"))
            ' Next stays off until the agreement box is checked.
            Assert.False(Form.CmdNext.Enabled)

            Form.ChkAgreement.CheckState = CheckState.Checked
            Form.txtNameOnCard.Text = "A Buyer"
            Form.txtCardNo1.Text = "4111"
            Form.txtCardNo2.Text = "1111"
            Form.txtCardNo3.Text = "11111111"
            Form.txtCardExpiry.Text = "1230"
            Form.txtCardCVV.Text = "123"
            Run.Click(Form.CmdNext)

            Dim Order = Server.Received("ORDER")
            Assert.Contains("<PURCHASER>Acme Mail Pty Ltd</PURCHASER>", Order)
            Assert.Contains("<PAYMETHOD>Credit/Debit Card</PAYMETHOD>", Order)
            ' The three card-number boxes are joined with hyphens in the order's CCNO element.
            Assert.Contains("<CCNO>4111-1111-11111111</CCNO><CCEXP>1230</CCEXP><CCCVV>123</CCCVV>", Order)
            Assert.Contains("<product>MEPRO</product>", Order)
            Assert.Contains("<product>MEENT</product>", Order)
            ' The server declines every card order. The wizard quotes its reply in brackets and
            ' stays on the card step.
            Assert.StartsWith("Payment Processing Failed. Please try again later. Server returned:[<ERROR>Payment declined", Run.LastMessage)
            Assert.True(Form.fmPayCreditCard.Visible)
            ' ORDER.XML in the program's directory keeps the order details even though the payment
            ' was refused.
            Dim Saved = IO.File.ReadAllText(IO.Path.Combine(DaldaLin.My.Application.Info.DirectoryPath, "ORDER.XML"))
            Assert.Contains("<EMAIL>buyer@acme.example</EMAIL>", Saved)
        End Using
    End Sub

    ''' <summary>
    ''' Each check below stops on its own message and leaves the form on the same step. The card
    ''' step's refusal sends nothing, as the empty Received result at the end shows.
    ''' </summary>
    <Fact>
    Public Sub OrderStepsHoldTheBuyerBackUntilTheirFieldsAreFilled()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.Start(Server.Port)
            Run.Click(Form.CmdNext)
            Run.FillDetails()
            Form.txtPostCode.Text = ""
            Run.Click(Form.CmdNext)
            Assert.Equal("You need to fill in all fields of this form.", Run.LastMessage)

            Form.txtPostCode.Text = "2000"
            Form.txtEmail.Text = "buyer.acme.example"
            Run.Click(Form.CmdNext)
            Assert.StartsWith("E-mail address is formatted incorrectly", Run.LastMessage)
            Assert.True(Form.fmDetail.Visible)

            Form.txtEmail.Text = "buyer@acme.example"
            Run.Click(Form.CmdNext)
            Form.lvwProducts.Items(0).Checked = False
            Run.Click(Form.CmdNext)
            Assert.Equal("You must select an item from the product list", Run.LastMessage)
            Assert.True(Form.fmProducts.Visible)

            Form.lvwProducts.Items(0).Checked = True
            Run.Click(Form.CmdNext)
            Form.ChkAgreement.CheckState = CheckState.Checked
            Run.Click(Form.CmdNext)
            Assert.Equal("You must fill in all your credit card details", Run.LastMessage)
            Assert.True(Form.fmPayCreditCard.Visible)
            Assert.Equal("", Server.Received("ORDER"))
        End Using
    End Sub

    <Fact>
    Public Sub FreeProductNeedsNoPaymentAndIsRefusedAsNone()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.StartAtProducts(Server)
            Form.lvwProducts.Items(0).Checked = False
            ' With the third product checked in place of the first, the third step asks for no
            ' card and Next is enabled at once.
            Form.lvwProducts.Items(2).Checked = True
            Run.Click(Form.CmdNext)

            Assert.Equal("Step 3 of 4: No Payment Necessary", Form.lblStep.Text)
            Assert.True(Form.fmNoPayment.Visible And Form.CmdNext.Enabled)
            Run.Click(Form.CmdNext)
            ' The order goes out with PAYMETHOD None. The server's catch-all branch refuses it
            ' with an ERROR, so the same failure message prefix appears.
            Assert.Contains("<PAYMETHOD>None</PAYMETHOD>", Server.Received("ORDER"))
            Assert.StartsWith("Payment Processing Failed", Run.LastMessage)
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, 1)>
    <InlineData(DialogResult.No, 2)>
    Public Sub SubscriptionIsAskedBeforeAPerpetualPurchase(ByVal Answer As DialogResult, ByVal ModeAfter As Integer)
        Using Server As New PaymentServer(), Run As New Wizard()
            ' A stored License Mode of 2 makes the wizard ask about the subscription when leaving
            ' the products step.
            Wizard.SetValue(Wizard.Registration, "License Mode", 2)
            Dim Form = Run.StartAtProducts(Server)
            Run.Answers.Enqueue(Answer)
            Run.Click(Form.CmdNext)

            Assert.StartsWith("Note: Your copy of CylaTia is currently under a subscription license", Run.LastMessage)
            ' Yes moves on to the card step and leaves mode 1 in the registry; No stays on the
            ' products step and keeps mode 2.
            Assert.Equal(Answer = DialogResult.Yes, Form.fmPayCreditCard.Visible)
            ' The key is flushed before DaldaLin reads the mode back, as the module tests do.
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Wizard.Registration).Flush()
            Assert.Equal(ModeAfter, DaldaLin.GetLicenseMode())
        End Using
    End Sub

    <Fact>
    Public Sub RetrievalIsConfirmedSentAndItsRefusalShown()
        Using Server As New PaymentServer(), Run As New Wizard()
            Dim Form = Run.Start(Server.Port)
            Form.optRegAction(2).Checked = True
            Run.Click(Form.CmdNext)
            ' The retrieval route has three steps, and FillDetails alone leaves the password
            ' empty, which fails the all-fields check.
            Assert.Equal("Step 1 of 3: Registration Details", Form.lblStep.Text)
            Run.FillDetails()
            Run.Click(Form.CmdNext)
            Assert.Equal("You need to fill in all fields of this form.", Run.LastMessage)

            Form.txtPassword.Text = "secret"
            Run.Click(Form.CmdNext)
            Assert.Equal("Step 2 of 3: Confirmation", Form.lblStep.Text)
            ' Back from confirmation returns to the details step, and Next brings confirmation
            ' back without another check failing.
            Run.Click(Form.CmdBack)
            Assert.True(Form.fmDetail.Visible)
            Run.Click(Form.CmdNext)
            Assert.True(Form.frameLicenseRequest.Visible)
            Run.Click(Form.CmdNext)

            Dim Order = Server.Received("ORDER")
            Assert.Contains("<PAYMETHOD>Request License Key</PAYMETHOD>", Order)
            Assert.Contains("<PASSWORD>secret</PASSWORD>", Order)
            ' The server's reply for a key request names the e-mail sent; the wizard stays on the
            ' request frame.
            Assert.StartsWith("License retrieval failed. Please try again later. Server returned: [<ERROR>No license", Run.LastMessage)
            Assert.True(Form.frameLicenseRequest.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DistributorRegistrationIsSentWithItsCode()
        Using Server As New PaymentServer(), Run As New Wizard()
            ' A stored distributor code shortens the route to two steps. The first Next after the
            ' details sends the order straight away.
            Wizard.SetValue(Wizard.Registration, "Distributor", "4321")
            Dim Form = Run.Start(Server.Port)
            Run.Click(Form.CmdNext)
            Assert.Equal("Step 1 of 2: Registration Details", Form.lblStep.Text)
            Run.FillDetails()
            Run.Click(Form.CmdNext)

            Dim Order = Server.Received("ORDER")
            Assert.Contains("<PAYMETHOD>Distributor</PAYMETHOD>", Order)
            Assert.Contains("<DISTRIBUTOR>4321</DISTRIBUTOR>", Order)
            ' The server's refusal text is not shown here. The message is fixed and the form stays
            ' on the details step.
            Assert.Equal("Unable to Register CylaTia. Please try again later", Run.LastMessage)
            Assert.True(Form.fmDetail.Visible)
        End Using
    End Sub

End Class
