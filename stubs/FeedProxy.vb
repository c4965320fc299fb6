' Stand-in for the two quotation feed sites, www.quotationspage.com and feeds.feedburner.com.
' It answers as an HTTP proxy on 127.0.0.1 (run with http_proxy=http://127.0.0.1:PORT):
'   mono feeds.exe PORT QOTD_FILE ALLGREATQUOTES_FILE
' Each file has one quote a line, quote and author split by a tab. Each feed is built from its
' file at request time, in the layout that Quotations reads; any other address gets 404.
'   Qotd: the channel's description "This is an XML content feed." comes before the items;
'   each item is title (the author), description ("quote" <p><a href="...">...</a></p>), link,
'   guid and pubDate, so that skipping 12 nodes after the description ends before the next title.
'   All great quotes: each item is category ("Funny Quotes"), title ("quote" -- author), link
'   and guid, so that the first "Funny Quotes" is 3 nodes before the first quote and each
'   quote's text is 14 nodes after the one before it.
Public Module FeedProxy
    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream)
                Dim address As String = reader.ReadLine().Split(" "c)(1)
                Do While reader.ReadLine() <> ""
                Loop
                Dim body As Byte() = New Byte() {}
                Dim status As String = "404 Not Found"
                If address = "http://www.quotationspage.com/data/qotd.rss" Then
                    body = Feed(args(1), True)
                    status = "200 OK"
                ElseIf address = "http://feeds.feedburner.com/AllGreatQuotes" Then
                    body = Feed(args(2), False)
                    status = "200 OK"
                End If
                Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: text/xml" & vbCrLf &
                    "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub

    Function Feed(ByVal file As String, ByVal qotd As Boolean) As Byte()
        Dim output As New MemoryStream
        Using writer As XmlWriter = XmlWriter.Create(output)
            writer.WriteStartElement("rss")
            writer.WriteAttributeString("version", "2.0")
            writer.WriteStartElement("channel")
            writer.WriteElementString("title", If(qotd, "Quotes of the Day", "All Great Quotes"))
            If qotd Then writer.WriteElementString("description", "This is an XML content feed.")
            Dim number As Integer = 0
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim = "" Then Continue For
                Dim parts As String() = line.Split(vbTab(0))
                Dim link As String = "http://localhost/quote/" & number & ".html"
                number += 1
                writer.WriteStartElement("item")
                If qotd Then
                    writer.WriteElementString("title", parts(1))
                    writer.WriteElementString("description", """" & parts(0) & """ <p><a href=""" & link & """>More</a></p>")
                Else
                    writer.WriteElementString("category", "Funny Quotes")
                    writer.WriteElementString("title", """" & parts(0) & """ -- " & parts(1))
                End If
                writer.WriteElementString("link", link)
                writer.WriteElementString("guid", link)
                If qotd Then writer.WriteElementString("pubDate", Date.UtcNow.ToString("r"))
                writer.WriteEndElement()
            Next
        End Using
        Return output.ToArray()
    End Function
End Module
