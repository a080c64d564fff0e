' Builds the ribbon status bar and keeps its zoom panes in step with the active document.
' InitializeStatusBar creates the panes by numeric ID, sets the three constants that map the 0–100
' slider onto zoom percentages, and attaches a message tracker to the status bar window. Pane
' clicks, slider commands and StepZoom compute a new zoom and either apply it to Zoom at once (fit
' panes) or store it in PendingZoom and repaint. SyncZoomControls and UpdateStatusPanes push the
' document's state back into the panes, while the mouse handler and ResetHotPane share _hotPaneId
' to highlight one fit pane at a time.
Imports System.Globalization
Imports XtremeCommandBars

Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Multiplier of the exponential slider-to-zoom mapping; zero until InitializeStatusBar runs,
    ''' which SyncZoomControls treats as not ready.
    ''' </summary>
    Private _sliderZoomScale As Double

    ''' <summary>
    ''' Builds the panes of the status bar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeStatusBar()
        ' Safe to call again: an earlier tracker is released and all panes are removed before the
        ' panes are rebuilt, so nothing is duplicated.
        Try
            If RibbonStatusBarSubclass IsNot Nothing Then
                RibbonStatusBarSubclass.ReleaseHandle()
                Me.RibbonStatusBarSubclass = Nothing
            End If

            RibbonStatusBar = _cmbRibbon.StatusBar
            RibbonStatusBar.Visible = True
            RibbonStatusBar.SetAllCaps(True)
            RibbonStatusBar.IdleText = String.Empty

            If RibbonStatusBarSubclass Is Nothing Then
                ' The tracker watches the status bar's native window for Windows mouse-move (512)
                ' and mouse-leave (675) messages and raises them as MessageReceived, which
                ' OnStatusBarMouseMessage handles.
                RibbonStatusBarSubclass = New AppUtilities.MouseHoverTracker(New IntPtr(RibbonStatusBar.hWnd), New Integer() {512, 675})
            End If

            ' Panes are appended in the order below, so this sequence fixes their left-to-right
            ' order; later code finds them by ID only.
            RibbonStatusBar.RemoveAll()

            Dim pagePane As StatusBarPane = RibbonStatusBar.AddPane(60000)
            pagePane.Alignment = XTPTextAlignment.xtpAlignCenter
            pagePane.SetPadding(ImageHelpers.ScaleAndRound(16), 0, ImageHelpers.ScaleAndRound(16), 0)

            Dim sizePane As StatusBarPane = RibbonStatusBar.AddPane(60003)
            sizePane.Alignment = XTPTextAlignment.xtpAlignCenter
            sizePane.SetPadding(ImageHelpers.ScaleAndRound(16), 0, ImageHelpers.ScaleAndRound(16), 0)

            Dim cellPane As StatusBarPane = RibbonStatusBar.AddPane(60004)
            cellPane.Alignment = XTPTextAlignment.xtpAlignCenter
            cellPane.SetPadding(ImageHelpers.ScaleAndRound(16), 0, ImageHelpers.ScaleAndRound(16), 0)

            Dim titlePane As StatusBarPane = RibbonStatusBar.AddPane(60005)
            titlePane.Alignment = XTPTextAlignment.xtpAlignCenter
            titlePane.SetPadding(ImageHelpers.ScaleAndRound(16), 0, ImageHelpers.ScaleAndRound(16), 0)
            titlePane.IconIndex = 60005

            ' The two stretching, disabled, borderless panes on either side of the progress pane
            ' act as spacers that take up the free width.
            RibbonStatusBar.AddPane(60115).Style = XTPStatusPaneStyle.SBPS_STRETCH Or XTPStatusPaneStyle.SBPS_DISABLED Or XTPStatusPaneStyle.SBPS_NOBORDERS

            Dim progressPane As StatusBarPane = RibbonStatusBar.AddPane(60114)
            ' The progress pane hosts the _picProgress control by window handle and starts hidden.
            progressPane.Handle = CInt(_picProgress.Handle)
            progressPane.Width = ImageHelpers.ScaleAndRound(240)
            progressPane.Visible = False

            RibbonStatusBar.AddPane(60116).Style = XTPStatusPaneStyle.SBPS_STRETCH Or XTPStatusPaneStyle.SBPS_DISABLED Or XTPStatusPaneStyle.SBPS_NOBORDERS

            Dim labelPane As StatusBarPane = RibbonStatusBar.AddPane(60009)
            labelPane.Alignment = XTPTextAlignment.xtpAlignCenter
            labelPane.SetPadding(ImageHelpers.ScaleAndRound(16), 0, 0, 0)

            Dim fitPagePane As StatusBarPane = RibbonStatusBar.AddPane(60011)
            fitPagePane.Alignment = XTPTextAlignment.xtpAlignCenter
            fitPagePane.SetPadding(0, 0, 0, 0)
            ' The three fit panes use their own ID as icon index; hover highlighting switches to
            ' ID + 100 and ResetHotPane switches back.
            fitPagePane.IconIndex = 60011

            Dim fitWidthPane As StatusBarPane = RibbonStatusBar.AddPane(60012)
            fitWidthPane.Alignment = XTPTextAlignment.xtpAlignCenter
            fitWidthPane.SetPadding(0, 0, 0, 0)
            fitWidthPane.IconIndex = 60012

            Dim fitLabelPane As StatusBarPane = RibbonStatusBar.AddPane(60013)
            fitLabelPane.Alignment = XTPTextAlignment.xtpAlignCenter
            fitLabelPane.SetPadding(0, 0, 0, 0)
            fitLabelPane.IconIndex = 60013

            Dim zoomPane As StatusBarPane = RibbonStatusBar.AddPane(60014)
            zoomPane.SetPadding(0, 0, 0, 0)
            zoomPane.Width = ImageHelpers.ScaleAndRound(32) + ImageHelpers.ScaleAndRound(16)
            zoomPane.SetPadding(ImageHelpers.ScaleAndRound(8), 0, ImageHelpers.ScaleAndRound(8), 0)
            zoomPane.Alignment = XTPTextAlignment.xtpAlignRight

            Dim sliderPane As StatusBarSliderPane = RibbonStatusBar.AddSliderPane(60015)
            ' The slider range 0–100 is the domain of the exponential zoom mapping set up below.
            sliderPane.SetTicks(5)
            sliderPane.Width = ImageHelpers.ScaleAndRound(215)
            sliderPane.Min = 0
            sliderPane.Max = 100

            'zoom = _sliderZoomOffset + _sliderZoomScale * Exp(_sliderZoomRate * slider / 100), 25% at 0 and 1600% at 100
            _sliderZoomOffset = 21.05263157894737
            ' Check of the constants: exp(_sliderZoomRate) = 400, so slider 100 gives 21.05 +
            ' 3.947 × 400 = 1600, slider 0 gives 25, and slider 50 gives 21.05 + 3.947 × 20 =
            ' 100%, placing 100% at the middle.
            _sliderZoomScale = 3.9473684210526314
            _sliderZoomRate = 2 * Math.Log(20)

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61327), "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the fit mode of the clicked pane to the active document
    ''' </summary>
    ''' <param name="pane"></param>
    ''' <remarks></remarks>
    Private Sub ApplyPaneZoomMode(pane As StatusBarPane) Handles RibbonStatusBar.PaneClick
        Try
            Dim layout As PrintLayout = ActiveDocument
            If layout Is Nothing Then Return

            Dim zoom As Single = layout.Zoom

            ' Panes other than the three fit panes leave zoom equal to the current value, so the
            ' check below returns without change.
            Select Case pane.Id
                Case 60011
                    zoom = CalculateFitZoom(layout, RecordHelpers.FitMode.FitPage)
                Case 60012
                    zoom = CalculateFitZoom(layout, RecordHelpers.FitMode.FitWidth)
                Case 60013
                    zoom = CalculateFitZoom(layout, RecordHelpers.FitMode.FitLabel)
            End Select

            If zoom = layout.Zoom Then Return

            ' The layout's stored page bounds are cleared before the zoom changes, so no bounds
            ' from the old zoom remain; the selected tab is then refreshed to repaint at the new
            ' zoom.
            layout._pageBounds.Clear()
            layout.Zoom = zoom

            _tabDocuments.SelectedTab.Refresh()

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61069), "")
        End Try
    End Sub

    ''' <summary>
    ''' Calculates the zoom that fits the document into the visible tab
    ''' </summary>
    ''' <param name="layout"></param>
    ''' <param name="mode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculateFitZoom(layout As PrintLayout, mode As RecordHelpers.FitMode) As Single
        ' A fallback of 1 (100%) is returned for a missing layout or tab, an unsupported mode, or
        ' an exception.
        Dim zoom As Single = 1
        Try
            If layout Is Nothing Then Return zoom
            ' Only modes in the enum range FitLabel through FitWidth are handled; any other value
            ' returns 1.
            If mode < RecordHelpers.FitMode.FitLabel OrElse mode > RecordHelpers.FitMode.FitWidth Then Return zoom

            Dim tab As TabPage = _tabDocuments.SelectedTab
            If tab Is Nothing Then Return zoom

            Dim contentSize As Size = Size.Empty

            Select Case mode
                Case RecordHelpers.FitMode.FitLabel
                    ' In the Cells stage, fit-label fits a single cell; in other stages it falls
                    ' back to the whole page size.
                    If layout.Info.ProcessStage = RecordHelpers.Stage.Cells Then
                        contentSize = New Size(ToPixels(layout.Info.CellWidth), ToPixels(layout.Info.CellHeight))
                    Else
                        contentSize = New Size(ToPixels(layout.Info.Width), ToPixels(layout.Info.Height))
                    End If
                Case RecordHelpers.FitMode.FitPage, RecordHelpers.FitMode.FitWidth
                    contentSize = New Size(ToPixels(layout.Info.Width), ToPixels(layout.Info.Height))
            End Select

            Dim area As Rectangle = tab.ClientRectangle
            ' Usable area is the tab's client area less a page margin on both sides and room for a
            ' scroll bar.
            area.Width -= (_pageMargin * 2 + SystemInformation.VerticalScrollBarWidth)
            area.Height -= (_pageMargin * 2 + SystemInformation.HorizontalScrollBarHeight)

            ' Width sets the first fit, clamped to 25%–1600%. Example: area 800 px wide, content
            ' 400 px wide gives 2.0.
            zoom = CSng(area.Width / contentSize.Width)
            If zoom < 0.25 Then zoom = 0.25
            If zoom > 16 Then zoom = 16

            ' Fit-page and fit-label also have to fit the height. Continuing the example, a
            ' content height of 1000 × 2.0 exceeds an area height of 600, so the zoom becomes 600
            ' / 1000 = 0.6, clamped again.
            If mode <> RecordHelpers.FitMode.FitWidth AndAlso contentSize.Height * zoom > area.Height Then
                zoom = CSng(area.Height / contentSize.Height)
                If zoom < 0.25 Then zoom = 0.25
                If zoom > 16 Then zoom = 16
            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58964), "")
        End Try
        Return zoom
    End Function

    ''' <summary>
    ''' Handles the zoom slider of the status bar
    ''' </summary>
    ''' <param name="pane"></param>
    ''' <param name="command"></param>
    ''' <param name="position"></param>
    ''' <remarks></remarks>
    Private Sub HandleSliderCommand(pane As StatusBarSliderPane, command As XTPSliderCommand, position As Integer) Handles RibbonStatusBar.SliderCommand
        Try
            Dim layout As PrintLayout = ActiveDocument
            If layout Is Nothing Then Return

            Dim zoom As Single = 0
            ' A nonzero PendingZoom is a zoom not yet applied to the document, and it takes
            ' precedence so that repeated slider steps build on each other.
            Dim hasPendingZoom As Boolean = layout.PendingZoom <> 0
            If hasPendingZoom Then
                zoom = layout.PendingZoom
            Else
                zoom = layout.Zoom
            End If

            Dim percent As Integer = CInt(zoom * 100)
            Dim stepValue As Integer = 0

            Select Case command
                ' Arrow steps move by 1 percentage point and page steps by 25; the slider is then
                ' moved to match, as computed below.
                Case XTPSliderCommand.XTP_SB_LINELEFT
                    stepValue = -1
                Case XTPSliderCommand.XTP_SB_LINERIGHT
                    stepValue = 1
                Case XTPSliderCommand.XTP_SB_PAGELEFT
                    stepValue = -25
                Case XTPSliderCommand.XTP_SB_PAGERIGHT
                    stepValue = 25
                Case XTPSliderCommand.XTP_SB_THUMBTRACK
                    ' While dragging, the position is mapped through the exponential formula.
                    ' Example: position 75 gives 21.05 + 3.947 × exp(5.991 × 0.75) ≈ 374%.
                    percent = CInt(_sliderZoomOffset + _sliderZoomScale * Math.Exp(_sliderZoomRate * (position / 100)))
                    _pendingSliderValue = position
                Case XTPSliderCommand.XTP_SB_ENDSCROLL
                    ' At the end of a drag, the last tracked position is written back to the
                    ' slider and forgotten, and the zoom is left unchanged. Zero means nothing is
                    ' stored, so a drag ending at position 0 is not written back.
                    If _pendingSliderValue <> 0 Then
                        pane.Value = _pendingSliderValue
                        _pendingSliderValue = 0
                    End If
                    Return
                Case Else
                    Return
            End Select

            ' Steps are clamped to ZoomMinimumPercent and ZoomMaximumPercent rather than being
            ' rejected.
            If stepValue <> 0 Then
                If stepValue < 0 Then
                    If percent + stepValue < ZoomMinimumPercent Then
                        percent = ZoomMinimumPercent
                    Else
                        percent += stepValue
                    End If
                ElseIf percent + stepValue > ZoomMaximumPercent Then
                    percent = ZoomMaximumPercent
                Else
                    percent += stepValue
                End If
                ' Inverse of the mapping: slider = ln((percent − offset) / scale) / rate × 100.
                ' Example: 125% gives ln(26.33) / 5.991 × 100 ≈ 55.
                Dim sliderValue As Integer = CInt(Math.Log((percent - _sliderZoomOffset) / _sliderZoomScale) / _sliderZoomRate * 100)
                pane.Value = sliderValue
            End If

            ' The result is stored only as PendingZoom, not Zoom; the zoom pane shows it and the
            ' view is invalidated so it can repaint.
            layout.PendingZoom = CSng(percent / 100)

            Dim zoomPane As StatusBarPane = RibbonStatusBar.FindPane(60014)
            If zoomPane IsNot Nothing Then
                zoomPane.Text = (percent / 100).ToString(StringPool.ResolveString("", 58667))
                zoomPane.ToolTip = String.Empty
            End If

            InvalidatePaint()

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60317), "")
        End Try
    End Sub

    ''' <summary>
    ''' Zooms the active document in or out by the given percentage
    ''' </summary>
    ''' <param name="zoomIn"></param>
    ''' <param name="stepPercent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function StepZoom(zoomIn As Boolean, stepPercent As Byte) As Single
        ' Returns the new zoom even when it falls outside 25%–1600%; in that case it is neither
        ' stored nor shown, and the controls are left as they were.
        Dim zoom As Single = 1
        Try
            Dim layout As PrintLayout = ActiveDocument
            If layout Is Nothing Then Return zoom

            ' stepPercent is a Byte, so one call changes the zoom by at most 255 percentage points
            ' (2.55).
            Dim stepSize As Single = CSng(stepPercent / 100)

            With layout
                If .PendingZoom <> 0 Then
                    zoom = .PendingZoom
                Else
                    zoom = .Zoom
                End If

                If zoomIn Then
                    zoom += stepSize
                Else
                    zoom -= stepSize
                End If

                ' Inside 0.25–16 the inverse mapping always gives a slider value from 0 to 100, so
                ' the slider needs no extra clamping here.
                If zoom >= 0.25 And zoom <= 16 Then
                    .PendingZoom = zoom
                Else
                    Return zoom
                End If

                Dim sliderPane As StatusBarSliderPane = CType(RibbonStatusBar.FindPane(60015), StatusBarSliderPane)
                If sliderPane IsNot Nothing Then
                    Dim sliderValue As Integer = CInt(Math.Log((zoom * 100 - _sliderZoomOffset) / _sliderZoomScale) / _sliderZoomRate * 100)
                    sliderPane.Value = sliderValue
                End If

                Dim zoomPane As StatusBarPane = RibbonStatusBar.FindPane(60014)
                If zoomPane IsNot Nothing Then
                    zoomPane.Text = zoom.ToString(StringPool.ResolveString("", 58667))
                    zoomPane.ToolTip = String.Empty
                End If

                InvalidatePaint()
            End With

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60242), "")
        End Try
        Return zoom
    End Function

    ''' <summary>
    ''' Brings the zoom pane and the zoom slider in line with the document
    ''' </summary>
    ''' <param name="layout"></param>
    ''' <remarks></remarks>
    Private Sub SyncZoomControls(layout As PrintLayout)
        Try
            ' Does nothing until the form is initialized and InitializeStatusBar has set all three
            ' mapping constants, because the inverse mapping divides by the scale and the rate.
            If Not _isInitialized Then Return
            If _sliderZoomOffset = 0 Then Return
            If _sliderZoomScale = 0 Then Return
            If _sliderZoomRate = 0 Then Return
            If layout Is Nothing Then Return
            If layout.Zoom <= 0 Then Return

            Dim toolTip As String = String.Empty

            Dim zoomPane As StatusBarPane = RibbonStatusBar.FindPane(60014)
            If zoomPane IsNot Nothing Then
                ' The zoom pane shows the applied Zoom, while the slider below follows PendingZoom
                ' when one exists, so the two can differ until the pending zoom is applied.
                zoomPane.Text = layout.Zoom.ToString(StringPool.ResolveString("", 58667))
                zoomPane.ToolTip = toolTip
            End If

            Dim zoom As Single = 0
            If layout.PendingZoom <> 0 Then
                zoom = layout.PendingZoom
            Else
                zoom = layout.Zoom
            End If

            Dim sliderPane As StatusBarSliderPane = CType(RibbonStatusBar.FindPane(60015), StatusBarSliderPane)
            If sliderPane IsNot Nothing Then
                Dim sliderValue As Integer = CInt(Math.Log((zoom * 100 - _sliderZoomOffset) / _sliderZoomScale) / _sliderZoomRate * 100)
                ' Zooms below 25% or above 1600% map outside 0–100, and the slider is then left
                ' where it is.
                If sliderValue >= 0 And sliderValue <= 100 Then
                    sliderPane.Value = sliderValue
                End If
            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58037), "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the panes of the active document, or hides them when there is none
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateStatusPanes()
        Try
            If RibbonStatusBar Is Nothing Then Return

            Dim layout As PrintLayout = ActiveDocument

            ' With no active document, the ten content panes are hidden; the spacers and the
            ' progress pane are left as they are.
            If layout Is Nothing Then
                RibbonStatusBar.FindPane(60000).Visible = False
                RibbonStatusBar.FindPane(60003).Visible = False
                RibbonStatusBar.FindPane(60004).Visible = False
                RibbonStatusBar.FindPane(60005).Visible = False
                RibbonStatusBar.FindPane(60009).Visible = False
                RibbonStatusBar.FindPane(60011).Visible = False
                RibbonStatusBar.FindPane(60012).Visible = False
                RibbonStatusBar.FindPane(60013).Visible = False
                RibbonStatusBar.FindPane(60014).Visible = False
                RibbonStatusBar.FindPane(60015).Visible = False
            Else
                ' The page pane is shown only by UpdatePageText; if the layout reports no visible
                ' pages, that pane keeps its earlier visibility.
                UpdatePageText(layout)

                ' Each FindPane result is used directly, so every pane must already have been
                ' added by InitializeStatusBar; a missing one throws, and the catch logs it.
                Dim sizePane As StatusBarPane = RibbonStatusBar.FindPane(60003)
                sizePane.Visible = True
                ' Width and height are formatted with the document's polarity and the form's
                ' culture and joined with a pooled separator string; the tooltip embeds the
                ' polarity name.
                sizePane.Text = AppUtilities.FormatLength(layout.Info.Width, layout.Info.Polarity, _culture, False) & StringPool.ResolveString("", 62330) & AppUtilities.FormatLength(layout.Info.Height, layout.Info.Polarity, _culture, False)
                sizePane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 62835), New String() {StringCodec.Format(layout.Info.Polarity.ToString(), New String() {})})

                Dim cellPane As StatusBarPane = RibbonStatusBar.FindPane(60004)
                cellPane.Visible = True
                cellPane.Text = AppUtilities.FormatLength(layout.Info.CellWidth, layout.Info.Polarity, _culture, False) & StringPool.ResolveString("", 62330) & AppUtilities.FormatLength(layout.Info.CellHeight, layout.Info.Polarity, _culture, False)
                cellPane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 57352), New String() {StringCodec.Format(layout.Info.Polarity.ToString(), New String() {})})

                Dim titlePane As StatusBarPane = RibbonStatusBar.FindPane(60005)
                titlePane.Visible = True
                titlePane.Text = layout.Info.DisplayTitle
                titlePane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 58159), New String() {StringCodec.Format(layout.Info.Polarity.ToString(), New String() {})})

                Dim labelPane As StatusBarPane = RibbonStatusBar.FindPane(60009)
                labelPane.Visible = True
                labelPane.Text = StringCodec.Format(StringPool.ResolveString("", 58888), New String() {})

                Dim fitPagePane As StatusBarPane = RibbonStatusBar.FindPane(60011)
                fitPagePane.Visible = True
                fitPagePane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 62061), New String() {})

                Dim fitWidthPane As StatusBarPane = RibbonStatusBar.FindPane(60012)
                fitWidthPane.Visible = True
                fitWidthPane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 62645), New String() {})

                Dim fitLabelPane As StatusBarPane = RibbonStatusBar.FindPane(60013)
                ' The fit-label pane appears only in the Cells stage, matching CalculateFitZoom,
                ' which fits a single cell in that stage.
                fitLabelPane.Visible = layout.Info.ProcessStage = RecordHelpers.Stage.Cells
                fitLabelPane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 58035), New String() {})

                Dim zoomPane As StatusBarPane = RibbonStatusBar.FindPane(60014)
                zoomPane.Visible = True
                zoomPane.Text = layout.Zoom.ToString(StringPool.ResolveString("", 58667))

                Dim sliderPane As StatusBarPane = RibbonStatusBar.FindPane(60015)
                sliderPane.Visible = True
                sliderPane.ToolTip = StringCodec.Format(StringPool.ResolveString("", 58888), New String() {})
            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62433), "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the page text of the status bar
    ''' </summary>
    ''' <param name="layout"></param>
    ''' <remarks></remarks>
    Private Sub UpdatePageText(layout As PrintLayout)
        Try
            If RibbonStatusBar Is Nothing Then Return
            If layout Is Nothing Then Return
            ' A first or last visible page of zero is treated as no visible pages, and the pane
            ' text is left unchanged.
            If layout.FirstVisiblePage = 0 Then Return
            If layout.LastVisiblePage = 0 Then Return

            With RibbonStatusBar.FindPane(60000)
                .Visible = True
                ' A single visible page is shown as one number; a range joins first and last with
                ' a pooled separator. Both forms also carry the page count.
                If layout.FirstVisiblePage = layout.LastVisiblePage Then
                    .Text = StringCodec.Format(StringPool.ResolveString("", 58674), New String() {CStr(layout.FirstVisiblePage), CStr(layout.PageCount)})
                Else
                    .Text = StringCodec.Format(StringPool.ResolveString("", 58674), New String() {CStr(layout.FirstVisiblePage) & StringPool.ResolveString("", 59530) & CStr(layout.LastVisiblePage), CStr(layout.PageCount)})
                End If
            End With

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61274), "")
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the fit panes under the mouse
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnStatusBarMouseMessage(sender As Object, e As AppUtilities.MouseHoverTracker.WindowMessageEventArgs) Handles RibbonStatusBarSubclass.MessageReceived
        Try
            If RibbonStatusBar Is Nothing Then Return

            Select Case e.Msg
                Case 512
                    ' For mouse-move, the low and high words of LParam hold the client x and y
                    ' used for the hit test.
                    Dim x As Integer = AppUtilities.LowWord(CInt(e.LParam))
                    Dim y As Integer = AppUtilities.HighWord(CInt(e.LParam))
                    Dim pane As StatusBarPane = RibbonStatusBar.HitTest(x, y)

                    If pane Is Nothing Then
                        ResetHotPane()
                        Return
                    End If

                    ' While the mouse stays over the pane that is already highlighted, nothing is
                    ' repainted.
                    If _hotPaneId = pane.Id Then Return

                    ' The previous highlight is always cleared first, so at most one fit pane is
                    ' highlighted at a time.
                    ResetHotPane()

                    Select Case pane.Id
                        ' Only the three fit panes get highlighted: a sand background and the icon
                        ' at ID + 100. For other panes, _hotPaneId remains 0 from the reset.
                        Case 60011 To 60013
                            If pane.BackgroundColor <> RecordHelpers.BrushPalette.Sand.OleColor Then
                                pane.BackgroundColor = RecordHelpers.BrushPalette.Sand.OleColor
                                pane.IconIndex = pane.Id + 100
                            End If
                            _hotPaneId = pane.Id
                    End Select

                Case 675
                    ' When the mouse leaves the status bar, the highlight is removed so no pane
                    ' stays hot.
                    ResetHotPane()
            End Select

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60737), "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the highlight from the fit panes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetHotPane()
        Try
            ' Scans every pane rather than only _hotPaneId, so any highlighted fit pane is
            ' restored to a slate background and its own icon; values are assigned only when the
            ' color differs.
            For index As Integer = 0 To RibbonStatusBar.PaneCount - 1
                Select Case RibbonStatusBar.Pane(index).Id
                    Case 60011 To 60013
                        With RibbonStatusBar.Pane(index)
                            If .BackgroundColor <> RecordHelpers.BrushPalette.Slate.OleColor Then
                                .BackgroundColor = RecordHelpers.BrushPalette.Slate.OleColor
                                .IconIndex = .Id
                            End If
                        End With
                End Select
            Next

            ' Zero means no hot pane, so the next mouse-move over any fit pane highlights it
            ' again.
            _hotPaneId = 0

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 58484), "")
        End Try
    End Sub

End Class
