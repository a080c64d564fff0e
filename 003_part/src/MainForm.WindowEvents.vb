Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Microsoft.Win32
Imports System.IO
Imports System.Linq
Imports System.Management
Imports System.Reflection
Imports XtremeCommandBars
Imports AxXtremeCommandBars
Imports Svg
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.Marshal

Partial Friend Class MainForm
    Inherits Form

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            Select Case m.Msg
                Case &H2E0 ' WM_DPICHANGED
                    If _isInitialized Then
                        If OperatingSystemInfo.Edition >= OperatingSystemInfo.OsEdition.Windows81 Then
                            Dim rect As NativeRect = CType(Marshal.PtrToStructure(m.LParam, GetType(NativeRect)), NativeRect)
                            Dim newContext As New AppUtilities.DpiContext(Me)
                            Me.Bounds = New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom - rect.Top)
                        End If
                    End If
                    If _isInitialized AndAlso OperatingSystemInfo.Edition >= OperatingSystemInfo.OsEdition.Windows81 Then
                        Dim dpiContext As New AppUtilities.DpiContext(Me)
                        Dim screenIndex As Integer = AppUtilities.FindScreenIndex(dpiContext)
                        If screenIndex >= 0 AndAlso screenIndex <> _screenIndex Then
                            _screenIndex = screenIndex
                        End If
                        If AppUtilities.GetDpi(dpiContext) <> _dpi Then
                            AppUtilities.CurrentDpiContext = dpiContext
                            Me.Cursor = Cursors.WaitCursor
                            AppUtilities.ScaleFormToScreen(Me, _dpi, True)
                            InitializeRibbon()
                            MarkAllDirty()
                            Me.Cursor = Cursors.Default
                        End If
                    End If
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60517), "")
            Return
        Finally
            MyBase.WndProc(m)
        End Try
    End Sub

    Private Sub OnFormMoved(sender As Object, e As EventArgs) Handles Me.Move
        Try
            If WindowState <> FormWindowState.Minimized Then
                Dim screenIndex As Integer = AppUtilities.FindScreenIndex(New AppUtilities.DpiContext(Me))
                If screenIndex >= 0 Then
                    If screenIndex <> _screenIndex Then
                        _screenIndex = screenIndex
                        If _isInitialized AndAlso OperatingSystemInfo.Edition >= OperatingSystemInfo.OsEdition.Windows81 Then
                            Dim dpiContext As New AppUtilities.DpiContext(Me)
                            If AppUtilities.GetDpi(dpiContext) <> _dpi Then
                                AppUtilities.CurrentDpiContext = dpiContext
                                Me.Cursor = Cursors.WaitCursor
                                AppUtilities.ScaleFormToScreen(Me, _dpi, True)
                                InitializeRibbon()
                                MarkAllDirty()
                                Me.Cursor = Cursors.Default
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            _screenIndex = -1
        End Try
    End Sub

    Private Sub SaveWindowBounds(sender As Object, e As EventArgs) Handles Me.Move, Me.Resize
        If _rememberWindowBounds Then
            If WindowState = FormWindowState.Normal Then
                Dim bounds As String = Location.X.ToString() & StringPool.ResolveString("", 58725) & Location.Y.ToString() & StringPool.ResolveString("", 58725) & Size.Width.ToString() & StringPool.ResolveString("", 58725) & Size.Height.ToString()
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 62835), bounds)
            End If
        End If
    End Sub

    Private Sub OnFormResized(sender As Object, e As EventArgs) Handles Me.Resize
        LayoutControls()
        InvalidatePaint()
    End Sub

    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Hide()
            Application.DoEvents()
            If WindowState <> FormWindowState.Minimized Then
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 57850), Convert.ToInt32(WindowState))
            End If
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 59628), _screenIndex)
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 63043), Screen.AllScreens.Length)
            AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 58221), _viewMode = ViewMode.Thumbnails)
            If _setupDownloaded AndAlso File.Exists(_setupFilePath) Then
                Process.Start(_setupFilePath)
            End If
            RibbonStatusBarSubclass.ReleaseHandle()
            CleanOldFiles()
            For i As Integer = _tabDocuments.TabPages.Count - 1 To 0 Step -1
                Dim page As TabPage = _tabDocuments.TabPages(i)
                If _documents.ContainsKey(CStr(page.Tag)) Then
                    Dim layout As PrintLayout = _documents(CStr(page.Tag))
                    If layout IsNot Nothing Then
                        RemoveHandler layout.ZoomChanged, AddressOf OnDocumentZoomChanged
                        _documents.Remove(layout.FilePath)
                        AppUtilities.DisposeAndNull(layout)
                    End If
                End If
                RemoveHandler page.Paint, AddressOf PaintTabPage
                _tabDocuments.TabPages.Remove(page)
            Next
            RemoveHandler Me.DragOver, AddressOf HandleDragOver
            RemoveHandler _pnlClient.DragDrop, AddressOf HandleDragDrop
            RemoveHandler Me.DragOver, AddressOf HandleDragOver
            RemoveHandler _pnlClient.DragDrop, AddressOf HandleDragDrop
            WireDragHandlers(_pnlClient.Controls, False)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57858), "")
        End Try
    End Sub

    Private Sub UpdateTitle(fileName As String)
        Try
            If fileName = String.Empty Then
                Me.Text = StringPool.ResolveString("", 62461)
            Else
                Dim info As New FileInfo(fileName)
                Me.Text = StringPool.ResolveString("", 59803) & info.Name
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60026), "")
        End Try
    End Sub

    Private Sub InitializeAfterShow(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me._isShown = True
            LayoutControls()
            My.Application.IsReady = True
            My.Application.DoEvents()
            If My.Application.PendingFiles.Count <> 0 Then
                OpenDocuments(My.Application.PendingFiles.ToArray())
                My.Application.PendingFiles.Clear()
            End If
            UpdateOpenButtons()
            UpdateCommandStates()
            ShowWelcomePage()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59809), "")
        End Try
    End Sub

    Friend Sub RestoreFromMinimized()
        If WindowState = FormWindowState.Minimized Then
            WindowState = _lastUnminimizedState
        End If
    End Sub

    Private Sub TrackWindowState(sender As Object, e As EventArgs) Handles _pnlClient.Resize
        If WindowState <> FormWindowState.Minimized Then
            _lastUnminimizedState = WindowState
        End If
    End Sub

    Private Sub ShowAboutDialog()
        Try
            Using about As New AboutForm()
                about.ShowDialog(Me)
            End Using
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59619), "")
        End Try
    End Sub

    Private Sub OnKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Add, Keys.Subtract
                    StepZoom(e.KeyCode = Keys.Add, 25)
                Case Keys.PageDown
                    NavigatePage(NavigationAction.Next, 0)
                Case Keys.PageUp
                    NavigatePage(NavigationAction.Previous, 0)
                Case Keys.Home
                    NavigatePage(NavigationAction.First, 0)
                Case Keys.End
                    NavigatePage(NavigationAction.Last, 0)
                Case Keys.F4
                    If e.Control Then
                        CloseTabs(True)
                    End If
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59670), "")
        End Try
    End Sub

    Private Sub OnShortcutKeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.O
                    If e.Control Then
                        OpenFiles()
                    End If
                Case Keys.P
                    If e.Control Then
                        ExecutePrintJob(False)
                    End If
                Case Keys.F1
                    Process.Start(AppUtilities.ContactText)
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62597), "")
        End Try
    End Sub

    Private Sub OnMouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            If My.Computer.Keyboard.CtrlKeyDown Then
                StepZoom(e.Delta > 0, 5)
            Else
                Dim target As Control = AppUtilities.GetControlUnderMouse(Me.Cursor)
                If target Is Nothing Then
                    Return
                End If
                If TypeOf target Is TabPage Then
                    ScrollTabPage(CInt(-e.Delta / 120), DirectCast(target, TabPage))
                End If
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63104), "")
        End Try
    End Sub

