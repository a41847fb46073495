''' <summary>
''' Fetches an RSS feed as text and reads its first item using plain string searches instead of an
''' XML parser. download_rss returns the response body, or an empty string on failure. parse_rss
''' takes that text and uses parse_xml_field to cut out the first item element, then pulls each
''' field from that item the same way. The item body is reduced from a few HTML tags to line breaks
''' and passed through parse_html_entities.
''' </summary>
Public Class rss_parser


    Public Function parse_xml_field(ByVal xml As String, ByVal fieldname As String) As String

        Dim tag_start_index As Integer

        Dim tag_content_start_index As Integer
        Dim tag_content_end_start_index As Integer


        ' Line breaks and tabs are removed before searching, so any value returned also has none.
        xml = xml.Replace(vbCr, "")
        xml = xml.Replace(vbLf, "")
        xml = xml.Replace(vbTab, "")

        ' InStr is 1-based and case-insensitive here, so "pubdate" also finds <pubDate; any tag
        ' that merely starts with the field name matches too.
        tag_start_index = InStr(xml, "<" & fieldname, CompareMethod.Text)

        If tag_start_index > 0 Then

            tag_content_start_index = InStr(tag_start_index, xml, ">", CompareMethod.Text)
            tag_content_end_start_index = InStr(xml, "</" & fieldname & ">", CompareMethod.Text)

            ' For "<a>hi</a>" the tag is at 1, ">" at 3 and "</a>" at 6, so the 0-based
            ' Substring(3, 6-3-1) gives "hi". The closing tag is searched from the start of the
            ' string, so only the first pair is read.
            Return xml.Substring(tag_content_start_index, tag_content_end_start_index - tag_content_start_index - 1)

        Else

            Return ""

        End If


    End Function

    Public Function parse_rss(ByVal xmldata As String) As Array
        ' Slots 1 to 5 hold title, date, link, content and guid; slot 0 stays Nothing.
        Dim new_item(5) As String

        Dim item_title As String
        Dim item_link As String

        Dim item_pubdate As String
        Dim item_content As String
        Dim guid As String

        Dim item As String = parse_xml_field(xmldata, "item")

        If item = "" Then
            ' With no item, the result is a two-slot array whose slot 1 is empty.
            Dim emptyArray(1) As String
            emptyArray(1) = ""
            Return emptyArray
        End If

        item_title = parse_xml_field(item, "title")
        item_pubdate = parse_xml_field(item, "pubdate")
        item_link = parse_xml_field(item, "link")
        item_content = parse_xml_field(item, "content:encoded")
        guid = parse_xml_field(item, "guid")

        ' Break tags become CRLF and paragraph tags are dropped or become CRLF; CDATA markers are
        ' stripped only from the content.
        item_content = item_content.Replace("<br>", vbCrLf)
        item_content = item_content.Replace("<br/>", vbCrLf)
        item_content = item_content.Replace("<br />", vbCrLf)
        item_content = item_content.Replace("<p>", "")
        item_content = item_content.Replace("</p>", vbCrLf)
        item_content = item_content.Replace("<![CDATA[", "")
        item_content = item_content.Replace("]]>", "")

        new_item(1) = item_title
        new_item(2) = item_pubdate
        new_item(3) = item_link
        new_item(4) = parse_html_entities(item_content)
        new_item(5) = guid

        Return new_item

    End Function


    Public Function download_rss(ByVal token As String, ByVal FeedAddress As String) As String

        ' An empty token returns an empty string before any request is made.
        If token = "" Then
            Return ""
        End If

        Dim myUri As Uri
        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.HttpWebResponse
        Dim myStreamReader As System.IO.StreamReader

        Dim myResponseString As String = ""

        myUri = New Uri(FeedAddress)

        ' set up web request
        myWebRequest = System.Net.WebRequest.Create(myUri)

        Try
            myWebResponse = myWebRequest.GetResponse()
            ' A status other than 200 OK returns an empty string, and any exception below does the
            ' same.
            If myWebResponse.StatusCode <> System.Net.HttpStatusCode.OK Then
                myWebResponse.Close()
                Return ""
            End If

            myStreamReader = New System.IO.StreamReader(myWebResponse.GetResponseStream())
            myResponseString = myStreamReader.ReadToEnd()
            ' Closing frees the connection for the next poll.
            myWebResponse.Close()
        Catch ex As Exception
            myResponseString = ""
        End Try

        Return myResponseString

    End Function

    ''' <summary>
    ''' Only these seven numeric entities are mapped, to an ASCII apostrophe, hyphen or double
    ''' quote; all others stay as written.
    ''' </summary>
    Public Function parse_html_entities(ByVal str As String)

        ' parse html entities
        str = str.Replace("&#8216;", Chr(39))
        str = str.Replace("&#8217;", Chr(39))
        str = str.Replace("&#8211;", "-")
        str = str.Replace("&#8212;", "-")
        str = str.Replace("&#8220;", """")
        str = str.Replace("&#8221;", """")
        str = str.Replace("&#8222;", """")

        Return str

    End Function


End Class
