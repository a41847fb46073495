Imports System.Windows.Forms
Imports Xunit

Public Class Form1Tests
    Inherits FeedTest

    <Fact>
    Public Sub StartWithNoKeyOpensConfigurationOverTheMainWindow()
        ' owner stays Nothing until the Configuration dialog is seen. Only after that are other
        ' forms closed, which ends the main window and lets the entry point return.
        Dim owner As Form = Nothing
        ' The program's own entry point, as a start runs it; it returns when the main window closes.
        WhileModal(Sub() GetType(LiveAlert.Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
                   Sub(form)
                       If TypeOf form Is LiveAlert.Configuration Then
                           owner = form.Owner
                           Find(Of Button)(form, "Cancel_Button").PerformClick()
                       ElseIf owner IsNot Nothing Then
                           form.Close()
                       End If
                   End Sub)
        ' A Form1 owner shows that ShowConfiguration ran over the main window, reached because no
        ' Key was saved.
        Assert.IsType(Of LiveAlert.Form1)(owner)
    End Sub

    <Fact>
    Public Sub ANewPostIsShownOnceAndTheNextOnTheNextPoll()
        ' With PostID 4521 saved, the check_rss run from Form1_Shown finds 4522 newer, so the
        ' alert appears without any timer tick.
        SaveSetting("ForexAlert", "Settings", "Key", KnownKey)
        SaveSetting("ForexAlert", "Settings", "PostID", "4521")
        Using form As New LiveAlert.Form1
            form.Show()
            Dim txtAlert = Find(Of TextBox)(form, "txtAlert")
            ' The expected text is the title, the pubDate, a blank line, and then the content with
            ' <p> turned into line breaks and &#8217; into an apostrophe.
            Assert.Equal("GBP/USD sell" & vbCrLf & "Tue, 15 Dec 2026 09:00:00 +0000" & vbCrLf & vbCrLf &
                         "Sell at 1.2650" & vbCrLf & "It's short" & vbCrLf, txtAlert.Text)
            Assert.Equal("4522", GetSetting("ForexAlert", "Settings", "PostID", ""))

            ' Clearing the box lets the next poll show that nothing is written when the newest
            ' post equals the saved PostID.
            txtAlert.Text = ""
            Poll(form)
            Assert.Equal("", txtAlert.Text)

            ' The server rereads the posts file at each request, so 4523 becomes the newest item
            ' on the next poll.
            IO.File.AppendAllText(PostsFile, "4523|Wed, 16 Dec 2026 09:00:00 +0000|USD/JPY buy|Buy at 151.20" & vbLf)
            Poll(form)
            Assert.StartsWith("USD/JPY buy" & vbCrLf, txtAlert.Text)
            Assert.Equal("4523", GetSetting("ForexAlert", "Settings", "PostID", ""))

            Settings("FeedAddress") = "http://localhost:8087/?key="
            Using ServeOnce(200)
                Poll(form)
            End Using
            Assert.StartsWith("EUR/JPY sell" & vbCrLf, txtAlert.Text)
            Assert.Equal("4530", GetSetting("ForexAlert", "Settings", "PostID", ""))
        End Using
    End Sub

    <Fact>
    Public Sub AnUnknownKeyOrAnUnreadableFeedShowsNothing()
        ' The unknown key brings an item-less feed at Shown, so check_rss stops at the empty
        ' title.
        SaveSetting("ForexAlert", "Settings", "Key", "unknown-key")
        Using form As New LiveAlert.Form1
            form.Show()
            ' The key is reread at each poll, but the refused address makes download_rss return
            ' "". check_rss then exits before parsing, and PostID stays unsaved.
            SaveSetting("ForexAlert", "Settings", "Key", KnownKey)
            Settings("FeedAddress") = "http://localhost:1/?key="
            Poll(form)
            Assert.Equal("", Find(Of TextBox)(form, "txtAlert").Text)
            Assert.Equal("", GetSetting("ForexAlert", "Settings", "PostID", ""))
        End Using
    End Sub

    ''' <summary>
    ''' Raising the timer's OnTick runs tmrRSS_Tick at once. tmrRSS is reached as a non-public
    ''' instance property.
    ''' </summary>
    Private Shared Sub Poll(ByVal form As LiveAlert.Form1)
        Raise(form.GetType().GetProperty("tmrRSS", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), "OnTick")
    End Sub
End Class
