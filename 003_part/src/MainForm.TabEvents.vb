' Handles the document tab strip: hovering over and clicking close icons, closing one or all
' documents, blocking tab selection during a close, page-number tooltips, wheel-step scrolling and
' repaint requests. Each document is keyed in _documents by file path, and its tab page carries
' the same path in its Tag. MouseMove and MouseLeave keep _closeTargetPath and
' _highlightedClosePath in step with the close icon under the pointer, and a click closes a
' document only when it matches the path from the last hover. RemoveEntry detaches a page's
' handlers, removes the page, disposes the PrintLayout and picks the next tab, while the Selecting
' handler reads _closeTargetPath to cancel selecting that tab. InvalidatePaint asks for a quick
' repaint with FullResolution off and restarts PaintRefreshTimer, MarkAllDirty repaints at full
' resolution, and IsLayoutCached accepts the single cached snapshot only when nothing it depends
' on has changed.
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Member variables"

#End Region

#Region "Property methods"


    ''' <summary>
    ''' Updates the hover state and the cursor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UpdateHoverCursor(sender As Object, e As MouseEventArgs) Handles _tabDocuments.MouseMove

        Try

            Dim newCursor As Cursor = Cursors.Default

            ' FindEntryAt tests only close-icon bounds, so the hand cursor shows over a close icon
            ' and not over the rest of the tab header.
            Dim hoveredEntry As PrintLayout = FindEntryAt(e.Location)
            If hoveredEntry IsNot Nothing Then
                _closeTargetPath = hoveredEntry.FilePath
                newCursor = Cursors.Hand
            Else
                _closeTargetPath = String.Empty
            End If
            ' The tab control is refreshed only when the highlighted path changes, so moving
            ' within one icon refreshes once on entry and once on exit, not on every mouse move.
            If Me._highlightedClosePath <> _closeTargetPath Then
                Me._highlightedClosePath = Me._closeTargetPath
                Me._tabDocuments.Refresh()
            End If

            If Not Me._tabDocuments.Cursor.Equals(newCursor) Then
                Me._tabDocuments.Cursor = newCursor
            End If

        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59568), "")
        End Try
    End Sub

    ''' <summary>
    ''' Reset cursor (out of the control)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ResetHoverCursor(sender As Object, e As EventArgs) Handles _tabDocuments.MouseLeave

        Try
            ' Leaving the control clears the close target, so a later click cannot close anything
            ' until a fresh MouseMove over an icon sets it again.
            Me._tabDocuments.Cursor = Cursors.Default
            Me._closeTargetPath = String.Empty
            If Me._highlightedClosePath <> String.Empty Then
                Me._highlightedClosePath = String.Empty
                Me._tabDocuments.Refresh()
            End If
        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62855), "")
        End Try

    End Sub


#End Region

