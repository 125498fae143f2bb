Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' Starts fmLicenseRequest on the installed product that the tests seed, and answers each message
''' box as a user would, keeping its text.
''' </summary>
Friend Class Wizard
    Implements IDisposable

    Public Const Registration As String = "SOFTWARE\Wow6432Node\CylaTia\CylaTia\Registration"

    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The buttons that the next message boxes get, in turn; OK once it is empty (No to a question).</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public Form As fmLicenseRequest
    Private WithEvents Watcher As New Timer With {.Interval = 50}

    ''' <summary>Seeds a fresh installed product (Product Code 200, Version 1) and no saved details.</summary>
    Public Sub New()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Wow6432Node\CylaTia", False)
        SetValue(Registration, "Product Code", 200)
        SetValue(Registration, "Product Version", 1)
        IO.File.Delete(IO.Path.Combine(DaldaLin.My.Application.Info.DirectoryPath, "ORDER.XML"))
        IO.File.Delete(Environment.GetEnvironmentVariable("DALDALIN_BROWSER_LOG"))
    End Sub

    ''' <summary>Writes a registry value and flushes it, so that the native registry calls see it.</summary>
    Public Shared Sub SetValue(ByVal Key As String, ByVal Name As String, ByVal Value As Object)
        Using Opened As RegistryKey = Registry.LocalMachine.CreateSubKey(Key)
            Opened.SetValue(Name, Value)
            Opened.Flush()
        End Using
    End Sub

    ''' <summary>Starts the wizard with its gateway call sent to the given port of this machine.</summary>
    Public Function Start(ByVal GatewayPort As Integer) As fmLicenseRequest
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & GatewayPort, True)
        Watcher.Start()
        If Form IsNot Nothing Then Form.Dispose()
        Form = New fmLicenseRequest()
        Form.Show()
        Return Form
    End Function

    ''' <summary>Starts the wizard on that payment server and buys as far as the product step.</summary>
    Public Function StartAtProducts(ByVal Server As PaymentServer) As fmLicenseRequest
        Start(Server.Port)
        Click(Form.CmdNext)
        FillDetails()
        Click(Form.CmdNext)
        Return Form
    End Function

    ''' <summary>A port of this machine that nothing listens on.</summary>
    Public Shared Function UnusedPort() As Integer
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        UnusedPort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
    End Function

    ''' <summary>Clicks a button as a user can: only while it is shown and enabled.</summary>
    Public Sub Click(ByVal Target As Button)
        Target.PerformClick()
    End Sub

    ''' <summary>Clicks a label as a user does.</summary>
    Public Sub Click(ByVal Target As Label)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a link and gives the address that the browser was asked to open, waiting up to 5 s for it.</summary>
    Public Function ClickLink(ByVal Link As Label) As String
        Dim Log As String = Environment.GetEnvironmentVariable("DALDALIN_BROWSER_LOG")
        Dim Before As Integer = If(IO.File.Exists(Log), IO.File.ReadAllLines(Log).Length, 0)
        Click(Link)
        For Attempt = 1 To 50
            Dim Lines As String() = If(IO.File.Exists(Log), IO.File.ReadAllLines(Log), {})
            If Lines.Length > Before Then Return Lines.Last()
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    ''' <summary>Types the buyer's details on the details step.</summary>
    Public Sub FillDetails(Optional ByVal Password As String = "")
        Form.txtPurchaser.Text = "Acme Mail Pty Ltd"
        Form.txtAddress.Text = "1 Harbour Street"
        Form.lstCountry.SelectedItem = "Australia"
        Form.txtPostCode.Text = "2000"
        Form.txtEmail.Text = "buyer@acme.example"
        Form.txtPassword.Text = Password
    End Sub

    ''' <summary>The text of the last message box.</summary>
    Public ReadOnly Property LastMessage As String
        Get
            Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
        End Get
    End Property

    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        For Each Open As Form In Application.OpenForms
            If Open.GetType().Name = "MessageBoxForm" AndAlso Open.Visible Then
                Messages.Add(CStr(Open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Open)))
                Open.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watcher.Stop()
        If Form IsNot Nothing Then Form.Dispose()
    End Sub
End Class
