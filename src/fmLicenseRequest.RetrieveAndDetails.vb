Partial Friend Class fmLicenseRequest
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills in the wizard page for steps 2 to 6 when ProcessStep routes here. ProcessStep has
	''' already hidden every frame and the Back and Next buttons and re-enabled all buttons, so each
	''' case only switches on what its own step needs. Step 1 never arrives here because ProcessStep
	''' draws the welcome page itself. Any other step number leaves the page blank.
	''' </summary>
	Private Sub RetrieveRegoWizard()
		' Retrieves step number and associated information for use in the Rego Wizard for 2-0 compatible product download
		
		Dim Result As String
		Dim Item As System.Windows.Forms.ListViewItem
		Dim ProductCount, i As Integer
		
		Select Case StepNumber
			Case 2
				lblStep.Text = "Step 1 of 3: Registration Details"
				fmDetail.Visible = True
				CmdBack.Visible = True
				CmdNext.Visible = True
			Case 3
				lblStep.Text = "Step 2 of 3: Select Payment or Activation Method"
				CmdBack.Visible = True
				CmdNext.Visible = True
			Case 4
				lblStep.Text = "Step 3 of 3: Select Product"
				
				CmdBack.Visible = True
				fmProducts.Visible = True
				CmdNext.Visible = True
				
				
				' The request is built by plain string concatenation. Free-text values go through
				' FormatAsHTML, so any <, > or & the user typed becomes a space and cannot close a
				' tag early. The product code, version and CPU count are inserted exactly as they
				' are returned.
				Result = "<PRODUCTS><PRODUCT>" & GetInstalledProductCode() & "</PRODUCT><VERSION>" & GetInstalledProductVersion() & "</VERSION><PROCESSORS>" & GetNumCPUs() & "</PROCESSORS><DISTRIBUTOR>" & FormatAsHTML(DistributorCode) & "</DISTRIBUTOR><PAYMETHOD>" & "Credit/Debit Card" & "</PAYMETHOD><REGWIZARD>2-0</REGWIZARD>"
				Result = Result & "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>"
				Result = Result & "<PASSWORD>" & FormatAsHTML(txtPassword.Text) & "</PASSWORD>"
				Result = Result & "</PRODUCTS>"
				
				' Both branches send the XML as the Data query value to the server and path that
				' GetPaymentGateway stored. The reply text then replaces the request in Result.
				If UseSSL Then
					'dim lets post the information to the payment url..
					Result = SecurePostInfo(PaymentServer, PaymentURL & "?Data=" & Result, "") ' return any response from server to client.
					
				Else
					'dim lets post the information to the payment url..
					Result = PostInfo(PaymentServer, PaymentURL & "?Data=" & Result, "") ' return any response from server to client.
					
				End If
				
				' Clearing first means that coming back to this step rebuilds the list instead of
				' appending a second copy of every product.
				lvwProducts.Items.Clear()
				
				' Success is detected by the bare word SUCCESS anywhere in the reply, matched
				' case-sensitively. This is not the <SUCCESS> tag test used by GetPaymentGateway
				' and SubmitPayment.
				If InStr(1, Result, "SUCCESS", CompareMethod.Binary) >= 1 Then
					' The reply carries a COUNT tag followed by numbered tags such as
					' PRODUCT_1_NAME and PRODUCT_1_BASE. With COUNT = 2, the loop reads the
					' PRODUCT_1_* tags and then the PRODUCT_2_* tags, and each read is a fresh
					' search of the whole reply by GetXMLTag.
					ProductCount = CInt(GetXMLTag(Result, "COUNT"))
					For i = 1 To ProductCount
						' A freshly added item holds only its own text, as sub-item 0, so the
						' Insert branches below are the ones that run here. They put the BASE
						' value in column 1 and the SELL value in column 2, and Tag keeps the
						' product code for later use.
						Item = lvwProducts.Items.Add(GetXMLTag(Result, "PRODUCT_" & i & "_NAME"))
						
						' Check if the product is already added to the listview.
						
						If Item.SubItems.Count > 1 Then
							Item.SubItems.Item(1).Text = GetXMLTag(Result, "PRODUCT_" & i & "_BASE")
						Else
							
							Item.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetXMLTag(Result, "PRODUCT_" & i & "_BASE")))
						End If
						
						
						If Item.SubItems.Count > 2 Then
							Item.SubItems.Item(2).Text = GetXMLTag(Result, "PRODUCT_" & i & "_SELL")
						Else
							
							Item.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, GetXMLTag(Result, "PRODUCT_" & i & "_SELL")))
						End If
						Item.Tag = GetXMLTag(Result, "PRODUCT_" & i & "_CODE")
					Next 
					' The first product is pre-checked and selected, so the step opens with one
					' choice already made.
					lvwProducts.Items.Item(0).Checked = True
					lvwProducts.Items.Item(0).Selected = True
					fmProducts.Visible = True
				Else
					' Failure replies are told apart in a fixed order: a <DISABLED> tag wins over
					' <ERROR>, and a reply with neither tag gets the could-not-contact message. In
					' every failure case Next is disabled and Back is shown, so the user can only
					' step back.
					If Not InStr(1, Result, "<DISABLED>", CompareMethod.Binary) = 0 Then
						'warning server is disabled
						MsgBox("CylaTia's secure payment server is disabled. Please try again later." & " Server Response: " & GetXMLTag(Result, "DISABLED"), MsgBoxStyle.OkOnly)
						CmdNext.Enabled = False
						CmdBack.Visible = True
					Else
						If Not InStr(1, Result, "<ERROR>", CompareMethod.Binary) = 0 Then
							' there was an error on the listener site..
							MsgBox("CylaTia's secure payment server returned an Error. Please try again later. " & vbCrLf & "Server Response: " & GetXMLTag(Result, "ERROR"), MsgBoxStyle.OkOnly)
							CmdNext.Enabled = False
							CmdBack.Visible = True
						Else
							MsgBox("CylaTia's secure payment server could not be contacted. Please try again later.", MsgBoxStyle.OkOnly)
							CmdNext.Enabled = False
							CmdBack.Visible = True
						End If
					End If
				End If
			Case 5
				' License mode 2 triggers a warning before a perpetual key is requested. Answering
				' Yes switches the mode to 1 through SetLicenseMode; answering No disables Next
				' and shows Back.
				If GetLicenseMode() = 2 Then
					If MsgBox("Note: Your copy of CylaTia is currently under a subscription license and you are about to pay for a perpetual license key (ie: non-subscription). If you continue, CylaTia will no longer be under a subscription license." & vbCrLf & vbCrLf & "Do you wish to coninue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CylaTia Licensing") = MsgBoxResult.Yes Then
						Call SetLicenseMode(1)
					Else
						Me.CmdNext.Enabled = False
						Me.CmdBack.Visible = True
					End If
				End If
				
				' Same shape as the step 4 request, but wrapped in PRODUCTINFO instead of
				' PRODUCTS. The pay method is set to request a license key, and the product held
				' in SelectedProduct is added.
				Result = "<PRODUCTINFO><PRODUCT>" & GetInstalledProductCode() & "</PRODUCT><VERSION>" & GetInstalledProductVersion() & "</VERSION><PROCESSORS>" & GetNumCPUs() & "</PROCESSORS><DISTRIBUTOR>" & FormatAsHTML(DistributorCode) & "</DISTRIBUTOR><PAYMETHOD>" & "Request License Key" & "</PAYMETHOD><REGWIZARD>2-0</REGWIZARD>"
				Result = Result & "<PASSWORD>" & FormatAsHTML(txtPassword.Text) & "</PASSWORD>"
				Result = Result & "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>"
				Result = Result & "<SELECTEDPRODUCT>" & SelectedProduct & "</SELECTEDPRODUCT>"
				Result = Result & "</PRODUCTINFO>"
				
				If UseSSL Then
					Result = SecurePostInfo(PaymentServer, PaymentURL & "?Data=" & Result, "")
				Else
					Result = PostInfo(PaymentServer, PaymentURL & "?Data=" & Result, "")
				End If
				If InStr(1, Result, "SUCCESS", CompareMethod.Binary) >= 1 Then
					Dim LicenseMode As String
					LicenseMode = GetXMLTag(Result, "LICENSEMODE")
					' CDbl("") fails when a reply omits AMOUNT or DISCOUNT. Under Resume Next the
					' failing assignment is skipped, so TRXAmount or TRXDiscount keeps whatever
					' value it held before. A missing CURRENCY or PRODUCTNAME simply yields ""
					' from GetXMLTag. On Error GoTo 0 then restores normal error handling.
					On Error Resume Next 'allow backwards compatiblity
					TRXAmount = CDbl(GetXMLTag(Result, "AMOUNT"))
					TRXDiscount = CDbl(GetXMLTag(Result, "DISCOUNT"))
					Dim SelectedCurr As String = GetXMLTag(Result, "CURRENCY")
					SelectedProductName = GetXMLTag(Result, "PRODUCTNAME")
					On Error GoTo 0
					' Only the exact text "Processor License" shows the local CPU count. Any other
					' value, including an empty LICENSEMODE, is shown as a server license. The
					' amount label reads the same in both cases: TRXAmount 149.5 shows as "$149.5"
					' because the Double is concatenated without formatting.
					Select Case LicenseMode
						Case "Processor License"
							lblCCAmount.Text = "$" & TRXAmount
							lblCCLicense.Text = "(" & GetNumCPUs() & " Processor License)"
						Case Else
							lblCCAmount.Text = "$" & TRXAmount
							lblCCLicense.Text = "(Server License)"
					End Select
					
					lblStep.Text = "Step 2 of 3: Confirmation"
					frameLicenseRequest.Visible = True
					
					CmdNext.Enabled = True
					
					CmdBack.Visible = True
					CmdNext.Visible = True
				Else
					If Not InStr(1, Result, "<DISABLED>", CompareMethod.Binary) = 0 Then
						'warning server is disabled
						MsgBox("CylaTia's secure payment server is disabled. Please try again later." & " Server Response: " & GetXMLTag(Result, "DISABLED"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Warning")
						CmdNext.Enabled = False
						CmdBack.Visible = True
					Else
						If Not InStr(1, Result, "<ERROR>", CompareMethod.Binary) = 0 Then
							' there was an error on the listener site..
							MsgBox("CylaTia's secure payment server returned an Error. Please try again later. " & vbCrLf & "Server Response: " & GetXMLTag(Result, "ERROR"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Warning")
							CmdNext.Enabled = False
							CmdBack.Visible = True
						Else
							MsgBox("CylaTia's secure payment server could not be contacted. Please try again later.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Warning")
							CmdNext.Enabled = False
							CmdBack.Visible = True
						End If
					End If
				End If
			' The final status step swaps Cancel for Finish, so the wizard can only be left
			' through CmdFinish, which closes the form.
			Case 6
				lblStep.Text = "Step 3 of 3: Registration Status"
				fmStatus.Visible = True
				
				CmdFinish.Visible = True
				
				CmdCancel.Visible = False
		End Select
	End Sub
	
	''' <summary>
	''' Only CloseReason.None asks the user. WindowsShutDown and every other reason, such as the
	''' ApplicationExitCall raised by Application.Exit in CmdCancel_Click, close without a prompt.
	''' On Yes, AbortWizard returns True converted to Integer -1, and Not -1 = 0 leaves Cancel
	''' False. On No it returns 0, and Not 0 = -1 sets Cancel.
	''' </summary>
	Private Sub fmLicenseRequest_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Select Case eventArgs.CloseReason
			Case System.Windows.Forms.CloseReason.WindowsShutDown
			Case System.Windows.Forms.CloseReason.None
				eventArgs.Cancel = Not AbortWizard()
		End Select
	End Sub
	
	' Save data to an XML file
	Public Sub SaveData()
		' Writes the order form to ORDER.XML in the application directory, one tag per line,
		' replacing any earlier file. LoadData reads it back with GetXMLTag. FreeFile supplies an
		' unused file number before the open.
		Dim intfile As Integer
		
		intfile = FreeFile()
		' Any failure while opening or writing jumps to SaveDataERR, which ends the Sub with no
		' message, so the caller cannot tell whether the file was written.
		On Error GoTo SaveDataERR
		FileOpen(intfile, My.Application.Info.DirectoryPath & "\ORDER.XML", OpenMode.Output)
		
		PrintLine(intfile, "<ORDER>")
		PrintLine(intfile, "<PURCHASER>" & FormatAsHTML(txtPurchaser.Text) & "</PURCHASER>")
		PrintLine(intfile, "<ADDRESS>" & FormatAsHTML(txtAddress.Text) & "</ADDRESS>")
		PrintLine(intfile, "<COUNTRY>" & FormatAsHTML(lstCountry.Text) & "</COUNTRY>")
		PrintLine(intfile, "<ZIP>" & FormatAsHTML(txtPostCode.Text) & "</ZIP>")
		PrintLine(intfile, "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>")
		' The payment description and card type are written without FormatAsHTML. CheckState is
		' written as its number: 0 for unchecked, 1 for checked, 2 for indeterminate.
		PrintLine(intfile, "<PAYMETHOD>" & gPaymentMethodDescription & "</PAYMETHOD>")
		
		PrintLine(intfile, "<CCAGREE>" & ChkAgreement.CheckState & "</CCAGREE>")
		PrintLine(intfile, "<CCTYPE>" & lstCard.Text & "</CCTYPE>")
		PrintLine(intfile, "</ORDER>")
		
		FileClose(intfile)
		
		Exit Sub
SaveDataERR: 
		On Error Resume Next
	End Sub
	
	''' <summary>
	''' Returns the text between the first &lt;TagName&gt; and the first &lt;/TagName&gt;, matching
	''' the tag name case-insensitively. For "&lt;COUNT&gt;3&lt;/COUNT&gt;" with TagName COUNT, the
	''' start tag is found at 1 and the end tag at 9. The start then moves past the 7-character tag
	''' to 8, and Mid takes 9 - 8 = 1 character, giving "3". A missing tag, or an end tag found
	''' before the start tag, gives "". Because "&gt;" is part of the search, COUNT does not match
	''' &lt;COUNTRY&gt;.
	''' </summary>
	Public Function GetXMLTag(ByVal XMLContents As String, ByVal TagName As String) As String
		On Error Resume Next
		Dim EndTagIdx, StartTagIdx As Integer
		
		' obtain position of the start tag and the end tag from the generic tag.
		' if both if both tags exists we calc the substring value to be returned by the function.
		' else we return a zero length string ""
		
		StartTagIdx = InStr(1, XMLContents, "<" & TagName & ">", CompareMethod.Text)
		EndTagIdx = InStr(1, XMLContents, "</" & TagName & ">", CompareMethod.Text)
		
		If StartTagIdx > 0 And EndTagIdx > 0 And EndTagIdx > StartTagIdx Then
			
			' move start index by length of tag
			StartTagIdx = StartTagIdx + Len("<" & TagName & ">")
			
			' assign the file contents we wanted to pull from the XML file.
			GetXMLTag = Mid(XMLContents, StartTagIdx, EndTagIdx - StartTagIdx)
		Else
			
			GetXMLTag = ""
		End If
	End Function
	
	''' <summary>
	''' Rebuilds the form fields from the ORDER.XML file that SaveData writes. Resume Next stays in
	''' force for the whole function, so a missing or unreadable file leaves Result empty and every
	''' field lookup returns "".
	''' </summary>
	Public Function LoadData()
		
		Dim Result As String = ""
		
		Dim intfile As Integer
		
		intfile = FreeFile()
		On Error Resume Next
		FileOpen(intfile, My.Application.Info.DirectoryPath & "\ORDER.XML", OpenMode.Input)
		
		If Err.Number = 0 Then
			Do While Not (EOF(intfile))
				' LineInput strips each line break, so one is added back; the tags are then
				' searched across the joined text.
				Result = Result & LineInput(intfile) & vbNewLine
			Loop 
			
			FileClose(intfile)
		End If
		
		' An empty purchaser is filled from the Company registration value, and an empty email
		' from the SMTP bad-mail sender address value. This way a run with no saved order still
		' shows something in both fields.
		txtPurchaser.Text = GetXMLTag(Result, "PURCHASER")
		If Len(txtPurchaser.Text) <= 0 Then
			txtPurchaser.Text = GetRegistryString("SOFTWARE\CylaTia\CylaTia\Registration", "Company", "", "")
		End If
		
		txtAddress.Text = GetXMLTag(Result, "ADDRESS")
		lstCountry.Text = GetXMLTag(Result, "COUNTRY")
		txtEmail.Text = GetXMLTag(Result, "EMAIL")
		If Len(txtEmail.Text) <= 0 Then
			txtEmail.Text = GetRegistryString("SOFTWARE\CylaTia\CylaTia\Connectors\SMTP", "Bad Mail Notification Sender Address", "", "")
		End If
		
		txtPostCode.Text = GetXMLTag(Result, "ZIP")
		' Only purchaser, address, country, email, zip and card type are restored; the pay method
		' and agreement lines that SaveData writes are not read back.
		lstCard.Text = GetXMLTag(Result, "CCTYPE")
	End Function
	
	''' <summary>
	''' Fills the country list in a fixed order and selects the first entry. Clearing first keeps
	''' repeated calls from duplicating entries. fmLicenseRequest_Load calls this before LoadData,
	''' so a saved country can then be set through Text against a list that is already filled.
	''' </summary>
	Private Sub LoadCountries()
		lstCountry.Items.Clear()
		lstCountry.Items.Add("Afghanistan")
		lstCountry.Items.Add("Albania")
		lstCountry.Items.Add("Algeria")
		lstCountry.Items.Add("American Samoa")
		lstCountry.Items.Add("Andorra")
		lstCountry.Items.Add("Angola")
		lstCountry.Items.Add("Anguilla")
		lstCountry.Items.Add("Antarctica")
		lstCountry.Items.Add("Antigua and Barbuda")
		lstCountry.Items.Add("Argentina")
		lstCountry.Items.Add("Armenia")
		lstCountry.Items.Add("Aruba")
		lstCountry.Items.Add("Australia")
		lstCountry.Items.Add("Austria")
		lstCountry.Items.Add("Azerbaijan")
		lstCountry.Items.Add("Bahamas")
		lstCountry.Items.Add("Bahrain")
		lstCountry.Items.Add("Bangladesh")
		lstCountry.Items.Add("Barbados")
		lstCountry.Items.Add("Belarus")
		lstCountry.Items.Add("Belgium")
		lstCountry.Items.Add("Belize")
		lstCountry.Items.Add("Benin")
		lstCountry.Items.Add("Bermuda")
		lstCountry.Items.Add("Bhutan")
		lstCountry.Items.Add("Bolivia")
		lstCountry.Items.Add("Bosnia and Herzegovina")
		lstCountry.Items.Add("Botswana")
		lstCountry.Items.Add("Bouvet Island")
		lstCountry.Items.Add("Brazil")
		lstCountry.Items.Add("British Indian Ocean Territory")
		lstCountry.Items.Add("Brunei")
		lstCountry.Items.Add("Bulgaria")
		lstCountry.Items.Add("Burkina Faso")
		lstCountry.Items.Add("Burundi")
		lstCountry.Items.Add("Cambodia")
		lstCountry.Items.Add("Cameroon")
		lstCountry.Items.Add("Canada")
		lstCountry.Items.Add("Cape Verde")
		lstCountry.Items.Add("Cayman Islands")
		lstCountry.Items.Add("Central African Republic")
		lstCountry.Items.Add("Chad")
		lstCountry.Items.Add("Chile")
		lstCountry.Items.Add("China")
		lstCountry.Items.Add("Christmas Island")
		lstCountry.Items.Add("Cocos (Keeling) Islands")
		lstCountry.Items.Add("Colombia")
		lstCountry.Items.Add("Comoros")
		lstCountry.Items.Add("Congo")
		lstCountry.Items.Add("Cook Islands")
		lstCountry.Items.Add("Costa Rica")
		lstCountry.Items.Add("Côte d'Ivoire")
		lstCountry.Items.Add("Croatia (Hrvatska)")
		lstCountry.Items.Add("Cuba")
		lstCountry.Items.Add("Cyprus")
		lstCountry.Items.Add("Czech Republic")
		lstCountry.Items.Add("Congo (DRC)")
		lstCountry.Items.Add("Denmark")
		lstCountry.Items.Add("Djibouti")
		lstCountry.Items.Add("Dominica")
		lstCountry.Items.Add("Dominican Republic")
		lstCountry.Items.Add("East Timor")
		lstCountry.Items.Add("Ecuador")
		lstCountry.Items.Add("Egypt")
		lstCountry.Items.Add("El Salvador")
		lstCountry.Items.Add("Equatorial Guinea")
		lstCountry.Items.Add("Eritrea")
		lstCountry.Items.Add("Estonia")
		lstCountry.Items.Add("Ethiopia")
		lstCountry.Items.Add("Falkland Islands (Islas Malvinas)")
		lstCountry.Items.Add("Faroe Islands")
		lstCountry.Items.Add("Fiji Islands")
		lstCountry.Items.Add("Finland")
		lstCountry.Items.Add("France")
		lstCountry.Items.Add("French Guiana")
		lstCountry.Items.Add("French Polynesia")
		lstCountry.Items.Add("French Southern and Antarctic Lands")
		lstCountry.Items.Add("Gabon")
		lstCountry.Items.Add("Gambia")
		lstCountry.Items.Add("Georgia")
		lstCountry.Items.Add("Germany")
		lstCountry.Items.Add("Ghana")
		lstCountry.Items.Add("Gibraltar")
		lstCountry.Items.Add("Greece")
		lstCountry.Items.Add("Greenland")
		lstCountry.Items.Add("Grenada")
		lstCountry.Items.Add("Guadeloupe")
		lstCountry.Items.Add("Guam")
		lstCountry.Items.Add("Guatemala")
		lstCountry.Items.Add("Guinea")
		lstCountry.Items.Add("GuineaBissau")
		lstCountry.Items.Add("Guyana")
		lstCountry.Items.Add("Haiti")
		lstCountry.Items.Add("Heard Island and McDonald Islands")
		lstCountry.Items.Add("Honduras")
		lstCountry.Items.Add("Hong Kong SAR")
		lstCountry.Items.Add("Hungary")
		lstCountry.Items.Add("Iceland")
		lstCountry.Items.Add("India")
		lstCountry.Items.Add("Indonesia")
		lstCountry.Items.Add("Iran")
		lstCountry.Items.Add("Iraq")
		lstCountry.Items.Add("Ireland")
		lstCountry.Items.Add("Israel")
		lstCountry.Items.Add("Italy")
		lstCountry.Items.Add("Jamaica")
		lstCountry.Items.Add("Japan")
		lstCountry.Items.Add("Jordan")
		lstCountry.Items.Add("Kazakhstan")
		lstCountry.Items.Add("Kenya")
		lstCountry.Items.Add("Kiribati")
		lstCountry.Items.Add("Korea")
		lstCountry.Items.Add("Kuwait")
		lstCountry.Items.Add("Kyrgyzstan")
		lstCountry.Items.Add("Laos")
		lstCountry.Items.Add("Latvia")
		lstCountry.Items.Add("Lebanon")
		lstCountry.Items.Add("Lesotho")
		lstCountry.Items.Add("Liberia")
		lstCountry.Items.Add("Libya")
		lstCountry.Items.Add("Liechtenstein")
		lstCountry.Items.Add("Lithuania")
		lstCountry.Items.Add("Luxembourg")
		lstCountry.Items.Add("Macau SAR")
		lstCountry.Items.Add("Macedonia Republic of")
		lstCountry.Items.Add("Madagascar")
		lstCountry.Items.Add("Malawi")
		lstCountry.Items.Add("Malaysia")
		lstCountry.Items.Add("Maldives")
		lstCountry.Items.Add("Mali")
		lstCountry.Items.Add("Malta")
		lstCountry.Items.Add("Marshall Islands")
		lstCountry.Items.Add("Martinique")
		lstCountry.Items.Add("Mauritania")
		lstCountry.Items.Add("Mauritius")
		lstCountry.Items.Add("Mayotte")
		lstCountry.Items.Add("Mexico")
		lstCountry.Items.Add("Micronesia")
		lstCountry.Items.Add("Moldova")
		lstCountry.Items.Add("Monaco")
		lstCountry.Items.Add("Mongolia")
		lstCountry.Items.Add("Montserrat")
		lstCountry.Items.Add("Morocco")
		lstCountry.Items.Add("Mozambique")
		lstCountry.Items.Add("Myanmar")
		lstCountry.Items.Add("Namibia")
		lstCountry.Items.Add("Nauru")
		lstCountry.Items.Add("Nepal")
		lstCountry.Items.Add("Netherlands")
		lstCountry.Items.Add("Netherlands Antilles")
		lstCountry.Items.Add("New Caledonia")
		lstCountry.Items.Add("New Zealand")
		lstCountry.Items.Add("Nicaragua")
		lstCountry.Items.Add("Niger")
		lstCountry.Items.Add("Nigeria")
		lstCountry.Items.Add("Niue")
		lstCountry.Items.Add("Norfolk Island")
		lstCountry.Items.Add("North Korea")
		lstCountry.Items.Add("Northern Mariana Islands")
		lstCountry.Items.Add("Norway")
		lstCountry.Items.Add("Oman")
		lstCountry.Items.Add("Pakistan")
		lstCountry.Items.Add("Palau")
		lstCountry.Items.Add("Panama")
		lstCountry.Items.Add("Papua New Guinea")
		lstCountry.Items.Add("Paraguay")
		lstCountry.Items.Add("Peru")
		lstCountry.Items.Add("Philippines")
		lstCountry.Items.Add("Pitcairn Islands")
		lstCountry.Items.Add("Poland")
		lstCountry.Items.Add("Portugal")
		lstCountry.Items.Add("Puerto Rico")
		lstCountry.Items.Add("Qatar")
		lstCountry.Items.Add("Reunion")
		lstCountry.Items.Add("Romania")
		lstCountry.Items.Add("Russia")
		lstCountry.Items.Add("Rwanda")
		lstCountry.Items.Add("St. Kitts and Nevis")
		lstCountry.Items.Add("St. Lucia")
		lstCountry.Items.Add("St. Vincent and the Grenadines")
		lstCountry.Items.Add("Samoa")
		lstCountry.Items.Add("San Marino")
		lstCountry.Items.Add("São Tomé and Príncipe")
		lstCountry.Items.Add("Saudi Arabia")
		lstCountry.Items.Add("Senegal")
		lstCountry.Items.Add("Seychelles")
		lstCountry.Items.Add("Sierra Leone")
		lstCountry.Items.Add("Singapore")
		lstCountry.Items.Add("Slovakia")
		lstCountry.Items.Add("Slovenia")
		lstCountry.Items.Add("Solomon Islands")
		lstCountry.Items.Add("Somalia")
		lstCountry.Items.Add("South Africa")
		lstCountry.Items.Add("South Georgia and the South Sandwich Islands")
		lstCountry.Items.Add("Spain")
		lstCountry.Items.Add("Sri Lanka")
		lstCountry.Items.Add("St. Helena")
		lstCountry.Items.Add("St. Pierre and Miquelon")
		lstCountry.Items.Add("Sudan")
		lstCountry.Items.Add("Suriname")
		lstCountry.Items.Add("Svalbard and Jan Mayen")
		lstCountry.Items.Add("Swaziland")
		lstCountry.Items.Add("Sweden")
		lstCountry.Items.Add("Switzerland")
		lstCountry.Items.Add("Syria")
		lstCountry.Items.Add("Taiwan")
		lstCountry.Items.Add("Tajikistan")
		lstCountry.Items.Add("Tanzania")
		lstCountry.Items.Add("Thailand")
		lstCountry.Items.Add("Togo")
		lstCountry.Items.Add("Tokelau")
		lstCountry.Items.Add("Tonga")
		lstCountry.Items.Add("Trinidad and Tobago")
		lstCountry.Items.Add("Tunisia")
		lstCountry.Items.Add("Turkey")
		lstCountry.Items.Add("Turkmenistan")
		lstCountry.Items.Add("Turks and Caicos Islands")
		lstCountry.Items.Add("Tuvalu")
		lstCountry.Items.Add("Uganda")
		lstCountry.Items.Add("Ukraine")
		lstCountry.Items.Add("United Arab Emirates")
		lstCountry.Items.Add("United Kingdom")
		lstCountry.Items.Add("United States")
		lstCountry.Items.Add("United States Minor Outlying Islands")
		lstCountry.Items.Add("Uruguay")
		lstCountry.Items.Add("Uzbekistan")
		lstCountry.Items.Add("Vanuatu")
		lstCountry.Items.Add("Vatican City")
		lstCountry.Items.Add("Venezuela")
		lstCountry.Items.Add("Vietnam")
		lstCountry.Items.Add("Virgin Islands (British)")
		lstCountry.Items.Add("Virgin Islands")
		lstCountry.Items.Add("Wallis and Futuna")
		lstCountry.Items.Add("Yemen")
		lstCountry.Items.Add("Yugoslavia")
		lstCountry.Items.Add("Zambia")
		lstCountry.Items.Add("Zimbabwe")
		lstCountry.SelectedIndex = 0
	End Sub
	
	Private Sub lblCCMoreInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblCCMoreInfo.Click
		' Opens the card help page through the default handler for the address, with the chosen
		' card type text appended as the Card value.
		System.Diagnostics.Process.Start("https://www.vendor.example/register/CardHelp.asp?Card=" & lstCard.Text)
	End Sub
	
	Private Sub lblHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblHelp.Click
		' Opens the help page for the page being shown, passing StepNumber as the Step value.
		System.Diagnostics.Process.Start("https://www.vendor.example/register/Help.asp?Step=" & StepNumber)
	End Sub
End Class