#Region "Document processing, excluding RFS"

    ''' <summary>
    ''' Finds the document whose bounds contain the location
    ''' </summary>
    ''' <param name="location">Location</param>
    Private Function FindEntryAt(location As Point) As PrintLayout

        Dim foundEntry As PrintLayout = Nothing

        Try

            ' An empty dictionary gives the same result as no hit: Nothing.
            If Me._documents.Count = 0 Then Return Nothing

            For Each pair As KeyValuePair(Of String, PrintLayout) In Me._documents
                ' Entries with empty close-icon bounds are never hit. The first entry in
                ' dictionary order whose bounds contain the point wins, so overlapping bounds
                ' resolve by enumeration order.
                If (Not pair.Value.CloseIconBounds.IsEmpty) Then
                    If (pair.Value.CloseIconBounds.Contains(location)) Then
                        foundEntry = pair.Value
                        Exit For
                    End If
                End If
            Next

        Catch ex As System.Exception
            ' After an exception, whatever was found before it is returned, which is usually
            ' Nothing.
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57822), "")
        End Try

        Return foundEntry


    End Function

    ''' <summary>
    ''' Closes the document that was clicked while under the mouse
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseEntryOnClick(sender As Object, e As MouseEventArgs) Handles _tabDocuments.MouseClick
        Dim clickedEntry As PrintLayout
        Try
            ' A click closes only if it lands on a close icon and that icon belongs to the path
            ' recorded by the last hover; a click that no MouseMove over that icon preceded is
            ' ignored.
            clickedEntry = Me.FindEntryAt(e.Location)
            If clickedEntry Is Nothing Then Return
            If clickedEntry.FilePath <> Me._closeTargetPath Then Return
            Me.RemoveEntry(clickedEntry)
        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58814), "")
        Finally
            ' Cleared in Finally, even when removal throws, so a stale target cannot go on
            ' cancelling tab selection in CancelTabSelection.
            Me._closeTargetPath = String.Empty
        End Try
    End Sub


    ''' <summary>
    ''' Closes the selected tab if onlySelected is true, otherwise all tabs.
    ''' </summary>
    Private Sub CloseTabs(onlySelected As Boolean)

        Try
            If Me._documents.Count = 0 Then Return
            If onlySelected Then
                Dim selectedPage As TabPage = Me._tabDocuments.SelectedTab
                If selectedPage Is Nothing Then Return
                ' The Tag holds the file path; a tab with an empty Tag, or a path missing from
                ' _documents, closes nothing.
                Dim key As String = CStr(selectedPage.Tag)
                If key = String.Empty Then Return
                If Not Me._documents.ContainsKey(key) Then Return
                Dim entry As PrintLayout = Me._documents.Item(key)
                Me.RemoveEntry(entry)
            Else
                ' The flag stays set for the whole bulk close and is cleared in Finally on every
                ' path, including the onlySelected branch.
                Me._suppressSidePanelUpdate = True
                ' The values are copied first because RemoveEntry removes from _documents, and
                ' changing a Dictionary while enumerating it throws.
                Dim entries As New List(Of PrintLayout)
                For Each pair As KeyValuePair(Of String, PrintLayout) In Me._documents
                    entries.Add(pair.Value)
                Next
                For Each entry As PrintLayout In entries
                    Me.RemoveEntry(entry)
                Next
            End If
            Return
        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61695), "")
        Finally
            Me._suppressSidePanelUpdate = False
        End Try

    End Sub


    ''' <summary>
    ''' Closes and removes the view of a document
    ''' </summary>
    ''' <param name="entry"></param>
    ''' <remarks></remarks>
    Private Sub RemoveEntry(entry As PrintLayout)

        Try
            If entry Is Nothing Then Return
            ' Setting the close target before touching the page makes CancelTabSelection cancel
            ' any Selecting event for this page while it is being removed.
            Me._closeTargetPath = entry.FilePath

            Dim found As Boolean = False
            ' Ends as i if the removed page was selected, or -1 if it was not. Afterwards, 0
            ' selects the new first tab, a value above 0 selects the tab before it, and -1 leaves
            ' the selection alone. For example, removing the selected tab at index 3 selects the
            ' tab now at index 2.
            Dim selectedIndex As Integer = 0

            For i As Integer = 0 To Me._tabDocuments.TabPages.Count - 1
                Dim page As TabPage = Me._tabDocuments.TabPages(i)
                ' Only the first page whose Tag equals the path is removed.
                If page.Tag = entry.FilePath Then
                    If Me._tabDocuments.SelectedTab Is page Then
                        selectedIndex = i
                    Else
                        selectedIndex = -1
                    End If
                    ' The page's event handlers are detached before removal so that the removed
                    ' page no longer calls into this form.
                    RemoveHandler page.Paint, AddressOf PaintTabPage
                    RemoveHandler page.Scroll, AddressOf OnTabScrolled
                    RemoveHandler page.MouseMove, AddressOf UpdateTooltip
                    RemoveHandler page.MouseWheel, AddressOf OnMouseWheel
                    ' the focus and the selection leave the page first: Mono's TabControl reads its selection while it removes
                    ' a page (taking the focus back, painting) and keeps it on the next page without showing that page
                    If page.ContainsFocus Then Me._tabDocuments.Focus()
                    If selectedIndex = i Then Me._tabDocuments.SelectedIndex = -1
                    Me._tabDocuments.TabPages.Remove(page)
                    found = True
                    Exit For
                End If
            Next

            ' Nothing more is done unless a page was actually removed.
            If Not found Then Return

            RemoveHandler entry.ZoomChanged, AddressOf OnDocumentZoomChanged
            ' The entry is removed from the dictionary before it is disposed, so no lookup by path
            ' can return a disposed layout.
            Me._documents.Remove(entry.FilePath)
            AppUtilities.DisposeAndNull(entry)
            ' Clearing the target lets the remaining tabs, including one with the same path, be
            ' selected again.
            Me._closeTargetPath = String.Empty

            If Me._tabDocuments.TabPages.Count <> 0 Then
                If selectedIndex = 0 Then
                    Me._tabDocuments.SelectTab(Me._tabDocuments.TabPages(0))
                ElseIf selectedIndex > 0 Then
                    Me._tabDocuments.SelectTab(Me._tabDocuments.TabPages(selectedIndex - 1))
                End If
            Else
                ' When the last document closes, the welcome page takes over, the tab control is
                ' hidden, and the status, page and printer displays are updated to match.
                Me.ShowWelcomePage()
                Me._tabDocuments.Visible = False
                Me.UpdateStatusPanes()
                Me.UpdatePageControls()
                Me.UpdatePrinterTooltip()
            End If

            ' Runs after both branches, whether or not any tabs remain.
            Me.UpdateOpenButtons()
        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57401), "")
        End Try

    End Sub


    ''' <summary>
    ''' Blocks selecting the tab of the document under the mouse or being closed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CancelTabSelection(sender As Object, e As TabControlCancelEventArgs) Handles _tabDocuments.Selecting

        ' With an empty close target every selection is allowed. Otherwise only the tab whose Tag
        ' equals the target is cancelled, which covers both a hovered close icon (clicking it does
        ' not first select that tab) and a page being removed.
        Try

            ' only that tab: Mono's TabControl selects a remaining tab while a page is removed, and must be let do so
            e.Cancel = (Me._closeTargetPath <> String.Empty AndAlso e.TabPage IsNot Nothing AndAlso CStr(e.TabPage.Tag) = Me._closeTargetPath)

        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60424), "")
        End Try

    End Sub

