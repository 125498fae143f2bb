Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Threading

''' <summary>Runs the payment server stand-in for one test and keeps the requests it was sent.</summary>
Friend Class PaymentServer
    Implements IDisposable

    ''' <summary>The plain-HTTP port, which the wizard's gateway call reaches as its proxy.</summary>
    Public ReadOnly Port As Integer = Wizard.UnusedPort()
    Private ReadOnly Requests As New List(Of String)
    Private ReadOnly Server As Process

    ''' <param name="State">"disabled" or "error", or "" to serve.</param>
    Public Sub New(Optional ByVal State As String = "")
        Dim Start As New ProcessStartInfo("mono", String.Format("PaymentServer.exe {0} {1} ""{2}"" {3}", Port, Wizard.UnusedPort(),
            Environment.GetEnvironmentVariable("DALDALIN_CERTIFICATE"), State))
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        Server = Process.Start(Start)
        Server.StandardOutput.ReadLine()
        Call New Thread(AddressOf ReadRequests) With {.IsBackground = True}.Start()
    End Sub

    Private Sub ReadRequests()
        Dim Line As String = Server.StandardOutput.ReadLine()
        Do While Line IsNot Nothing
            SyncLock Requests
                Requests.Add(Line)
            End SyncLock
            Line = Server.StandardOutput.ReadLine()
        Loop
    End Sub

    ''' <summary>The last request with that root element, waiting up to 5 s for one; "" when none came.</summary>
    Public Function Received(ByVal Root As String) As String
        For Attempt = 1 To 50
            SyncLock Requests
                Dim Found As String = Requests.FindLast(Function(Request) Request.StartsWith("<" & Root & ">"))
                If Found IsNot Nothing Then Return Found
            End SyncLock
            Thread.Sleep(100)
        Next
        Return ""
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
    End Sub
End Class
