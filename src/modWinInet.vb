Imports System.Net
Imports System.IO
Imports System.Security.Authentication

Module modWinInet

    Public Function PostInfo(ByVal srv As String, ByVal script As String, ByVal postdat As String) As String
        ' srv and script are joined with no separator, so script must begin with "/" for the host
        ' and path to stay apart.
        Dim uriString As String = String.Format("http://{0}{1}", srv, script)
        PostInfo = IssueRequest(uriString, postdat)
    End Function

    Public Function SecurePostInfo(ByVal srv As String, ByVal script As String, ByVal postdat As String) As String
        Dim uriString As String = String.Format("https://{0}{1}", srv, script)
        SecurePostInfo = IssueRequest(uriString, postdat)
    End Function

    Public Function IssueRequest(ByVal Url As String, ByVal PostData As String) As String
        Dim response As String = String.Empty

        Try
            ' This setting is process-wide and applies to every later request in the application,
            ' not just this one.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12

            Dim request As WebRequest = WebRequest.Create(Url)
            request.Method = "POST"
            ' PostData is written as-is, so the caller must URL-encode it to match this content
            ' type.
            request.ContentType = "application/x-www-form-urlencoded"

            ' Disposing the writer closes the request stream, which must happen before GetResponse
            ' sends the request.
            Using writer As StreamWriter = New StreamWriter(request.GetRequestStream())
                writer.Write(PostData)
            End Using

            Dim myResponse As WebResponse = request.GetResponse()

            Using reader As StreamReader = New StreamReader(myResponse.GetResponseStream)
                response = reader.ReadToEnd()
            End Using
        Catch ex As Exception

        End Try

        IssueRequest = response
    End Function

    'Security
    Public Class SslProtocolsExtensions
        Public Const Tls12 As SslProtocols = CType(&HC00, SslProtocols)
        Public Const Tls11 As SslProtocols = CType(&H300, SslProtocols)
    End Class

End Module
