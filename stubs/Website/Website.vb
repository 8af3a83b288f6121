' Stand-in for the maker's download website (not the real site): "Website.exe <folder>" listens on
' port 80 and answers GET /download/file?name=<file> with that file from the folder, or 404.
Module Website
    Sub Main(ByVal args() As String)
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://*:80/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim filePath = IO.Path.Combine(args(0), IO.Path.GetFileName("" & context.Request.QueryString("name")))
            If context.Request.Url.AbsolutePath = "/download/file" AndAlso IO.File.Exists(filePath) Then
                Dim data = IO.File.ReadAllBytes(filePath)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
