Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: the stand-in feed server on localhost with LiveAlert's FeedAddress pointed
' at it, and the user's own Key and PostID set aside while a test runs and put back after it.
Public MustInherit Class FeedTest
    Implements IDisposable

    Protected Const KnownKey As String = "test-key"
    Protected Const FeedAddress As String = "http://localhost:8086/?key="
    Protected Const Posts As String =
        "4521|Mon, 14 Dec 2026 09:00:00 +0000|EUR/USD buy|Buy at 1.0520<br>Stop at 1.0480" & vbLf &
        "4522|Tue, 15 Dec 2026 09:00:00 +0000|GBP/USD sell|<p>Sell at 1.2650</p><p>It&#8217;s short</p>" & vbLf
    Protected Shared ReadOnly PostsFile As String = IO.Path.GetTempFileName()
    Protected Shared ReadOnly Settings As System.Configuration.ApplicationSettingsBase = StartFeed()

    Private ReadOnly savedKey As String = GetSetting("ForexAlert", "Settings", "Key", "")
    Private ReadOnly savedPostID As String = GetSetting("ForexAlert", "Settings", "PostID", "")

    Protected Sub New()
        IO.File.WriteAllText(PostsFile, Posts)
        Settings("FeedAddress") = FeedAddress
        PutBack("", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PutBack(savedKey, savedPostID)
    End Sub

    Private Shared Function StartFeed() As System.Configuration.ApplicationSettingsBase
        Dim server As New FeedServer.FeedServer(8086, PostsFile, {KnownKey})
        server.Start()
        Dim mySettings = GetType(LiveAlert.Form1).Assembly.GetType("LiveAlert.My.MySettings")
        Return CType(mySettings.GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    Private Shared Sub PutBack(ByVal key As String, ByVal postID As String)
        Try
            DeleteSetting("ForexAlert")
        Catch ex As ArgumentException
            ' Nothing was saved.
        End Try
        If key <> "" Then SaveSetting("ForexAlert", "Settings", "Key", key)
        If postID <> "" Then SaveSetting("ForexAlert", "Settings", "PostID", postID)
    End Sub

    ' Answers one request on localhost:8087 with the status given and a feed whose item links to
    ' post 4530 with more after its number.
    Friend Shared Function ServeOnce(ByVal status As Integer) As System.Net.HttpListener
        Dim listener As New System.Net.HttpListener
        listener.Prefixes.Add("http://localhost:8087/")
        listener.Start()
        listener.BeginGetContext(Sub(result)
                                     Dim response = listener.EndGetContext(result).Response
                                     Dim body = Text.Encoding.UTF8.GetBytes("<rss><item><title>EUR/JPY sell</title><link>http://site/?p=4530#comments</link></item></rss>")
                                     response.StatusCode = status
                                     response.OutputStream.Write(body, 0, body.Length)
                                     response.Close()
                                 End Sub, Nothing)
        Return listener
    End Function

    Protected Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ' Calls a protected On... method, as the control does when its event comes.
    Protected Shared Sub Raise(ByVal target As Object, ByVal method As String)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ' Runs start, which opens modal forms, and hands each open form to answer until it closes them.
    ' After ten seconds every open form is closed, so that a broken job fails its test, not hangs it.
    Protected Shared Sub WhileModal(ByVal start As Action, ByVal answer As Action(Of Form))
        Dim deadline = Date.Now.AddSeconds(10)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Date.Now > deadline Then form.Close() Else answer(form)
                                   Next
                               End Sub
        timer.Start()
        Try
            start()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ' Clicks the button and closes the message box that it opens; returns the box's text.
    Protected Shared Function ClickAndReadMessage(ByVal button As Button) As String
        Dim text As String = ""
        WhileModal(AddressOf button.PerformClick,
                   Sub(form)
                       If form.GetType().Name = "MessageBoxForm" Then
                           text = CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
                           form.Close()
                       End If
                   End Sub)
        Return text
    End Function
End Class
