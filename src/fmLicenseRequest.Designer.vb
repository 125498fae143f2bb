Partial Friend Class fmLicenseRequest
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkAgreement As System.Windows.Forms.CheckBox
    Public WithEvents txtCardCVV As System.Windows.Forms.TextBox
    Public WithEvents txtNameOnCard As System.Windows.Forms.TextBox
    Public WithEvents txtCardNo1 As System.Windows.Forms.TextBox
    Public WithEvents lstCard As System.Windows.Forms.ComboBox
    Public WithEvents txtCardNo2 As System.Windows.Forms.TextBox
    Public WithEvents txtCardNo3 As System.Windows.Forms.TextBox
    Public WithEvents txtCardExpiry As System.Windows.Forms.TextBox
    Public WithEvents lblCCMoreInfo As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LblCardNo As System.Windows.Forms.Label
    Public WithEvents lblDash As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents InvoiceTotalLabel As System.Windows.Forms.Label
    Public WithEvents InvoiceTotalDisplay As System.Windows.Forms.Label
    Public WithEvents lblCCLicense As System.Windows.Forms.Label
    Public WithEvents lblCCAmount As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents fmPayCreditCard As System.Windows.Forms.Panel
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents frameLicenseRequest As System.Windows.Forms.Panel
    Public WithEvents TxtLicenseKey As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents lblProduct As System.Windows.Forms.Label
    Public WithEvents lblCPUs As System.Windows.Forms.Label
    Public WithEvents lblServer As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents fmLicenseKey As System.Windows.Forms.Panel
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents lblHelp As System.Windows.Forms.Label
    Public WithEvents lblStep As System.Windows.Forms.Label
    Public WithEvents optRegAction As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
End Class
