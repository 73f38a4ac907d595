' Stand-in for the news portal, which can't be reached here. Run it as
'   mono NewsServer.exe HEADLINES_FILE PORT
' and point http_proxy at http://localhost:PORT/: it answers the requests sent to it as a proxy.
' The listing page is built on each request from the headlines file, a line a headline:
' article id, title, summary and an optional "photo", separated by tabs.
Module NewsServer

    Private Const ListingHost As String = "backnumber.dailynews.yahoo.co.jp"

    Sub Main(ByVal args As String())
        Dim listener As New System.Net.HttpListener()
        listener.Prefixes.Add("http://*:" + args(1) + "/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim url = context.Request.Url
            If url.Host = ListingHost AndAlso url.AbsolutePath = "/" Then
                Dim page = System.Text.Encoding.UTF8.GetBytes(ListingPage(System.IO.File.ReadAllLines(args(0))))
                context.Response.ContentType = "text/html; charset=utf-8"
                context.Response.OutputStream.Write(page, 0, page.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub

    ' One outer layout table that holds a table for each headline: the title's link in the first
    ' row, after a photo link for a photo item, and the summary in the second.
    Private Function ListingPage(ByVal headlines As String()) As String
        Dim page As New System.Text.StringBuilder()
        page.Append("<html><head><meta charset=""utf-8""><title>Yahoo! News - backnumber</title></head><body>" + vbLf)
        page.Append("<table><tr><td>" + vbLf)
        For Each line In headlines
            Dim fields = line.Split(ControlChars.Tab)
            If fields.Length < 3 Then Continue For
            Dim link = "http://headlines.yahoo.co.jp/hl?a=" + System.Net.WebUtility.HtmlEncode(fields(0))
            page.Append("<table>" + vbLf + "<tr><td>")
            If fields.Length > 3 AndAlso fields(3) = "photo" Then
                page.Append("<a href=""" + link + ".view-000""><img alt=""""></a> ")
            End If
            page.Append("<a href=""" + link + """>" + System.Net.WebUtility.HtmlEncode(fields(1)) + "</a></td></tr>" + vbLf)
            page.Append("<tr><td>" + System.Net.WebUtility.HtmlEncode(fields(2)) + "</td></tr>" + vbLf + "</table>" + vbLf)
        Next
        page.Append("</td></tr></table>" + vbLf + "</body></html>" + vbLf)
        Return page.ToString()
    End Function
End Module
