' Manages the document tabs and a sixteen-slot recent-file list kept through AppUtilities registry
' reads and writes. Opening a path either reselects its tab or builds a PrintLayout, stores it in
' _documents keyed by that path, and adds a tab whose Tag is the same path; either way the path is
' then promoted in the recent list. ActiveDocument, SelectTabByTag and DrawTabItem all find
' layouts through the tab Tag, so _documents keys and tab Tags must stay in step. Dropped files
' are filtered by existence and suffix before reaching OpenDocuments, and DrawTabItem owner-draws
' each tab and records its close icon position on the layout.
Imports System.IO
Imports XtremeCommandBars

Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Sets an initial zoom only for a layout that is not yet loaded, choosing a fit mode from the
    ''' layout's stage.
    ''' </summary>
    Private Sub ApplyDefaultZoom(layout As PrintLayout)
        Try
            If layout Is Nothing Then
                Return
            End If
            If layout.IsLoaded Then
                Return
            End If
            ' Roll and continuous stages fit to width, sheet fits to page; any other stage leaves
            ' UserZoom as it was.
            Select Case layout.Info.Stage
                Case RecordHelpers.Stage.Roll, RecordHelpers.Stage.Continuous
                    layout.UserZoom = CalculateFitZoom(layout, RecordHelpers.FitMode.Width)
                Case RecordHelpers.Stage.Sheet
                    layout.UserZoom = CalculateFitZoom(layout, RecordHelpers.FitMode.Page)
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62427), "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when the file does not exist or when any step throws.
    ''' </summary>
    Private Function BuildTabTitle(path As String) As String
        Dim title As String = String.Empty
        Try
            If Not File.Exists(path) Then
                Return title
            End If
            Dim info As New FileInfo(path)
            ' Cuts the extension length off the file name, so a name of length 8 with a
            ' 4-character extension keeps its first 4 characters.
            Dim baseName As String = info.Name.Substring(0, info.Name.Length - info.Extension.Length)
            Dim shortName As String = AppUtilities.EllipsizeText(baseName, ImageHelpers.ScaleAndRound(200), _tabDocuments.Font, True)
            ' Padding happens only when ellipsizing left the name unchanged, that is, when it
            ' already fits the scaled 200-pixel limit; the pooled string is then appended until
            ' the measured width reaches 100 pixels, a bound that is not scaled.
            If shortName = baseName Then
                While TextRenderer.MeasureText(shortName, _tabDocuments.Font, New Size(ImageHelpers.ScaleAndRound(200), 0), TextFormatFlags.SingleLine).Width < 100
                    shortName = shortName & StringPool.ResolveString("", 60710)
                End While
            End If
            ' The eight trailing spaces widen the tab text; DrawTabItem draws the close icon
            ' against the tab's right edge.
            title = StringPool.ResolveString("", 63115) & shortName & New String(" "c, 8)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57396), "")
        End Try
        Return title
    End Function

    Private Sub OpenDocument(path As String)
        Try
            ' An already open path is only reselected and promoted; no second layout or tab is
            ' created.
            If _documents.ContainsKey(path) Then
                SelectTabByTag(path)
                PromoteRecentFile(path)
                Return
            End If
            Dim layout As New PrintLayout(path)
            ' The zoom handler is attached before the layout is stored, so zoom changes made by
            ' ApplyDefaultZoom below are already observed.
            AddHandler layout.ZoomChanged, AddressOf OnDocumentZoomChanged
            _documents.Add(path, layout)
            AddDocumentTab(path)
            ' The default zoom is applied before the tab is selected and before SyncZoomControls
            ' reads the layout, so the controls show the fitted value.
            ApplyDefaultZoom(layout)
            SelectTabByTag(path)
            UpdateCommandStates()
            UpdateStatusPanes()
            UpdatePrinterTooltip()
            SyncZoomControls(_documents(path))
            PromoteRecentFile(path)
            UpdateOpenButtons()
            UpdatePageControls()
            ' The side panel is refreshed only when this document is the first tab.
            If _tabDocuments.TabCount = 1 Then
                UpdateSidePanel()
            End If
            _tabDocuments.SelectedTab.Refresh()
        Catch ex As Exception
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Critical)
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59321), "")
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes answer, blanks all sixteen recent slots and the last-file value, then refreshes
    ''' the buttons and shows the welcome page.
    ''' </summary>
    Private Sub ResetRecentList()
        Try
            If AppUtilities.ShowMessage(Me, StringCodec.Format(StringPool.ResolveString("", 58288), New String() {}), AppUtilities.DialogButtons.YesNo Or AppUtilities.DialogButtons.Question) = MsgBoxResult.No Then
                Return
            End If
            For index = 0 To 15
                Dim key = StringPool.ResolveString("", 58996) & index
                Dim value = String.Empty
                AppUtilities.WriteRegistryValue(key, value)
            Next
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 57438), String.Empty)
            UpdateOpenButtons()
            ' Lets pending window messages run before the welcome page is shown.
            My.Application.DoEvents()
            ShowWelcomePage()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63322), "")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses between reordering and inserting depending on whether the path is already listed.
    ''' </summary>
    Private Sub PromoteRecentFile(path As String)
        Try
            Dim found As Boolean = False
            For index = 0 To 15
                Dim recent = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & index, String.Empty))
                ' A listed path whose file no longer exists counts as not found, so it goes
                ' through AddRecentFile, whose duplicate pass handles the old copy.
                If recent <> String.Empty AndAlso File.Exists(recent) = True AndAlso recent = path Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                MoveRecentFileToTop(path)
            Else
                AddRecentFile(path)
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62704), "")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the path at slot 0 and shifts the others down one; the last-file value is read here
    ''' but not written.
    ''' </summary>
    Private Sub AddRecentFile(path As String)
        Try
            Dim recentFiles(15) As String
            Dim lastFile As String = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 57438), String.Empty))
            ' When the last-file value already equals the path, nothing is written at all.
            If lastFile <> String.Empty Then
                If lastFile = path Then
                    Return
                End If
            End If
            ' Old slots 0 to 14 move to 1 to 15, so the old slot 15 is dropped.
            recentFiles(0) = path
            For index = 1 To 15
                recentFiles(index) = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & index - 1, String.Empty))
            Next
            ' Each non-empty entry is blanked if the same string appears in another slot; for new
            ' A over old [B, A, C] the array [A, B, A, C] becomes ["", B, A, C], and empty gaps
            ' are kept in place rather than compacted.
            For index = 0 To 15
                Dim recent = recentFiles(index)
                If recent <> String.Empty Then
                    For other = 0 To 15
                        If other <> index AndAlso recentFiles(other) = recent Then
                            recentFiles(index) = String.Empty
                            Exit For
                        End If
                    Next
                End If
            Next
            ' All sixteen slots are written, empty ones included.
            For index = 0 To 15
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 58996) & index, recentFiles(index))
            Next
            recentFiles = Nothing
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58606), "")
        End Try
    End Sub

    ''' <summary>
    ''' Puts an already listed path at slot 0 and shifts only the entries above its old position
    ''' down one slot.
    ''' </summary>
    Private Sub MoveRecentFileToTop(path As String)
        Try
            Dim recentFiles(15) As String
            Dim position As Integer = -1
            For index = 0 To 15
                recentFiles(index) = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & index, String.Empty))
                ' Without an early exit, position ends up at the last slot that matches.
                If recentFiles(index) = path Then
                    position = index
                End If
            Next
            If position = -1 Then
                Return
            End If
            ' Unlike AddRecentFile, this also stores the path as the last-file value.
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 57438), path)
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 58996) & 0, path)
            ' Entries before position move down one, so the entry at position minus 1 overwrites
            ' the old copy; entries after position are rewritten unchanged. For [B, C, A, D] with
            ' A at 2 the result is [A, B, C, D].
            For index = 0 To 15
                If index < position Then
                    AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 58996) & index + 1, recentFiles(index))
                    Continue For
                ElseIf index <= position Then
                    Continue For
                End If
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 58996) & index, recentFiles(index))
            Next
            recentFiles = Nothing
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57586), "")
        End Try
    End Sub

    ''' <summary>
    ''' Treats the app as having items when any recent slot names an existing file or any tab is
    ''' open, and shows exactly one of the two ribbon controls accordingly.
    ''' </summary>
    Private Sub UpdateOpenButtons()
        Try
            Dim hasItems As Boolean = False
            For index = 0 To 15
                Dim recent = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & index, String.Empty))
                If recent <> String.Empty AndAlso File.Exists(recent) Then
                    hasItems = True
                    Exit For
                End If
            Next
            If Not hasItems Then
                If _tabDocuments.TabPages.Count <> 0 Then
                    hasItems = True
                End If
            End If
            _ribbonBar.FindControl(Nothing, 31100, Nothing, Nothing).Visible = Not hasItems
            _ribbonBar.FindControl(Nothing, 31200, Nothing, Nothing).Visible = hasItems
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57573), "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the Link effect as soon as one dropped path exists and ends with the pooled suffix;
    ''' otherwise the effect is left unchanged.
    ''' </summary>
    Private Sub HandleDragOver(sender As Object, e As DragEventArgs)
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim files = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                If files IsNot Nothing Then
                    If files.Length > 0 Then
                        For Each fileName In files
                            ' EndsWith with a string argument compares case-sensitively using the
                            ' current culture.
                            If File.Exists(fileName) AndAlso fileName.EndsWith(StringPool.ResolveString("", 57708)) Then
                                e.Effect = DragDropEffects.Link
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57569), "")
        End Try
    End Sub

    ''' <summary>
    ''' Collects every dropped path that exists and has the pooled suffix, then passes them in drop
    ''' order to OpenDocuments.
    ''' </summary>
    Private Sub HandleDragDrop(sender As Object, e As DragEventArgs)
        Try
            Dim droppedFiles As New List(Of String)
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim files = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                If files IsNot Nothing Then
                    If files.Length > 0 Then
                        For Each fileName In files
                            If File.Exists(fileName) AndAlso fileName.EndsWith(StringPool.ResolveString("", 57708)) Then
                                e.Effect = DragDropEffects.Move
                                droppedFiles.Add(fileName)
                            End If
                        Next
                    End If
                End If
            End If
            Dim paths = droppedFiles.ToArray
            ' OpenDocuments is called even when no file passed the filter, with an empty array.
            OpenDocuments(paths)
            paths = Nothing
            droppedFiles.Clear()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59867), "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when there are no tabs, no selected tab, no dictionary, or the selected
    ''' tab's Tag is not a key.
    ''' </summary>
    Private ReadOnly Property ActiveDocument As PrintLayout
        Get
            Dim layout As PrintLayout = Nothing
            Try
                ' AndAlso short-circuits left to right, so SelectedTab and _documents are checked
                ' before they are used.
                If _tabDocuments.TabCount > 0 AndAlso _tabDocuments.SelectedTab IsNot Nothing AndAlso _documents IsNot Nothing AndAlso _documents.ContainsKey(CStr(_tabDocuments.SelectedTab.Tag)) Then
                    layout = _documents(CStr(_tabDocuments.SelectedTab.Tag))
                End If
            Catch ex As Exception
                AppUtilities.LogException(ex, StringPool.ResolveString("", 60230), "")
            End Try
            Return layout
        End Get
    End Property

    ''' <summary>
    ''' Selects the first page whose Tag equals the given path, and hides the tab control when the
    ''' tag is empty or no page matches.
    ''' </summary>
    Private Sub SelectTabByTag(tag As String)
        Try
            Dim found As Boolean = False
            If tag <> String.Empty Then
                For Each page As TabPage In _tabDocuments.TabPages
                    If page.Tag = tag Then
                        found = True
                        page.Select()
                        _tabDocuments.SelectTab(page)
                        Exit For
                    End If
                Next
            End If
            ' Changing Visible here also drives SyncSidebarVisibility, so the sidebar follows.
            _tabDocuments.Visible = found
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61566), "")
        End Try
    End Sub

    ''' <summary>
    ''' The sidebar's visibility mirrors the tab control's on every change.
    ''' </summary>
    Private Sub SyncSidebarVisibility(sender As Object, e As EventArgs) Handles _tabDocuments.VisibleChanged
        _wbSidebar.Visible = _tabDocuments.Visible
    End Sub

    Private Sub DrawTabItem(sender As Object, e As DrawItemEventArgs) Handles _tabDocuments.DrawItem
        Try
            ' Drawing is skipped entirely until _closeIconHot is set; the other two icons are not
            ' checked.
            If _closeIconHot Is Nothing Then
                Return
            End If
            Dim tabBounds As Rectangle = e.Bounds
            ' The tab rectangle is grown 4 scaled pixels above and below before filling, so the
            ' fill reaches past the item bounds.
            tabBounds.Inflate(0, ImageHelpers.ScaleAndRound(4))
            If (e.State And DrawItemState.Selected) <> 0 Then
                e.Graphics.FillRectangle(SystemBrushes.Window, tabBounds)
            Else
                e.Graphics.FillRectangle(SystemBrushes.ButtonFace, tabBounds)
            End If
            ' These four rectangles repaint the control's left, right and bottom edges and the
            ' strip below the tabs in the window color.
            Dim leftGap As New Rectangle(0, e.Bounds.Bottom + ImageHelpers.ScaleAndRound(2), ImageHelpers.ScaleAndRound(4), _tabDocuments.Height)
            Dim rightGap As New Rectangle(_tabDocuments.Width - ImageHelpers.ScaleAndRound(4), e.Bounds.Bottom + ImageHelpers.ScaleAndRound(2), ImageHelpers.ScaleAndRound(4), _tabDocuments.Height)
            Dim topBand As Rectangle = Rectangle.Empty
            Dim bottomBand As New Rectangle(0, _tabDocuments.Height - ImageHelpers.ScaleAndRound(4), _tabDocuments.Width, ImageHelpers.ScaleAndRound(4))
            ' With a single tab the top band starts 2 scaled pixels above the tab bottom instead
            ' of 2 below.
            If _tabDocuments.TabPages.Count = 1 Then
                topBand = New Rectangle(0, e.Bounds.Bottom - ImageHelpers.ScaleAndRound(2), _tabDocuments.Width, ImageHelpers.ScaleAndRound(20))
            Else
                topBand = New Rectangle(0, e.Bounds.Bottom + ImageHelpers.ScaleAndRound(2), _tabDocuments.Width, ImageHelpers.ScaleAndRound(20))
            End If
            e.Graphics.FillRectangle(SystemBrushes.Window, leftGap)
            e.Graphics.FillRectangle(SystemBrushes.Window, rightGap)
            e.Graphics.FillRectangle(SystemBrushes.Window, topBand)
            e.Graphics.FillRectangle(SystemBrushes.Window, bottomBand)
            Dim textBounds As Rectangle
            Using format As StringFormat = StringFormat.GenericTypographic
                format.LineAlignment = StringAlignment.Center
                format.Alignment = StringAlignment.Near
                textBounds = e.Bounds
                textBounds.Offset(ImageHelpers.ScaleAndRound(4), 0)
                e.Graphics.DrawString(_tabDocuments.TabPages(e.Index).Text, e.Font, RecordHelpers.BrushPalette.Slate.Brush, textBounds, format)
            End Using
            Dim icon As Image = Nothing
            If (e.State And DrawItemState.Selected) <> 0 Then
                icon = _closeIconSelected
            Else
                icon = _closeIconNormal
            End If
            ' The hot icon overrides the selected or normal choice when this tab's Tag matches
            ' _highlightedClosePath.
            If _tabDocuments.TabPages(e.Index).Tag = _highlightedClosePath Then
                icon = _closeIconHot
            End If
            ' The icon sits 4 scaled pixels inside the right edge and is centered vertically; for
            ' a tab at top 0 with height 24 and a 16-pixel icon, y is 4.
            Dim iconLocation As New Point(e.Bounds.Right - icon.Width - ImageHelpers.ScaleAndRound(4), CInt(e.Bounds.Top + (e.Bounds.Height - icon.Height) / 2))
            e.Graphics.DrawImageUnscaled(icon, iconLocation)
            Dim iconBounds As New Rectangle(iconLocation, icon.Size)
            Dim key As String = CStr(_tabDocuments.TabPages(e.Index).Tag)
            ' A tab with no matching layout still gets its icon drawn, but no bounds are stored.
            If Not _documents.ContainsKey(key) Then
                Return
            End If
            ' Records where the icon was drawn, on the layout that belongs to this tab.
            _documents(key).CloseIconBounds = iconBounds
            ' The selected tab also gets an outline around its page bounds grown by one pixel on
            ' each side.
            If (e.State And DrawItemState.Selected) <> 0 Then
                Dim pageBounds As Rectangle = _tabDocuments.TabPages(e.Index).Bounds
                pageBounds.Inflate(1, 1)
                e.Graphics.DrawRectangle(RecordHelpers.BrushPalette.Linen.Pen, pageBounds)
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62804), "")
        End Try
    End Sub
End Class
