' Stand-in for the signals portal's feed server, which can't be had here: a small server on this
' machine that LiveAlert reads in its place. It is not the portal.
'
' Start: mono FeedServer.exe <port> <posts file> <key> [<key> ...]
' The posts file is plain text that a person writes, one post a line: number|date|title|text.
' The text may hold <br>, <p> and entities such as &#8217;. The file is read again at each
' request, so posts may be added while the server runs.
' For a known key (?key=...) the answer is an RSS 2.0 feed of the posts, newest first; for any
' other key, a feed with no item.
Public Class FeedServer

    Private ReadOnly listener As New System.Net.HttpListener
    Private ReadOnly strPostsFile As String
    Private ReadOnly arrKeys As String()
    Private ReadOnly strSite As String

    Public Sub New(ByVal port As Integer, ByVal postsFile As String, ByVal keys As String())
        strPostsFile = postsFile
        arrKeys = keys
        strSite = "http://localhost:" & port & "/"
        listener.Prefixes.Add(strSite)
    End Sub

    Public Shared Sub Main(ByVal args As String())
        Dim server As New FeedServer(CInt(args(0)), args(1), args.Skip(2).ToArray())
        server.Start()
        Console.WriteLine("Serving " & args(1) & " at " & server.strSite & "?key=<key>")
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub

    ' Starts listening and answers requests on a background thread while the program runs.
    Public Sub Start()
        listener.Start()
        Dim thread As New System.Threading.Thread(AddressOf serve)
        thread.IsBackground = True
        thread.Start()
    End Sub

    Private Sub serve()
        Do While listener.IsListening
            Dim context As System.Net.HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(build_feed(context.Request.QueryString("key")))
            context.Response.ContentType = "application/rss+xml; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function build_feed(ByVal key As String) As String
        Dim feed As New System.Text.StringBuilder
        feed.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        feed.AppendLine("<rss version=""2.0"" xmlns:content=""http://purl.org/rss/1.0/modules/content/"">")
        feed.AppendLine("<channel>")
        feed.AppendLine(vbTab & "<title>Signals</title>")
        feed.AppendLine(vbTab & "<link>" & strSite & "</link>")
        feed.AppendLine(vbTab & "<description>Trading signals</description>")

        If arrKeys.Contains(key) Then
            Dim posts = From line In System.IO.File.ReadAllLines(strPostsFile)
                        Let fields = line.Split({"|"c}, 4)
                        Where fields.Length = 4
                        Order By CInt(fields(0)) Descending
                        Select fields
            For Each fields In posts
                Dim strLink As String = strSite & "?p=" & CInt(fields(0))
                feed.AppendLine(vbTab & "<item>")
                feed.AppendLine(vbTab & vbTab & "<title>" & fields(2) & "</title>")
                feed.AppendLine(vbTab & vbTab & "<link>" & strLink & "</link>")
                feed.AppendLine(vbTab & vbTab & "<pubDate>" & fields(1) & "</pubDate>")
                feed.AppendLine(vbTab & vbTab & "<guid isPermaLink=""false"">" & strLink & "</guid>")
                feed.AppendLine(vbTab & vbTab & "<content:encoded><![CDATA[" & fields(3) & "]]></content:encoded>")
                feed.AppendLine(vbTab & "</item>")
            Next
        End If

        feed.AppendLine("</channel>")
        feed.AppendLine("</rss>")
        Return feed.ToString()
    End Function
End Class
