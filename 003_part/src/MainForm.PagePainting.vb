' Draws the print preview of the open document in its tab, arranges that document's pages in a
' centred grid, and fills the welcome screen. PaintTabPage finds the PrintLayout through the tab's
' Tag in _documents and calls LayoutPages when the layout has no page rectangles yet. It then
' draws only the pages that fall in view, records their framed rectangles in _pageAreas, and
' updates the first, last and current page. At full resolution the painted surface is copied into
' _layoutCache together with the scroll position, zoom and dpi, so that a later paint can blit
' that image when IsLayoutCached accepts it. LayoutPages converts page sizes from millimetres with
' ToPixels and sets AutoScrollMinSize, which PaintTabPage uses to centre the pages.
' ShowWelcomePage fills placeholders in an HTML resource and shows the welcome panel only while no
' documents are open.
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Отрисовка редактора в предпросмотре печати
    ''' </summary>
    ''' <param name="sender">Элемент, в который отображается редактор</param>
    ''' <param name="e">Параметры отрисовки</param>
    Private Sub PaintTabPage(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            If _tabDocuments.TabCount = 0 Then Exit Sub
            Dim page As TabPage = TryCast(sender, TabPage)
            If page Is Nothing Then Exit Sub
            ' The tab's Tag is the key into _documents, so a tab with no registered layout is
            ' skipped.
            If _documents.ContainsKey(page.Tag) = False Then Exit Sub
            Dim layout As PrintLayout = _documents(page.Tag)
            If IsLayoutCached(layout, page) = True Then
                ' Cached path: the stored image is copied to the client origin, reading from the
                ' page's Bounds location, and no pages are redrawn.
                e.Graphics.DrawImage(_layoutCache.Image, New Rectangle(Point.Empty, _layoutCache.Image.Size), New Rectangle(page.Bounds.Location, _layoutCache.Image.Size), GraphicsUnit.Pixel)
            Else
                If layout.FullResolution = True Then
                    ' The old cached image is released here because a new capture will replace it
                    ' at the end of this paint.
                    AppUtilities.DisposeAndNull(_layoutCache.Image)
                End If
                ' Page rectangles are built on first use. If they are still empty after
                ' LayoutPages, for example because that method left early or logged an error,
                ' nothing is drawn.
                If layout._pageBounds.Count = 0 Then
                    LayoutPages(layout)
                    If layout._pageBounds.Count = 0 Then Exit Sub
                End If
                ' The hit areas are rebuilt on every full paint. The highlight loop below reads
                ' them on both the cached and the uncached path.
                layout._pageAreas.Clear()
                e.Graphics.Clear(RecordHelpers.BrushPalette.Ivory.Color) ' Цвет фона
                Dim scrollX As Integer = page.HorizontalScroll.Value
                Dim scrollY As Integer = page.VerticalScroll.Value
                ' Page bounds are in scrolled content coordinates, so the view is the scroll
                ' offset plus the client size.
                Dim visibleRect As New Rectangle(scrollX, scrollY, page.ClientRectangle.Width, page.ClientRectangle.Height)
                Dim offsetX As Integer = 0
                If page.AutoScrollMinSize.Width < page.ClientRectangle.Width Then
                    ' Content narrower than the client is centred. For a client 1000 wide and a
                    ' minimum size of 800, offsetX is 100. CInt rounds halves to even, so 100.5
                    ' also gives 100.
                    offsetX = CInt((page.ClientRectangle.Width - page.AutoScrollMinSize.Width) / 2)
                End If
                Dim offsetY As Integer = 0
                If page.AutoScrollMinSize.Height < page.ClientRectangle.Height Then
                    offsetY = CInt((page.ClientRectangle.Height - page.AutoScrollMinSize.Height) / 2)
                End If
                Dim firstVisible As Integer = -1
                ' Finds the first page that meets the view. The drawing loop starts there.
                For pageIndex As Integer = 0 To layout._pageBounds.Count - 1
                    If layout._pageBounds(pageIndex).IntersectsWith(visibleRect) = True Then
                        firstVisible = pageIndex
                        Exit For
                    End If
                Next
                ' A page counts as filled when more than 40% of its area is visible. For a 600×800
                ' page the limit is 192000 square pixels.
                Dim minArea As Integer = layout._pageBounds(0).Width * layout._pageBounds(0).Height * 0.4
                Dim firstFilled As Integer = -1
                Dim lastFilled As Integer = -1
                Dim lastDrawn As Integer = firstVisible
                Dim bestSize As Size = Size.Empty
                Dim nextCurrent As Integer = 0
                Dim currentFound As Boolean = False
                ' Stops at the first page that no longer meets the view, so only a consecutive run
                ' of pages in list order is drawn.
                For pageIndex As Integer = firstVisible To layout._pageBounds.Count - 1
                    If layout._pageBounds(pageIndex).IntersectsWith(visibleRect) = False Then
                        Exit For
                    End If
                    Dim pageRect As Rectangle = layout._pageBounds(pageIndex)
                    ' Converts content coordinates to client coordinates by subtracting the scroll
                    ' offset and adding the centring offset.
                    pageRect.Offset(-page.HorizontalScroll.Value + offsetX, -page.VerticalScroll.Value + offsetY)
                    ' Найдём наиболее заполненную страницу
                    If firstFilled < 0 Then
                        ' firstFilled keeps the first page that passes the 40% test, and
                        ' lastFilled, set below, keeps the last one.
                        Dim firstIntersection As Rectangle = Rectangle.Intersect(layout._pageBounds(pageIndex), visibleRect)
                        If firstIntersection.Width * firstIntersection.Height > minArea Then
                            firstFilled = pageIndex
                        End If
                    End If
                    Dim intersection As Rectangle = Rectangle.Intersect(layout._pageBounds(pageIndex), visibleRect)
                    If intersection.Width * intersection.Height > minArea Then
                        lastFilled = pageIndex
                    End If
                    ' Закрасим прямоугольник белым цветом и отрисуем страницу
                    e.Graphics.FillRectangle(Brushes.White, pageRect)
                    layout.DrawPage(e.Graphics, pageRect, pageIndex)
                    ' Отобразим рамку безопасности
                    pageRect.Inflate(1, 1) : pageRect.Width -= 1 : pageRect.Height -= 1
                    ' The rectangle is grown by 1 and then narrowed by 1 because DrawRectangle
                    ' covers width+1 pixels. The grey line therefore sits exactly one pixel
                    ' outside the page.
                    e.Graphics.DrawRectangle(RecordHelpers.BrushPalette.Grey.Pen, pageRect)
                    ' Each ramp pen draws one pixel further out, giving a border Ramp.Length
                    ' pixels wide. The fully grown rectangle is what goes into _pageAreas.
                    For rampIndex As Integer = 0 To RecordHelpers.BrushPalette.Ramp.Length - 1
                        pageRect.Inflate(1, 1)
                        e.Graphics.DrawRectangle(RecordHelpers.BrushPalette.Ramp(rampIndex).Pen, pageRect)
                    Next
                    lastDrawn = pageIndex
                    ' The current page is chosen only while it has not been found among the drawn
                    ' pages. A negative nextCurrent, -(index+1), marks the page with the largest
                    ' visible area found so far, and the comparison continues while the value is
                    ' not positive.
                    If nextCurrent <= 0 AndAlso currentFound = False Then
                        Dim visiblePart As Rectangle = Rectangle.Intersect(layout._pageBounds(pageIndex), visibleRect)
                        If visiblePart.IsEmpty = True Then
                            nextCurrent = pageIndex + 1
                        ElseIf bestSize.Width * bestSize.Height < visiblePart.Width * visiblePart.Height Then
                            nextCurrent = -pageIndex - 1
                            bestSize = visiblePart.Size
                        End If
                    End If
                    ' Page numbers in the hit areas are 1-based, matching CurrentPage.
                    layout._pageAreas.Add(New PrintLayout.PageArea(pageRect, pageIndex + 1))
                    ' If the existing current page is among the drawn pages, it is kept.
                    If currentFound = False Then currentFound = (pageIndex + 1) = layout.CurrentPage
                Next
                ' If no page passes the 40% test, the first and last drawn pages are used as the
                ' visible range.
                If firstFilled < 0 Then firstFilled = firstVisible
                If lastFilled < 0 Then lastFilled = lastDrawn
                layout.FirstVisiblePage = firstFilled + 1
                layout.LastVisiblePage = lastFilled + 1
                UpdatePageText(layout)
                If currentFound = False Then
                    ' The sign is dropped to get the page number. For example, index 2 with the
                    ' largest visible part gives -3, and CurrentPage becomes 3.
                    If nextCurrent < 0 Then nextCurrent = -nextCurrent
                    If nextCurrent <> 0 Then layout.CurrentPage = nextCurrent
                    UpdatePageControls()
                End If
                If layout.FullResolution = True Then
                    With _layoutCache
                        ' GetCurrentObject with ObjBitmap takes the bitmap selected into the paint
                        ' device context, and FromHbitmap turns it into an Image for the cache.
                        Dim hdc As IntPtr = e.Graphics.GetHdc
                        If CInt(hdc) <> 0 Then
                            Dim bitmapHandle As Integer = GetCurrentObject(CInt(hdc), ObjBitmap)
                            If bitmapHandle <> 0 Then
                                .Image = Image.FromHbitmap(bitmapHandle)
                                ' These stored values are the state that IsLayoutCached can
                                ' compare against before the image is reused.
                                .ClientSize = page.ClientRectangle.Size
                                .FilePath = layout.FilePath
                                .ScrollPosition = New Point(page.HorizontalScroll.Value, page.VerticalScroll.Value)
                                .ScrollMinSize = page.AutoScrollMinSize
                                ' A PendingZoom of 0 means no zoom is pending. This is the same
                                ' rule LayoutPages uses, so the cached zoom matches the layout
                                ' that was drawn.
                                If layout.PendingZoom = 0 Then
                                    .Zoom = layout.Zoom
                                Else
                                    .Zoom = layout.PendingZoom
                                End If
                                .Dpi = _dpi
                            End If
                            ' The HDC must be released before e.Graphics is used again, because
                            ' the highlight below draws with it.
                            e.Graphics.ReleaseHdc()
                        End If
                    End With
                End If
            End If
            For Each area As PrintLayout.PageArea In layout._pageAreas
                If area.PageNumber = layout.CurrentPage Then
                    Dim highlight As Rectangle = area.Area
                    ' Shrinks the stored area by Ramp.Length, which lands on the grey frame. With
                    ' page x=px, the stored x is px-1-Ramp.Length, so the result is x=px-1. The
                    ' second, grown rectangle covers the first ramp ring.
                    highlight.Inflate(-(RecordHelpers.BrushPalette.Ramp.Length - 1) - 1, -(RecordHelpers.BrushPalette.Ramp.Length - 1) - 1)
                    e.Graphics.DrawRectangle(SystemPens.Highlight, highlight)
                    highlight.Inflate(1, 1)
                    e.Graphics.DrawRectangle(SystemPens.Highlight, highlight)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed paint does not escape the Paint
            ' handler.
            AppUtilities.LogException(ex, StringPool.ResolveString("гу~XS", 62894), "")
        End Try
    End Sub

    ''' <summary>
    ''' Параметры отрисовки редактора
    ''' </summary>
    ''' <param name="layout">Редактор</param>
    Private Sub LayoutPages(ByVal layout As PrintLayout)
        Try
            If layout Is Nothing Then Exit Sub
            ' Widths come from the selected tab, not from a tab passed in.
            Dim tab As TabPage = _tabDocuments.SelectedTab
            If tab Is Nothing Then Exit Sub
            Dim bounds As Rectangle = tab.ClientRectangle
            Dim zoom As Single = Nothing
            If layout.PendingZoom = 0 Then
                zoom = layout.Zoom
            Else
                zoom = layout.PendingZoom
            End If
            ' For example, a page 210 mm wide at 96 dpi becomes 794 px, and at zoom 0.5 it becomes
            ' 397 px.
            Dim pageSize As Size = New Size(ToPixels(layout.Info.Width) * zoom, ToPixels(layout.Info.Height) * zoom)
            ' The left margin and a vertical scrollbar's width are subtracted from the available
            ' width.
            Dim availableWidth As Integer = bounds.Right - _pageMargin - SystemInformation.VerticalScrollBarWidth
            ' For an available width of 1000, a page width of 397 and a margin of 20, 1000 \ 417
            ' gives 2 columns.
            Dim columns As Integer = availableWidth \ (pageSize.Width + _pageMargin)
            ' At least one column is kept, even when a page is wider than the view.
            If columns = 0 Then columns = 1
            Dim y As Integer = _pageMargin
            Dim x As Integer = _pageMargin
            Dim maxRight As Integer = 0
            layout._pageBounds.Clear()
            For i As Integer = 0 To layout.PageCount - 1
                Dim pageRect As New Rectangle(New Point(x, y), pageSize)
                layout._pageBounds.Add(pageRect)
                If pageRect.Right > maxRight Then maxRight = pageRect.Right
                If i < layout.PageCount - 1 Then
                    ' The row wraps when the next page's right edge would pass the available
                    ' width.
                    If pageRect.Right + _pageMargin + pageSize.Width > availableWidth Then
                        If i + 1 + columns > layout.PageCount Then
                            ' A short last row is centred under the widest row. With 5 pages, 2
                            ' columns, w=397 and m=20, rowWidth is 397, totalWidth is 814, and x =
                            ' CInt(228.5) = 228.
                            Dim rowWidth As Integer = (layout.PageCount - (i + 1)) * (pageSize.Width + _pageMargin) - _pageMargin
                            Dim totalWidth As Integer = maxRight - _pageMargin
                            x = CInt(_pageMargin + (totalWidth - rowWidth) / 2)
                        Else
                            x = _pageMargin
                        End If
                        y = pageRect.Bottom + _pageMargin
                    Else
                        x = pageRect.Right + _pageMargin
                    End If
                End If
            Next
            Dim lastPage As Rectangle = layout._pageBounds(layout.PageCount - 1)
            Dim bottom As Integer = lastPage.Bottom
            ' The scroll area reaches the rightmost edge and the bottom of the last page, plus one
            ' margin each. The last page lies in the last row.
            tab.AutoScrollMinSize = New Size(maxRight + _pageMargin, bottom + _pageMargin)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("гу~XV", 61610), "")
        End Try
    End Sub

    ''' <summary>
    ''' Переводит единицы в пиксели
    ''' </summary>
    ''' <param name="millimeters">Значение миллиметров</param>
    ''' <returns>Обновлённое значение пиксели</returns>
    Private Function ToPixels(ByVal millimeters As Single) As Integer
        ' Millimetres divided by 25.4 give inches, and inches times dpi give pixels.
        Return CInt(millimeters / 25.4F * _dpi)
    End Function

    ''' <summary>
    ''' Отображение справочной информации
    ''' </summary>
    Private Sub ShowWelcomePage()
        Try
            ' Runs only once _isShown is set.
            If _isShown = True Then
                _lblWelcomeBottomDesc.Text = StringCodec.Format(StringPool.ResolveString("ОперацияVsЕщёОперация", 60499))
                _lnkWelcomeBottom.Text = StringCodec.Format(StringPool.ResolveString("BВРаботеVО программе...", 58647))
                _lblWelcomeBottomInfo.Text = StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо программе...", 60464), AppUtilities.GetAppVersion) &
                    StringPool.ResolveString("VS,V", 62131) & My.Application.Info.Copyright & StringPool.ResolveString(", ", 59433) & My.Application.Info.CompanyName &
                    StringPool.ResolveString("VS,V", 62131) & StringCodec.Format(StringPool.ResolveString("ОперацияVМstrСтраницаVMstrПодключения", 61095))
                ' The banner is scaled to 760×92 logical pixels with ScaleAndRound.
                _picWelcomeTop.Image = AppUtilities.LoadImage(My.Resources.Resources.BinaryResource47, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(760), ImageHelpers.ScaleAndRound(92)), Color.Empty, True, 0)
                _tlpWelcomeBottom.BackColor = RecordHelpers.BrushPalette.Slate.Color
                _lblWelcomeBottomDesc.ForeColor = Color.White
                _lblWelcomeBottomInfo.ForeColor = RecordHelpers.BrushPalette.Mist.Color
                _lnkWelcomeBottom.ForeColor = Color.White
                _lnkWelcomeBottom.LinkColor = Color.White
                _lnkWelcomeBottom.ActiveLinkColor = RecordHelpers.BrushPalette.Mist.Color
                _lnkWelcomeBottom.Font = New Font(_lnkWelcomeBottom.Font.FontFamily, ImageHelpers.ScaleAndRound(WelcomeFontSize), FontStyle.Italic)
                _lblWelcomeBottomDesc.Font = New Font(_lnkWelcomeBottom.Font.FontFamily, ImageHelpers.ScaleAndRound(WelcomeFontSize))
                _lblWelcomeBottomInfo.Font = New Font(_lnkWelcomeBottom.Font.FontFamily, ImageHelpers.ScaleAndRound(WelcomeFontSize))
                Dim files As New List(Of String)
                ' Reads up to 16 registry values named from a pool string followed by the index.
                ' It keeps existing, distinct paths and stops at 4. List.Contains is
                ' case-sensitive, so paths that differ only in case are both kept.
                For i As Integer = 0 To 15
                    Dim filePath As String = AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & i, String.Empty)
                    If filePath <> String.Empty AndAlso IO.File.Exists(filePath) Then
                        If files.Contains(filePath) = False Then
                            files.Add(filePath)
                            If files.Count = 4 Then
                                Exit For
                            End If
                        End If
                    End If
                Next
                Dim html As String = String.Empty
                If files.Count <> 0 Then
                    ' One template is used when recent files exist and the other when none do. The
                    ' bottom label and link are shown only in the first case.
                    html = My.Resources.Resources.StringResource4
                Else
                    html = My.Resources.Resources.StringResource3
                End If
                _lblWelcomeBottomDesc.Visible = files.Count <> 0
                _lnkWelcomeBottom.Visible = files.Count <> 0
                html = html.Replace(StringPool.ResolveString("~BROWSER_WIDTH~", 61051), ImageHelpers.ScaleAndRound(760) & StringPool.ResolveString(" px", 59020))
                html = html.Replace(StringPool.ResolveString("~BROWSER_HEIGHT~", 59940), ImageHelpers.ScaleAndRound(346) & StringPool.ResolveString(" px", 59020))
                ' Sizes are inserted already scaled before ScaleHtmlNumbers runs. The language
                ' list and file list are inserted afterwards, so their content is not passed
                ' through scaling.
                html = ScaleHtmlNumbers(html)
                html = html.Replace(StringPool.ResolveString("~TITLE~", 58097), BuildLanguageListHtml())
                ' Each branch fills only the placeholders of the template chosen above.
                If files.Count <> 0 Then
                    html = html.Replace(StringPool.ResolveString("~FILES~", 62225), BuildRecentFilesHtml(files))
                    html = html.Replace(StringPool.ResolveString("~LNG_OPEN_LAST_DOC~", 62794), StringCodec.Format(StringPool.ResolveString("ОперацияVIHelpОткрытьImport последний open", 60213)))
                Else
                    html = html.Replace(StringPool.ResolveString("~LNG_REST_OF_DOC~", 62321), StringCodec.Format(StringPool.ResolveString("ОперацияVOnlineВАгентVАAгент...", 62296)))
                    html = html.Replace(StringPool.ResolveString("~LNG_REST_OF_DSC~", 63711), StringCodec.Format(StringPool.ResolveString("ОперацияVIHelpДанноеVI...", 57865)))
                    html = html.Replace(StringPool.ResolveString("~LNG_DOWNOAD_LINK~", 59135), StringCodec.Format(StringPool.ResolveString("ОперацияVOnlineВИHelpСайт конT...", 61682)))
                    html = html.Replace(StringPool.ResolveString("~LNG_TEMP_UNABLE~", 59635), StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо програмn...", 58293)))
                End If
                html = html.Replace(StringPool.ResolveString("~LNG_OVERVIEW~", 59596), StringCodec.Format(StringPool.ResolveString("АK::W.T3:BЯkzzЩzgОперацияVAВоVAВарианты...", 59247)))
                html = html.Replace(StringPool.ResolveString("~LNG_TRAINING~", 60788), StringCodec.Format(StringPool.ResolveString("ОперацияVБrfӘואВSrtА/Виды...", 61651)))
                html = html.Replace(StringPool.ResolveString("~LNG_FAQ~", 58695), StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо програмn...", 58075)))
                html = html.Replace(StringPool.ResolveString("~LNG_ABOUT~", 63058), StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо програмn...", 60715)))
                Dim donateText As String = String.Empty
                ' The donate text depends on whether an installed executable path is known.
                If AppUtilities.InstalledExecutablePath = String.Empty Then
                    donateText = StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо програмn...", 61670))
                Else
                    donateText = StringCodec.Format(StringPool.ResolveString("ОперацияVПrfПраваVПerfПо програмn...", 61615))
                End If
                html = html.Replace(StringPool.ResolveString("~DONATE_TEXT~", 59239), donateText)
                _wbWelcome.DocumentText = html
                ' The welcome panel is visible only while _documents is empty.
                _tlpWelcome.Visible = _documents.Count = 0
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown.
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60926), "")
        End Try
    End Sub

End Class