#Region "Windows Nachrichten Verarbeitung"
    Private Sub InitializeRibbon()
        Try
            'wir locken das window gegen zwischenaten wenn der inhalt synchron 
            'gescrollt wird
            LockWindowUpdate(Me.Handle)
            'globalen einstellungs objekt erzeugen
            Me._commandBarSettings = New CommandBarsGlobalSettings
            'der individualquellenordner
            Dim iconDir As String = Path.Combine(My.Application.Info.DirectoryPath, StringPool.ResolveString("", 59766))
            'individual-image-collection aus dem exe pfad erstellen
            Me._commandBarSettings.ResourceImages.LoadFromFile(iconDir, StringPool.ResolveString("", 58772))

            'initialisieren eines einzelnen RibbonBar Objekts
            Me._cmbRibbon.DeleteAll()
            Me._cmbRibbon.ScaleMode = XTPScaleMode.xtpScalePixel
            Me._ribbonBar = Me._cmbRibbon.AddRibbonBar(StringPool.ResolveString("", 62677))
            Me._ribbonBar.EnableDocking(XTPToolBarFlags.xtpFlagStretched)
            Me._ribbonBar.AllowQuickAccessCustomization = False
            'schaffen von quickaccess objekten im ribbonkopf
            Me._ribbonBar.ShowQuickAccess = True
            Me._ribbonBar.ControlQuickAccess.Visible = False
            Me._ribbonBar.AllowMinimize = False
            Me._ribbonBar.Customizable = False
            Me._ribbonBar.MinimumVisibleWidth = 0
            Me._ribbonBar.TabPaintManager.ClearTypeTextQuality = True
            Me._ribbonBar.TabPaintManager.Appearance = XTPTabAppearanceStyle.xtpTabThemeOffice2013
            Me._cmbRibbon.Options.SetDPIScallingOptions(True, True)

            Me._cmbRibbon.Options.KeyboardCuesShow = XTPKeyboardCuesShow.xtpKeyboardCuesShowAlways
            Me._cmbRibbon.Options.KeyboardCuesUse = XTPKeyboardCuesUse.xtpKeyboardCuesUseAll
            Me._cmbRibbon.Options.ShowExpandButtonAlways = False
            Me._cmbRibbon.Options.SetIconSize(True, ImageHelpers.ScaleForVersion(IconSizeLarge, True), ImageHelpers.ScaleForVersion(IconSizeLarge, True))
            Me._cmbRibbon.Options.SetIconSize(False, ImageHelpers.ScaleForVersion(IconSizeSmall, True), ImageHelpers.ScaleForVersion(IconSizeSmall, True))
            Me._cmbRibbon.PaintManager.AutoResizeIcons = True
            LoadIcons(Me._cmbRibbon.Icons)
            BuildRibbon()
            UpdateOpenButtons()
            InitializeStatusBar()
            Me._cmbRibbon.EnableOffice2007Frame(False)
            Me._cmbRibbon.PaintManager.ClearTypeTextQuality = True
            'erlaubt das Handling der opacity
            Me._cmbRibbon.AllowFrameTransparency(True)
            Me._cmbRibbon.SetAllCaps(False)
            Me._cmbRibbon.StatusBar.SetAllCaps(True)
            Me._cmbRibbon.VisualTheme = XTPVisualTheme.xtpThemeOffice2013
            Me._ribbonBar.EnableFrameTheme()
            'höhe des Menübandes
            Me._ribbonBar.GroupsHeight = ImageHelpers.ScaleAndRound(100)
            Me._cmbRibbon.PaintManager.RefreshMetrics()
            Me._ribbonBar.FontHeight = ImageHelpers.ScaleAndRound(12)
            Me._ribbonBar.TabPaintManager.Font.Size = ImageHelpers.ScaleAndRound(9)
            Me._ribbonBar.RibbonPaintManager.CaptionFont.Size = ImageHelpers.ScaleAndRound(9)
            Me._ribbonBar.RibbonPaintManager.WindowCaptionFont.Size = ImageHelpers.ScaleAndRound(9)
            'detect width of menu-bar-entries
            Dim navButtonsWidth As Integer = 0
            Dim searchedControl As CommandBarControl = Me._ribbonBar.FindControl(Missing.Value, 33103, Missing.Value, Missing.Value)
            navButtonsWidth = searchedControl.Left + searchedControl.Width
            searchedControl = Nothing

            searchedControl = Me._ribbonBar.FindControl(Missing.Value, 33100, Missing.Value, Missing.Value)
            navButtonsWidth = navButtonsWidth - searchedControl.Left
            searchedControl = Nothing
            Me._ribbonBar.FindControl(Missing.Value, 33104, Missing.Value, Missing.Value).Width = navButtonsWidth + ImageHelpers.ScaleAndRound(4)
            Dim pageBoxControl As ICommandBarControlCustom = Me._ribbonBar.FindControl(Missing.Value, 33105, Missing.Value, Missing.Value)
            pageBoxControl.Width = navButtonsWidth
            Me._txtPage.Width = navButtonsWidth
            pageBoxControl.Handle = CInt(Me._txtPage.Handle)
            LayoutControls()
            ApplySidebarState()
            ApplyLocalizedText()
            Me._closeIconHot = AppUtilities.LoadImage(My.Resources.BinaryResource43, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(14), ImageHelpers.ScaleAndRound(14)), RecordHelpers.BrushPalette.Slate.Color, True, 0)
            Me._closeIconSelected = AppUtilities.LoadImage(My.Resources.BinaryResource43, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(14), ImageHelpers.ScaleAndRound(14)), RecordHelpers.BrushPalette.Grey.Color, True, 0)
            Me._closeIconNormal = AppUtilities.LoadImage(My.Resources.BinaryResource43, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(14), ImageHelpers.ScaleAndRound(14)), RecordHelpers.BrushPalette.Clay.Color, True, 0)

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59074), "")
        Finally
            'wir locken das window gegen zwischenaten wenn der inhalt synchron 
            'gescrollt wird
            LockWindowUpdate(IntPtr.Zero)
        End Try
    End Sub

#End Region

#Region "Properties"
    Private WithEvents RibbonStatusBar As XtremeCommandBars.StatusBar
    Private WithEvents RibbonStatusBarSubclass As AppUtilities.MouseHoverTracker
#End Region

End Class
