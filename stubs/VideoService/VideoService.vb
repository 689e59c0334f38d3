' Stand-in for the online video search service and the add-in's web site, which can't be had
' here: an HTTP server on this machine. The add-in's fixed addresses reach it through the proxy
' setting http_proxy=http://localhost:PORT. It answers the search from catalogue.xml beside it,
' serves a blank placeholder image for each thumbnail it holds and for the add-in's fallback
' image, and "not found" for anything else.
Module VideoService

    Const SearchUrl As String = "http://xml.truveo.com/apiv3"
    Const FallbackUrl As String = "http://www.videoaddin.example/NI0004_4.GIF"
    Const ThumbnailUrl As String = "http://thumbs.videoservice.example/{0}.png"

    Dim videos As DataTable

    ' The only argument is the port to listen on (8642 when none is given).
    Sub Main(ByVal args() As String)
        Dim catalogue As New DataSet
        catalogue.ReadXml(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "catalogue.xml"))
        videos = catalogue.Tables("Video")

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & If(args.Length > 0, args(0), "8642") & "/")
        listener.Start()
        Console.WriteLine("Video service stand-in listening on " & listener.Prefixes(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context.Request.Url, context.Request.QueryString, context.Response)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Sub Answer(ByVal url As Uri, ByVal query As Specialized.NameValueCollection, ByVal response As HttpListenerResponse)
        Dim body As New MemoryStream
        ' The request names the address that the add-in asked for; Url gives it this server's port.
        Dim address As String = "http://" & url.Host & url.AbsolutePath
        If address = SearchUrl Then
            response.ContentType = "text/xml"
            Search(query("query"), CInt(query("results"))).WriteXml(body, XmlWriteMode.WriteSchema)
        ElseIf address = FallbackUrl Then
            response.ContentType = "image/gif"
            Placeholder(Color.DarkGray).Save(body, Imaging.ImageFormat.Gif)
        ElseIf videos.Rows.Cast(Of DataRow).Any(Function(v) address = String.Format(ThumbnailUrl, v("id"))) Then
            response.ContentType = "image/png"
            Placeholder(Color.LightSteelBlue).Save(body, Imaging.ImageFormat.Png)
        Else
            response.StatusCode = 404
        End If
        response.OutputStream.Write(body.ToArray(), 0, CInt(body.Length))
    End Sub

    Function Placeholder(ByVal colour As Color) As Bitmap
        Dim img As New Bitmap(75, 56)
        Graphics.FromImage(img).Clear(colour)
        Return img
    End Function

    ' Each term of the query narrows the catalogue: runtime:<N and runtime:>N (minutes, joined by
    ' AND), format:, quality: and type: pick by those fields, and any other word must stand in the
    ' title or description, in any case.
    Function Search(ByVal query As String, ByVal results As Integer) As DataSet
        Dim found As IEnumerable(Of DataRow) = videos.Rows.Cast(Of DataRow)()
        For Each term As String In query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If term = "AND" Then Continue For
            Dim parts() As String = (term & ":").Split(":"c)
            Select Case If(parts(1) = "", "", parts(0))
                Case "runtime"
                    Dim seconds As Integer = CInt(parts(1).Substring(1)) * 60
                    Dim shorter As Boolean = parts(1).StartsWith("<")
                    found = found.Where(Function(v) Not IsDBNull(v("runtime")) AndAlso If(shorter, CInt(v("runtime")) < seconds, CInt(v("runtime")) > seconds)).ToList()
                Case "format", "quality", "type"
                    found = found.Where(Function(v) String.Equals(v(parts(0)).ToString(), parts(1), StringComparison.OrdinalIgnoreCase)).ToList()
                Case Else
                    found = found.Where(Function(v) (v("title") & " " & v("description")).IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0).ToList()
            End Select
        Next

        Dim answer As New DataSet("Response")
        answer.Tables.Add(videos.Clone())
        For Each v As DataRow In found.Take(results)
            answer.Tables(0).ImportRow(v)
        Next
        Return answer
    End Function

End Module
