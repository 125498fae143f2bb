Option Strict Off
Option Explicit On
Partial Friend Class fmLicenseRequest
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Checks the current step of the manual key-entry path. CmdNext_Click only advances StepNumber
	''' and calls ProcessStep when FormValidationError comes back False, so setting it True keeps
	''' the user on the current page.
	''' </summary>
	Public Sub ExecuteManualWizard(ByRef FormValidationError As Boolean)
		' The flag is cleared first, so step 1 and any step not listed below pass without checks.
		FormValidationError = False
		
		Select Case StepNumber
			Case 1 ' no validations for step 1
				
			Case 2
				' Keys of ten characters or fewer are refused before any validity check. An empty
				' box or a 10-character entry fails, and 11 characters goes on to
				' IsValidLicenseKey. The text is selected so the user can overtype it at once.
				If Len(TxtLicenseKey.Text) <= 10 Then
					TxtLicenseKey.Focus()
					TxtLicenseKey.SelectionStart = 0
					TxtLicenseKey.SelectionLength = Len(TxtLicenseKey.Text)
					MsgBox("Please enter a valid license key.", MsgBoxStyle.Exclamation, "Warning")
					FormValidationError = True
				Else
					
					Dim LicenseKey As String
					' Only the trimmed key is checked and stored. Tab characters (Chr 9) are then
					' removed anywhere in it, not just at the ends.
					LicenseKey = TxtLicenseKey.Text.Trim()
					
					LicenseKey = LicenseKey.Replace(Chr(9), "")
					
					' A result of 1 lets processing continue. Codes 0, 2, 3, 4 and any other value
					' each show a message and set the flag. Codes 2 to 4 take their detail from
					' GetLicenseValidityText, and code 2 also names both the installed product and
					' the product the key belongs to.
					Select Case IsValidLicenseKey(LicenseKey)
						Case 1
							' continue processing
						Case 0
							MsgBox("An error occurred registering your license key. You should validate that the key you are entering is valid for this server and then raise a support ticket (https://www.vendor.example/support) quoting error " & "REG-004", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
						Case 2
							MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(2) & vbCrLf & vbCrLf & "Your installed product is " & GetProductString() & " and the license key is for " & GetLicenseKeyProduct(LicenseKey) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
						Case 3
							MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(3) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
						Case 4
							MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(4) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
						Case Else
							MsgBox("An unspecified error occurred registering your license key.", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
					End Select
					
					' The key is stored only when the pre-check returned 1.
					If Not FormValidationError Then
						' If SetLicenseKey returns False, the user stays on the key page and the
						' validity re-check below is skipped.
						If Not modLicense.SetLicenseKey(LicenseKey) Then
							MsgBox("An error occurred registering your license key. It is imperative that you raise a support ticket (https://www.vendor.example/support) quoting error " & "REG-002", MsgBoxStyle.Critical, "Warning!")
							FormValidationError = True
						Else
							
							' Ready to register. Re-check validity, just to be sure
							'
							Select Case ValidLicense()
								' ValidLicense runs after the key has been stored, so it judges
								' the saved licence state rather than the typed text. Its codes
								' map to the same messages as the pre-check, except that code 2
								' leaves out the product comparison.
								Case 1
									' Continue
								Case 0
									MsgBox("An error occurred registering your license key. You should validate that the key you are entering is valid for this server and then raise a support ticket (https://www.vendor.example/support) quoting error " & "REG-004")
									FormValidationError = True
								Case 2
									MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(2) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
									FormValidationError = True
								Case 3
									MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(3) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
									FormValidationError = True
								Case 4
									MsgBox("An error occurred registering your license key. " & GetLicenseValidityText(4) & vbCrLf & vbCrLf & "If you should have further issues, please raise a support ticket (https://www.vendor.example/support) or contact CylaTia sales for license help.", MsgBoxStyle.Critical, "Warning!")
									FormValidationError = True
								Case Else
									MsgBox("An unspecified error occurred registering your license key.", MsgBoxStyle.Critical, "Warning!")
									FormValidationError = True
							End Select
							
						End If
					End If
				End If
				
		End Select
	End Sub
	
	' Validation for the CylaTia Server wizard
	Public Sub ExecuteRegistrationWizard(ByRef FormValidationError As Boolean)
		
		' ResponseXML starts empty and is passed to SubmitPayment. The code reads it afterwards,
		' either for the LICENSEKEY tag or to show it when the submission fails.
		Dim ResponseXML As String
		ResponseXML = ""
		FormValidationError = False
		
		Select Case StepNumber
			Case 1
				' no validations needed
			Case 2 ' Registration details
				'Tag 1 - Validate data is supplied
				If Len(txtPurchaser.Text) = 0 Or Len(txtAddress.Text) = 0 Or Len(lstCountry.Text) = 0 Or Len(txtPostCode.Text) = 0 Or Len(txtEmail.Text) = 0 Or txtPassword.Text.Length = 0 Then
					MsgBox("You need to fill in all fields of this form.", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				ElseIf (txtEmail.Text Like "*@*.*") = False Then 'Validate emailaddress
					MsgBox("E-mail address is formatted incorrectly. eg: address@example.com", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				End If
				
				If Not FormValidationError Then
					' Adding 2 here, plus the 1 that CmdNext_Click adds afterwards, moves step 2
					' straight to step 5 (within MaxSteps), so steps 3 and 4 are skipped on this
					' path.
					gPaymentMethod = REQUESTLICENSEKEY
					StepNumber = StepNumber + 2
				End If
			' Step 5 saves the form data, then submits it using the description that CmdNext_Click
			' set for the request-key option.
			Case 5
				If Not FormValidationError Then
					Dim LicenseKey As String
					
					SaveData()
					'Send Registration data to CylaTia
					mPaymentResult = SubmitPayment(gPaymentMethodDescription, ResponseXML)
					' A result of 0 counts as failure. The raw server reply is shown inside
					' brackets, and the wizard stays on step 5.
					If mPaymentResult = 0 Then
						MsgBox("License retrieval failed. Please try again later. Server returned: [" & ResponseXML & "]", MsgBoxStyle.OkOnly, "Error")
						FormValidationError = True
					Else
						LicenseKey = GetXMLTag(ResponseXML, "LICENSEKEY")
						' Either way the step passes; only the status label changes, depending on
						' whether the reply carried a LICENSEKEY tag. This path does not store the
						' returned key.
						If LicenseKey = "" Then
							lblRegistrationStatus.Text = "Your request for a license code could not be processed immediately. Please make sure the email address specified matches your online services username."
						Else
							lblRegistrationStatus.Text = "Your request for a license code will be processed as soon as possible. You should receive an email shortly."
						End If
					End If
				End If
		End Select
	End Sub
	
	''' <summary>
	''' Checks the purchase path: purchaser details on step 2, product choice on step 3, and card
	''' details plus submission on step 4.
	''' </summary>
	Public Sub ExecutePaymentWizard(ByRef FormValidationError As Boolean)
		Dim SelectedProductCode As String
		Dim ResponseXML As String
		ResponseXML = ""
		FormValidationError = False
		SelectedProductCode = ""
		
		Select Case StepNumber
			Case 1
				' no validations needed
			Case 2 ' Registration details
				'Tag 1 - Validate data is supplied
				If Len(txtPurchaser.Text) = 0 Or Len(txtAddress.Text) = 0 Or Len(lstCountry.Text) = 0 Or Len(txtPostCode.Text) = 0 Or Len(txtEmail.Text) = 0 Then
					MsgBox("You need to fill in all fields of this form.", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				ElseIf (txtEmail.Text Like "*@*.*") = False Then 'Validate emailaddress
					MsgBox("E-mail address is formatted incorrectly. eg: address@example.com", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				End If
			Case 3
				Dim Amount As Double
				Dim i As Short
				Dim lvwItem As System.Windows.Forms.ListViewItem
				Dim PriceAmount As String
				
				' There's a bug in Windows that does not allow the validation of the item
				' price in a listview if the login user's price is not "US". This forces
				' the current locale while this function is running.
				Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
				
				' Setting the culture above makes CDbl and FormatCurrency use en-US rules, so
				' "1,234.50" reads as 1234.5. The setting remains on the thread after this method
				' returns.
				InvoiceDisplay.Items.Clear()
				' The invoice and the Basket string are rebuilt from scratch on every pass through
				' step 3, so going Back and choosing again leaves no earlier items behind.
				Basket = "<basket><items>"
				' Tag 2 - Validate product selected
				'
				Amount = 0.0#
				' i is 1-based, hence i - 1 for each zero-based Items index. An empty list skips
				' the loop, and the check below then fails.
				For i = 1 To lvwProducts.Items.Count
					If lvwProducts.Items.Item(i - 1).Checked Then
						' Product codes are joined with commas, so checked items tagged A and B
						' give "A,B".
						If SelectedProductCode.Length > 0 Then SelectedProductCode = SelectedProductCode & ","
						SelectedProductCode = SelectedProductCode & lvwProducts.Items.Item(i - 1).Tag
						' Column 2 holds the sell price that PaymentWizard step 3 filled in. Its
						' first character is dropped before conversion, so "$199.00" adds 199 to
						' Amount.
						PriceAmount = lvwProducts.Items.Item(i - 1).SubItems(2).Text
						Amount = Amount + CDbl(PriceAmount.Substring(1))
						' Add to the invoice summary
						lvwItem = InvoiceDisplay.Items.Add(lvwProducts.Items.Item(i - 1).Text)
						' A newly added item usually has only its main subitem, so the price is
						' inserted at index 1. An existing second subitem would be overwritten
						' instead.
						If lvwItem.SubItems.Count > 1 Then
							lvwItem.SubItems.Item(1).Text = PriceAmount
						Else
							lvwItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, PriceAmount))
						End If
						' Each checked product becomes one basket item with quantity 1, for
						' example <item><product>A</product><quantity>1</quantity></item>.
						Basket = Basket & "<item>"
						Basket = Basket & "<product>" & lvwProducts.Items.Item(i - 1).Tag & "</product>"
						Basket = Basket & "<quantity>1</quantity>"
						Basket = Basket & "</item>"
					End If
				Next 
				
				' With nothing checked the flag is set, but SelectedProduct, Basket and the total
				' below are still written, as an empty list and zero.
				If Len(SelectedProductCode) = 0 Then
					MsgBox("You must select an item from the product list", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				End If
				
				' PaymentWizard sends this comma-joined list as SELECTEDPRODUCT when it builds its
				' step 4 request.
				SelectedProduct = SelectedProductCode
				
				Basket = Basket & "</items></basket>"
				' Add the invoice summary
				InvoiceTotalDisplay.Text = FormatCurrency(Amount, 2, TriState.True, TriState.True, TriState.True)
			' TRXAmount here is the AMOUNT that PaymentWizard step 4 read from the server. A zero
			' amount skips the card checks.
			Case 4
				' There's a bug in Windows that does not allow the validation of the item
				' price in a listview if the login user's price is not "US". This forces
				' the current locale while this function is running.
				Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
				
				' Tag 3 - Validate CC details
				If TRXAmount <> 0.0# Then
					' Payment required.
					If (Len(txtCardNo1.Text) < 4 Or Len(txtCardNo2.Text) < 4 Or Len(txtCardNo3.Text) < 6) Or Len(txtCardExpiry.Text) = 0 Or Len(Trim(txtCardCVV.Text)) = 0 Then
						' Reached when a card group is too short (fewer than 4, 4 or 6
						' characters), or when the expiry is empty or the trimmed CVV is empty.
						MsgBox("You must fill in all your credit card details", MsgBoxStyle.Information, "Warning")
						' Stay on current page.
						FormValidationError = True
					End If
				Else
					' No payment required
					FormValidationError = False
					' Marks the order as free, so the submission below sends "None" and the key
					' from the reply is then stored.
					gPaymentMethod = NOPAYMENTNEEDED
				End If
				'No validation needed for ChkAgreement as Next is disabled if a Payment method is not selected.
				If Not FormValidationError Then
					SaveData()
					
					' PaymentWizard step 4 sets gPaymentMethod to 0. Any value other than
					' NOPAYMENTNEEDED is also submitted as a card payment.
					Select Case gPaymentMethod
						Case 0
							mPaymentResult = SubmitPayment("Credit/Debit Card", ResponseXML)
						Case NOPAYMENTNEEDED
							mPaymentResult = SubmitPayment("None", ResponseXML)
						Case Else
							mPaymentResult = SubmitPayment("Credit/Debit Card", ResponseXML)
					End Select
					
					
					'Where do we go from here?
					If mPaymentResult = 0 Then
						MsgBox("Payment Processing Failed. Please try again later. Server returned:[" & ResponseXML & "]")
						FormValidationError = True
					Else
						' For card (0) or free orders, the LICENSEKEY in the reply is stored at
						' once. Any other method only updates the status text, which says the key
						' will come by e-mail.
						If gPaymentMethod = 0 Or gPaymentMethod = NOPAYMENTNEEDED Then
							' Attempt to register the product
							'
							If Not modLicense.SetLicenseKey(GetXMLTag(ResponseXML, "LICENSEKEY")) Then
								MsgBox("An error occurred registering your license key. It is imperative that you raise a support ticket (https://www.vendor.example/support) quoting error " & "REG-002", MsgBoxStyle.Information, "Warning")
								FormValidationError = True
							End If
						Else
							lblRegistrationStatus.Text = "The registration process was completed successfully. Your registration key will be sent to the e-mail address you specified in your registration details. Please allow 2 days for processing."
						End If
					End If
				End If
		End Select
	End Sub
	
	''' <summary>
	''' Without an upgrade, distributor requests are both checked and submitted on step 2 as
	''' "Distributor", and the returned key is stored then, so there is no product or payment step.
	''' </summary>
	Public Sub ExecuteDistributorWizard(ByRef FormValidationError As Boolean)
		FormValidationError = False
		Dim PostResult As String
		PostResult = ""
		
		Select Case StepNumber
			Case 1
				' no validations needed
			Case 2 ' Registration details
				'Tag 1 - Validate data is supplied
				If Len(txtPurchaser.Text) = 0 Or Len(txtAddress.Text) = 0 Or Len(lstCountry.Text) = 0 Or Len(txtPostCode.Text) = 0 Or Len(txtEmail.Text) = 0 Then
					MsgBox("You need to fill in all fields of this form", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				ElseIf (txtEmail.Text Like "*@*.*") = False Then 'Validate emailaddress
					MsgBox("E-mail address is formatted incorrectly. eg: address@example.com", MsgBoxStyle.Information, "Warning")
					' Stay on current page.
					FormValidationError = True
				Else
					' The submission happens only after every field and the e-mail pattern pass.
					mPaymentResult = SubmitPayment("Distributor", PostResult)
					If mPaymentResult = 0 Then
						MsgBox("Unable to Register CylaTia. Please try again later", MsgBoxStyle.Information, "Warning")
						FormValidationError = True
					Else
						' Attempt to register the product
						'
						If Not modLicense.SetLicenseKey(GetXMLTag(PostResult, "LICENSEKEY")) Then
							MsgBox("An error occurred registering your license key. It is imperative that you raise a support ticket (https://www.vendor.example/support) quoting error " & "REG-002", MsgBoxStyle.Information, "Warning")
							FormValidationError = True
						End If
					End If
				End If
		End Select
	End Sub
	
	''' <summary>
	''' Handler for Next. optRegAction(1) routes to manual key entry and optRegAction(2) to the key
	''' request. Otherwise DistributorCode and CanUpgradeLicense choose between the distributor and
	''' payment paths.
	''' </summary>
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNext.Click
		Dim FormValidationError As Boolean
		' Set before dispatch, so step 5 of ExecuteRegistrationWizard submits under "Request
		' License Key".
		If optRegAction(2).Checked Then
			gPaymentMethod = REQUESTLICENSEKEY
			gPaymentMethodDescription = "Request License Key"
		End If
		' No checks run on step 1, so Next always advances from it.
		If StepNumber <> 1 Then
			If optRegAction(1).Checked Then
				ExecuteManualWizard(FormValidationError)
			ElseIf optRegAction(2).Checked Then 
				ExecuteRegistrationWizard(FormValidationError)
			ElseIf Len(DistributorCode) > 0 Then 
				If CanUpgradeLicense Then
					ExecutePaymentWizard(FormValidationError)
				Else
					ExecuteDistributorWizard(FormValidationError)
				End If
			Else
				ExecutePaymentWizard(FormValidationError)
			End If
		End If
		If Not FormValidationError Then
			' At MaxSteps the step number stays the same, but ProcessStep still runs to redraw the
			' page.
			If StepNumber < MaxSteps Then StepNumber = StepNumber + 1
			ProcessStep()
		End If
	End Sub
	
	''' <summary>
	''' Step 2 shows the key-entry panel with the installed product, node name and CPU count of this
	''' machine. Step 3 shows the status panel, with Finish replacing Cancel.
	''' </summary>
	Private Sub ManualEntryWizard()
		Select Case StepNumber
			Case 2
				lblStep.Text = "Step 1 of 2: Registration Details"
				fmLicenseKey.Visible = True
				TxtLicenseKey.Focus()
				lblProduct.Text = GetProductString()
				lblServer.Text = modConfig.GetNodeName()
				lblCPUs.Text = CStr(modLicense.GetNumCPUs())
				
				CmdBack.Visible = True
				CmdNext.Visible = True
			Case 3
				lblStep.Text = "Step 2 of 2: Registration Status"
				fmStatus.Visible = True
				CmdFinish.Visible = True
				CmdCancel.Visible = False
		End Select
	End Sub
	
	
	''' <summary>
	''' Same two-page layout as manual entry, but step 2 shows the purchaser details panel, whose
	''' fields ExecuteDistributorWizard checks and submits.
	''' </summary>
	Private Sub DistributorWizard()
		Select Case StepNumber
			Case 2
				lblStep.Text = "Step 1 of 2: Registration Details"
				fmDetail.Visible = True
				CmdBack.Visible = True
				CmdNext.Visible = True
				
			Case 3
				lblStep.Text = "Step 2 of 2: Registration Status"
				fmStatus.Visible = True
				CmdFinish.Visible = True
				CmdCancel.Visible = False
		End Select
	End Sub
	
	''' <summary>
	''' Step 3 fetches the product list from the payment server, step 4 asks it for the price of the
	''' chosen products, and step 5 shows the result.
	''' </summary>
	Private Sub PaymentWizard()
		Dim RegisterData As String
		Dim WebResult As String
		
		Select Case StepNumber
			Case 2
				lblStep.Text = "Step 1 of 4: Registration Details"
				fmDetail.Visible = True
				CmdBack.Visible = True
				CmdNext.Visible = True
			Case 3
				Dim ProductCount As Integer
				Dim Index As Integer
				Dim lvwItem As System.Windows.Forms.ListViewItem
				Dim CurrentProductCode As String
				Dim ListCount As Integer
				
				lblStep.Text = "Step 2 of 4: Select Product"
				CmdBack.Visible = True
				fmProducts.Visible = True
				CmdNext.Visible = True
				
				' The request is an XML-like string appended to the URL as the Data query value.
				' The e-mail, password and DistributorCode pass through FormatAsHTML; the
				' installed product, version and CPU values do not.
				RegisterData = "<PRODUCTS><PRODUCT>" & modLicense.GetInstalledProductCode() & "</PRODUCT>" & "<VERSION>" & modLicense.GetInstalledProductVersion() & "</VERSION>" & "<PROCESSORS>" & modLicense.GetNumCPUs() & "</PROCESSORS>" & "<DISTRIBUTOR>" & FormatAsHTML(DistributorCode) & "</DISTRIBUTOR><PAYMETHOD>Credit/Debit Card</PAYMETHOD><REGWIZARD>2-0</REGWIZARD>"
				RegisterData = RegisterData & "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>"
				RegisterData = RegisterData & "<PASSWORD>" & FormatAsHTML(txtPassword.Text) & "</PASSWORD>"
				RegisterData = RegisterData & "</PRODUCTS>"
				' UseSSL chooses between SecurePostInfo and PostInfo. Both receive the same
				' server, path and empty third argument.
				If UseSSL Then
					WebResult = modWinInet.SecurePostInfo(PaymentServer, PaymentURL & "?Data=" & RegisterData, "")
				Else
					WebResult = modWinInet.PostInfo(PaymentServer, PaymentURL & "?Data=" & RegisterData, "")
				End If
				' Clear the listview control
				lvwProducts.Items.Clear()
				' The reply is searched as text, not parsed. Any "SUCCESS" in any letter case
				' counts as success and is tested before the DISABLED and ERROR tags.
				If InStr(1, WebResult, "SUCCESS", CompareMethod.Text) >= 1 Then
					' COUNT says how many PRODUCT_n_ groups to read, so COUNT 2 reads PRODUCT_1_
					' and PRODUCT_2_. NAME is the row text, BASE goes to column 1, SELL to column
					' 2 (the price summed later), and CODE to Tag.
					ProductCount = GetXMLTag(WebResult, "COUNT")
					For Index = 1 To ProductCount
						lvwItem = lvwProducts.Items.Add(GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_NAME"))
						If lvwItem.SubItems.Count > 1 Then
							lvwItem.SubItems.Item(1).Text = GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_BASE")
						Else
							lvwItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_BASE")))
						End If
						If lvwItem.SubItems.Count > 2 Then
							lvwItem.SubItems.Item(2).Text = GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_SELL")
						Else
							lvwItem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_SELL")))
						End If
						lvwItem.Tag = GetXMLTag(WebResult, "PRODUCT_" & CStr(Index) & "_CODE")
					Next 
					' Check the appropriate product
					CurrentProductCode = GetProductCode()
					For ListCount = 0 To lvwProducts.Items.Count - 1
						If lvwProducts.Items.Item(ListCount).Tag = CurrentProductCode Then
							lvwProducts.Items.Item(ListCount).Checked = True
							lvwProducts.Items.Item(ListCount).Selected = True
							Exit For
						End If
					Next 
					fmProducts.Visible = True
				ElseIf InStr(1, WebResult, "<DISABLED>", CompareMethod.Text) <> 0 Then 
					MsgBox("CylaTia's secure payment server is disabled. Please try again later. Server Response: " & GetXMLTag(WebResult, "DISABLED"))
					CmdNext.Enabled = False
					CmdBack.Visible = True
				ElseIf InStr(1, WebResult, "<ERROR>", CompareMethod.Text) <> 0 Then 
					MsgBox("CylaTia's secure payment server returned an Error. Please try again later. " & vbCrLf & "Server Response: " & GetXMLTag(WebResult, "ERROR"))
					CmdNext.Enabled = False
					CmdBack.Visible = True
				Else
					MsgBox("CylaTia's secure payment server could not be contacted. Please try again later.")
					CmdNext.Enabled = False
					CmdBack.Visible = True
				End If
			Case 4
				Dim LicenseMode As String
				Dim TRXCurrency As String
				
				' In licence mode 2 the user must confirm, with No as the default button. Yes
				' switches the mode to 1 before buying; No disables Next and leaves without
				' contacting the server.
				If modLicense.GetLicenseMode() = 2 Then
					If (MsgBox("Note: Your copy of CylaTia is currently under a subscription license and you are about to pay for a perpetual license key (ie: non-subscription). If you continue, CylaTia will no longer be under a subscription license." & vbCrLf & vbCrLf & "Do you wish to coninue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "CylaTia Licensing") = MsgBoxResult.Yes) Then
						modLicense.SetLicenseMode(1)
					Else
						CmdNext.Enabled = False
						CmdBack.Visible = True
						Exit Sub
					End If
				End If
				
				' A method of 0 makes ExecutePaymentWizard submit as a card payment and store the
				' returned key.
				gPaymentMethod = 0
				
				RegisterData = "<PRODUCTINFO><PRODUCT>" & modLicense.GetInstalledProductCode() & "</PRODUCT>" & "<VERSION>" & modLicense.GetInstalledProductVersion() & "</VERSION>" & "<PROCESSORS>" & modLicense.GetNumCPUs() & "</PROCESSORS>" & "<DISTRIBUTOR>" & FormatAsHTML(DistributorCode) & "</DISTRIBUTOR><PAYMETHOD>Credit/Debit Card</PAYMETHOD><REGWIZARD>2-0</REGWIZARD>"
				RegisterData = RegisterData & "<PASSWORD>" & FormatAsHTML(txtPassword.Text) & "</PASSWORD>"
				RegisterData = RegisterData & "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>"
				' SelectedProduct, the comma-joined codes from step 3, is added without passing
				' through FormatAsHTML.
				RegisterData = RegisterData & "<SELECTEDPRODUCT>" & SelectedProduct & "</SELECTEDPRODUCT>"
				RegisterData = RegisterData & "</PRODUCTINFO>"
				If UseSSL Then
					WebResult = modWinInet.SecurePostInfo(PaymentServer, PaymentURL & "?Data=" & RegisterData, "")
				Else
					WebResult = modWinInet.PostInfo(PaymentServer, PaymentURL & "?Data=" & RegisterData, "")
				End If
				If InStr(1, WebResult, "SUCCESS", CompareMethod.Text) >= 1 Then
					LicenseMode = GetXMLTag(WebResult, "LICENSEMODE")
					' Under On Error Resume Next, a missing or non-numeric AMOUNT or DISCOUNT
					' leaves the earlier TRXAmount or TRXDiscount in place instead of raising an
					' error. Normal error handling resumes right after.
					On Error Resume Next
					TRXAmount = CDbl(GetXMLTag(WebResult, "AMOUNT"))
					TRXDiscount = CDbl(GetXMLTag(WebResult, "DISCOUNT"))
					TRXCurrency = GetXMLTag(WebResult, "CURRENCY")
					SelectedProductName = GetXMLTag(WebResult, "PRODUCTNAME")
					On Error GoTo 0
					
					' Both branches show the amount with a "$" prefix. Only "Processor License"
					' adds the CPU count to the licence label.
					Select Case LicenseMode
						Case "Processor License"
							lblCCAmount.Text = "$" & CStr(TRXAmount)
							lblCCLicense.Text = "(" & CStr(modLicense.GetNumCPUs()) & " Processor License)"
						Case Else
							lblCCAmount.Text = "$" & CStr(TRXAmount)
							lblCCLicense.Text = "(Server License)"
					End Select
					
					
					' A zero amount shows the no-payment panel with Next enabled. Otherwise Next
					' is disabled unless ChkAgreement is already checked.
					If TRXAmount = 0# Then
						lblStep.Text = "Step 3 of 4: No Payment Necessary"
						fmNoPayment.Visible = True
						CmdNext.Enabled = True
					Else
						If ChkAgreement.CheckState <> System.Windows.Forms.CheckState.Checked Then CmdNext.Enabled = False
						lblStep.Text = "Step 3 of 4: Credit Card Payment"
						fmPayCreditCard.Visible = True
					End If
					
					CmdBack.Visible = True
					CmdNext.Visible = True
					
				ElseIf InStr(1, WebResult, "<DISABLED>", CompareMethod.Text) <> 0 Then 
					MsgBox("CylaTia's secure payment server is disabled. Please try again later. Server Response: " & GetXMLTag(WebResult, "DISABLED"), MsgBoxStyle.Information, "Warning")
					CmdNext.Enabled = False
					CmdBack.Visible = True
				ElseIf InStr(1, WebResult, "<ERROR>", CompareMethod.Text) <> 0 Then 
					MsgBox("CylaTia's secure payment server returned an Error. Please try again later. " & vbCrLf & "Server Response: " & GetXMLTag(WebResult, "ERROR"), MsgBoxStyle.Information, "Warning")
					CmdNext.Enabled = False
					CmdBack.Visible = True
				Else
					MsgBox("CylaTia's secure payment server could not be contacted. Please try again later.", MsgBoxStyle.Information, "Warning")
					CmdNext.Enabled = False
					CmdBack.Visible = True
				End If
			' Final page: the status panel is shown and Finish replaces Cancel.
			Case 5
				lblStep.Text = "Step 4 of 4: Registration Status"
				fmStatus.Visible = True
				CmdFinish.Visible = True
				CmdCancel.Visible = False
		End Select
	End Sub
End Class
