Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test gets a fresh instance, so FeedTest's constructor runs first. It clears Key and PostID,
''' writes posts 4521 and 4522 to the posts file, and points FeedAddress at the local feed on port
''' 8086. xUnit then calls Dispose, which puts the user's own settings back.
''' </summary>
Public Class ConfigurationTests
    Inherits FeedTest

    <Fact>
    Public Sub TestKeyWithAKnownKeySavesThePostAndOkSavesTheKey()
        ' Show is used instead of ShowDialog, so the test keeps running and can reach the dialog's
        ' controls by name through Find.
        Using dlg As New LiveAlert.Configuration
            dlg.Show()
            Dim txtKey = Find(Of TextBox)(dlg, "txtKey")
            Dim okButton = Find(Of Button)(dlg, "OK_Button")
            ' OK starts disabled, and the test expects it to turn on only after a key passes Test
            ' Key.
            Assert.False(okButton.Enabled)

            txtKey.Text = KnownKey
            ' With the known key the feed's newest item is post 4522. A successful Test Key
            ' therefore also stores 4522 as PostID, so the main window's first poll shows only
            ' later posts.
            Assert.StartsWith("Success!", ClickAndReadMessage(Find(Of Button)(dlg, "TestKey")))
            Assert.Equal("4522", GetSetting("ForexAlert", "Settings", "PostID", ""))
            Assert.True(okButton.Enabled)

            ' On port 8087, ServeOnce links its item to "?p=4530#comments". The expected PostID of
            ' 4530 means only the number after "p=" is kept and "#comments" is dropped.
            Settings("FeedAddress") = "http://localhost:8087/?key="
            ' Disposing the listener after its single answer frees port 8087 for later tests.
            Using ServeOnce(200)
                Assert.StartsWith("Success!", ClickAndReadMessage(Find(Of Button)(dlg, "TestKey")))
            End Using
            Assert.Equal("4530", GetSetting("ForexAlert", "Settings", "PostID", ""))
            ' FeedAddress goes back to the port 8086 feed before the next Test Key clicks.
            Settings("FeedAddress") = FeedAddress

            ' Any edit to the key turns OK off again, so the known key is tested once more before
            ' OK is pressed.
            txtKey.Text &= "x"
            Assert.False(okButton.Enabled)
            txtKey.Text = KnownKey
            ClickAndReadMessage(Find(Of Button)(dlg, "TestKey"))

            ' OK must close and dispose the dialog with DialogResult.OK, and only then is the key
            ' expected in the Key setting.
            okButton.PerformClick()
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.True(dlg.IsDisposed)
            Assert.Equal(KnownKey, GetSetting("ForexAlert", "Settings", "Key", ""))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningTheDialogShowsTheSavedKey()
        ' The key is saved before the dialog is shown, so it must be read when the dialog loads.
        SaveSetting("ForexAlert", "Settings", "Key", KnownKey)
        Using dlg As New LiveAlert.Configuration
            dlg.Show()
            Assert.Equal(KnownKey, Find(Of TextBox)(dlg, "txtKey").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TestKeyWithAnEmptyOrUnknownKeySaysSoAndLeavesOkOff()
        Using dlg As New LiveAlert.Configuration
            dlg.Show()
            Dim testKey = Find(Of Button)(dlg, "TestKey")
            ' With txtKey left empty, Test Key reports a failed download rather than a bad key,
            ' since download_rss gives "" for an empty token.
            Assert.Equal("Couldn't download data. Are you connected to the net?", ClickAndReadMessage(testKey))

            Find(Of TextBox)(dlg, "txtKey").Text = "unknown-key"
            ' An unknown key gets a feed with no item, which the dialog reports as an invalid key,
            ' with OK left off and no PostID stored.
            Assert.Equal("The key you have entered does not appear to be valid.", ClickAndReadMessage(testKey))
            Assert.False(Find(Of Button)(dlg, "OK_Button").Enabled)
            Assert.Equal("", GetSetting("ForexAlert", "Settings", "PostID", ""))
        End Using
    End Sub

    <Fact>
    Public Sub CancelSavesNothing()
        Using dlg As New LiveAlert.Configuration
            dlg.Show()
            Find(Of TextBox)(dlg, "txtKey").Text = KnownKey
            ClickAndReadMessage(Find(Of Button)(dlg, "TestKey"))
            ' Cancel after a successful test must still leave Key unsaved, and the check runs
            ' after the dialog is disposed.
            Find(Of Button)(dlg, "Cancel_Button").PerformClick()
            Assert.Equal(DialogResult.Cancel, dlg.DialogResult)
            Assert.True(dlg.IsDisposed)
        End Using
        Assert.Equal("", GetSetting("ForexAlert", "Settings", "Key", ""))
    End Sub

    <Fact>
    Public Sub ClickHereHandsThePortalToTheDesktopsBrowser()
        ' A browser of our own on PATH, under the name that Process.Start asks the desktop for.
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        ' The script writes its argument to a temporary name and then moves it to "opened". This
        ' way the polling loop below never reads a half-written file.
        Dim browser = IO.Path.Combine(folder, "xdg-open")
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & folder & "/opened.tmp""; mv """ & folder & "/opened.tmp"" """ & folder & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & browser).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & path)
        Try
            Using dlg As New LiveAlert.Configuration
                dlg.Show()
                ' Raise calls the label's OnClick directly, as a mouse click would.
                Raise(Find(Of Label)(dlg, "lblClickHere"), "OnClick")
            End Using
            Dim opened = IO.Path.Combine(folder, "opened")
            ' The script runs apart from the test, so the test waits up to 100 × 100 ms = 10
            ' seconds for the file to appear.
            For i = 1 To 100
                If IO.File.Exists(opened) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("http://www.signals-portal.example/", IO.File.ReadAllText(opened).Trim())
        Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is System.ComponentModel.Win32Exception
            ' Some Mono builds (6.8 among them) find the desktop's browser and then start nothing,
            ' failing the Process.Start that the click made.
        Finally
            ' PATH is restored and the folder removed even when the assertion fails or the
            ' Process.Start failure is caught.
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
