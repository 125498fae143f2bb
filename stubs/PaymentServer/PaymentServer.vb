' Stand-in for the vendor's payment server, which cannot be had here: a small HTTP and HTTPS
' server on this machine that answers the wizard's requests from catalogue.txt. As billing it
' answers unpaid, and as licence server it always refuses: it makes no key.
'
' Usage: PaymentServer.exe HTTP-PORT HTTPS-PORT CERTIFICATE.pfx [disabled|error]
' The wizard's plain-HTTP gateway call reaches the HTTP port as its proxy; the gateway's answer
' sends every later call to the HTTPS port. Each request's XML (the percent-decoded Data= value)
' is printed on a line of its own.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module PaymentServer

    ''' <summary>Each product: code, name, base price, sell price, licence mode.</summary>
    Private ReadOnly Catalogue As New List(Of String())
    ''' <summary>"disabled" or "error" answers every request so; anything else serves.</summary>
    Private State As String
    Private SecurePort As String

    Sub Main(ByVal Args() As String)
        Dim Certificate As New X509Certificate2(Args(2), "")
        SecurePort = Args(1)
        State = If(Args.Length > 3, Args(3), "")
        For Each Line In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "catalogue.txt"))
            If Not Line.StartsWith("#") AndAlso Line.Length > 0 Then Catalogue.Add(Line.Split(ControlChars.Tab))
        Next
        Dim Plain As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Dim Secure As New TcpListener(IPAddress.Loopback, CInt(SecurePort))
        Plain.Start()
        Secure.Start()
        Console.WriteLine("Listening on http://localhost:{0} and https://localhost:{1}", Args(0), SecurePort)
        Call New Thread(Sub() Serve(Plain, Nothing)) With {.IsBackground = True}.Start()
        Serve(Secure, Certificate)
    End Sub

    Private Sub Serve(ByVal Listener As TcpListener, ByVal Certificate As X509Certificate2)
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Answer(Client, Certificate))
        Loop
    End Sub

    ''' <summary>Reads one HTTP request, prints its XML and writes the reply.</summary>
    Private Sub Answer(ByVal Client As TcpClient, ByVal Certificate As X509Certificate2)
        Try
            Using Client
                Dim Connection As Stream = Client.GetStream()
                If Certificate IsNot Nothing Then
                    Dim Secure As New SslStream(Connection)
                    Secure.AuthenticateAsServer(Certificate)
                    Connection = Secure
                End If
                Using Connection
                    Dim Target As String = ReadLine(Connection).Split(" "c)(1)
                    Dim Length As Integer = 0
                    Dim Header As String = ReadLine(Connection)
                    Do While Header.Length > 0
                        If Header.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then Length = CInt(Header.Substring(15))
                        Header = ReadLine(Connection)
                    Loop
                    For Index = 1 To Length
                        Connection.ReadByte()
                    Next
                    Dim Start As Integer = Target.IndexOf("Data=")
                    Dim Data As String = If(Start < 0, "", Uri.UnescapeDataString(Target.Substring(Start + 5)))
                    Console.WriteLine(Data)
                    Dim Body As Byte() = Encoding.UTF8.GetBytes(Reply(Data))
                    Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/html" & vbCrLf &
                        "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    Connection.Write(Head, 0, Head.Length)
                    Connection.Write(Body, 0, Body.Length)
                End Using
            End Using
        Catch Failure As Exception
            Console.Error.WriteLine(Failure.Message)
        End Try
    End Sub

    Private Function ReadLine(ByVal Connection As Stream) As String
        Dim Line As New StringBuilder()
        Dim Value As Integer = Connection.ReadByte()
        Do While Value >= 0 AndAlso Value <> 10
            If Value <> 13 Then Line.Append(ChrW(Value))
            Value = Connection.ReadByte()
        Loop
        Return Line.ToString()
    End Function

    ''' <summary>The answer to one request, by the root element of its XML.</summary>
    Private Function Reply(ByVal Data As String) As String
        If State = "disabled" Then Return "<DISABLED>Online ordering is switched off for maintenance.</DISABLED>"
        If State = "error" Then Return "<ERROR>The payment server could not process the request.</ERROR>"
        Dim Root As String = If(Data.StartsWith("<") AndAlso Data.Contains(">"), Data.Substring(1, Data.IndexOf(">") - 1), "")
        Select Case Root
            Case "GETPAYMENTPROVIDER"
                Return "<SUCCESS><SERVER>localhost:" & SecurePort & "</SERVER><PAYMENTURL>/payment/default.asp</PAYMENTURL>" &
                    "<WEBORDERURL>/payment/weborder.asp</WEBORDERURL></SUCCESS>"
            Case "PRODUCTS"
                Dim Products As New StringBuilder("<SUCCESS><COUNT>" & Catalogue.Count & "</COUNT>")
                For Index = 1 To Catalogue.Count
                    Dim Product As String() = Catalogue(Index - 1)
                    Products.Append(Element("PRODUCT_" & Index & "_CODE", Product(0)) & Element("PRODUCT_" & Index & "_NAME", Product(1)) &
                        Element("PRODUCT_" & Index & "_BASE", Product(2)) & Element("PRODUCT_" & Index & "_SELL", Product(3)))
                Next
                Return Products.Append("</SUCCESS>").ToString()
            Case "PRODUCTINFO"
                Dim Codes As String() = Field(Data, "SELECTEDPRODUCT").Split(","c)
                Dim Chosen As List(Of String()) = Catalogue.FindAll(Function(Product) Array.IndexOf(Codes, Product(0)) >= 0)
                Dim Amount As Decimal = Chosen.Sum(Function(Product) Price(Product(3)))
                Dim Discount As Decimal = Chosen.Sum(Function(Product) Price(Product(2))) - Amount
                Dim Mode As String = If(Chosen.Exists(Function(Product) Product(4) = "Processor License"), "Processor License", "Server License")
                Return "<SUCCESS>" & Element("AMOUNT", Amount.ToString(CultureInfo.InvariantCulture)) &
                    Element("DISCOUNT", Discount.ToString(CultureInfo.InvariantCulture)) & Element("CURRENCY", "USD") &
                    Element("PRODUCTNAME", String.Join(", ", Chosen.Select(Function(Product) Product(1)))) & Element("LICENSEMODE", Mode) & "</SUCCESS>"
            Case "ORDER"
                Select Case Field(Data, "PAYMETHOD")
                    Case "Credit/Debit Card"
                        Return "<ERROR>Payment declined: the card was not charged and no license was issued.</ERROR>"
                    Case "Request License Key"
                        Return "<ERROR>No license could be retrieved for " & Field(Data, "EMAIL") & ".</ERROR>"
                    Case Else
                        Return "<ERROR>Registration refused: no license key can be issued for this order.</ERROR>"
                End Select
            Case Else
                Return "<ERROR>Unknown request.</ERROR>"
        End Select
    End Function

    Private Function Element(ByVal Name As String, ByVal Value As String) As String
        Return "<" & Name & ">" & Value & "</" & Name & ">"
    End Function

    ''' <summary>The text of the first element of that name, or "" when there is none.</summary>
    Private Function Field(ByVal Data As String, ByVal Name As String) As String
        Dim Start As Integer = Data.IndexOf("<" & Name & ">")
        Dim Finish As Integer = Data.IndexOf("</" & Name & ">")
        Return If(Start < 0 OrElse Finish < Start, "", Data.Substring(Start + Name.Length + 2, Finish - Start - Name.Length - 2))
    End Function

    ''' <summary>A catalogue price such as "$250.00" as a number.</summary>
    Private Function Price(ByVal Text As String) As Decimal
        Return Decimal.Parse(Text.Substring(1), CultureInfo.InvariantCulture)
    End Function

End Module
