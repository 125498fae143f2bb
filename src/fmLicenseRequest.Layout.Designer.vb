Partial Friend Class fmLicenseRequest
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmLicenseRequest))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.fmProducts = New System.Windows.Forms.Panel
        Me.lvwProducts = New System.Windows.Forms.ListView
        Me._lvwProducts_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._lvwProducts_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._lvwProducts_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me.Label30 = New System.Windows.Forms.Label
        Me.frameLicenseRequest = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.fmDetail = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtPurchaser = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lstCountry = New System.Windows.Forms.ComboBox
        Me.txtPostCode = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblPurchaser = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.fmNoPayment = New System.Windows.Forms.Panel
        Me.chkUpdates = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.lblProductMoreInfo = New System.Windows.Forms.Label
        Me.CmdFinish = New System.Windows.Forms.Button
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdNext = New System.Windows.Forms.Button
        Me.CmdBack = New System.Windows.Forms.Button
        Me.fmWelcome = New System.Windows.Forms.Panel
        Me._optRegAction_2 = New System.Windows.Forms.RadioButton
        Me._optRegAction_1 = New System.Windows.Forms.RadioButton
        Me._optRegAction_0 = New System.Windows.Forms.RadioButton
        Me.lblNote = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fmStatus = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblRegistrationStatus = New System.Windows.Forms.Label
        Me.fmPayCreditCard = New System.Windows.Forms.Panel
        Me.InvoiceDisplay = New System.Windows.Forms.ListView
        Me._InvoiceDisplay_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._InvoiceDisplay_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txtCardCVV = New System.Windows.Forms.TextBox
        Me.ChkAgreement = New System.Windows.Forms.CheckBox
        Me.txtNameOnCard = New System.Windows.Forms.TextBox
        Me.txtCardNo1 = New System.Windows.Forms.TextBox
        Me.lstCard = New System.Windows.Forms.ComboBox
        Me.txtCardNo2 = New System.Windows.Forms.TextBox
        Me.txtCardNo3 = New System.Windows.Forms.TextBox
        Me.txtCardExpiry = New System.Windows.Forms.TextBox
        Me.lblCCMoreInfo = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblCardNo = New System.Windows.Forms.Label
        Me.lblDash = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.InvoiceTotalLabel = New System.Windows.Forms.Label
        Me.InvoiceTotalDisplay = New System.Windows.Forms.Label
        Me.lblCCLicense = New System.Windows.Forms.Label
        Me.lblCCAmount = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.fmLicenseKey = New System.Windows.Forms.Panel
        Me.TxtLicenseKey = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.lblProduct = New System.Windows.Forms.Label
        Me.lblCPUs = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.lblStep = New System.Windows.Forms.Label
        Me.optRegAction = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.fmProducts.SuspendLayout()
        Me.frameLicenseRequest.SuspendLayout()
        Me.fmDetail.SuspendLayout()
        Me.fmNoPayment.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmWelcome.SuspendLayout()
        Me.fmStatus.SuspendLayout()
        Me.fmPayCreditCard.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fmLicenseKey.SuspendLayout()
        CType(Me.optRegAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fmProducts
        '
        Me.fmProducts.Controls.Add(Me.lvwProducts)
        Me.fmProducts.Controls.Add(Me.Label30)
        Me.fmProducts.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProducts.Location = New System.Drawing.Point(135, 40)
        Me.fmProducts.Name = "fmProducts"
        Me.fmProducts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmProducts.Size = New System.Drawing.Size(430, 316)
        Me.fmProducts.TabIndex = 76
        Me.fmProducts.Visible = False
        '
        'lvwProducts
        '
        Me.lvwProducts.CheckBoxes = True
        Me.lvwProducts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwProducts_ColumnHeader_1, Me._lvwProducts_ColumnHeader_2, Me._lvwProducts_ColumnHeader_3})
        Me.lvwProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwProducts.FullRowSelect = True
        Me.lvwProducts.HideSelection = False
        Me.lvwProducts.Location = New System.Drawing.Point(0, 71)
        Me.lvwProducts.Name = "lvwProducts"
        Me.lvwProducts.Size = New System.Drawing.Size(415, 231)
        Me.lvwProducts.TabIndex = 78
        Me.lvwProducts.UseCompatibleStateImageBehavior = False
        Me.lvwProducts.View = System.Windows.Forms.View.Details
        '
        '_lvwProducts_ColumnHeader_1
        '
        Me._lvwProducts_ColumnHeader_1.Text = "Product"
        Me._lvwProducts_ColumnHeader_1.Width = 330
        '
        '_lvwProducts_ColumnHeader_2
        '
        Me._lvwProducts_ColumnHeader_2.Text = "Base Price"
        Me._lvwProducts_ColumnHeader_2.Width = 112
        '
        '_lvwProducts_ColumnHeader_3
        '
        Me._lvwProducts_ColumnHeader_3.Text = "Sell Price"
        Me._lvwProducts_ColumnHeader_3.Width = 112
        '
        'Label30
        '
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(0, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(415, 67)
        Me.Label30.TabIndex = 77
        Me.Label30.Text = resources.GetString("Label30.Text")
        '
        'frameLicenseRequest
        '
        Me.frameLicenseRequest.Controls.Add(Me.Label22)
        Me.frameLicenseRequest.Controls.Add(Me.Label20)
        Me.frameLicenseRequest.Controls.Add(Me.Label16)
        Me.frameLicenseRequest.Controls.Add(Me.Label27)
        Me.frameLicenseRequest.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameLicenseRequest.Location = New System.Drawing.Point(135, 40)
        Me.frameLicenseRequest.Name = "frameLicenseRequest"
        Me.frameLicenseRequest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameLicenseRequest.Size = New System.Drawing.Size(430, 316)
        Me.frameLicenseRequest.TabIndex = 67
        Me.frameLicenseRequest.Text = "1575"
        Me.frameLicenseRequest.Visible = False
        '
        'Label22
        '
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(8, 192)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(407, 17)
        Me.Label22.TabIndex = 71
        Me.Label22.Text = "Click Next to send your details."
        '
        'Label20
        '
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 136)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(407, 49)
        Me.Label20.TabIndex = 70
        Me.Label20.Text = "If you cannot connect to the Internet on the computer you are licensing, email th" & _
            "e output of the Diagnostic Utility to CylaTia Pty. Ltd. in order to get your " & _
            "license code."
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(8, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(407, 49)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "Make sure the details and email address you entered in Step 1 match the details u" & _
            "sed for the purchase, as this speeds up the issuing of the license."
        '
        'Label27
        '
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(8, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(407, 65)
        Me.Label27.TabIndex = 68
        '
        'fmDetail
        '
        Me.fmDetail.Controls.Add(Me.txtPassword)
        Me.fmDetail.Controls.Add(Me.txtPurchaser)
        Me.fmDetail.Controls.Add(Me.txtAddress)
        Me.fmDetail.Controls.Add(Me.txtEmail)
        Me.fmDetail.Controls.Add(Me.lstCountry)
        Me.fmDetail.Controls.Add(Me.txtPostCode)
        Me.fmDetail.Controls.Add(Me.Label32)
        Me.fmDetail.Controls.Add(Me.lblPurchaser)
        Me.fmDetail.Controls.Add(Me.Label8)
        Me.fmDetail.Controls.Add(Me.Label7)
        Me.fmDetail.Controls.Add(Me.Label6)
        Me.fmDetail.Controls.Add(Me.Label4)
        Me.fmDetail.Controls.Add(Me.Label5)
        Me.fmDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDetail.Location = New System.Drawing.Point(135, 40)
        Me.fmDetail.Name = "fmDetail"
        Me.fmDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmDetail.Size = New System.Drawing.Size(430, 316)
        Me.fmDetail.TabIndex = 18
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(18, 281)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(393, 20)
        Me.txtPassword.TabIndex = 81
        '
        'txtPurchaser
        '
        Me.txtPurchaser.AcceptsReturn = True
        Me.txtPurchaser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPurchaser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurchaser.Location = New System.Drawing.Point(17, 45)
        Me.txtPurchaser.MaxLength = 0
        Me.txtPurchaser.Name = "txtPurchaser"
        Me.txtPurchaser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPurchaser.Size = New System.Drawing.Size(394, 20)
        Me.txtPurchaser.TabIndex = 3
        '
        'txtAddress
        '
        Me.txtAddress.AcceptsReturn = True
        Me.txtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(15, 84)
        Me.txtAddress.MaxLength = 0
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress.Size = New System.Drawing.Size(233, 113)
        Me.txtAddress.TabIndex = 4
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(18, 230)
        Me.txtEmail.MaxLength = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(393, 20)
        Me.txtEmail.TabIndex = 7
        '
        'lstCountry
        '
        Me.lstCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCountry.Location = New System.Drawing.Point(262, 88)
        Me.lstCountry.Name = "lstCountry"
        Me.lstCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstCountry.Size = New System.Drawing.Size(149, 21)
        Me.lstCountry.TabIndex = 5
        '
        'txtPostCode
        '
        Me.txtPostCode.AcceptsReturn = True
        Me.txtPostCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPostCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostCode.Location = New System.Drawing.Point(261, 130)
        Me.txtPostCode.MaxLength = 0
        Me.txtPostCode.Name = "txtPostCode"
        Me.txtPostCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPostCode.Size = New System.Drawing.Size(150, 20)
        Me.txtPostCode.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(14, 264)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(403, 13)
        Me.Label32.TabIndex = 82
        Me.Label32.Text = "If you have registered previously, please enter your password for online services" & _
            ":"
        '
        'lblPurchaser
        '
        Me.lblPurchaser.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPurchaser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchaser.Location = New System.Drawing.Point(9, 29)
        Me.lblPurchaser.Name = "lblPurchaser"
        Me.lblPurchaser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPurchaser.Size = New System.Drawing.Size(288, 17)
        Me.lblPurchaser.TabIndex = 24
        Me.lblPurchaser.Text = "Purchaser / Company Name:"
        '
        'Label8
        '
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(152, 17)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Company Address:"
        '
        'Label7
        '
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(254, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(110, 17)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Country:"
        '
        'Label6
        '
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 214)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(344, 17)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "E-Mail Address for order confirmation:"
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(254, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(145, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Postal/ZIP Code:"
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(407, 29)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "This screen provides CylaTia with enough information to identify you as the hol" & _
            "der of the license."
        '
        'fmNoPayment
        '
        Me.fmNoPayment.Controls.Add(Me.chkUpdates)
        Me.fmNoPayment.Controls.Add(Me.Label31)
        Me.fmNoPayment.Controls.Add(Me.Label36)
        Me.fmNoPayment.Controls.Add(Me.Label29)
        Me.fmNoPayment.Controls.Add(Me.Label38)
        Me.fmNoPayment.Controls.Add(Me.lblProductMoreInfo)
        Me.fmNoPayment.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmNoPayment.Location = New System.Drawing.Point(135, 40)
        Me.fmNoPayment.Name = "fmNoPayment"
        Me.fmNoPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmNoPayment.Size = New System.Drawing.Size(430, 316)
        Me.fmNoPayment.TabIndex = 91
        '
        'chkUpdates
        '
        Me.chkUpdates.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdates.Location = New System.Drawing.Point(3, 283)
        Me.chkUpdates.Name = "chkUpdates"
        Me.chkUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdates.Size = New System.Drawing.Size(221, 17)
        Me.chkUpdates.TabIndex = 94
        Me.chkUpdates.Text = "Notify me of hotfixes/updates"
        '
        'Label31
        '
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(5, 50)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(415, 13)
        Me.Label31.TabIndex = 80
        Me.Label31.Text = "Please select a product from below (prices in USD):"
        '
        'Label36
        '
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(0, 267)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(406, 13)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "Please click the Next Button to continue processing this order."
        '
        'Label29
        '
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(0, 250)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(415, 17)
        Me.Label29.TabIndex = 79
        Me.Label29.Text = "Once you have selected the product, please press the Next button."
        '
        'Label38
        '
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(8, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(407, 51)
        Me.Label38.TabIndex = 92
        Me.Label38.Text = "The ordering system had calculated that there is no payment required for the prod" & _
            "uct you have selected. "
        '
        'lblProductMoreInfo
        '
        Me.lblProductMoreInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductMoreInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductMoreInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblProductMoreInfo.Location = New System.Drawing.Point(298, 283)
        Me.lblProductMoreInfo.Name = "lblProductMoreInfo"
        Me.lblProductMoreInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductMoreInfo.Size = New System.Drawing.Size(117, 17)
        Me.lblProductMoreInfo.TabIndex = 83
        Me.lblProductMoreInfo.Text = "More Information..."
        '
        'CmdFinish
        '
        Me.CmdFinish.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFinish.Location = New System.Drawing.Point(484, 368)
        Me.CmdFinish.Name = "CmdFinish"
        Me.CmdFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdFinish.Size = New System.Drawing.Size(81, 25)
        Me.CmdFinish.TabIndex = 2
        Me.CmdFinish.Text = "&Finish"
        Me.CmdFinish.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(8, 40)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(121, 318)
        Me.Picture1.TabIndex = 13
        Me.Picture1.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(484, 368)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.CmdCancel.TabIndex = 12
        Me.CmdCancel.Text = "&Cancel"
        '
        'CmdNext
        '
        Me.CmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNext.Location = New System.Drawing.Point(396, 368)
        Me.CmdNext.Name = "CmdNext"
        Me.CmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNext.Size = New System.Drawing.Size(81, 25)
        Me.CmdNext.TabIndex = 1
        Me.CmdNext.Text = "&Next >"
        '
        'CmdBack
        '
        Me.CmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBack.Location = New System.Drawing.Point(309, 368)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdBack.Size = New System.Drawing.Size(81, 25)
        Me.CmdBack.TabIndex = 0
        Me.CmdBack.Text = "< &Back"
        Me.CmdBack.Visible = False
        '
        'fmWelcome
        '
        Me.fmWelcome.Controls.Add(Me._optRegAction_2)
        Me.fmWelcome.Controls.Add(Me._optRegAction_1)
        Me.fmWelcome.Controls.Add(Me._optRegAction_0)
        Me.fmWelcome.Controls.Add(Me.lblNote)
        Me.fmWelcome.Controls.Add(Me.Label2)
        Me.fmWelcome.Controls.Add(Me.Label1)
        Me.fmWelcome.Controls.Add(Me.Label3)
        Me.fmWelcome.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmWelcome.Location = New System.Drawing.Point(135, 40)
        Me.fmWelcome.Name = "fmWelcome"
        Me.fmWelcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmWelcome.Size = New System.Drawing.Size(430, 316)
        Me.fmWelcome.TabIndex = 15
        Me.fmWelcome.Visible = False
        '
        '_optRegAction_2
        '
        Me._optRegAction_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRegAction_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRegAction.SetIndex(Me._optRegAction_2, CType(2, Short))
        Me._optRegAction_2.Location = New System.Drawing.Point(30, 125)
        Me._optRegAction_2.Name = "_optRegAction_2"
        Me._optRegAction_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRegAction_2.Size = New System.Drawing.Size(383, 46)
        Me._optRegAction_2.TabIndex = 85
        Me._optRegAction_2.TabStop = True
        Me._optRegAction_2.Text = "Register this machine by retrieving license via the Internet. You will need to kn" & _
            "ow your registered username and password."
        '
        '_optRegAction_1
        '
        Me._optRegAction_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRegAction_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRegAction.SetIndex(Me._optRegAction_1, CType(1, Short))
        Me._optRegAction_1.Location = New System.Drawing.Point(30, 174)
        Me._optRegAction_1.Name = "_optRegAction_1"
        Me._optRegAction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRegAction_1.Size = New System.Drawing.Size(376, 17)
        Me._optRegAction_1.TabIndex = 62
        Me._optRegAction_1.TabStop = True
        Me._optRegAction_1.Text = "Enter a license key."
        '
        '_optRegAction_0
        '
        Me._optRegAction_0.Checked = True
        Me._optRegAction_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optRegAction_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRegAction.SetIndex(Me._optRegAction_0, CType(0, Short))
        Me._optRegAction_0.Location = New System.Drawing.Point(30, 79)
        Me._optRegAction_0.Name = "_optRegAction_0"
        Me._optRegAction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optRegAction_0.Size = New System.Drawing.Size(376, 51)
        Me._optRegAction_0.TabIndex = 61
        Me._optRegAction_0.TabStop = True
        Me._optRegAction_0.Text = "Purchase a license or upgrade with credit card. You can also purchase via our web" & _
            " site, or if you are an existing registered user, through your online services a" & _
            "ccount."
        '
        'lblNote
        '
        Me.lblNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNote.Location = New System.Drawing.Point(6, 253)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNote.Size = New System.Drawing.Size(407, 45)
        Me.lblNote.TabIndex = 65
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(419, 17)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Please select an option from below:"
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(419, 44)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Welcome to the Registration Wizard for CylaTia products. This wizard allows yo" & _
            "u to securely purchase a CylaTia product or upgrade, or register the currentl" & _
            "y installed CylaTia version."
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(407, 33)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "All information you enter is confidential and will only be used by CylaTia to f" & _
            "acilitate the registration process. "
        '
        'fmStatus
        '
        Me.fmStatus.Controls.Add(Me.Label19)
        Me.fmStatus.Controls.Add(Me.lblRegistrationStatus)
        Me.fmStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStatus.Location = New System.Drawing.Point(135, 40)
        Me.fmStatus.Name = "fmStatus"
        Me.fmStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmStatus.Size = New System.Drawing.Size(430, 316)
        Me.fmStatus.TabIndex = 46
        Me.fmStatus.Visible = False
        '
        'Label19
        '
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 117)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(412, 25)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "Thank you for choosing CylaTia."
        '
        'lblRegistrationStatus
        '
        Me.lblRegistrationStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegistrationStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrationStatus.Location = New System.Drawing.Point(3, 16)
        Me.lblRegistrationStatus.Name = "lblRegistrationStatus"
        Me.lblRegistrationStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegistrationStatus.Size = New System.Drawing.Size(422, 49)
        Me.lblRegistrationStatus.TabIndex = 47
        Me.lblRegistrationStatus.Text = "The registration process was completed sucessfully. This computer is now register" & _
            "ed to use CylaTia."
        '
        'fmPayCreditCard
        '
        Me.fmPayCreditCard.Controls.Add(Me.InvoiceDisplay)
        Me.fmPayCreditCard.Controls.Add(Me.Frame1)
        Me.fmPayCreditCard.Controls.Add(Me.InvoiceTotalLabel)
        Me.fmPayCreditCard.Controls.Add(Me.InvoiceTotalDisplay)
        Me.fmPayCreditCard.Controls.Add(Me.lblCCLicense)
        Me.fmPayCreditCard.Controls.Add(Me.lblCCAmount)
        Me.fmPayCreditCard.Controls.Add(Me.Label12)
        Me.fmPayCreditCard.Controls.Add(Me.Label17)
        Me.fmPayCreditCard.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPayCreditCard.Location = New System.Drawing.Point(135, 40)
        Me.fmPayCreditCard.Name = "fmPayCreditCard"
        Me.fmPayCreditCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmPayCreditCard.Size = New System.Drawing.Size(430, 316)
        Me.fmPayCreditCard.TabIndex = 26
        Me.fmPayCreditCard.Visible = False
        '
        'InvoiceDisplay
        '
        Me.InvoiceDisplay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._InvoiceDisplay_ColumnHeader_1, Me._InvoiceDisplay_ColumnHeader_2})
        Me.InvoiceDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceDisplay.HideSelection = False
        Me.InvoiceDisplay.LabelEdit = True
        Me.InvoiceDisplay.Location = New System.Drawing.Point(16, 150)
        Me.InvoiceDisplay.Name = "InvoiceDisplay"
        Me.InvoiceDisplay.Size = New System.Drawing.Size(403, 153)
        Me.InvoiceDisplay.TabIndex = 98
        Me.InvoiceDisplay.UseCompatibleStateImageBehavior = False
        Me.InvoiceDisplay.View = System.Windows.Forms.View.Details
        '
        '_InvoiceDisplay_ColumnHeader_1
        '
        Me._InvoiceDisplay_ColumnHeader_1.Text = "Product"
        Me._InvoiceDisplay_ColumnHeader_1.Width = 321
        '
        '_InvoiceDisplay_ColumnHeader_2
        '
        Me._InvoiceDisplay_ColumnHeader_2.Text = "Price"
        Me._InvoiceDisplay_ColumnHeader_2.Width = 112
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.txtCardCVV)
        Me.Frame1.Controls.Add(Me.ChkAgreement)
        Me.Frame1.Controls.Add(Me.txtNameOnCard)
        Me.Frame1.Controls.Add(Me.txtCardNo1)
        Me.Frame1.Controls.Add(Me.lstCard)
        Me.Frame1.Controls.Add(Me.txtCardNo2)
        Me.Frame1.Controls.Add(Me.txtCardNo3)
        Me.Frame1.Controls.Add(Me.txtCardExpiry)
        Me.Frame1.Controls.Add(Me.lblCCMoreInfo)
        Me.Frame1.Controls.Add(Me.Label26)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label15)
        Me.Frame1.Controls.Add(Me.LblCardNo)
        Me.Frame1.Controls.Add(Me.lblDash)
        Me.Frame1.Controls.Add(Me.Label14)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.Location = New System.Drawing.Point(7, 16)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(420, 297)
        Me.Frame1.TabIndex = 32
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Credit Card Details"
        '
        'txtCardCVV
        '
        Me.txtCardCVV.AcceptsReturn = True
        Me.txtCardCVV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardCVV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardCVV.Location = New System.Drawing.Point(112, 83)
        Me.txtCardCVV.MaxLength = 4
        Me.txtCardCVV.Name = "txtCardCVV"
        Me.txtCardCVV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardCVV.Size = New System.Drawing.Size(41, 20)
        Me.txtCardCVV.TabIndex = 72
        '
        'ChkAgreement
        '
        Me.ChkAgreement.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAgreement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAgreement.Location = New System.Drawing.Point(12, 111)
        Me.ChkAgreement.Name = "ChkAgreement"
        Me.ChkAgreement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAgreement.Size = New System.Drawing.Size(332, 17)
        Me.ChkAgreement.TabIndex = 44
        Me.ChkAgreement.Text = "I agree to CylaTia Pty. Ltd. terms of service"
        '
        'txtNameOnCard
        '
        Me.txtNameOnCard.AcceptsReturn = True
        Me.txtNameOnCard.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameOnCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNameOnCard.Location = New System.Drawing.Point(112, 13)
        Me.txtNameOnCard.MaxLength = 0
        Me.txtNameOnCard.Name = "txtNameOnCard"
        Me.txtNameOnCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameOnCard.Size = New System.Drawing.Size(300, 20)
        Me.txtNameOnCard.TabIndex = 33
        '
        'txtCardNo1
        '
        Me.txtCardNo1.AcceptsReturn = True
        Me.txtCardNo1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardNo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardNo1.Location = New System.Drawing.Point(112, 37)
        Me.txtCardNo1.MaxLength = 4
        Me.txtCardNo1.Name = "txtCardNo1"
        Me.txtCardNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardNo1.Size = New System.Drawing.Size(41, 20)
        Me.txtCardNo1.TabIndex = 34
        '
        'lstCard
        '
        Me.lstCard.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCard.Location = New System.Drawing.Point(224, 61)
        Me.lstCard.Name = "lstCard"
        Me.lstCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstCard.Size = New System.Drawing.Size(188, 21)
        Me.lstCard.TabIndex = 38
        '
        'txtCardNo2
        '
        Me.txtCardNo2.AcceptsReturn = True
        Me.txtCardNo2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardNo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardNo2.Location = New System.Drawing.Point(168, 37)
        Me.txtCardNo2.MaxLength = 4
        Me.txtCardNo2.Name = "txtCardNo2"
        Me.txtCardNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardNo2.Size = New System.Drawing.Size(41, 20)
        Me.txtCardNo2.TabIndex = 35
        '
        'txtCardNo3
        '
        Me.txtCardNo3.AcceptsReturn = True
        Me.txtCardNo3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardNo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardNo3.Location = New System.Drawing.Point(224, 37)
        Me.txtCardNo3.MaxLength = 8
        Me.txtCardNo3.Name = "txtCardNo3"
        Me.txtCardNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardNo3.Size = New System.Drawing.Size(73, 20)
        Me.txtCardNo3.TabIndex = 36
        '
        'txtCardExpiry
        '
        Me.txtCardExpiry.AcceptsReturn = True
        Me.txtCardExpiry.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardExpiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardExpiry.Location = New System.Drawing.Point(112, 61)
        Me.txtCardExpiry.MaxLength = 4
        Me.txtCardExpiry.Name = "txtCardExpiry"
        Me.txtCardExpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardExpiry.Size = New System.Drawing.Size(41, 20)
        Me.txtCardExpiry.TabIndex = 37
        '
        'lblCCMoreInfo
        '
        Me.lblCCMoreInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCCMoreInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCMoreInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblCCMoreInfo.Location = New System.Drawing.Point(224, 86)
        Me.lblCCMoreInfo.Name = "lblCCMoreInfo"
        Me.lblCCMoreInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCCMoreInfo.Size = New System.Drawing.Size(120, 17)
        Me.lblCCMoreInfo.TabIndex = 74
        Me.lblCCMoreInfo.Text = "More Information..."
        '
        'Label26
        '
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(9, 88)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(81, 17)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "CVV Number:"
        '
        'Label11
        '
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(82, 17)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "Card Holder:"
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(167, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(80, 17)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Card Type:"
        '
        'LblCardNo
        '
        Me.LblCardNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCardNo.Location = New System.Drawing.Point(8, 40)
        Me.LblCardNo.Name = "LblCardNo"
        Me.LblCardNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCardNo.Size = New System.Drawing.Size(82, 17)
        Me.LblCardNo.TabIndex = 42
        Me.LblCardNo.Text = "Card No.:"
        '
        'lblDash
        '
        Me.lblDash.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDash.Location = New System.Drawing.Point(155, 40)
        Me.lblDash.Name = "lblDash"
        Me.lblDash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDash.Size = New System.Drawing.Size(9, 17)
        Me.lblDash.TabIndex = 41
        Me.lblDash.Text = "-"
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Location = New System.Drawing.Point(211, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(9, 17)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "-"
        '
        'Label13
        '
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(9, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(106, 17)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Expiry (MMYY):"
        '
        'InvoiceTotalLabel
        '
        Me.InvoiceTotalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InvoiceTotalLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceTotalLabel.Location = New System.Drawing.Point(184, 224)
        Me.InvoiceTotalLabel.Name = "InvoiceTotalLabel"
        Me.InvoiceTotalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InvoiceTotalLabel.Size = New System.Drawing.Size(73, 17)
        Me.InvoiceTotalLabel.TabIndex = 100
        Me.InvoiceTotalLabel.Text = "Total:"
        '
        'InvoiceTotalDisplay
        '
        Me.InvoiceTotalDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.InvoiceTotalDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvoiceTotalDisplay.Location = New System.Drawing.Point(270, 224)
        Me.InvoiceTotalDisplay.Name = "InvoiceTotalDisplay"
        Me.InvoiceTotalDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InvoiceTotalDisplay.Size = New System.Drawing.Size(73, 17)
        Me.InvoiceTotalDisplay.TabIndex = 99
        '
        'lblCCLicense
        '
        Me.lblCCLicense.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCCLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCLicense.Location = New System.Drawing.Point(135, 128)
        Me.lblCCLicense.Name = "lblCCLicense"
        Me.lblCCLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCCLicense.Size = New System.Drawing.Size(205, 17)
        Me.lblCCLicense.TabIndex = 52
        Me.lblCCLicense.Text = "(? Processor License)"
        Me.lblCCLicense.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCCAmount
        '
        Me.lblCCAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCCAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCAmount.Location = New System.Drawing.Point(93, 128)
        Me.lblCCAmount.Name = "lblCCAmount"
        Me.lblCCAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCCAmount.Size = New System.Drawing.Size(52, 17)
        Me.lblCCAmount.TabIndex = 51
        Me.lblCCAmount.Text = "220.00"
        '
        'Label12
        '
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(89, 17)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Amount (USD):"
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(397, 17)
        Me.Label17.TabIndex = 45
        Me.Label17.Text = "Please enter your credit card details in the space provided."
        '
        'fmLicenseKey
        '
        Me.fmLicenseKey.Controls.Add(Me.TxtLicenseKey)
        Me.fmLicenseKey.Controls.Add(Me.Label39)
        Me.fmLicenseKey.Controls.Add(Me.lblProduct)
        Me.fmLicenseKey.Controls.Add(Me.lblCPUs)
        Me.fmLicenseKey.Controls.Add(Me.lblServer)
        Me.fmLicenseKey.Controls.Add(Me.Label35)
        Me.fmLicenseKey.Controls.Add(Me.Label34)
        Me.fmLicenseKey.Controls.Add(Me.Label33)
        Me.fmLicenseKey.Controls.Add(Me.Label24)
        Me.fmLicenseKey.Controls.Add(Me.Label25)
        Me.fmLicenseKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLicenseKey.Location = New System.Drawing.Point(135, 40)
        Me.fmLicenseKey.Name = "fmLicenseKey"
        Me.fmLicenseKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fmLicenseKey.Size = New System.Drawing.Size(430, 316)
        Me.fmLicenseKey.TabIndex = 57
        Me.fmLicenseKey.Visible = False
        '
        'TxtLicenseKey
        '
        Me.TxtLicenseKey.AcceptsReturn = True
        Me.TxtLicenseKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseKey.Location = New System.Drawing.Point(78, 64)
        Me.TxtLicenseKey.MaxLength = 0
        Me.TxtLicenseKey.Name = "TxtLicenseKey"
        Me.TxtLicenseKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseKey.Size = New System.Drawing.Size(338, 20)
        Me.TxtLicenseKey.TabIndex = 60
        '
        'Label39
        '
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(10, 137)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(85, 17)
        Me.Label39.TabIndex = 96
        Me.Label39.Text = "Product:"
        '
        'lblProduct
        '
        Me.lblProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Location = New System.Drawing.Point(97, 137)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProduct.Size = New System.Drawing.Size(248, 17)
        Me.lblProduct.TabIndex = 95
        '
        'lblCPUs
        '
        Me.lblCPUs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCPUs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCPUs.Location = New System.Drawing.Point(97, 171)
        Me.lblCPUs.Name = "lblCPUs"
        Me.lblCPUs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCPUs.Size = New System.Drawing.Size(248, 17)
        Me.lblCPUs.TabIndex = 90
        '
        'lblServer
        '
        Me.lblServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.Location = New System.Drawing.Point(97, 154)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServer.Size = New System.Drawing.Size(248, 17)
        Me.lblServer.TabIndex = 89
        '
        'Label35
        '
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(10, 171)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(96, 17)
        Me.Label35.TabIndex = 88
        Me.Label35.Text = "CPU Count:"
        '
        'Label34
        '
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(10, 154)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(96, 17)
        Me.Label34.TabIndex = 87
        Me.Label34.Text = "Server:"
        '
        'Label33
        '
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(8, 120)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(408, 17)
        Me.Label33.TabIndex = 86
        Me.Label33.Text = "The server registration details are:"
        '
        'Label24
        '
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(8, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(89, 17)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "License Key:"
        '
        'Label25
        '
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(8, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(408, 33)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "Please enter your CylaTia license key in the space provided below:"
        '
        'Label37
        '
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(4, 376)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(216, 17)
        Me.Label37.TabIndex = 97
        Me.Label37.Text = "All details communicated by SSL."
        '
        'lblHelp
        '
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.Blue
        Me.lblHelp.Location = New System.Drawing.Point(5, 361)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(120, 17)
        Me.lblHelp.TabIndex = 75
        Me.lblHelp.Text = "Help..."
        '
        'lblStep
        '
        Me.lblStep.BackColor = System.Drawing.Color.White
        Me.lblStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep.Location = New System.Drawing.Point(0, 0)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep.Size = New System.Drawing.Size(578, 33)
        Me.lblStep.TabIndex = 14
        Me.lblStep.Text = "Welcome - CylaTia Registration"
        '
        'fmLicenseRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 402)
        Me.Controls.Add(Me.fmNoPayment)
        Me.Controls.Add(Me.fmProducts)
        Me.Controls.Add(Me.frameLicenseRequest)
        Me.Controls.Add(Me.fmDetail)
        Me.Controls.Add(Me.fmPayCreditCard)
        Me.Controls.Add(Me.fmWelcome)
        Me.Controls.Add(Me.fmStatus)
        Me.Controls.Add(Me.CmdFinish)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdNext)
        Me.Controls.Add(Me.CmdBack)
        Me.Controls.Add(Me.fmLicenseKey)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.lblStep)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmLicenseRequest"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CylaTia Registration Wizard"
        Me.fmProducts.ResumeLayout(False)
        Me.frameLicenseRequest.ResumeLayout(False)
        Me.fmDetail.ResumeLayout(False)
        Me.fmDetail.PerformLayout()
        Me.fmNoPayment.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmWelcome.ResumeLayout(False)
        Me.fmStatus.ResumeLayout(False)
        Me.fmPayCreditCard.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.fmLicenseKey.ResumeLayout(False)
        Me.fmLicenseKey.PerformLayout()
        CType(Me.optRegAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
