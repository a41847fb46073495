''' <summary>
''' Stores a key in the per-user Visual Basic settings store under "ForexAlert"/"Settings". On load
''' the saved key fills the text box. Testing the key downloads a feed built from
''' My.Settings.FeedAddress plus the key and reports whether it holds an item. On success it saves
''' the post number from the item's link and enables OK. Editing the key disables OK again.
''' </summary>
Public Class Configuration

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A key of 1 character or of 100 or more is not saved, yet the dialog still closes with
        ' OK.
        If txtKey.TextLength > 1 And txtKey.TextLength < 100 Then
            SaveSetting("ForexAlert", "Settings", "Key", txtKey.Text)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub Configuration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strKey As String

        strKey = GetSetting("ForexAlert", "Settings", "Key", "")

        If strKey = "" Then
            Exit Sub
        Else
            ' Setting Text raises TextChanged, so OK starts disabled when a key was stored.
            txtKey.Text = strKey
        End If
    End Sub

    Private Sub lblClickHere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClickHere.Click
        Dim strLink As String

        strLink = "http://www.signals-portal.example/"

        System.Diagnostics.Process.Start(strLink)
    End Sub

    Private Sub TestKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestKey.Click
        Dim objRSS As New rss_parser
        Dim strRSS As String
        Dim strItem As String
        Dim strLink As String
        Dim intStart As Integer
        Dim intPostID As Integer

        strRSS = objRSS.download_rss(txtKey.Text, My.Settings.FeedAddress & txtKey.Text)

        ' An empty result is taken as a failed download.
        If strRSS = "" Then
            MsgBox("Couldn't download data. Are you connected to the net?", , "Alert")
            Exit Sub
        End If

        strItem = objRSS.parse_xml_field(strRSS, "item")

        ' No item element means the key is treated as invalid.
        If strItem = vbNullString Then
            MsgBox("The key you have entered does not appear to be valid.", , "Alert")
        Else
            MsgBox("Success! They key you have entered is valid!", , "Alert")
            strLink = objRSS.parse_xml_field(strItem, "link")
            ' The first "p=" anywhere in the link is found, ignoring case.
            intStart = InStr(strLink, "p=", CompareMethod.Text)
            ' Without "p=" the success message still shows, but nothing is saved and OK stays
            ' disabled.
            If intStart > 0 Then
                ' The number right after "p=" is taken, e.g. a link ending "?p=4521#more" saves 4521.
                intPostID = CInt(Val(Mid(strLink, intStart + 2)))
                SaveSetting("ForexAlert", "Settings", "PostID", intPostID.ToString)
                OK_Button.Enabled = True
            End If
        End If

    End Sub

    Private Sub txtKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKey.TextChanged
        OK_Button.Enabled = False
    End Sub
End Class
