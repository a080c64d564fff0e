Imports System.IO
Imports System.Net
Imports XtremeCommandBars

Partial Friend Class MainForm
    Inherits Form

#Region "Declarations"

#End Region

#Region "函数"

    Private Function FormatTimestamp(timestamp As DateTime) As String

        ' The plain ToString text is the fallback, returned when _culture is Nothing or when
        ' culture formatting throws.
        Dim result As String = timestamp.ToString()
        Try

            If _culture Is Nothing Then
                Exit Try
            End If

            Dim pattern As String = String.Empty
            Dim prefix As String = String.Empty
            ' Times from today show only the short time, and times from the previous calendar day
            ' get the localized prefix before the time; each comparison reads Now again.
            If timestamp.Date = Now.Date Then

                pattern = _culture.DateTimeFormat.ShortTimePattern
            ElseIf timestamp.Date = Now.AddDays(-1).Date Then

                prefix = StringCodec.Format("昨天", New String() {}) & "，"
                pattern = _culture.DateTimeFormat.ShortTimePattern
            Else

                ' Older dates in the current year show month, day and time, while dates from
                ' another year drop the time and show only the short date.
                If timestamp.Year <> Now.Year Then
                    pattern = _culture.DateTimeFormat.ShortDatePattern
                Else
                    pattern = _culture.DateTimeFormat.MonthDayPattern & "，" & _culture.DateTimeFormat.ShortTimePattern
                End If
            End If

            result = prefix & timestamp.ToString(pattern, _culture)

        Catch ex As Exception
            AppUtilities.LogException(ex, "格式化时间出错！", "")
        End Try

        Return result
    End Function

    Private Function BuildRecentFilesHtml(files As List(Of String)) As String

        ' Nothing yields an empty string; if an error occurs, the paragraphs built before it are
        ' still returned.
        Dim result As String = String.Empty
        Try

            If Nothing Is files Then
                Exit Try
            End If

            Dim template As String = My.Resources.Resources.StringResource5
            Dim showExtensions As Boolean = AppUtilities.AreFileExtensionsShown()

            Dim index As Integer = 0
            For Each fileName As String In files

                Dim info As FileInfo = New FileInfo(fileName)

                Dim name As String = info.Name
                If False = showExtensions Then
                    ' The extension is cut off by its length, so "report.txt" with extension
                    ' ".txt" becomes "report"; a name with no extension is left whole.
                    name = name.Substring(0, name.Length - info.Extension.Length)
                End If

                Dim item As String = template.Replace("%%time%%", FormatTimestamp(info.LastWriteTime))
                item = item.Replace("%%name%%", name)
                item = item.Replace("%%key%%", "im://key=" & index)
                ' The key is the file's position in the list, so rebuilding the list overwrites
                ' entries from key 0 upward; OnWelcomeNavigating resolves clicks through these
                ' entries.
                AppUtilities.WriteRegistryValue("im://key=" & index, fileName)

                result &= ("<p class=""notice-body widget-nowrap"">" & item)

                index += 1
            Next

        Catch ex As Exception
            AppUtilities.LogException(ex, "拼接最近文件出错！", "")
        End Try

        Return result
    End Function

    Private Function BuildLanguageListHtml() As String

        Dim result As String = String.Empty
        Try

            ' Each language gives one paragraph numbered by its Id; the current language is the
            ' only one wrapped in a strong tag.
            For Each language As KeyValuePair(Of String, LocalizationStore.LanguageInfo) In LocalizationStore.Languages

                If language.Value.Id = LocalizationStore.CurrentLanguage Then
                    result &= ("<p class=""green""><strong> " & CInt(language.Value.Id) & ". " & language.Value.Key & "</p>")
                Else
                    result &= ("<p class=""green""> " & CInt(language.Value.Id) & ". " & language.Value.Key & "</p>")
                End If
            Next

        Catch ex As Exception
            AppUtilities.LogException(ex, "拼接收藏文件出错！", "")
        End Try

        Return result
    End Function

    Private Function ScaleHtmlNumbers(text As String) As String

        Dim result As String = text
        Try

            Dim work As String = result

            '更新短编号
            Dim marker As String = " #"
            ' For each " #", the number between the preceding full-width comma and the marker is
            ' scaled. With "宽，120 #", InStrRev returns the 1-based comma position 2, which as a
            ' 0-based start points just past the comma, so Val reads "120".
            Dim index As Integer = work.IndexOf(marker)
            While 0 <= index

                Dim start As Integer = InStrRev(work, "，", index)
                Dim number As Integer = CInt(Val(work.Substring(start, index - start)))
                ' Val returns zero for text that is not numeric, and such spots are left
                ' untouched.
                If 0 <> number Then

                    number = ImageHelpers.ScaleAndRound(number)
                    work = work.Substring(0, start) & number & work.Substring(index)
                End If

                index = work.IndexOf(marker, index + marker.Length)
            End While

            ' Full-width colons are removed only after the first pass, because they are not part
            ' of either marker.
            work = work.Replace("：", String.Empty)

            '更新长编号
            marker = "im://key="
            index = work.IndexOf(marker)
            While 0 <= index

                ' Up to five characters after the marker are read. Fewer than five remaining
                ' characters make Substring throw, which is logged, and the original text is
                ' returned.
                Dim code As Integer = CInt(Val(work.Substring(index + marker.Length, 5)))
                If 0 <> code Then

                    Dim scaled As Integer = ImageHelpers.ScaleAndRound(code)
                    work = work.Substring(0, index) & scaled & work.Substring(index + (marker & code).Length)
                End If

                index = work.IndexOf(marker, index + marker.Length)
            End While

            result = work

        Catch ex As Exception
            AppUtilities.LogException(ex, "更新短编号出错！", "")
        End Try

        Return result
    End Function

    Private Sub LayoutControls()

        Try

            ' Layout waits until the form is shown and ribbon group 31000 exists, since the
            ' panel's top edge comes from that group's rectangle.
            If Not Me._isShown Then
                Exit Try
            End If

            Dim foundGroup As RibbonGroup = Me._ribbonBar.FindGroup(31000)
            Dim group As RibbonGroup = foundGroup
            If Nothing Is group Then
                Exit Try
            End If

            Dim groupLeft, groupTop, groupRight, groupBottom As Integer
            With group

                .GetRect(groupLeft, groupTop, groupRight, groupBottom)

                groupTop = groupBottom + ImageHelpers.ScaleAndRound(8)
            End With

            ' Example: client height 800, status bar minimum 25, group bottom 120 at scale 1 gives
            ' a top of 128 and a height of 647; negative heights are clamped to zero.
            Dim height As Integer = Me.ClientSize.Height - Me.RibbonStatusBar.MinHeight - groupTop
            height = Math.Max(height, 0)

            Me._pnlClient.SetBounds(0, groupTop, Me.ClientSize.Width, height)

            Me._tlpWelcome.Size = New Size(ImageHelpers.ScaleAndRound(760), ImageHelpers.ScaleAndRound(514))
            Me._tlpWelcome.RowStyles(0).Height = ImageHelpers.ScaleAndRound(92)
            Me._tlpWelcome.RowStyles(2).Height = ImageHelpers.ScaleAndRound(76)

            Me._tlpWelcome.Location = New Point(CInt((Me._pnlClient.ClientSize.Width - Me._tlpWelcome.Width) / 2), CInt((Me._pnlClient.Height - Me._tlpWelcome.Height) / 2))
            ' The welcome table is visible only while no documents are open.
            Me._tlpWelcome.Visible = Me._documents.Count = 0

            ' The message table is centred horizontally on the whole form but vertically on the
            ' client panel.
            Me._tlpMessage.Location = New Point(CInt((Me.ClientSize.Width - Me._tlpMessage.Width) / 2), CInt((Me._pnlClient.Height - Me._tlpMessage.Height) / 2))
        Catch ex As Exception
            AppUtilities.LogException(ex, "显示空素材内容出错！", "")
        End Try

    End Sub

    Private Sub OnWelcomeDocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles _wbWelcome.DocumentCompleted

        ' Set once the embedded page has finished loading.
        _welcomePageLoaded = True
    End Sub

    Private Sub OnWelcomeNavigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles _wbWelcome.Navigating

        Try

            Dim url As String = e.Url.ToString()
            Dim target As String = url
            ' The first matching Contains test wins. Each handled link cancels navigation so the
            ' browser stays on the welcome page, and unmatched URLs navigate normally.
            Select Case True
                Case target.Contains("#addinfo")
                    e.Cancel = True
                    Me.OpenFiles()

                Case target.Contains("im://key=")
                    e.Cancel = True

                    Dim index As Integer = target.IndexOf("im://key=")
                    If 0 > index Then
                        Exit Try
                    End If

                    Dim key As Integer = CInt(Val(target.Substring(index + "im://key=".Length)))
                    Dim fileName As String = CStr(AppUtilities.ReadRegistryValue("im://key=" & key, String.Empty))
                    If File.Exists(fileName) Then
                        Me.OpenDocument(fileName)
                    End If

                Case target.Contains("#info")
                    e.Cancel = True
                    Process.Start(AppUtilities.HelpLinkText)

                Case target.Contains("#order")
                    e.Cancel = True
                    Process.Start(AppUtilities.ContactText)

                Case target.Contains("#webSpider")
                    e.Cancel = True
                    Process.Start(AppUtilities.SystemInfoText)

                Case target.Contains("#update")
                    e.Cancel = True
                    Process.Start(AppUtilities.LicenseText)

                Case target.Contains("#close")
                    e.Cancel = True
                    Me.OpenInCompanionProgram()
            End Select

        Catch ex As Exception
            AppUtilities.LogException(ex, "处理状态变化出错！", "")
        End Try

    End Sub

    Private Sub OnLinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles _lnkWelcomeBottom.LinkClicked

        Process.Start(AppUtilities.HelpLinkText)
    End Sub

    ''' <summary>
    ''' Builds a string of random lowercase letters and digits; length is never changed despite
    ''' being ByRef. A new Random is created on each call.
    ''' </summary>
    Private Function GenerateNonce(ByRef length As Integer) As String

        Dim generator As New Random
        Dim chars() As Char = "0123456789abcdefghijklmnopqrstuvwxyz".ToCharArray

        Dim result As String = String.Empty
        ' A length of zero or less skips the loop and returns an empty string.
        For i As Integer = 0 To length - 1

            result &= chars(generator.Next(chars.Length))
        Next

        Return result
    End Function

    Private Sub CheckForUpdates(ByVal silent As Boolean)

        Try

            ' Nothing happens without a client or while a previous download is still running.
            If Nothing Is Me.UpdateWebClient Then
                Exit Try
            End If

            If Me.UpdateWebClient.IsBusy Then
                Exit Try
            End If

            ' If an earlier setup download is recorded and its file is still on disk, no request
            ' is made; the user is told only when the call is not silent.
            If True = Me._setupDownloaded Then
                If False = File.Exists(Me._setupFilePath) Then
                    Me._isSilent = silent

                    ' The silent flag and a fresh 20-character nonce are stored before the request
                    ' starts, and the nonce makes each request URL different.
                    Me._updateNonce = Me.GenerateNonce(20)
                    Me.UpdateWebClient.DownloadStringAsync(New Uri("https://updates.example/version?r=" & Me._updateNonce))
                Else
                    If False = silent Then

                        Dim message As String = StringCodec.Format("更新失败！", New String() {}) & vbCrLf & StringCodec.Format("安装程序仍在缓存文件夹中，请检查磁盘占用以清除缓存文件", New String() {})
                        AppUtilities.ShowMessage(Me, message, AppUtilities.DialogButtons.Information)
                    End If
                End If
            Else
                Me._isSilent = silent

                Me._updateNonce = Me.GenerateNonce(20)
                Me.UpdateWebClient.DownloadStringAsync(New Uri("https://updates.example/version?r=" & Me._updateNonce))
            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, "加载网页数据出错！", "")
        End Try

    End Sub

#End Region

End Class
