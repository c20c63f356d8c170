' Stand-in for the vendor's download site (www.software-vendor.example), which can't be reached here:
' serves the files of a folder by the request's path, 404 for a missing one. Usage: mono Server.exe FOLDER PORT
' The downloader reaches it through http_proxy=http://127.0.0.1:PORT, so requests carry the vendor's Host.
Imports System.IO
Imports System.Net

Module Server
    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & args(1) & "/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim file = Path.Combine(args(0), Uri.UnescapeDataString(context.Request.Url.AbsolutePath).TrimStart("/"c))
            If IO.File.Exists(file) Then
                Dim data = IO.File.ReadAllBytes(file)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
