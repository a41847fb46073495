Imports Xunit

Public Class RssParserTests

    Private ReadOnly rss As New LiveAlert.rss_parser

    <Fact>
    Public Sub ParseXmlFieldFindsTheFirstTagWhateverItsCaseAndAttributes()
        Dim xml = "<item>" & vbCrLf & vbTab & "<pubDate>Tue</pubDate><guid isPermaLink=""false"">a</guid><guid>b</guid></item>"
        ' Tag names match regardless of case, and a tag with attributes still matches. Of the two
        ' guid tags, the first wins.
        Assert.Equal("Tue", rss.parse_xml_field(xml, "pubdate"))
        Assert.Equal("a", rss.parse_xml_field(xml, "guid"))
        ' The text between the tags is returned without the line break and tab that follow the
        ' opening tag.
        Assert.Equal("<pubDate>Tue</pubDate><guid isPermaLink=""false"">a</guid><guid>b</guid>", rss.parse_xml_field(xml, "item"))
        ' A missing tag gives "" rather than Nothing.
        Assert.Equal("", rss.parse_xml_field(xml, "link"))
    End Sub

    <Fact>
    Public Sub ParseRssReadsTheFirstItemWithLineBreaksAndEntities()
        Dim feed = "<rss><channel><title>Signals</title><link>http://site/</link><item>" &
                   "<title>EUR/USD</title><link>http://site/?p=7</link><pubDate>Mon</pubDate><guid>g7</guid>" &
                   "<content:encoded><![CDATA[<p>Buy&#8217;s</p>1<br>2<br/>3<br />&#8220;4&#8221; &#8211; 5]]></content:encoded>" &
                   "</item><item><title>Older</title></item></channel></rss>"
        Dim item = rss.parse_rss(feed)
        ' Slot 0 is unused, then come title, pubDate, link, content and guid, taken from the first
        ' item only. Each <p>, <br>, <br/> and <br /> becomes CRLF, and the quote and dash
        ' entities become plain ASCII.
        Assert.Equal({Nothing, "EUR/USD", "Mon", "http://site/?p=7",
                      "Buy's" & vbCrLf & "1" & vbCrLf & "2" & vbCrLf & "3" & vbCrLf & """4"" - 5", "g7"}, item)

        ' A feed with no item leaves "" in slot 1, which is the value check_rss tests.
        Assert.Equal("", rss.parse_rss("<rss><channel><title>Signals</title></channel></rss>")(1))
    End Sub

    <Fact>
    Public Sub DownloadRssGivesNothingForAnEmptyTokenARefusedAddressOrAStatusOtherThanOk()
        Assert.Equal("", rss.download_rss("", "http://"))
        Assert.Equal("", rss.download_rss("key", "http://localhost:1/?key=key"))

        ' A 202 answer still counts as failure, so a status other than 200 gives "".
        Using FeedTest.ServeOnce(202)
            Assert.Equal("", rss.download_rss("key", "http://localhost:8087/?key=key"))
        End Using
    End Sub
End Class
