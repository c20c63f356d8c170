' Stand-in for the vendor's download site (www.software-vendor.example), which can't be reached here: a proxy on a
' local port that answers each CONNECT itself over TLS, with the certificate in the PFX file, and serves the files of
' a folder by the request's path, 404 for a missing one. Usage: mono Server.exe FOLDER PORT PFX
' The downloader reaches it through http_proxy=http://127.0.0.1:PORT with the vendor's https addresses.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Module Server
    Sub Main(ByVal args As String())
        Dim certificate As New X509Certificate2(args(2), "")
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Do
            Try
                Using client = listener.AcceptTcpClient(), tunnel = client.GetStream(), tls As New SslStream(tunnel)
                    If Not ReadHead(tunnel).StartsWith("CONNECT ") Then ' a plain http request: the site serves https alone
                        Answer(tunnel, "403 Forbidden", New Byte() {})
                        Continue Do
                    End If
                    Dim established = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    tunnel.Write(established, 0, established.Length)
                    tls.AuthenticateAsServer(certificate)
                    Dim file = Path.Combine(args(0), Uri.UnescapeDataString(ReadHead(tls).Split(" "c)(1)).TrimStart("/"c))
                    If IO.File.Exists(file) Then
                        Answer(tls, "200 OK", IO.File.ReadAllBytes(file))
                    Else
                        Answer(tls, "404 Not Found", New Byte() {})
                    End If
                End Using
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    ' The request line and headers, up to the blank line that ends them.
    Function ReadHead(ByVal stream As Stream) As String
        Dim head As New Text.StringBuilder
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim [byte] = stream.ReadByte()
            If [byte] < 0 Then Throw New EndOfStreamException("The request ended before its headers did.")
            head.Append(ChrW([byte]))
        Loop
        Return head.ToString()
    End Function

    Sub Answer(ByVal stream As Stream, ByVal status As String, ByVal body As Byte())
        Dim head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Module
