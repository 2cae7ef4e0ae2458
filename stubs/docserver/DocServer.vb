' Stand-in for the vendor's documentation web server: serves a content folder over HTTPS on
' this machine under /release/gold/docs/. checksums.txt is made from the folder, a line
' name|md5|size a file; every other file is served as <name>.qzip, compressed with GZip the way
' QZIPandMD5.DeCompressBytes reads it. Anything else answers 404.
' Usage: DocServer.exe <port> [content folder]. Mono's HttpListener finds the port's
' certificate in ~/.config/.mono/httplistener (setup.sh puts it there).

Module DocServer
    Private Const DocsPath As String = "/release/gold/docs/"

    Sub Main(ByVal args() As String)
        Dim port As String = args(0)
        Dim content As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "content"))
        Dim listener As New HttpListener
        listener.Prefixes.Add("https://localhost:" & port & "/")
        listener.Start()
        Console.WriteLine("Serving " & content & " at https://localhost:" & port & DocsPath)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Serve(context, content)
            Catch ex As Exception
                Console.WriteLine(context.Request.Url.ToString & ": " & ex.Message)
                context.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Serve(ByVal context As HttpListenerContext, ByVal content As String)
        Dim requested As String = context.Request.Url.AbsolutePath
        Dim name As String = If(requested.StartsWith(DocsPath), requested.Substring(DocsPath.Length), "")
        Dim body As Byte() = Nothing
        If name = "checksums.txt" Then
            Dim files As String() = Directory.GetFiles(content)
            Array.Sort(files)
            Dim lines As String = ""
            For Each f As String In files
                lines &= Path.GetFileName(f) & "|" & MD5(f) & "|" & New FileInfo(f).Length & vbCrLf
            Next
            body = Text.Encoding.ASCII.GetBytes(lines)
        ElseIf name.EndsWith(".qzip") AndAlso Not name.Contains("/") AndAlso File.Exists(Path.Combine(content, name.Substring(0, name.Length - 5))) Then
            Using packed As New MemoryStream
                Using zip As New GZipStream(packed, CompressionMode.Compress)
                    Dim plain As Byte() = File.ReadAllBytes(Path.Combine(content, name.Substring(0, name.Length - 5)))
                    zip.Write(plain, 0, plain.Length)
                End Using
                body = packed.ToArray
            End Using
        End If
        Console.WriteLine(If(body Is Nothing, "404 ", "200 ") & requested)
        If body Is Nothing Then
            context.Response.StatusCode = 404
            body = Text.Encoding.ASCII.GetBytes("Not found")
        End If
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    Private Function MD5(ByVal fileName As String) As String
        Using hash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create, stream As FileStream = File.OpenRead(fileName)
            Dim hex As String = ""
            For Each b As Byte In hash.ComputeHash(stream)
                hex &= b.ToString("x2")
            Next
            Return hex
        End Using
    End Function
End Module
