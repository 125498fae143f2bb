Option Strict Off
Option Explicit On
Partial Friend Class fmLicenseRequest
	Inherits System.Windows.Forms.Form

    ' Secure payment processing section

    ' This variable should be set to wherever the payment server is
	Private Const PaymentProviderServer As String = "www.vendor-portal.example"

    ' Called to strip out tag delimiters from a string
    ' (to "HEXify" CRLFs to be preserved in
    ' HTML)
	Function FormatAsHTML(ByVal RAWString As String) As String
		' Order matters here: CRLF becomes "<BR>" first, and the next two replacements then turn
		' its brackets into spaces as well. For example, "a" & vbCrLf & "b<c>" becomes
		' "a<BR>b<c>", then "a BR>b c>", then "a BR b c ". The result never contains <, > or &, so
		' it can sit inside a tag built by concatenation. A lone CR or LF is left unchanged.
		RAWString = Replace(RAWString, vbCrLf, "<BR>")
		RAWString = Replace(RAWString, "<", " ")
		RAWString = Replace(RAWString, ">", " ")
		RAWString = Replace(RAWString, "&", " ")
		FormatAsHTML = RAWString
	End Function
	
	''' <summary>
	''' Maps a numeric license code to a product code string by exact text match. 100 maps to MESWM,
	''' 800 to MESUP and 250 to MEUPE. The 2xx, 3xx and 7xx codes map to the MEPRO, MEENT and MEEPR
	''' families, with the code's last digits as suffix: 305 gives MEENT5 and 210 gives MEPRO10. Any
	''' unlisted code, such as 201 or 400, falls to the MEPRO2 default.
	''' </summary>
	Function GetProductCodeByLicenseCode(ByVal LicenseCode As Integer) As String
		Dim Code As String
		Code = CStr(LicenseCode)
        If Code.Substring(0, 2) = "ME" Then
            GetProductCodeByLicenseCode = Code
            Exit Function
        End If
		Select Case Code
			Case "800"
				GetProductCodeByLicenseCode = "MESUP"
			Case "100"
				GetProductCodeByLicenseCode = "MESWM"
			Case "200"
				GetProductCodeByLicenseCode = "MEPRO"
			Case "202"
				GetProductCodeByLicenseCode = "MEPRO2"
			Case "203"
				GetProductCodeByLicenseCode = "MEPRO3"
			Case "204"
				GetProductCodeByLicenseCode = "MEPRO4"
            Case "205"
                GetProductCodeByLicenseCode = "MEPRO5"
            Case "206"
                GetProductCodeByLicenseCode = "MEPRO6"
            Case "207"
                GetProductCodeByLicenseCode = "MEPRO7"
            Case "208"
                GetProductCodeByLicenseCode = "MEPRO8"
            Case "209"
                GetProductCodeByLicenseCode = "MEPRO9"
            Case "210"
                GetProductCodeByLicenseCode = "MEPRO10"

			Case "300"
				GetProductCodeByLicenseCode = "MEENT"
			Case "302"
				GetProductCodeByLicenseCode = "MEENT2"
			Case "303"
				GetProductCodeByLicenseCode = "MEENT3"
			Case "304"
				GetProductCodeByLicenseCode = "MEENT4"
            Case "305"
                GetProductCodeByLicenseCode = "MEENT5"
            Case "306"
                GetProductCodeByLicenseCode = "MEENT6"
            Case "307"
                GetProductCodeByLicenseCode = "MEENT7"
            Case "308"
                GetProductCodeByLicenseCode = "MEENT8"
            Case "309"
                GetProductCodeByLicenseCode = "MEENT9"
            Case "310"
                GetProductCodeByLicenseCode = "MEENT10"

            Case "704"
				GetProductCodeByLicenseCode = "MEEPR4"
            Case "705"
                GetProductCodeByLicenseCode = "MEEPR5"
			Case "706"
				GetProductCodeByLicenseCode = "MEEPR6"
            Case "707"
                GetProductCodeByLicenseCode = "MEEPR7"
            Case "708"
                GetProductCodeByLicenseCode = "MEEPR8"
            Case "709"
                GetProductCodeByLicenseCode = "MEEPR9"
            Case "710"
                GetProductCodeByLicenseCode = "MEEPR10"

            Case "250"
				GetProductCodeByLicenseCode = "MEUPE"
            Case Else
				GetProductCodeByLicenseCode = "MEPRO2"
		End Select
	End Function
	
	''' <summary>
	''' Maps a license code to a display name after converting it with CStr. Codes 102 to 110, 200
	''' and 202 to 210, 300 and 302 to 310, and 704 to 710 carry a version in the name, while 100
	''' adds WebMail. Empty text and any unlisted code, such as 101, 201 or 0, get the plain
	''' standard-edition name.
	''' </summary>
	Function GetProductDetailsByLicenseCode(ByVal LicenseCode As Object) As String
		Select Case CStr(LicenseCode)
			Case ""
				GetProductDetailsByLicenseCode = "CylaTia Standard Edition"
			Case "100"
				GetProductDetailsByLicenseCode = "CylaTia Standard Edition + WebMail"
			Case "102"
				GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V2)"
            Case "103"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V3)"
			Case "104"
				GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V4)"
            Case "105"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V5)"
            Case "106"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V6)"
            Case "107"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V7)"
            Case "108"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V8)"
            Case "109"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V9)"
            Case "110"
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition (V10)"

            Case "200"
				GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V1)"
			Case "202"
				GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V2)"
			Case "203"
				GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V3)"
			Case "204"
				GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V4)"
            Case "205"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V5)"
            Case "206"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V6)"
            Case "207"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V7)"
            Case "208"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V8)"
            Case "209"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V9)"
            Case "210"
                GetProductDetailsByLicenseCode = "CylaTia Professional Edition (V10)"

            Case "300"
				GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V1)"
			Case "302"
				GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V2)"
			Case "303"
				GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V3)"
			Case "304"
				GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V4)"
            Case "305"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V5)"
            Case "306"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V6)"
            Case "307"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V7)"
            Case "308"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V8)"
            Case "309"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V9)"
            Case "310"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Edition (V10)"

			Case "704"
				GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V4)"
            Case "705"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V5)"
            Case "706"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V6)"
            Case "707"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V7)"
            Case "708"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V8)"
            Case "709"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V9)"
            Case "710"
                GetProductDetailsByLicenseCode = "CylaTia Enterprise Premium (V10)"

            Case Else
                GetProductDetailsByLicenseCode = "CylaTia Standard Edition"
        End Select
	End Function
	
	''' <summary>
	''' The installed license code is translated through GetProductCodeByLicenseCode;
	''' GetProductString below does the same through the display-name table.
	''' </summary>
	Function GetProductCode() As String
		GetProductCode = GetProductCodeByLicenseCode(GetInstalledProductCode())
	End Function
	
	Function GetProductString() As String
		GetProductString = GetProductDetailsByLicenseCode(GetInstalledProductCode())
	End Function
	
	Function GetLicenseKeyProduct(ByRef sLicenseKey As String) As String
		Dim sOwner As String
		Dim iCPU As Integer
		Dim iLicenseProductCode As Integer '// the enumerated license key product code
		Dim iNode As Integer
		
		Dim bResult As Boolean
		
		sOwner = ""
		' Resume Next keeps a decoding error from propagating. The name comes from whatever
		' product code the key decoding leaves in iLicenseProductCode, and a code still at 0 maps
		' to the standard-edition name.
		On Error Resume Next
		
		bResult = GetLicenseDetailsFromKey(sLicenseKey, sOwner, iCPU, iNode, iLicenseProductCode)
		GetLicenseKeyProduct = GetProductDetailsByLicenseCode(iLicenseProductCode)
	End Function

	Function AbortWizard() As Integer
		' Yes gives True, which the Integer return turns into -1; No gives 0. The FormClosing
		' handler applies Not to this value, so it relies on this -1 and 0 pairing.
		AbortWizard = (MsgBox("Are you sure you want to quit?", MsgBoxStyle.YesNo, "Exit Registration Wizard") = MsgBoxResult.Yes)
	End Function
	
    Private Sub ChkAgreement_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAgreement.CheckStateChanged
		' Next is enabled only while the agreement box is fully checked; both Unchecked and
		' Indeterminate disable it.
		CmdNext.Enabled = (ChkAgreement.CheckState = System.Windows.Forms.CheckState.Checked)
	End Sub
	
	' Someone clicks BACK
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdBack.Click
		' Back stops at step 1, and the page is redrawn even when the number does not change. From
		' step 5 with the REQUESTLICENSEKEY method, it jumps three steps (5 - 3 = 2) and skips
		' steps 3 and 4.
		If StepNumber > 1 Then
			If StepNumber = 5 And gPaymentMethod = REQUESTLICENSEKEY Then
				StepNumber = StepNumber - 3
			Else
				StepNumber = StepNumber - 1
			End If
		End If
		ProcessStep()
	End Sub

    ' Someone clicks QUIT
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        ' A Yes answer calls Application.Exit. That raises FormClosing with reason
        ' ApplicationExitCall rather than None, so the form's closing handler does not ask a
        ' second time.
        If MsgBox("Are you sure you want to quit?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Exit Registration Wizard") = MsgBoxResult.Yes Then
            Application.Exit()
        End If
    End Sub
	
    ' Someone clicks at the end
    Private Sub CmdFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFinish.Click
        ' Close raises FormClosing, where the quit prompt appears only for the None close reason.
        Me.Close()
    End Sub
	
	Function GetDistributorCode() As String
		Dim sDistCode As String
		Dim sCommandLine() As String
		
		' The registry Distributor value wins, and the command line is consulted only when that
		' value is empty. GetCommandLineArgs puts the program path at index 0, so UBound = 1 means
		' exactly one argument, which becomes the code. "app.exe D42" gives "D42", while no
		' argument, or two or more, gives "".
		sDistCode = GetRegistryString("SOFTWARE\CylaTia\CylaTia\Registration", "Distributor", "", "")
		
		' If it's blank...
		If sDistCode.Length = 0 Then
			sCommandLine = System.Environment.GetCommandLineArgs
			If UBound(sCommandLine) = 1 Then
				GetDistributorCode = sCommandLine(1)
			Else
				GetDistributorCode = ""
			End If
		Else
			GetDistributorCode = sDistCode
		End If
	End Function
	
	' Contacts the server to get the provider & config info for every payment method
	' Note: Return value is used for testing.
	' 0 = Could not contact the server
	' 1 = Success
	' 2 = Processing error
	' 3 = Server disabled
	Function GetPaymentGateway() As Integer
		Dim ServerResponse As String
		
		Dim sPayload As String
		' The request carries the product code, the installed license code and the distributor
		' code; only the distributor text goes through FormatAsHTML.
		sPayload = "<GETPAYMENTPROVIDER>"
		sPayload = sPayload & "<PRODUCTCODE>" & GetProductCode() & "</PRODUCTCODE>"
		sPayload = sPayload & "<LICENSECODE>" & GetInstalledProductCode() & "</LICENSECODE>"
		sPayload = sPayload & "<DISTRIBUTOR>" & FormatAsHTML(GetDistributorCode()) & "</DISTRIBUTOR>"
		sPayload = sPayload & "</GETPAYMENTPROVIDER>"
		
		' This first contact uses plain PostInfo to the fixed provider host; later posts go to the
		' server that this reply names.
		ServerResponse = PostInfo(PaymentProviderServer, PaymentProviderURL & "?Data=" & sPayload, "")
		
		' Reply tags are checked in a fixed order, so a reply holding <SUCCESS> counts as success
		' even if it also carries <DISABLED> or <ERROR>. InStr returns a position, and under
		' Option Strict Off any nonzero position counts as True. On success, the server, payment
		' path and web-order path are stored, and UseSSL is set so later posts go through
		' SecurePostInfo.
		If InStr(1, ServerResponse, "<SUCCESS>") Then
            PaymentServer = GetXMLTag(ServerResponse, "SERVER")
            PaymentURL = GetXMLTag(ServerResponse, "PAYMENTURL")
            WebOrderURL = GetXMLTag(ServerResponse, "WEBORDERURL")
			UseSSL = True
			GetPaymentGateway = 1
			Exit Function
		End If
		
		If InStr(1, ServerResponse, "<DISABLED>") Then
			GetPaymentGateway = 3
			Exit Function
		End If
		
		If InStr(1, ServerResponse, "<ERROR>") Then
			GetPaymentGateway = 2
			Exit Function
		End If

        ' No valid response received
        GetPaymentGateway = 0
    End Function
	
    Private Sub fmLicenseRequest_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Loc As Drawing.Point

		' Every step frame is moved to the same point so the frames overlap; ProcessStep then
		' shows one at a time by toggling Visible.
		Loc.X = 134
		Loc.Y = 40
		fmLicenseKey.Location = Loc
		fmWelcome.Location = Loc
		fmDetail.Location = Loc
		fmStatus.Location = Loc
		fmProducts.Location = Loc
		fmNoPayment.Location = Loc
		fmPayCreditCard.Location = Loc
		frameLicenseRequest.Location = Loc

		Size = New System.Drawing.Size(591, 443)

		' Ensure that the current version is valid
		If GetInstalledProductCode = 0 Or GetInstalledProductVersion = 0 Then
			' A product code or version of 0 stops the program here, because End terminates the
			' application right after the message is closed.
			MsgBox("You are running an out of date version of this product. To register, please download a newer version from www.vendor-portal.example.", MsgBoxStyle.Critical, "CylaTia - Version Expired")
			End
		End If		

		' Test whether this is a newly registered license, or an upgrade...
		CanUpgradeLicense = CanUpgrade

		' CanUpgrade results 1, 2 and 0 each get a note; any other value leaves lblNote unchanged.
		If CanUpgradeLicense = 1 Then
			lblNote.Text = "Note: You have already registered with CylaTia before but you have installed a version that contains enhanced features. To enable these features you will need to upgrade your license. Click next to continue."
		ElseIf CanUpgradeLicense = 2 Then
			lblNote.Text = "Important: You have already registered this version of CylaTia."
		ElseIf CanUpgradeLicense = 0 Then
			lblNote.Text = "Note: If you are experience licensing difficulties on this machine, please run the diagnostic utility to determine the CylaTia Instance ID and refer to www.vendor-portal.example/licensing."
		End If

		' DistributorCode is read once here. ProcessStep then reuses it to choose between the
		' payment and distributor paths, and it goes into every request payload.
		DistributorCode = GetDistributorCode()
		
        StepNumber = 1 ' start at the start!
		
		' VISA, at index 1, is the initial card choice; LoadData, called just after, then sets
		' lstCard.Text from the saved CCTYPE.
		lstCard.Items.Clear()
		lstCard.Items.Add("AMEX")
		lstCard.Items.Add("VISA")
		lstCard.Items.Add("Mastercard")
		lstCard.Items.Add("Diners Club")

		lstCard.SelectedIndex = 1
		' The country list must exist before LoadData sets its Text. ProcessStep also sets up step
		' 1 before the payment server is contacted, so the welcome page is ready while
		' GetPaymentGateway waits for a reply.
		LoadCountries()
		LoadData()
		ProcessStep()
		
		' Determine whether payment should be operational or not
		Select Case GetPaymentGateway
			' Results 0 and 2 disable options 0 and 2 and force option 1, which ProcessStep sends
			' to ManualEntryWizard. Result 3 disables only option 0, leaving option 2
			' (RetrieveRegoWizard) available. Result 1 leaves every option as it is.
			Case 0
				' No connection
				optRegAction(0).Enabled = False
				optRegAction(2).Enabled = False
				optRegAction(1).Checked = True
                MsgBox("Warning: Could not contact Payment Server. Please ensure you are connected to the Internet and try again later.")
			Case 2
				' Error processing on Payment Server
				optRegAction(0).Enabled = False
				optRegAction(2).Enabled = False
				optRegAction(1).Checked = True
                MsgBox("Warning: CylaTia's Payment Server returned an error. Please send mail to sales@vendor-portal.example to report this error.")
			Case 3
				' Payment system is down
				optRegAction(0).Enabled = False
				optRegAction(1).Checked = True
                MsgBox("Warning: CylaTia has disabled ordering for its products. Online secure ordering will be available shortly. Please check the CylaTia website for details.")
		End Select
		
	End Sub
	
	' This routine combines form data into an XML component which can be POSTed to the payment server.
	Function FormatOrderData(ByVal PaymentMethod As String) As String
		Dim sPayload As String
		' Builds the ORDER XML that SubmitPayment posts. Name, address, country, zip, email,
		' password, pay method, agreement, distributor and updates go through FormatAsHTML. Card
		' type, card fields, node name, amount, product codes and Basket are inserted unchanged.
		' DRAWER, PONO and INSTRUCTIONS are always sent empty.
		sPayload = "<ORDER>"
		sPayload = sPayload & "<PURCHASER>" & FormatAsHTML(txtPurchaser.Text) & "</PURCHASER>"
		sPayload = sPayload & "<ADDRESS>" & FormatAsHTML(txtAddress.Text) & "</ADDRESS>"
		sPayload = sPayload & "<COUNTRY>" & FormatAsHTML(lstCountry.Text) & "</COUNTRY>"
		sPayload = sPayload & "<ZIP>" & FormatAsHTML(txtPostCode.Text) & "</ZIP>"
        sPayload = sPayload & "<EMAIL>" & FormatAsHTML(txtEmail.Text) & "</EMAIL>"
        sPayload = sPayload & "<PASSWORD>" & FormatAsHTML(txtPassword.Text) & "</PASSWORD>"
        sPayload = sPayload & "<PAYMETHOD>" & FormatAsHTML(PaymentMethod) & "</PAYMETHOD>"
		'CHEQUE
		sPayload = sPayload & "<DRAWER></DRAWER>"
		'PURCHASE ORDER
		sPayload = sPayload & "<PONO></PONO>"
		'DEFERRED
		sPayload = sPayload & "<INSTRUCTIONS></INSTRUCTIONS>"
		'CREDIT CARD STUFF
        sPayload = sPayload & "<CCAGREE>" & FormatAsHTML(CStr(ChkAgreement.CheckState)) & "</CCAGREE>"
        sPayload = sPayload & "<CCTYPE>" & lstCard.Text & "</CCTYPE>"
        sPayload = sPayload & "<CCHOLDER>" & FormatAsHTML(txtNameOnCard.Text) & "</CCHOLDER>"
        ' The three card-number boxes are joined with dashes, so "12", "34" and "56" give
        ' "12-34-56"; an empty box still leaves its dash.
        sPayload = sPayload & "<CCNO>" & txtCardNo1.Text & "-" & txtCardNo2.Text & "-" & txtCardNo3.Text & "</CCNO>"
        sPayload = sPayload & "<CCEXP>" & txtCardExpiry.Text & "</CCEXP>"
        sPayload = sPayload & "<CCCVV>" & txtCardCVV.Text & "</CCCVV>"
		sPayload = sPayload & "<NODE>" & GetNodeName & "</NODE>"
		' TRXAmount holds the amount that RetrieveRegoWizard took from the step 5 reply, or its
		' earlier value if that reply lacked AMOUNT.
		sPayload = sPayload & "<AMOUNT>" & TRXAmount & "</AMOUNT>"
        sPayload = sPayload & "<PRODUCT>" & GetProductCode() & "</PRODUCT>"
		sPayload = sPayload & "<LICENSECODE>" & GetInstalledProductCode() & "</LICENSECODE>"
		sPayload = sPayload & "<SELECTEDPRODUCT>" & Basket & "</SELECTEDPRODUCT>"
		sPayload = sPayload & "<PROCESSORS>" & GetNumCPUs() & "</PROCESSORS>"
		sPayload = sPayload & "<DISTRIBUTOR>" & FormatAsHTML(DistributorCode) & "</DISTRIBUTOR>"
		sPayload = sPayload & "<UPDATES>" & FormatAsHTML(CStr(chkUpdates.CheckState)) & "</UPDATES>"
		sPayload = sPayload & "</ORDER>"
		FormatOrderData = sPayload
	End Function
	
	Function GetRegProductCode() As Integer
		' Any error while reading the stored product code is turned into 0. ValidLicense treats 0
		' as having no stored code, while IsValidLicenseKey treats it as a mismatch and returns 2.
		On Error GoTo Err_GetRegProductCode
		GetRegProductCode = GetRegistryLong("SOFTWARE\CylaTia\CylaTia\Registration", "Product Code", 0, "", &H80000002, 0)
		Exit Function
