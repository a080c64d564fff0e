' Checks for an update, downloads the setup file with a progress bar in the status bar, and moves
' between pages of the document on the selected tab. The version check handler checks a two-line
' response against an MD5 of `_updateNonce`, compares zero-padded version strings, asks the user,
' and then calls DownloadSetup. The download's progress events repaint `_picProgress` through
' `_downloadPercent`, and a successful completion sets `_setupDownloaded`. `_isSilent` decides
' whether results and failures are shown to the user or only logged. NavigatePage is the one place
' here that changes the current page; the page text box handlers call it and reset the box text
' when focus leaves.
Imports System.ComponentModel
Imports System.Net

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Vars"
#End Region

#Region "Findings"
#End Region

#Region "View"
#End Region

#Region "Update"
#End Region

#Region "Loader"
#End Region

#Region "Update"
    ''' <summary>
    ''' Pumps messages until the form is enabled again, so the result is handled only once the form
    ''' accepts input.
    ''' </summary>
    Private Sub OnVersionCheckCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs) Handles UpdateWebClient.DownloadStringCompleted
        Try
            While Me.Enabled = False
                Application.DoEvents()
            End While

            ' A cancelled check returns without any message, in silent or interactive mode.
            If e.Cancelled Then
                Return
            End If

            ' In silent mode a transport error is dropped without logging; otherwise it is
            ' rethrown so the catch below logs it and shows it.
            If Not e.Error Is Nothing Then
                If _isSilent = True Then
                    Return
                End If
                Throw e.Error
            End If

            ' Each check loads its own message before it runs; the thrown text reaches the user
            ' through the catch only when not silent.
            Dim errorMessage As String = StringCodec.Format(StringPool.ResolveString("Update is not available right now", 59768))

            Dim response As String = e.Result
            If response = String.Empty Then
                Throw New Exception(errorMessage)
            End If

            ' The two lines must be split by a single line feed; a trailing newline adds a third
            ' empty element and fails the count check.
            Dim lines() As String = response.Split(Chr(10))

            errorMessage = StringCodec.Format(StringPool.ResolveString("Update is not available right now", 59332))
            If lines.Length <> 2 Then
                Throw New Exception(errorMessage)
            End If

            ' The remote hash is the ten characters starting at offset 8 of the first line; a
            ' first line shorter than 18 characters throws here and ends in the catch.
            Dim remoteHash As String = lines(0).Substring(8, 10)

            ' The expected value is the MD5 hex of the nonce joined to a suffix string; only its
            ' first ten characters, upper-cased, are compared.
            Dim localHash As String = AppUtilities.ComputeMd5Hex(Me._updateNonce & StringPool.ResolveString(".hash", 57680))

            errorMessage = StringCodec.Format(StringPool.ResolveString("Update is not available right now", 62013))
            ' A 32-character length is the hex form of a 16-byte MD5 digest; any other length is
            ' treated as a failed hash.
            If Len(localHash) <> 32 Then
                Throw New Exception(errorMessage)
            End If

            errorMessage = StringCodec.Format(StringPool.ResolveString("Update is not available right now", 60224))
            ' The comparison is case-sensitive, so the remote hash must already be upper-case.
            If remoteHash <> localHash.Substring(0, 10).ToUpper Then
                Throw New Exception(errorMessage)
            End If

            ' The second line, with its prefix removed, is the remote version; FormatVersion gives
            ' an empty string unless it has exactly four dotted parts.
            Dim remoteVersion As String = lines(1).Replace(StringPool.ResolveString("VERSION=", 60329), String.Empty)
            ' The major form keeps three parts and the full form keeps four. The full forms are
            ' built only when not silent, so a silent check leaves both empty and never offers a
            ' revision-only update.
            Dim currentMajor As String = FormatVersion(My.Application.Info.Version.ToString, False)
            Dim remoteMajor As String = FormatVersion(remoteVersion, False)
            Dim currentFull As String = String.Empty
            Dim remoteFull As String = String.Empty
            If _isSilent = False Then
                currentFull = FormatVersion(My.Application.Info.Version.ToString, True)
                remoteFull = FormatVersion(remoteVersion, True)
            End If

            ' Zero-padding makes string order match numeric order, e.g. "000001.000010.000000" is
            ' greater than "000001.000009.000000", where "1.10" against "1.9" would compare
            ' wrongly. A malformed remote version gives an empty string, which is never greater.
            If remoteMajor > currentMajor OrElse remoteFull > currentFull Then
                If _isSilent = True Then
                    ' A silent check waits until the window is no longer minimized before showing
                    ' any dialog.
                    While Me.WindowState = FormWindowState.Minimized
                        System.Windows.Forms.Application.DoEvents()
                    End While
                End If

                Dim question As String = String.Empty
                ' A higher revision with the same major form gets a plain yes/no prompt. Every
                ' other case reaching here has a higher major form and uses the extended dialog
                ' with a note and version text.
                If remoteMajor = currentMajor AndAlso remoteFull > currentFull Then
                    question = StringCodec.Format(StringPool.ResolveString("Update is available: v{0}", 59212), remoteVersion)
                    question &= StringPool.ResolveString(vbCrLf & vbCrLf, 63154) & StringCodec.Format(StringPool.ResolveString("Do you want to install update now?", 61681))
                    If AppUtilities.ShowMessage(Me, question, AppUtilities.DialogButtons.Question Or AppUtilities.DialogButtons.YesNo) <> MsgBoxResult.Yes Then
                        Return
                    End If
                Else
                    question = StringCodec.Format(StringPool.ResolveString("Major update is available: v{0}", 59780), remoteVersion)
                    question &= StringPool.ResolveString(vbCrLf & vbCrLf, 63154) & StringCodec.Format(StringPool.ResolveString("Do you want to install update now?", 61681))
                    Dim note As String = StringCodec.Format(StringPool.ResolveString("Will be downloaded immediately", 61764))
                    If AppUtilities.ShowMessageWithText(Me, question, AppUtilities.DialogButtons.Question Or AppUtilities.DialogButtons.YesNo, String.Empty, False, note, AppUtilities.VersionText) <> MsgBoxResult.Yes Then
                        Return
                    End If
                End If

                ' Declining either prompt returns before this, so the download starts only on Yes.
                Me.DownloadSetup()
            ElseIf Me._isSilent = False Then
                ' Reached when nothing newer was found; the user is told only in an interactive
                ' check.
                AppUtilities.ShowMessage(Me, StringCodec.Format(StringPool.ResolveString("You have the latest version", 61202)), AppUtilities.DialogButtons.Information)
            End If
        Catch ex As Exception
            ' Every failure is logged; the message box appears only in an interactive check.
            AppUtilities.LogException(ex, StringPool.ResolveString("CompleteCheckingUpdate", 63051), "")
            If _isSilent = False Then
                AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Critical)
            End If
        End Try
    End Sub

    Private Function FormatVersion(ByVal version As String, ByVal includeRevision As Boolean) As String
        Dim result As String = String.Empty
        Try
            If version = String.Empty Then
                Return result
            End If

            Dim parts() As String = version.Split(".")
            If parts.Length <> 4 Then
                Return result
            End If

            Dim lastIndex As Integer = 2
            If includeRevision Then
                lastIndex = 3
            End If

            For index As Integer = 0 To lastIndex
                result &= Val(parts(index)).ToString(StringPool.ResolveString("000000", 63700)) & StringPool.ResolveString(".", 60747)
            Next

            ' Removes the trailing dot that the loop adds after the last part.
            result = result.Substring(0, result.Length - 1)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("ConvertVersionToNumber", 63176), "")
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns without doing anything when there is no client or a download is already running, so
    ''' repeated confirmations cannot start overlapping downloads.
    ''' </summary>
    Private Sub DownloadSetup()
        Try
            If Me.SetupWebClient Is Nothing Then
                Return
            End If

            If Me.SetupWebClient.IsBusy Then
                Return
            End If

            ' The file goes into the common data folder; an existing copy is deleted first, and a
            ' delete failure is logged and stops the download.
            Me._setupFilePath = System.IO.Path.Combine(AppUtilities.CommonDataFolder, StringPool.ResolveString("LJRUpdate.exe", 62313))

            If IO.File.Exists(Me._setupFilePath) Then
                Dim existingFile As String = Me._setupFilePath
                IO.File.Delete(existingFile)
            End If

            ' Resets the percentage so the bar starts empty rather than at a previous value.
            Me._downloadPercent = 0

            ' The status bar pane found by this id holds the progress box; it is shown for the
            ' download and hidden again in OnDownloadCompleted.
            Dim pane As XtremeCommandBars.StatusBarPane = RibbonStatusBar.FindPane(60114)
            If Not pane Is Nothing Then
                pane.Visible = True
            End If

            ' The call returns at once; progress and completion arrive through the two handlers
            ' below.
            Me.SetupWebClient.DownloadFileAsync(New Uri(StringPool.ResolveString("", 58053)), _setupFilePath)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("DownloadUpdate", 57778), "")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the end of the setup download started in DownloadSetup.
    ''' </summary>
    Private Sub OnDownloadCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs) Handles SetupWebClient.DownloadFileCompleted
        Try
            ' Hides the pane first, so it also disappears on cancellation or error.
            Dim pane As XtremeCommandBars.StatusBarPane = RibbonStatusBar.FindPane(60114)
            If Not pane Is Nothing Then
                pane.Visible = False
            End If

            If e.Cancelled Then
                Return
            End If

            ' Errors are rethrown only so that the catch logs them; no message is shown and
            ' `_setupDownloaded` stays False.
            If Not e.Error Is Nothing Then
                Throw e.Error
            End If

            Dim message As String = StringCodec.Format(StringPool.ResolveString("New version downloaded", 63130)) & StringPool.ResolveString(vbCrLf & vbCrLf, 63154) & StringCodec.Format(StringPool.ResolveString("It'll be installed when program closing", 57776))

            AppUtilities.ShowMessage(Me, message, AppUtilities.DialogButtons.Information)
            ' Set only after a download that succeeded and was not cancelled, once the user has
            ' closed the message.
            Me._setupDownloaded = True
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("CompleteDownload", 60157), "")
        End Try
    End Sub

    ''' <summary>
    ''' Handles progress reports from the setup download.
    ''' </summary>
    Private Sub OnDownloadProgress(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles SetupWebClient.DownloadProgressChanged
        Try
            ' Repaints only when the whole percentage changes, not on every chunk received.
            If Me._downloadPercent = e.ProgressPercentage Then
                Return
            End If

            Me._downloadPercent = e.ProgressPercentage
            Me._picProgress.Refresh()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("ProgressDownload", 60224), "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Ignores zoom changes from any document other than the one on the selected tab, whose Tag
    ''' holds its file path.
    ''' </summary>
    Private Sub OnDocumentZoomChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim document As PrintLayout = TryCast(sender, PrintLayout)
            If document Is Nothing Then
                Return
            End If

            If Me._tabDocuments.TabCount = 0 Then
                Return
            End If

            If Me._tabDocuments.SelectedTab Is Nothing Then
                Return
            End If

            If Me._tabDocuments.SelectedTab.Tag <> document.FilePath Then
                Return
            End If

            Me.SyncZoomControls(document)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("ProgressFinding", 60094), "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per start: it stops itself, sets every open document to full resolution, then
    ''' applies the pending zoom on the active document and repaints it.
    ''' </summary>
    Private Sub OnRefreshTick(ByVal sender As Object, ByVal e As EventArgs) Handles PaintRefreshTimer.Tick
        Try
            Me.PaintRefreshTimer.Stop()
            For Each entry As KeyValuePair(Of String, PrintLayout) In Me._documents
                entry.Value.FullResolution = True
            Next

            Dim document As PrintLayout = Me.ActiveDocument
            If document Is Nothing Then
                Return
            End If

            document.ApplyPendingZoom()
            Me._tabDocuments.SelectedTab.Refresh()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("ProgressTab", 58701), "")
        End Try
    End Sub

    Private Sub PaintProgressBar(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _picProgress.Paint
        Try
            ' The bar width is proportional to the percentage, e.g. a width of 200 at 37% gives
            ' CInt(200 / 100 * 37) = 74 pixels.
            Dim barWidth As Integer = CInt(Me._picProgress.Width / 100 * Me._downloadPercent)
            e.Graphics.FillRectangle(RecordHelpers.BrushPalette.Sand.Brush, New Rectangle(Point.Empty, New Size(barWidth, Me._picProgress.Height)))

            Dim fraction As Single = CSng(Me._downloadPercent / 100)
            ' The percentage is shown with three digits, so 7 appears as "007".
            Dim caption As String = StringCodec.Format(StringPool.ResolveString("UPDATED {0}%", 61554), (fraction * 100).ToString(StringPool.ResolveString("000", 58667))).ToUpper

            Dim textBounds As New Rectangle(Point.Empty, Me._picProgress.Size)
            Using textFormat As StringFormat = StringFormat.GenericTypographic
                textFormat.Alignment = StringAlignment.Center
                textFormat.LineAlignment = StringAlignment.Center
                textFormat.FormatFlags = StringFormatFlags.NoWrap

                ' The font is one point smaller than the status bar's font and is disposed after
                ' drawing.
                Using captionFont As New Font(RibbonStatusBar.Font.Name, RibbonStatusBar.Font.Size - 1, FontStyle.Regular)
                    e.Graphics.DrawString(caption, captionFont, RecordHelpers.BrushPalette.Slate.Brush, textBounds, textFormat)
                End Using

            End Using

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("DrawProgress", 57604), "")
        End Try
    End Sub

    ''' <summary>
    ''' The tick returns until the form is shown, initialized and enabled. It then disables the
    ''' timer and calls CheckForUpdates with True, so the automatic check runs once.
    ''' </summary>
    Private Sub OnAutoCheckTick(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateTimer.Tick
        Try
            If Me._isShown = False Then
                Return
            End If

            If Me._isInitialized = False Then
                Return
            End If

            If Me.Enabled = False Then
                Return
            End If

            Me.UpdateTimer.Enabled = False
            Me.CheckForUpdates(True)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("CheckUpdate", 58140), "")
        End Try
    End Sub

    ''' <summary>
    ''' Only actions in the enum range from Number to Last go on; this depends on the declared order
    ''' of NavigationAction.
    ''' </summary>
    Private Sub NavigatePage(ByVal action As NavigationAction, Optional ByVal pageNumber As Integer = 0)
        Try
            If Me._tabDocuments.SelectedTab Is Nothing Then
                Return
            End If

            Select Case action
                Case NavigationAction.Number To NavigationAction.Last
                Case Else
                    Return
            End Select

            Dim document As PrintLayout = Me.ActiveDocument
            If document Is Nothing Then
                Return
            End If

            Select Case action
                Case NavigationAction.Number
                    ' A typed page number must lie within the document's pages and differ from the
                    ' current page.
                    If (pageNumber < 1) OrElse (pageNumber > document.PageCount) OrElse (pageNumber = document.CurrentPage) Then
                        Return
                    End If
            End Select

            Select Case action
                ' First and Back do nothing on page 1, and Forward and Last do nothing on the last
                ' page.
                Case NavigationAction.First, NavigationAction.Back
                    If document.CurrentPage = 1 Then
                        Return
                    End If
                Case NavigationAction.Forward, NavigationAction.Last
                    If document.CurrentPage = document.PageCount Then
                        Return
                    End If
            End Select

            Dim targetPage As Integer = 0
            Select Case action
                Case NavigationAction.Number
                    targetPage = pageNumber
                Case NavigationAction.First
                    targetPage = 1
                Case NavigationAction.Back
                    targetPage = document.CurrentPage - 1
                Case NavigationAction.Forward
                    targetPage = document.CurrentPage + 1
                Case NavigationAction.Last
                    targetPage = document.PageCount
            End Select

            ' The final range check also guards the result of the Back and Forward arithmetic.
            If (targetPage < 1) OrElse (targetPage > document.PageCount) OrElse (targetPage = document.CurrentPage) Then
                Return
            End If

            document.CurrentPage = targetPage
            Me.UpdatePageControls()

            ' Scrolls only when the target page is outside the visible range. The page top is
            ' placed `_pageMargin` below the top of the view, e.g. a top of 1500 with a margin of
            ' 10 gives 1490; `_pageBounds` is zero-based, hence the minus one.
            If Not ((targetPage >= document.FirstVisiblePage) AndAlso (targetPage <= document.LastVisiblePage)) Then
                Me._tabDocuments.SelectedTab.VerticalScroll.Value = document._pageBounds((targetPage - 1)).Top - Me._pageMargin
                Me._tabDocuments.SelectedTab.PerformLayout()
            End If
            Me._tabDocuments.SelectedTab.Refresh()

            ' Actions declared after Number give focus to the tab, while a typed page number
            ' leaves focus in the text box.
            If action > NavigationAction.Number Then
                Me._tabDocuments.SelectedTab.Focus()
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("GoToWhatSort", 60336), "")
        End Try
    End Sub

    ''' <summary>
    ''' Val reads the leading number, so "12abc" gives 12 and empty text gives 0, which NavigatePage
    ''' rejects.
    ''' </summary>
    Private Sub OnPageNumberChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _txtPage.DelayedTextChanged
        Try
            Dim pageNumber As Integer = CInt(Val(Me._txtPage.Text))

            If pageNumber < 0 Then
                Return
            End If

            Dim document As PrintLayout = Me.ActiveDocument
            If document Is Nothing Then
                Return
            End If

            ' A value above the page count is clamped and written back, e.g. typing 50 in a
            ' 30-page document shows 30 and goes to page 30.
            If pageNumber > document.PageCount Then
                pageNumber = document.PageCount
                Me._txtPage.Text = pageNumber
                Me._txtPage.SelectAll()
            End If

            If pageNumber = document.CurrentPage Then
                Return
            End If

            Me.NavigatePage(NavigationAction.Number, pageNumber)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("PageTextChanged", 59495), "")
        End Try
    End Sub

    ''' <summary>
    ''' When focus leaves, the text is reset to the current page, or to 0 with no document, so the
    ''' box never keeps a value that was not applied.
    ''' </summary>
    Private Sub SyncPageNumberText(ByVal sender As Object, ByVal e As EventArgs) Handles _txtPage.Leave
        Try
            Dim document As PrintLayout = Me.ActiveDocument
            If document Is Nothing Then
                Me._txtPage.Text = 0
                Return
            End If

            If Val(Me._txtPage.Text) = document.CurrentPage Then
                Return
            End If

            Me._txtPage.Text = document.CurrentPage
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("PageTextLeave", 61439), "")
        End Try
    End Sub

#Region "Infos"
    ''' <summary>
    ''' Updates the label only while the overlay is shown; Refresh paints it at once, even if the UI
    ''' thread stays busy afterwards.
    ''' </summary>
    Private Sub SetOverlayText(ByVal message As String)
        Try
            If Not Me._isOverlayShown Then
                Return
            End If

            Me._lblMessage.Text = message
            Me._lblMessage.Refresh()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("ShowLoadingText", 61661), "")
        End Try
    End Sub
#End Region
End Class
