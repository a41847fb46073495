Public Class Form1

    Private Sub Form1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' With no key saved, the Configuration dialog comes first.
        If GetSetting("ForexAlert", "Settings", "Key", "") = "" Then
            ShowConfiguration()
        End If

        check_rss()
    End Sub

    Private Sub btnConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfiguration.Click
        ShowConfiguration()
    End Sub

    Private Sub ShowConfiguration()
        Using dlgConfiguration As New Configuration
            dlgConfiguration.ShowDialog(Me)
        End Using
    End Sub

    Private Sub tmrRSS_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRSS.Tick
        check_rss()
    End Sub

    Private Sub check_rss()
        Dim objRSS As New rss_parser
        Dim strKey As String
        Dim strRSS As String
        Dim arrItem As Array
        Dim intStart As Integer
        Dim intPostID As Integer

        ' The key is read at each poll, so a key saved later in the dialog is used from then on.
        strKey = GetSetting("ForexAlert", "Settings", "Key", "")
        strRSS = objRSS.download_rss(strKey, My.Settings.FeedAddress & strKey)

        If strRSS = "" Then
            Exit Sub
        End If

        arrItem = objRSS.parse_rss(strRSS)

        ' A feed with no item leaves slot 1 empty.
        If arrItem(1) = "" Then
            Exit Sub
        End If

        ' The post number follows "p=" in the link, as Configuration's Test Key takes it.
        intStart = InStr(arrItem(3), "p=", CompareMethod.Text)
        If intStart = 0 Then
            Exit Sub
        End If
        intPostID = CInt(Val(Mid(arrItem(3), intStart + 2)))

        If intPostID > CInt(GetSetting("ForexAlert", "Settings", "PostID", "0")) Then
            txtAlert.Text = arrItem(1) & vbCrLf & arrItem(2) & vbCrLf & vbCrLf & arrItem(4)
            SaveSetting("ForexAlert", "Settings", "PostID", intPostID.ToString)
            Me.Activate()
        End If
    End Sub
End Class
