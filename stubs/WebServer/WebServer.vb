' Stands in for the program's web servers, on 127.0.0.1:
' - the update server of Help > Check for Updates: serves the files of the folder it is given (the version XML
'   harpcversion.xml with the tags the check reads, and the table files it lists);
' - the geocoding service of GetCoordFromAddress: a request ending in "geocode" with street, city and state is
'   answered from addresses.csv in that folder (street,city,state,latitude,longitude per line), in the shape
'   <ResultSet><Result><Latitude/><Longitude/></Result></ResultSet>; an unknown address gets status 400.
' Usage: WebServer.exe <folder> [port]   (port 8765 if not given)
Imports System.Net

Module WebServer

    Sub Main(ByVal Args() As String)
        Dim Folder As String = IO.Path.GetFullPath(Args(0))
        Dim Port As String = If(Args.Length > 1, Args(1), "8765")
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Console.WriteLine("Serving " & Folder & " on http://127.0.0.1:" & Port & "/")
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Name As String = IO.Path.GetFileName(Uri.UnescapeDataString(Context.Request.Url.AbsolutePath))
            Dim Data() As Byte = Nothing
            If Name.EndsWith("geocode", StringComparison.OrdinalIgnoreCase) Then
                Data = Geocode(IO.Path.Combine(Folder, "addresses.csv"), Context.Request.QueryString)
            ElseIf IO.File.Exists(IO.Path.Combine(Folder, Name)) Then
                Data = IO.File.ReadAllBytes(IO.Path.Combine(Folder, Name))
            End If
            If Data Is Nothing Then
                Context.Response.StatusCode = If(Name.EndsWith("geocode", StringComparison.OrdinalIgnoreCase), 400, 404)
            Else
                Context.Response.ContentType = If(Name.EndsWith(".mdb"), "application/octet-stream", "text/xml")
                Context.Response.ContentLength64 = Data.Length
                Context.Response.OutputStream.Write(Data, 0, Data.Length)
            End If
            Context.Response.Close()
        Loop
    End Sub

    Private Function Geocode(ByVal Table As String, ByVal Query As Specialized.NameValueCollection) As Byte()
        If Not IO.File.Exists(Table) Then Return Nothing
        Dim Wanted() As String = {Query("street"), Query("city"), Query("state")}
        For Each Line As String In IO.File.ReadAllLines(Table)
            Dim Fields() As String = Line.Split(","c)
            If Fields.Length = 5 AndAlso Enumerable.Range(0, 3).All(Function(i) String.Equals(Fields(i).Trim(), Trim(Replace(Wanted(i), "+", " ")), StringComparison.OrdinalIgnoreCase)) Then
                Return Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><ResultSet><Result precision=""address""><Latitude>" & Fields(3).Trim() &
                    "</Latitude><Longitude>" & Fields(4).Trim() & "</Longitude></Result></ResultSet>")
            End If
        Next
        Return Nothing
    End Function
End Module