#End Region

#Region "Display rendering"


    Private Sub OnSelectedTabChanged(sender As Object, e As EventArgs) Handles _tabDocuments.SelectedIndexChanged

        Try
            ' Everything that depends on the active document is brought up to date; zoom controls
            ' are synced only when there is an active document.
            Me.UpdateStatusPanes()
            Me.UpdatePrinterTooltip()
            Dim activeEntry As PrintLayout = Me.ActiveDocument
            If activeEntry IsNot Nothing Then
                Me.SyncZoomControls(activeEntry)
            End If
            Me.UpdatePageControls()
            Me.UpdateSidePanel()
        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61394), "")
        End Try
    End Sub


    ''' <summary>
    ''' Shows the tooltip of the page area under the mouse
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UpdateTooltip(sender As Object, e As MouseEventArgs)

        Try

            Dim page As TabPage = TryCast(sender, TabPage)
            If page Is Nothing Then Return

            ' Pages whose Tag is not a key in _documents get no tooltip.
            If Not Me._documents.ContainsKey(CStr(page.Tag)) Then Return

            Dim entry As PrintLayout = Me._documents.Item(CStr(page.Tag))
            If entry Is Nothing Then Return

            Dim tipText As String = String.Empty
            ' The first page area containing the pointer gives the page number; with none, the tip
            ' text stays empty.
            For Each area As PrintLayout.PageArea In entry._pageAreas
                If area.Area.Contains(e.Location) Then
                    tipText = StringCodec.Format(StringPool.ResolveString("", 60415), New String() {CStr(area.PageNumber)})
                    Exit For
                End If
            Next

            Dim currentTip As String = Me._ttMain.GetToolTip(page)
            ' The tooltip is re-shown only when its text changes, which avoids flicker on every
            ' mouse move. An active tip is hidden first.
            If tipText <> currentTip Then
                If Me._ttMain.Active Then Me._ttMain.Hide(page)
                Me._ttMain.Show(tipText, page)
            End If

        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61426), "")
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Re-render when the scroll bar scrolls
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnTabScrolled(sender As Object, e As ScrollEventArgs)

        Try

            ' Each scroll gives a quick, reduced-resolution repaint and restarts the refresh
            ' timer.
            Me.InvalidatePaint()

        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59122), "")
        End Try

    End Sub

    ''' <summary>
    ''' Scroll in scaled 64 px increments.
    ''' </summary>
    ''' <param name="direction">-1 = up, 1 = down</param>
    ''' <param name="page">The tab</param>
    ''' <remarks></remarks>
    Private Sub ScrollTabPage(direction As Integer, page As TabPage)

        Try
            Dim currentValue As Integer = page.VerticalScroll.Value

            Dim startValue As Integer = currentValue

            ' At the top, scrolling up does nothing. At the bottom (value plus visible height
            ' reaching AutoScrollMinSize.Height), scrolling down does nothing.
            If startValue = 0 Then
                If direction < 0 Then Return
            End If

            If currentValue + page.ClientRectangle.Height >= page.AutoScrollMinSize.Height Then
                If direction > 0 Then Return
            End If

            ' The 64-pixel step is scaled, then signed by direction. For example, if the scaled
            ' step were 80, going up from 100 gives 20, while going up from 30 gives -50, which is
            ' clamped to Minimum.
            Dim stepSize As Integer = ImageHelpers.ScaleAndRound(64) * direction
            Dim targetValue As Integer = currentValue + stepSize

            ' The upper clamp is AutoScrollMinSize.Height, not that height minus the visible
            ' height.
            If targetValue > page.AutoScrollMinSize.Height Then targetValue = page.AutoScrollMinSize.Height
            If targetValue < page.VerticalScroll.Minimum Then targetValue = page.VerticalScroll.Minimum

            ' The quick repaint and the timer restart are requested before the scroll value
            ' changes.
            Me.InvalidatePaint()

            page.VerticalScroll.Value = targetValue
            ' PerformLayout is called so the new scroll value is applied to the page layout.
            page.PerformLayout()

        Catch ex As System.Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58906), "")
        End Try

    End Sub