Err_GetRegProductCode: 
		Err.Clear()
		On Error Resume Next
		GetRegProductCode = 0
	End Function
	
	Private Function GetLicenseValidityText(ByVal LicenseResult As Integer) As String
		' Turns a license check result into a message. 1 means valid, 2 a different version, 3 a
		' computer-name mismatch and 4 a CPU-count mismatch, matching the codes from ValidLicense
		' and IsValidLicenseKey. 0 gives a combined name-or-CPU message, and anything else the
		' generic one.
		Select Case LicenseResult
			Case 0
                GetLicenseValidityText = "The Windows computer name or number of CPUs attributed to your license code does not match the reported computer name of this computer. You will need to obtain an updated license key to use CylaTia on this computer."
			Case 3
				GetLicenseValidityText = "The Windows computer name attributed to your license code does not match the reported computer name of this computer. You will need to obtain an updated license key to use CylaTia on this computer."
			Case 4
				GetLicenseValidityText = "The number of CPUs attributed to your license code does not match the number of CPUs in this computer. You will need to obtain an updated license key to use CylaTia on this computer."
			Case 1
				GetLicenseValidityText = "The license key for CylaTia on this computer is valid."
			Case 2
				GetLicenseValidityText = "The product license key you have entered is for a different version of CylaTia."
			Case Else
				GetLicenseValidityText = "An unspecified error occurred enumerating this license key."
		End Select
	End Function
	
	Private Function ValidLicense()
		Dim bResult As Boolean
		Dim sOwner As String
		Dim iCPU As Integer
		Dim iNode As Integer
		Dim iLicenseProductCode As Integer '// the enumerated license key product code
		Dim iRegProductCode As Integer '//  the registry product code
		' Returns:
		' 1 - license is valid
		' 2 - product keys do not match
		' 3 - computer name not valid
		' 4 - number of processors not valid

		sOwner = ""
        Dim Node As String = GetNodeName()

		bResult = GetLicenseDetails(sOwner, iCPU, iNode, iLicenseProductCode)
		If GetNumCPUs() <> iCPU Then
			ValidLicense = 4S
			Exit Function
		End If

        ' Only the first eight characters of the computer name are compared, ignoring case. For
        ' example, "WORKSTATION01" is compared as "WORKSTAT" against the owner stored in the
        ' license.
        If Node.Length > 8 Then
            Node = Node.Substring(0, 8)
        End If

        If Node.ToUpper() <> sOwner.ToUpper() Then
            ValidLicense = 3S
            Exit Function
        End If

        ' A registry code of 0 skips the product comparison and counts as valid. Otherwise the two
        ' codes must be equal or form a partial pair as IsPartialLicense defines it.
        iRegProductCode = GetRegProductCode()

		If iRegProductCode > 0 Then
            If iRegProductCode <> iLicenseProductCode And Not IsPartialLicense(iRegProductCode, iLicenseProductCode) Then
                ValidLicense = 2S
                Exit Function
            Else
                ValidLicense = 1S
            End If
        Else
            ValidLicense = 1S
        End If

    End Function
	
	Private Function IsPartialLicense(ByVal RegProdCode As Integer, ByVal LKProdCode As Integer) As Boolean

		Dim UsingPartial, UsingLicense As Boolean
		' Dividing by 100 gives a Double that CShort rounds to the nearest whole number, with
		' halves going to the even one: 202 gives 2, 104 gives 1, and both 150 and 250 give 2. The
		' pair is partial only when the registry code rounds to 2 and the key code rounds to 1,
		' for example registry 204 with key 104.
		UsingPartial = CShort(RegProdCode / 100) = 2
		UsingLicense = CShort(LKProdCode / 100) = 1
		If UsingPartial And UsingLicense Then
			IsPartialLicense = True
		Else
			IsPartialLicense = False
		End If
		
	End Function
	
	Private Function IsValidLicenseKey(ByRef sLicenseKey As String) As Short
		Dim iCPU As Integer
        Dim iNode As Integer
		Dim bResult As Boolean
		Dim sOwner As String
		Dim iLicenseProductCode As Integer
		Dim iRegProductCode As Integer
		
		' Unlike ValidLicense, every check runs, and a later failure overwrites an earlier code. A
		' CPU mismatch (4) followed by a name mismatch therefore returns 3, and a product mismatch
		' returns 2 over both. A registry code of 0 also returns 2 here.
		IsValidLicenseKey = 1
		sOwner = ""
        Dim Node As String = GetNodeName()
        bResult = GetLicenseDetailsFromKey(sLicenseKey, sOwner, iCPU, iNode, iLicenseProductCode)

		If GetNumCPUs() <> iCPU Then
			IsValidLicenseKey = 4
		End If

        ' Uses the same eight-character, case-insensitive name comparison as ValidLicense.
        If Node.Length > 8 Then
            Node = Node.Substring(0, 8)
        End If

        If Node.ToUpper() <> sOwner.ToUpper() Then
            IsValidLicenseKey = 3
        End If

        iRegProductCode = GetRegProductCode()
		If iRegProductCode > 0 Then
			If (iRegProductCode <> iLicenseProductCode) And Not IsPartialLicense(iRegProductCode, iLicenseProductCode) Then
				IsValidLicenseKey = 2
			End If
		Else
			IsValidLicenseKey = 2
		End If
		
	End Function
	
	Private Function SubmitPayment(ByRef PaymentMethod As String, ByRef ServerResponse As String) As Integer
		Dim sPayload As String
        ' Builds and posts the order, returning 1 only when the reply contains <SUCCESS> and 0
        ' otherwise. The raw reply is passed back through ServerResponse in both cases, so the
        ' caller can read its DISABLED or ERROR tags.
        sPayload = FormatOrderData(PaymentMethod)

        Dim sServerResponse As String

        ' UseSSL picks SecurePostInfo; both calls send the payload as the Data query value to the
        ' stored server and path.
        If UseSSL = True Then
            sServerResponse = SecurePostInfo(PaymentServer, PaymentURL & "?Data=" & sPayload, "")
        Else
            sServerResponse = PostInfo(PaymentServer, PaymentURL & "?Data=" & sPayload, "")
        End If

        If InStr(1, sServerResponse, "<SUCCESS>") > 0 Then
            SubmitPayment = 1
        Else
            SubmitPayment = 0
        End If
        ServerResponse = sServerResponse
    End Function
	
    Sub ProcessStep()
        ' Before each step, every frame is hidden, Back and Next are hidden, and Next, Back and
        ' Cancel are re-enabled. The step routines then switch on only what their page needs, so
        ' no frame stays visible from the previous step.
        fmWelcome.Visible = False
        fmDetail.Visible = False
        fmPayCreditCard.Visible = False
        fmLicenseKey.Visible = False
        fmNoPayment.Visible = False
        fmStatus.Visible = False
        fmProducts.Visible = False
        frameLicenseRequest.Visible = False

        CmdNext.Enabled = True
        CmdBack.Enabled = True
        CmdCancel.Enabled = True

        CmdBack.Visible = False
        CmdNext.Visible = False

        Select Case StepNumber
            ' Step 1 always shows the welcome frame, whichever option is chosen.
            Case 1
                lblStep.Text = "Welcome : CylaTia Registration"
                fmWelcome.Visible = True
                CmdNext.Visible = True

            Case Else
                ' Later steps are routed by the chosen option: option 1 goes to ManualEntryWizard
                ' and option 2 to RetrieveRegoWizard. Otherwise PaymentWizard runs when there is
                ' no distributor code or when CanUpgradeLicense is 1, and DistributorWizard
                ' handles every other case.
                If (Me.optRegAction.Item(1).Checked = True) Then
                    ManualEntryWizard()
                ElseIf (Me.optRegAction.Item(2).Checked = True) Then
                    RetrieveRegoWizard()
                Else
                    If Len(DistributorCode) <= 0 Then
                        PaymentWizard()
                    Else
                        If (CanUpgradeLicense = 1) Then
                            PaymentWizard()
                        Else
                            DistributorWizard()
                        End If
                    End If
                End If
        End Select
    End Sub

End Class
