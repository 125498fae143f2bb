Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class fmLicenseRequest
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkUpdates As System.Windows.Forms.CheckBox
    Public WithEvents _lvwProducts_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvwProducts_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvwProducts_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwProducts As System.Windows.Forms.ListView
    Public WithEvents lblProductMoreInfo As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents fmProducts As System.Windows.Forms.Panel
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents fmNoPayment As System.Windows.Forms.Panel
    Public WithEvents CmdFinish As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdNext As System.Windows.Forms.Button
    Public WithEvents CmdBack As System.Windows.Forms.Button
    ''' <summary>
    ''' Member of the optRegAction array; its suffix is its index there, so renumbering changes
    ''' which action it stands for.
    ''' </summary>
    Public WithEvents _optRegAction_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optRegAction_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optRegAction_0 As System.Windows.Forms.RadioButton
    Public WithEvents lblNote As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents fmWelcome As System.Windows.Forms.Panel
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents txtPurchaser As System.Windows.Forms.TextBox
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Public WithEvents lstCountry As System.Windows.Forms.ComboBox
    Public WithEvents txtPostCode As System.Windows.Forms.TextBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents lblPurchaser As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents fmDetail As System.Windows.Forms.Panel
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents lblRegistrationStatus As System.Windows.Forms.Label
    Public WithEvents fmStatus As System.Windows.Forms.Panel
    Public WithEvents _InvoiceDisplay_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _InvoiceDisplay_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents InvoiceDisplay As System.Windows.Forms.ListView

    'Posted to specifed WebOrderURL
    '   Variable                Value
    '   Products.Count          1
    '   Product(s)              ID for product
    '   Basket                  ERP generated basket
    '   Registration            M, U, A
    '   CVV                     3 or 4 digits from Credit/Debit Card
    '   Card Number             Credit/Debit Card with dashes (-)
    '   Name On Card            Name on Credit Card
    '   Card Type               AmEx, MasterCard, Visa
    '   Expires                 Expiry date of credit/debit card
    '   Email                   Email Address of buyer
    '   Address                 Billing address of buyer (as it appears on credit card)
    '   Postcode                Post code to verify with credit card
    '   Payment Method          3
    '   Required                Product Name
    '   Distributor             4 digit distributor number (optional)

    'Named Values
    Dim PaymentServer As String
    Dim PaymentURL As String
    Dim WebOrderURL As String
    Dim gPaymentMethod As Integer
    Dim gPaymentMethodDescription As String
    Dim CanUpgradeLicense As Integer
    ''' <summary>
    ''' Payment method codes; they are not consecutive, so compare against these names rather than a
    ''' range or a count.
    ''' </summary>
    Const CREDITDEBITCARD As Short = 0
    Const REQUESTLICENSEKEY As Short = 4
    ''' <summary>
    ''' Stored as Integer because it does not fit in a Short like the codes above.
    ''' </summary>
    Private Const NOPAYMENTNEEDED As Integer = 600066 'Customer is registering a free product
    Dim ProductAmount As String

    'Constants
    Const MaxSteps As Short = 6
    ''' <summary>
    ''' Controls the scheme used for the payment request; the server and path constants carry none.
    ''' </summary>
    Dim UseSSL As Boolean
    ''' <summary>
    ''' A path beginning with "/", joined to a host name such as PaymentProviderServer, not a full
    ''' address.
    ''' </summary>
    Const PaymentProviderURL As String = "/payment/default.asp"

    'Variables
    ' We use this to track how "deep" we are in our registration wizard, logically speaking
    Dim StepNumber As Integer
    ' Transaction Amount
    Dim TRXAmount As Double
    Dim TRXDiscount As Double
    Dim mPaymentResult As Integer
    ''' <summary>
    ''' Optional; when present, the posted Distributor value is a 4 digit number.
    ''' </summary>
    Dim DistributorCode As String
    Dim SelectedProductName As String
    Dim SelectedProduct As String
    ''' <summary>
    ''' Filled by the ERP side and posted unchanged as Basket.
    ''' </summary>
    Dim Basket As String

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. Running the default
    ''' instance means closing this form ends the message loop and the program.
    ''' </summary>
    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.fmLicenseRequest)
    End Sub

    ''' <summary>
    ''' Every control field above is Nothing until InitializeComponent has run, so no other
    ''' constructor code may use them before this call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components stays Nothing when the designer adds nothing that needs it, hence the check.
    ''' MyBase.Dispose runs either way so the form's own handles are always released.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
