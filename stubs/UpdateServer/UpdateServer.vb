' Stands in for the program's update web server: serves the files of the folder it is given (the version XML
' harpcversion.xml with the tags Check for Updates reads, and the table files it lists) over HTTP on 127.0.0.1.
' Usage: UpdateServer.exe <folder> [port]   (port 8765 if not given)
Imports System.Net

Module UpdateServer

    Sub Main(ByVal Args() As String)
        Dim Folder As String = IO.Path.GetFullPath(Args(0))
        Dim Port As String = If(Args.Length > 1, Args(1), "8765")
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Console.WriteLine("Serving " & Folder & " on http://127.0.0.1:" & Port & "/")
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim FilePath As String = IO.Path.Combine(Folder, IO.Path.GetFileName(Uri.UnescapeDataString(Context.Request.Url.AbsolutePath)))
            If IO.File.Exists(FilePath) Then
                Dim Data() As Byte = IO.File.ReadAllBytes(FilePath)
                Context.Response.ContentType = If(FilePath.EndsWith(".xml"), "text/xml", "application/octet-stream")
                Context.Response.ContentLength64 = Data.Length
                Context.Response.OutputStream.Write(Data, 0, Data.Length)
            Else
                Context.Response.StatusCode = 404
            End If
            Context.Response.Close()
        Loop
    End Sub
End Module
