' Prepares the about dialog on load by scaling and centring it, painting its background and
' close-button images, and filling in the version text and link colours. A mouse click on the
' form, the info label or the close button closes the dialog, and so does the Escape key through
' the command-key override. Clicking the link opens its target through the shell, and any failure
' is logged instead of being raised.
Partial Class AboutForm
    Private Sub AboutForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Scaling runs first so that the centring and the background image sized from Me.Size both
        ' use the final form size.
        AppUtilities.ScaleForm(Me, 96.0F)
        CenterToParent()

        Me.BackgroundImage = AppUtilities.LoadImage(My.Resources.BinaryResource37, RotateFlipType.RotateNoneFlipNone, Me.Size, Color.Empty, True, 0)
        CloseButton.Image = AppUtilities.LoadImage(My.Resources.BinaryResource01, RotateFlipType.RotateNoneFlipNone, CloseButton.ClientSize, RecordHelpers.BrushPalette.Slate.Color, True, 0)
        InfoLabel.ForeColor = Color.White
        InfoLabel.Text = StringCodec.Format("当前版本号：", New String() {AppUtilities.GetAppVersion()}) & ""
        If Now.Year > 2021 Then
            InfoLabel.Text &= "" & My.Application.Info.CompanyName & ""
        Else
            InfoLabel.Text &= "" & CStr(Now.Year) & "" & My.Application.Info.CompanyName & ""
        End If
        InfoLabel.Text &= ""

        WebsiteLink.ForeColor = Color.White
        WebsiteLink.LinkColor = Color.White
        WebsiteLink.ActiveLinkColor = RecordHelpers.BrushPalette.Mist.Color
        WebsiteLink.Text = "官方网站"
    End Sub

    Private Sub CloseOnClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick, InfoLabel.MouseClick, CloseButton.MouseClick
        Me.Close()
    End Sub

    Private Sub WebsiteLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles WebsiteLink.LinkClicked
        Try
            '指定链接打开时的目标地址
            System.Diagnostics.Process.Start(AppUtilities.CopyrightText)
        Catch ex As Exception
            AppUtilities.LogException(ex, "Err in frmAbout->clicklink", "")
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Dim handled As Boolean = False
        Try
            If keyData = Keys.Escape Then
                Me.Close()
                handled = True
            End If
            ' OrElse skips the base call once Escape has been handled, so Escape is consumed here
            ' and every other key goes to the base handling.
            handled = handled OrElse MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            AppUtilities.LogException(ex, "软件快捷键失效！", "")
        End Try
        Return handled
    End Function

End Class