#Region "Paint refresh"


    ''' <summary>
    ''' Triggers a refresh in current window
    ''' </summary>
    Private Sub InvalidatePaint()
        Try

            Dim refreshTimer As Timer = Me.PaintRefreshTimer

            ' Stopping and restarting the timer postpones its tick until calls stop arriving for
            ' one interval, so rapid scrolling keeps delaying it.
            refreshTimer.Stop()

            For Each pair In Me._documents
                ' Every document, not only the selected one, loses its cached page bounds and is
                ' marked not full resolution.
                pair.Value._pageBounds.Clear()
                pair.Value.FullResolution = False
            Next

            ' Without a selected tab or an active document, the method returns with the timer
            ' still stopped.
            If Me._tabDocuments.SelectedTab Is Nothing Then Return
            If Me.ActiveDocument Is Nothing Then Return

            Me._tabDocuments.SelectedTab.Refresh()

            Me.PaintRefreshTimer.Start()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62465), "")
        End Try

    End Sub

    ''' <summary>
    ''' Requests an immediate full-resolution repaint of the selected tab
    ''' </summary>
    Private Sub MarkAllDirty()

        Try

            ' Same clearing as InvalidatePaint but with FullResolution set, which IsLayoutCached
            ' requires before it can accept the cache.
            For Each pair In Me._documents
                pair.Value._pageBounds.Clear()
                pair.Value.FullResolution = True
            Next

            If Me._tabDocuments.SelectedTab IsNot Nothing Then Me._tabDocuments.SelectedTab.Refresh()

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63453), "")
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether the cached layout still matches the document and the tab
    ''' </summary>
    Private Function IsLayoutCached(entry As PrintLayout, page As TabPage) As Boolean

        Dim isCached As Boolean = False

        Try

            ' In a Boolean function, Return Nothing yields False, so every early exit means "not
            ' cached".
            If entry Is Nothing Then Return Nothing
            If page Is Nothing Then Return Nothing

            ' _layoutCache holds one snapshot, so it can match only one document path at a time.
            Dim snapshot As LayoutSnapshot = Me._layoutCache

            If snapshot.Dpi <> _dpi Then Return Nothing
            If snapshot.Image Is Nothing Then Return Nothing
            If snapshot.FilePath <> entry.FilePath Then Return Nothing

            If Not entry.FullResolution Then Return Nothing

            ' While a zoom is pending (nonzero), the snapshot must match PendingZoom instead of
            ' the current Zoom.
            If entry.PendingZoom <> 0 Then
                If snapshot.Zoom <> entry.PendingZoom Then Return Nothing
            Else
                If snapshot.Zoom <> entry.Zoom Then Return Nothing
            End If

            ' The snapshot is valid only if the scroll extent, the scroll position and the visible
            ' size all equal the page's current values.
            If Not snapshot.ScrollMinSize.Equals(page.AutoScrollMinSize) Then Return Nothing
            If Not snapshot.ScrollPosition.Equals(New Point(page.HorizontalScroll.Value, page.VerticalScroll.Value)) Then Return Nothing
            If Not snapshot.ClientSize.Equals(page.ClientRectangle.Size) Then Return Nothing

            isCached = True

        Catch ex As System.Exception
            ' An exception also yields False, because isCached is set only on the last step.
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61463), "")
        End Try

        Return isCached

    End Function

#End Region


End Class
