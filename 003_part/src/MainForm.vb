' Sets up the main reader window and prepares it as it loads. The load handler scales the form to
' the screen DPI and waits briefly for the two embedded browser pages. It then attaches their
' scripting objects, builds the ribbon and command states, and restores the saved window placement
' from the registry. Drag-and-drop from the form, the client panel and every nested child except
' web browsers goes to one pair of handlers. Startup details are then written to the log, while
' the shared fields hold layout constants, command identifiers, zoom limits, open document
' layouts, the repaint and update timers and web clients, and the Win32 imports and print dialog
' structure used for printer setup.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starting DPI handed to ScaleFormToScreen together with the form in the load handler; 96 is
    ''' the standard unscaled Windows DPI.
    ''' </summary>
    Private _dpi As Single = 96.0F
    ''' <summary>
    ''' Becomes True in the load handler only after the browser wait has ended and both scripting
    ''' objects are attached.
    ''' </summary>
    Private _isInitialized As Boolean = False
    Private Const MinimumClientWidth As Integer = 736
    Private _screenIndex As Integer = -1
    ''' <summary>
    ''' Stays False through the whole load handler and is set True only after the saved size,
    ''' position and state have been applied.
    ''' </summary>
    Private _rememberWindowBounds As Boolean = False
    Private _isShown As Boolean = False
    Private _lastUnminimizedState As FormWindowState = FormWindowState.Normal
    Private Const WelcomeLogoHeight As Integer = 120
    Private Const WelcomeMargin As Integer = 18
    Private Const WelcomePadding As Integer = 4
    Private Const WelcomeFontSize As Integer = 9
    Private Const WelcomeRowCount As Integer = 3
    Private Const WelcomeColumnCount As Integer = 2
    Private Const WelcomeBottomHeight As Integer = 148
    Private Const WelcomeLinkHeight As Integer = 70
    Private Const MessageIconSize As Integer = 18
    Private Const MessageMargin As Integer = 12
    Private Const BorderColor As Integer = 10526880
    Private Const BorderWidth As Integer = 2
    Private Const IconSizeSmall As Integer = 16
    Private Const IconSizeMedium As Integer = 24
    Private Const IconSizeLarge As Integer = 32
    Private Const IconSizeExtraLarge As Integer = 48
    Private Const StatusBarHeight As Integer = 38
    Private Const StatusBarIconSize As Integer = 16
    Private Const StatusBarZoomWidth As Integer = 220
    Private Const StatusBarPageWidth As Integer = 200
    Private Const DefaultFormWidth As Integer = 1060
    Private Const DefaultFormWidthWide As Integer = 1390
    Private Const MessageDisplayTime As Integer = 4200
    Private Const ToolbarButtonHeight As Integer = 22
    Private Const ToolbarButtonWidth As Integer = 28
    Private Const LargeButtonHeight As Integer = 52
    Private Const LargeButtonWidth As Integer = 164
    Private Const GroupSpacing As Integer = 9
    Private Const TabHeight As Integer = 24
    Private Const ComboWidth As Integer = 126
    Private Const EditWidth As Integer = 54
    Private Const ControlSpacing As Integer = 12
    Private Const MaximumDocumentSize As Integer = 500000
    Private Const IdStatusBar As Integer = 60000
    Private Const IdStatusPage As Integer = 60003
    Private Const IdStatusFirst As Integer = 60004
    Private Const IdStatusPrevious As Integer = 60005
    Private Const IdStatusNext As Integer = 60008
    Private Const IdStatusLast As Integer = 60009
    Private Const IdStatusZoom As Integer = 60010
    Private Const IdStatusZoomOut As Integer = 60011
    Private Const IdStatusZoomSlider As Integer = 60012
    Private Const IdStatusZoomIn As Integer = 60013
    Private Const IdStatusFitPage As Integer = 60014
    Private Const IdStatusFitWidth As Integer = 60015
    Private Const IdStatusMessage As Integer = 60105
    Private Const IdStatusViewSingle As Integer = 60111
    Private Const IdStatusViewContinuous As Integer = 60112
    Private Const IdStatusViewMetadata As Integer = 60113
    Private Const IdStatusUpdate As Integer = 60114
    Private Const IdStatusUpdateProgress As Integer = 60115
    Private Const IdStatusDownload As Integer = 60116
    Private Const IdSystemMenu As Integer = 30000
    Private Const IdTabHome As Integer = 31000
    Private Const IdGroupFile As Integer = 31100
    Private Const IdGroupDocument As Integer = 31200
    Private Const IdOpen As Integer = 31201
    Private Const IdClose As Integer = 31202
    Private Const IdPrint As Integer = 31203
    Private Const IdPrintSetup As Integer = 31204
    Private Const IdRecentFiles As Integer = 31220
    Private Const IdGroupExport As Integer = 31300
    Private Const IdExport As Integer = 31301
    Private Const IdGroupInfo As Integer = 31400
    Private Const IdTabView As Integer = 32000
    Private Const IdGroupZoom As Integer = 32200
    Private Const IdZoomIn As Integer = 32201
    Private Const IdZoomOut As Integer = 32202
    Private Const IdZoomActual As Integer = 32203
    Private Const IdTabNavigation As Integer = 33000
    Private Const IdGroupPages As Integer = 33100
    Private Const IdFirstPage As Integer = 33101
    Private Const IdPreviousPage As Integer = 33102
    Private Const IdNextPage As Integer = 33103
    Private Const IdLastPage As Integer = 33104
    Private Const IdGoToPage As Integer = 33105
    Private Const IdTabHelp As Integer = 34000
    Private Const IdGroupHelp As Integer = 34100
    Private Const IdGroupSupport As Integer = 34200
    Private Const IdHelp As Integer = 34201
    Private Const IdAbout As Integer = 34202
    Private Const IdWebsite As Integer = 34300
    Private Const IdCheckUpdates As Integer = 34400
    Private Const IdLanguage As Integer = 34500
    Private Const IdOptions As Integer = 34600
    Private Const IdTabExtra As Integer = 35000
    Private Const IdGroupExtra As Integer = 35100
    Private _sliderZoomOffset As Double
    Private _zoomMinimum As Double
    Private _sliderZoomRate As Double
    ''' <summary>
    ''' Zoom limits in percent: 25 is the smallest, 100 the default and 1600 the largest, a 64-fold
    ''' range from bottom to top.
    ''' </summary>
    Private Const ZoomMinimumPercent As Double = 25.0
    Private Const ZoomDefaultPercent As Double = 100.0
    Private Const ZoomMaximumPercent As Double = 1600.0
    Private Const WelcomeImageWidth As Integer = 512
    Private Const WelcomeImageHeight As Integer = 675
    Private _pendingSliderValue As Integer = 0
    Private _hotPaneId As Integer = 0
    Private _commandBarSettings As XtremeCommandBars.CommandBarsGlobalSettings
    Private _ribbonBar As XtremeCommandBars.RibbonBar
    ''' <summary>
    ''' Matches the ShowWindow command value that restores a minimized or maximized window to its
    ''' normal size and position.
    ''' </summary>
    Private Const SwRestore As Integer = 9
    Private _culture As CultureInfo = Nothing
    ''' <summary>
    ''' DocumentPropertiesW mode flags: 4 shows the driver's settings dialog, 2 writes to the output
    ''' buffer and 8 merges the input buffer; they are bit flags and combine with Or.
    ''' </summary>
    Private Const DmInPrompt As Integer = 4
    Private Const DmOutBuffer As Integer = 2
    Private Const DmInBuffer As Integer = 8
    ''' <summary>
    ''' PrintDlg flag that shows the print setup dialog instead of the print dialog.
    ''' </summary>
    Private Const PdPrintSetup As Integer = 64
    ''' <summary>
    ''' Open document layouts, one per string key; Dictionary.Add throws on a duplicate key, while
    ''' the indexer overwrites the existing entry.
    ''' </summary>
    Private _documents As New Dictionary(Of String, PrintLayout)
    Private _closeIconHot As Image = Nothing
    Private _closeIconSelected As Image = Nothing
    Private _closeIconNormal As Image = Nothing
    Private _highlightedClosePath As String = String.Empty
    Private _closeTargetPath As String = String.Empty
    ''' <summary>
    ''' Created disabled, so it fires only after code turns it on; ticks then come 500 ms apart.
    ''' </summary>
    Friend WithEvents PaintRefreshTimer As New Timer() With {.Enabled = False, .Interval = 500}
    Private _layoutCache As LayoutSnapshot
    ''' <summary>
    ''' GetCurrentObject type value that asks for the bitmap selected into a device context.
    ''' </summary>
    Private Const ObjBitmap As Integer = 7
    ''' <summary>
    ''' Page margin of 20 units passed through ImageHelpers.ScaleAndRound when the form instance is
    ''' constructed.
    ''' </summary>
    Private _pageMargin As Integer = ImageHelpers.ScaleAndRound(20)
    Private _welcomePageLoaded As Boolean = False
    Private _welcomeScripting As New ljReader.BrowserScripting(Me)
    Friend WithEvents UpdateWebClient As New WebClient()
    ''' <summary>
    ''' Enabled from construction, so its first tick comes about 10 seconds after the form is
    ''' created and repeats every 10 seconds until stopped.
    ''' </summary>
    Friend WithEvents UpdateTimer As New Timer() With {.Enabled = True, .Interval = 10000}
    Private _isSilent As Boolean = False
    Private _updateNonce As String = String.Empty
    Friend WithEvents SetupWebClient As New WebClient()
    Private _setupFilePath As String = String.Empty
    Private _setupDownloaded As Boolean = False
    Private _downloadPercent As Integer = 0
    Private _isOverlayShown As Boolean = False
    Private _sidebarScripting As New ljReader.BrowserScripting(Me)
    Private _suppressSidePanelUpdate As Boolean = False
    Private _elementIds As String() = {StringPool.ResolveString("", 60230), StringPool.ResolveString("", 60230), StringPool.ResolveString("", 60230)}
    Private _welcomeTextsSecondary As String() = {StringPool.ResolveString("", 63691), StringPool.ResolveString("", 61861), StringPool.ResolveString("", 58370)}
    Private _welcomeTextsTertiary As String() = {StringPool.ResolveString("", 63394), StringPool.ResolveString("", 58563)}
    Private _welcomeTextsFour As String() = {StringPool.ResolveString("", 61250), StringPool.ResolveString("", 62734), StringPool.ResolveString("", 58453)}
    Private _welcomeTextsFive As String() = {StringPool.ResolveString("", 62150), StringPool.ResolveString("", 58370)}
    Private _welcomeTextsSix As String() = {StringPool.ResolveString("", 59976), StringPool.ResolveString("", 62734), StringPool.ResolveString("", 58453)}
    ''' <summary>
    ''' Footer text followed by 16 trailing spaces.
    ''' </summary>
    Private _welcomeFooterText As String = StringPool.ResolveString("", 62131) & New String(" "c, 16)
    Private _sidebarPageLoaded As Boolean = False
    Private _viewMode As ViewMode = ViewMode.None
    Friend WithEvents _progressPicture As PictureBox
    Friend WithEvents _ribbonBars As AxXtremeCommandBars.AxCommandBars
    Friend WithEvents _pageTextBox As DelayedTextBox
    Friend WithEvents _openFileDialog As OpenFileDialog
    Friend WithEvents _welcomeLayout As TableLayoutPanel
    Friend WithEvents _welcomeTopPicture As PictureBox
    Friend WithEvents _welcomeBottomLayout As TableLayoutPanel
    Friend WithEvents _welcomeBottomDescLabel As Label
    Friend WithEvents _welcomeBottomInfoLabel As Label
    Friend WithEvents _welcomeBottomLinkLabel As LinkLabel
    Friend WithEvents _welcomeWebBrowser As WebBrowser
    Friend WithEvents _mainTab As CompositedTabControl
    Friend WithEvents _messageLayout As TableLayoutPanel
    Friend WithEvents _messageIconPicture As PictureBox
    Friend WithEvents _messageLabel As Label
    Friend WithEvents _metadataWebBrowser As WebBrowser
    Friend WithEvents _mainToolTip As ToolTip

    ''' <summary>
    ''' Several names share one value, so Collapsed, Normal and Table compare equal, as do Expanded,
    ''' Extended, Thumbnails and Cards; the load handler picks Extended or Normal from a registry
    ''' flag.
    ''' </summary>
    Private Enum ViewMode
        None = 0
        Collapsed = 1
        Normal = 1
        Table = 1
        Expanded = 2
        Extended = 2
        Thumbnails = 2
        Cards = 2
    End Enum

    ''' <summary>
    ''' Alias names share values: Number is 0, First and FirstPage are 1, Back, Previous and
    ''' PreviousPage are 2, Forward, Next and NextPage are 3, Last and LastPage are 4.
    ''' </summary>
    Private Enum NavigationAction
        Number = 0
        First = 1
        FirstPage = 1
        Back = 2
        Previous = 2
        PreviousPage = 2
        Forward = 3
        [Next] = 3
        NextPage = 3
        Last = 4
        LastPage = 4
    End Enum

    ' The painted view of a tab page, kept to redraw it unchanged.
    Private Structure LayoutSnapshot
        Public Image As Image
        Public ClientSize As Size
        Public FilePath As String
        Public ScrollPosition As Point
        Public ScrollMinSize As Size
        Public Zoom As Single
        Public Dpi As Single
    End Structure

    ''' <summary>
    ''' Follows the field order of the Win32 PRINTDLG structure; sequential layout with the Auto
    ''' charset lets it be marshaled straight to PrintDlg, and lStructSize must hold the marshaled
    ''' size before the call.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Private Class PrintDialogData
        Public lStructSize As Integer
        Public hwndOwner As IntPtr
        Public DevMode As IntPtr
        Public DevNames As IntPtr
        Public hDC As IntPtr
        Public Flags As Integer
        Public nFromPage As Short
        Public nToPage As Short
        Public nMinPage As Short
        Public nMaxPage As Short
        Public nCopies As Short
        Public hInstance As IntPtr
        Public lCustData As IntPtr
        Public lpfnPrintHook As IntPtr
        Public lpfnSetupHook As IntPtr
        Public lpPrintTemplateName As IntPtr
        Public lpSetupTemplateName As IntPtr
        Public hPrintTemplate As IntPtr
        Public hSetupTemplate As IntPtr
    End Class

#Region "DllImports"
    ''' <summary>
    ''' Passing a window handle stops that window from redrawing until the lock is released by
    ''' passing IntPtr.Zero; only one window can be locked at a time.
    ''' </summary>
    <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function LockWindowUpdate(ByVal p0 As IntPtr) As Integer
    End Function

    <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function IsWindow(ByVal p0 As Integer) As Integer
    End Function

    <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function ShowWindow(ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    End Function

    <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function SetForegroundWindow(ByVal p0 As Integer) As Integer
    End Function

    ''' <summary>
    ''' GlobalLock pins a movable memory handle such as the DevMode or DevNames handles PrintDlg
    ''' returns; each lock needs a matching GlobalUnlock, and GlobalFree then releases the handle.
    ''' </summary>
    <DllImport("Kernel32.dll")> Private Shared Function GlobalLock(ByVal p0 As IntPtr) As Integer
    End Function

    <DllImport("Kernel32.dll")> Private Shared Function GlobalUnlock(ByVal p0 As IntPtr) As Integer
    End Function

    <DllImport("Kernel32.dll")> Private Shared Function GlobalFree(ByVal p0 As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Wide-character printer call taking the owner window, printer handle, device name, output and
    ''' input DEVMODE buffers and a mode built from the Dm flags above.
    ''' </summary>
    <DllImport("winspool.Drv", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> Private Shared Function DocumentPropertiesW(ByVal p0 As IntPtr, ByVal p1 As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal p2 As [String], ByVal p3 As IntPtr, ByVal p4 As IntPtr, ByVal p5 As Integer) As Integer
    End Function

    ''' <summary>
    ''' Being a class, the structure is passed by pointer, and In with Out copies the handles and
    ''' flags the dialog writes back into the same object.
    ''' </summary>
    <DllImport("Comdlg32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> Private Shared Function PrintDlg(<[In], Out> ByVal [pPrintdlg] As PrintDialogData) As Boolean
    End Function

    <DllImport("gdi32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function GetCurrentObject(ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    End Function
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AppUtilities.ScaleFormToScreen(Me, _dpi, False)
        AppUtilities.CurrentDpiContext = New AppUtilities.DpiContext(Me)
        ' Script error prompts of both browsers are suppressed only when StartupFileExists is
        ' False.
        If Not AppUtilities.StartupFileExists Then
            _wbWelcome.ScriptErrorsSuppressed = True
            _wbSidebar.ScriptErrorsSuppressed = True
        End If

        ' Deadline of 2000 ms of uptime from now; the loop pumps messages with DoEvents so the
        ' browsers can finish loading and set the two loaded flags, ending when both are set or
        ' the deadline passes, e.g. a start at 50000 ms gives up after 52000 ms.
        Dim timeout As ULong = CULng(AppUtilities.GetUptimeMilliseconds() + 2000L)
        Do While Not _welcomePageLoaded OrElse Not _sidebarPageLoaded
            Application.DoEvents()
            If AppUtilities.GetUptimeMilliseconds() > timeout Then
                Exit Do
            End If
        Loop

        ' Scripting objects are attached only after the wait, even when it ended on the deadline
        ' with a page still loading.
        _wbWelcome.ObjectForScripting = _welcomeScripting
        _wbSidebar.ObjectForScripting = _sidebarScripting
        _isInitialized = True

        ' A True registry flag selects the extended view, anything else the normal view; an absent
        ' value reads as False.
        If CBool(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58221), False)) Then
            _viewMode = ViewMode.Extended
        Else
            _viewMode = ViewMode.Normal
        End If

        ' These run after _viewMode is chosen and before the window placement is restored.
        LoadSidebarPage()
        InitializeRibbon()
        UpdateTitle(String.Empty)
        UpdateOpenButtons()
        UpdateCommandStates()
        LogStartupInfo()

        ' Holding Ctrl during load skips the whole placement restore, leaving the size and state
        ' set at design time.
        If Not My.Computer.Keyboard.CtrlKeyDown Then
            ' With no stored state the window opens maximized.
            Dim savedState As FormWindowState = CType(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 57850), FormWindowState.Maximized), FormWindowState)
            Dim savedBounds As String = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 62835), String.Empty))
            If savedBounds.Length <> 0 Then
                ' The stored bounds must split into exactly four fields, X, Y, width and height,
                ' or location and size stay untouched; Val reads each field's leading number and
                ' gives 0 for a non-numeric one, so fields 100, 50, 1060 and 700 put the window at
                ' (100, 50) sized 1060 by 700.
                Dim parts As String() = savedBounds.Split(New String() {StringPool.ResolveString("", 58725)}, StringSplitOptions.None)
                If parts.Length = 4 Then
                    ' Saved bounds are used only if the stored screen count equals the current
                    ' one; after monitors are added or removed the window falls back to the
                    ' top-left corner at its minimum size.
                    If AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 63043), 0) = Screen.AllScreens.Length Then
                        Location = New Point(CInt(Val(parts(0))), CInt(Val(parts(1))))
                        Size = New Size(CInt(Val(parts(2))), CInt(Val(parts(3))))
                    Else
                        Location = New Point(0, 0)
                        Size = MinimumSize
                    End If
                End If
            End If
            If savedState = FormWindowState.Maximized Then
                ' A window to be maximized is first moved onto the stored screen; index 0, a
                ' negative index or one at or past the screen count keeps the current bounds.
                Dim screenIndex As Integer = CInt(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 59628), 0))
                If screenIndex > 0 AndAlso screenIndex < Screen.AllScreens.Length Then
                    Bounds = Screen.AllScreens(screenIndex).Bounds
                End If
            End If
            ' State is applied after the bounds, so a maximized window maximizes on the screen
            ' whose bounds were set above.
            WindowState = savedState
        End If

        ' Form, client panel and all nested children except web browsers share the same drag
        ' handlers, so a drop anywhere outside a browser reaches HandleDragDrop.
        AllowDrop = True
        AddHandler DragOver, AddressOf HandleDragOver
        AddHandler DragDrop, AddressOf HandleDragDrop
        _pnlClient.AllowDrop = True
        AddHandler _pnlClient.DragOver, AddressOf HandleDragOver
        AddHandler _pnlClient.DragDrop, AddressOf HandleDragDrop
        WireDragHandlers(_pnlClient.Controls, True)
        _rememberWindowBounds = True
        AppUtilities.LogCode(AppUtilities.LogCategory.None, String.Empty)
    End Sub

    ''' <summary>
    ''' Walks a control tree depth first, attaching or removing the drag handlers on each control;
    ''' an empty or Nothing collection ends that branch, and any exception is logged and stops the
    ''' rest of the walk. Removing a handler that was never added does nothing.
    ''' </summary>
    Private Sub WireDragHandlers(ByVal controls As Control.ControlCollection, ByVal attach As Boolean)
        Try
            If controls Is Nothing Then
                Return
            End If
            If controls.Count = 0 Then
                Return
            End If
            ' Continue also skips the recursive call, so controls inside a web browser are never
            ' wired.
            For Each child As Control In controls
                Dim browser As WebBrowser = TryCast(child, WebBrowser)
                If browser IsNot Nothing Then
                    Continue For
                End If
                If attach Then
                    child.AllowDrop = True
                    AddHandler child.DragOver, AddressOf HandleDragOver
                    AddHandler child.DragDrop, AddressOf HandleDragDrop
                Else
                    RemoveHandler child.DragOver, AddressOf HandleDragOver
                    RemoveHandler child.DragDrop, AddressOf HandleDragDrop
                End If
                WireDragHandlers(child.Controls, attach)
            Next
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59155), "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one informational log line from the version, current culture, a registry value with
    ''' its default, the OS name, a 64-bit or other architecture label, the current DPI, the screen
    ''' count and the build time; a failure anywhere is logged instead of stopping startup.
    ''' </summary>
    Private Sub LogStartupInfo()
        Try
            ' Build time is the last write time of the file named after the assembly in the
            ' application folder; File.GetLastWriteTime returns a fixed placeholder time instead
            ' of throwing when that file is missing.
            Dim buildTime As DateTime = File.GetLastWriteTime(Path.Combine(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName) & StringPool.ResolveString("", 58295))
            Dim buildTimeText As String = buildTime.ToString(StringPool.ResolveString("", 63698))
            ' IIf evaluates both label lookups before choosing; only the X64 architecture selects
            ' the first label, every other value the second.
            Dim message As String = StringPool.ResolveString("", 58259) & My.Application.Info.Version.ToString() & StringPool.ResolveString("", 59433) & CultureInfo.CurrentCulture.ToString() & StringPool.ResolveString("", 61584) _
                & AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58598), StringPool.ResolveString("", 60485)) & StringPool.ResolveString("", 59580) _
                & StringPool.ResolveString("", 59433) & OperatingSystemInfo.Name & StringPool.ResolveString("", 61584) _
                & IIf(OperatingSystemInfo.Architecture = OperatingSystemInfo.ProcessorArchitecture.X64, StringPool.ResolveString("", 58043), StringPool.ResolveString("", 59760)) & StringPool.ResolveString("", 59580) _
                & StringPool.ResolveString("", 59433) & AppUtilities.CurrentDpi & StringPool.ResolveString("", 62577) _
                & StringPool.ResolveString("", 58467) & Screen.AllScreens.Length & StringPool.ResolveString("", 59433) & buildTimeText
            AppUtilities.WriteLogEntry(TraceEventType.Information, message)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63629), "")
        End Try
    End Sub
End Class
