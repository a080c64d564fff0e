' Owner-draws tooltips as white text on a very dark grey background, with an optional scaled icon,
' a bold title and right-to-left layout, and computes popup sizes that match that layout; the
' remaining members are standalone Windows helpers. ResizePopup runs on the ToolTip's Popup event
' before DrawTooltipWithIcon or DrawPlainText paints, and both measure the title with the same
' bold font, two units larger than the base font. GetDpi depends on FindScreenIndex to choose the
' monitor and, on success, updates the module field _monitorDpiRatio as a side effect. IsElevated
' and GetDpi pass the enums and NativePoint declared here to Win32 functions. LaunchSetupProcess,
' InstalledExecutablePath and ConfiguredProxy read registry values, environment paths or an XML
' file and fall back quietly when something is missing.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Text
Imports Microsoft.Win32

Partial Module AppUtilities

#Region "Variables"

    ''' <summary>
    ''' Backing value of the Enabled property
    ''' </summary>
    Private _enabledFlag As Boolean
#End Region

#Region "Types"
    ''' <summary>
    ''' TOKEN_INFORMATION_CLASS
    ''' </summary>
    Public Enum TokenInfoClass As Integer
        ''' <summary>
        ''' Passed to GetTokenInformation in IsElevated to ask for the elevation type, so the value
        ''' must match the Win32 enumeration.
        ''' </summary>
        TokenElevationType = 18
    End Enum

    ''' <summary>
    ''' TOKEN_ELEVATION_TYPE
    ''' </summary>
    Public Enum ElevationType As Integer
        ''' <summary>
        ''' Numbered to match the 32-bit value IsElevated reads from the token buffer; only Full
        ''' counts as elevated there.
        ''' </summary>
        TokenElevationTypeDefault = 1
        TokenElevationTypeFull = 2
        TokenElevationTypeLimited = 3
    End Enum

    ''' <summary>
    ''' MONITOR_DPI_TYPE
    ''' </summary>
    Public Enum DpiType As Integer
        ''' <summary>
        ''' Passed to GetDpiForMonitor in GetDpi to request the effective DPI.
        ''' </summary>
        Effective = 0
    End Enum

    ''' <summary>
    ''' POINT
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure NativePoint
        ''' <summary>
        ''' Sequential layout with two 32-bit fields lets this structure marshal as a Win32 POINT
        ''' for MonitorFromPoint.
        ''' </summary>
        Public X As Integer
        Public Y As Integer
    End Structure
#End Region

#Region "Functions - ToolTip"
    ''' <summary>
    ''' Returns whether a text is a number or not.
    ''' </summary>
    ''' <param name="content">Text</param>
    ''' <returns>Boolean</returns>
    Public Function IsAllDigits(ByVal content As String) As Boolean
        ' Compares each character's code against 48 to 57, the ASCII range for '0' to '9', so
        ' signs, decimal points, spaces and non-ASCII digits all return False; an empty string
        ' skips the loop and returns True.
        For i As Integer = 0 To content.Length - 1
            Dim c As Integer = Asc(content.Substring(i, 1))
            If c < 48 OrElse c > 57 Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Draws the tooltip with theming, icon and right-to-left support.
    ''' </summary>
    ''' <param name="e">event args</param>
    ''' <param name="baseFont">font to use</param>
    ''' <param name="toolTipControl">tooltip to display</param>
    Public Sub DrawTooltipWithIcon(ByVal e As DrawToolTipEventArgs, ByVal baseFont As Font, Optional ByVal toolTipControl As ToolTip = Nothing)
        Try
            ' Without a ToolTip there is no title or icon to read, so only the event's text is
            ' drawn through DrawPlainText on the same background.
            If toolTipControl Is Nothing Then
                DrawPlainText(e.Graphics, e.ToolTipText, baseFont, e.Bounds)
            Else
                ' Pixel units keep the scaled offsets below in device pixels; the whole bounds are
                ' filled before any icon or text is drawn over them.
                e.Graphics.PageUnit = GraphicsUnit.Pixel
                Using brush As New SolidBrush(VeryDarkGrey)
                    e.Graphics.FillRectangle(brush, e.Bounds)
                End Using
                Using sf As New StringFormat
                    Dim iconImage As Image = Nothing
                    ' The icon fits a 16-unit square scaled for DPI, inside a 24-unit column
                    ' reserved beside the text; ToolTipIcon.None leaves iconImage Nothing, so no
                    ' image is drawn and the text rectangles use the full width.
                    Dim sizeIcon As New Size(CInt(ScaleToCurrentDpi(16.0F)), CInt(ScaleToCurrentDpi(16.0F)))
                    Select Case toolTipControl.ToolTipIcon
                        Case ToolTipIcon.Error : iconImage = LoadImage(My.Resources.BinaryResource39, RotateFlipType.RotateNoneFlipNone, sizeIcon, Color.Empty, True, 0.0F)
                        Case ToolTipIcon.Info : iconImage = LoadImage(My.Resources.BinaryResource41, RotateFlipType.RotateNoneFlipNone, sizeIcon, Color.Empty, True, 0.0F)
                        Case ToolTipIcon.Warning : iconImage = LoadImage(My.Resources.BinaryResource42, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(16), ImageHelpers.ScaleAndRound(16)), Color.Empty, True, 0.0F)
                    End Select
                    ' yIcon is the top margin of both the icon and the title, and becomes the body
                    ' text's top offset when there is no title.
                    Dim yIcon As Integer = CInt(ScaleToCurrentDpi(4.0F))
                    sf.LineAlignment = StringAlignment.Near
                    sf.Alignment = StringAlignment.Near
                    Dim iconAreaWidth As Integer = CInt(ScaleToCurrentDpi(24.0F))
                    Dim titleSize As SizeF = SizeF.Empty
                    ' Both branches share the same vertical layout; right-to-left only mirrors it,
                    ' placing the icon at the right edge and starting the title and text
                    ' rectangles at x 0 with the icon column cut from their width.
                    If LocalizationStore.IsRightToLeft Then
                        If iconImage IsNot Nothing Then
                            e.Graphics.DrawImage(iconImage, New Rectangle(CInt(e.Bounds.Width - iconImage.Width - ScaleToCurrentDpi(4.0F)), yIcon, sizeIcon.Width, sizeIcon.Height), New Rectangle(0, 0, iconImage.Width, iconImage.Height), GraphicsUnit.Pixel)
                        End If
                        sf.FormatFlags = StringFormatFlags.DirectionRightToLeft
                        If toolTipControl.ToolTipTitle.Length <> 0 Then
                            ' Title font is the base font two units larger and bold; ResizePopup
                            ' measures the title with the same font, so the two must change
                            ' together.
                            Using boldFont As New Font(baseFont.FontFamily, baseFont.Size + 2, FontStyle.Bold)
                                ' title
                                Dim titleRect As Rectangle = Rectangle.Empty
                                If toolTipControl.ToolTipIcon = ToolTipIcon.None Then
                                    titleRect = New Rectangle(0, yIcon, e.Bounds.Width, e.Bounds.Height)
                                Else
                                    titleRect = New Rectangle(0, yIcon, e.Bounds.Width - iconAreaWidth, e.Bounds.Height)
                                End If

                                ImageHelpers.DrawFormattedText(e.Graphics, toolTipControl.ToolTipTitle, boldFont, Color.White, titleRect, sf, Drawing.Text.TextRenderingHint.SystemDefault, Color.Empty)
                                ' Only the title's height is used later, to push the body text
                                ' down; with an empty title titleSize stays empty.
                                titleSize = e.Graphics.MeasureString(toolTipControl.ToolTipTitle, boldFont)
                            End Using
                        End If

                        ' Example: a title measured 18.4 high plus yIcon 4 gives 22.4, which CInt
                        ' turns into a text top of 22; with no title the text starts at yIcon.
                        titleSize.Height += yIcon

                        ' text
                        Dim textRect As Rectangle = Rectangle.Empty
                        Dim yText As Integer = CInt(titleSize.Height)
                        If toolTipControl.ToolTipIcon = ToolTipIcon.None Then
                            textRect = New Rectangle(0, yText, e.Bounds.Width, e.Bounds.Height - yText)
                        Else
                            textRect = New Rectangle(0, yText, e.Bounds.Width - iconAreaWidth, e.Bounds.Height - yText)
                        End If

                        ' Body text comes from GetToolTip for the associated control, not from
                        ' e.ToolTipText, and gets the height remaining below the title.
                        ImageHelpers.DrawFormattedText(e.Graphics, toolTipControl.GetToolTip(e.AssociatedControl), baseFont, Color.White, textRect, sf, Drawing.Text.TextRenderingHint.SystemDefault, Color.Empty)
                    Else
                        If iconImage IsNot Nothing Then
                            ' Left-to-right places the icon 4 scaled units from the left edge, and
                            ' the title and text rectangles start at iconAreaWidth whenever an
                            ' icon is set.
                            e.Graphics.DrawImage(iconImage, New Rectangle(CInt(ScaleToCurrentDpi(4.0F)), yIcon, CInt(ScaleToCurrentDpi(16.0F)), CInt(ScaleToCurrentDpi(16.0F))), New Rectangle(0, 0, iconImage.Width, iconImage.Height), GraphicsUnit.Pixel)
                        End If
                        If toolTipControl.ToolTipTitle.Length <> 0 Then
                            Using boldFont As New Font(baseFont.FontFamily, baseFont.Size + 2, FontStyle.Bold)
                                ' title
                                Dim titleRect As Rectangle = Rectangle.Empty
                                If toolTipControl.ToolTipIcon = ToolTipIcon.None Then
                                    titleRect = New Rectangle(0, yIcon, e.Bounds.Width, e.Bounds.Height)
                                Else
                                    titleRect = New Rectangle(iconAreaWidth, yIcon, e.Bounds.Width - iconAreaWidth, e.Bounds.Height)
                                End If

                                ImageHelpers.DrawFormattedText(e.Graphics, toolTipControl.ToolTipTitle, boldFont, Color.White, titleRect, sf, Drawing.Text.TextRenderingHint.SystemDefault, Color.Empty)
                                titleSize = e.Graphics.MeasureString(toolTipControl.ToolTipTitle, boldFont)
                            End Using
                        End If

                        titleSize.Height += yIcon

                        ' text
                        Dim textRect As Rectangle = Rectangle.Empty
                        Dim yText As Integer = CInt(titleSize.Height)
                        If toolTipControl.ToolTipIcon = ToolTipIcon.None Then
                            textRect = New Rectangle(0, yText, e.Bounds.Width, e.Bounds.Height - yText)
                        Else
                            textRect = New Rectangle(iconAreaWidth, yText, e.Bounds.Width - iconAreaWidth, e.Bounds.Height - yText)
                        End If

                        ImageHelpers.DrawFormattedText(e.Graphics, toolTipControl.GetToolTip(e.AssociatedControl), baseFont, Color.White, textRect, sf, Drawing.Text.TextRenderingHint.SystemDefault, Color.Empty)
                    End If
                    DisposeAndNull(iconImage)
                End Using
            End If
        Catch ex As Exception
            ' Any failure while drawing is logged and not rethrown to the Draw event's caller.
            LogException(ex, StringPool.ResolveString("", 60668), "")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a tooltip text without icon or title.
    ''' </summary>
    ''' <param name="g">Object to draw on</param>
    ''' <param name="content">text to be drawn</param>
    ''' <param name="textFont">font to use</param>
    ''' <param name="area">bounds</param>
    Public Sub DrawPlainText(ByVal g As Graphics, ByVal content As String, ByVal textFont As Font, ByVal area As Rectangle)
        ' Used by DrawTooltipWithIcon when no ToolTip object is given; it fills the same dark
        ' background first.
        g.PageUnit = GraphicsUnit.Pixel

        Using brush As New SolidBrush(VeryDarkGrey)
            g.FillRectangle(brush, area)
        End Using

        ' Measuring with area.Width wraps the text at the tooltip width, so the height shows
        ' whether it needs more than one line; heights above ScaleAndRound(22) count as
        ' multi-line.
        Dim textSize As SizeF = g.MeasureString(content, textFont, area.Width)
        Dim biggerHeight As Boolean = textSize.Height > ImageHelpers.ScaleAndRound(22)
        Using sf As New StringFormat
            ' Single-line text is centred without wrapping and shifted up by one scaled pixel,
            ' while multi-line text wraps with the default near horizontal alignment. area is a
            ' structure passed by value, so Offset changes only this copy.
            If Not biggerHeight Then
                sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
                sf.Alignment = StringAlignment.Center
                area.Offset(0, -ImageHelpers.ScaleAndRound(1))
            End If

            ' Vertical centring applies to both single-line and multi-line text.
            sf.LineAlignment = StringAlignment.Center
            ImageHelpers.DrawFormattedText(g, content, textFont, Color.White, area, sf, Drawing.Text.TextRenderingHint.SystemDefault, Color.Empty)
        End Using
    End Sub

    ''' <summary>
    ''' Calculates the size of the tooltip popup from its text
    ''' and, optionally, its title.
    ''' </summary>
    ''' <param name="toolTipControl">Tooltip</param>
    ''' <param name="e">PopupEventArgs</param>
    ''' <param name="textFont">font to measure string</param>
    ''' <param name="measureTitle">if true, also include the title when measuring the size</param>
    Public Sub ResizePopup(ByVal toolTipControl As ToolTip, ByVal e As PopupEventArgs, ByVal textFont As Font,
                   Optional ByVal measureTitle As Boolean = False)

        Try
            e.ToolTipSize = e.ToolTipSize + New Size(3, 3)
            Dim sizeToUse As Size = Size.Empty
            ' TextRenderer measures the associated control's text in pixels without wrapping, so
            ' long lines produce a wide popup.
            Dim textSize As Size = TextRenderer.MeasureText(toolTipControl.GetToolTip(e.AssociatedControl), textFont)
            sizeToUse = textSize

            ' measureTitle should be True when the tooltip shows a title through
            ' DrawTooltipWithIcon; the title height is added, the width grows to the title's if
            ' that is wider, and a 20 by 8 scaled margin is added.
            If measureTitle Then
                ' also consider the title
                Dim titleSize As SizeF = SizeF.Empty
                Using boldFont As New Font(textFont.FontFamily, textFont.Size + 2, FontStyle.Bold)
                    titleSize = TextRenderer.MeasureText(toolTipControl.ToolTipTitle, boldFont)
                End Using

                sizeToUse.Height = CInt(sizeToUse.Height + titleSize.Height)
                If titleSize.Width > sizeToUse.Width Then
                    sizeToUse.Width = CInt(titleSize.Width)
                End If

                ' Example with a scale factor of 1: text 100x15 and title 80x18 give 100x33, then
                ' 120x41 here, and 128x45 after the final padding.
                sizeToUse += New Size(CInt(ScaleToCurrentDpi(20.0F)), CInt(ScaleToCurrentDpi(8.0F)))
            End If

            ' Every successful pass ends here with a final padding of 8 by 4 scaled units,
            ' replacing the size the ToolTip proposed.
            e.ToolTipSize = sizeToUse + New Size(CInt(ScaleToCurrentDpi(8.0F)), CInt(ScaleToCurrentDpi(4.0F)))
        Catch ex As Exception
            ' If measuring throws, the error is logged and the popup keeps the proposed size
            ' enlarged by 3 by 3 pixels.
            LogException(ex, StringPool.ResolveString("", 61031), "")
        End Try
    End Sub

    ''' <summary>
    ''' Calculates the screen index of a window
    ''' </summary>
    ''' <param name="context">Window bounds and state to be used</param>
    ''' <returns>Screen Index</returns>
    Public Function FindScreenIndex(ByVal context As DpiContext) As Integer
        ' Only the top-left corner of the window bounds decides the screen, so a window spanning
        ' two monitors belongs to the one holding that corner.
        Dim bounds As Rectangle = context.Bounds
        Dim pt As Point = bounds.Location
        Dim x As Integer = pt.X
        bounds = context.Bounds
        pt = bounds.Location
        Dim y As Integer = pt.Y
        ' For minimized or maximized windows the test point is moved 10 pixels right and down
        ' before the lookup.
        If context.WindowState <> FormWindowState.Normal Then
            x += 10
            y += 10
        End If

        Dim index As Integer = -1
        ' Screens are checked in Screen.AllScreens order and the first match wins; right and
        ' bottom edges are exclusive, so with screens covering 0 to 1919 and 1920 to 3839, x 1920
        ' gives index 1. A point on no screen leaves -1.
        For i As Integer = 0 To Screen.AllScreens.Length - 1
            Dim scrBounds As Rectangle = Screen.AllScreens(i).Bounds
            If x >= scrBounds.Left AndAlso y >= scrBounds.Top AndAlso x < scrBounds.Left + scrBounds.Width AndAlso y < scrBounds.Top + scrBounds.Height Then
                index = i
                Exit For
            End If
        Next

        Return index

    End Function
#End Region

#Region "Functions - Misc"
    ''' <summary>
    ''' Checks if the application is elevated. If yes, returns true
    ''' </summary>
    ''' <returns>True if elevated</returns>
    Public Function IsElevated() As Boolean
        ' Unmanaged buffer for the token query; the Finally block frees it on every exit,
        ' including early returns and thrown exceptions.
        Dim pTokenInfo As IntPtr = IntPtr.Zero
        Try
            Dim current As WindowsIdentity = WindowsIdentity.GetCurrent
            If (current Is Nothing) Then
                Throw New InvalidOperationException(StringPool.ResolveString("", 58197))
            End If
            Dim principal As New WindowsPrincipal(current)
            ' Membership in the Administrators role already means admin rights, so no token query
            ' is needed; outside NT or below major version 6 the role check is the only test.
            If principal.IsInRole(WindowsBuiltInRole.Administrator) Then
                Return True
            ElseIf (Environment.OSVersion.Platform <> PlatformID.Win32NT) OrElse (Environment.OSVersion.Version.Major < 6) Then
                Return False
            End If
            ' The elevation type is a 32-bit value, so an Integer-sized buffer suffices; a failed
            ' query wraps the last Win32 error as the inner exception, and with no Catch here the
            ' caller receives it.
            Dim tokenInfLen As Integer = Marshal.SizeOf(GetType(Integer))
            pTokenInfo = Marshal.AllocHGlobal(tokenInfLen)
            If Not GetTokenInformation(current.Token, TokenInfoClass.TokenElevationType, pTokenInfo, tokenInfLen, tokenInfLen) Then
                Dim exceptionForHR As Exception = Marshal.GetExceptionForHR(Marshal.GetHRForLastWin32Error())
                Throw New InvalidOperationException(StringPool.ResolveString("", 59195), exceptionForHR)
            End If
            ' Only a full elevation token counts as elevated; default, limited and unknown values
            ' all return False.
            Select Case CType(Marshal.ReadInt32(pTokenInfo), ElevationType)
                Case ElevationType.TokenElevationTypeDefault
                    Return False
                Case ElevationType.TokenElevationTypeFull
                    Return True
                Case ElevationType.TokenElevationTypeLimited
                    Return False
                Case Else
                    Return False
            End Select
        Finally
            If pTokenInfo <> IntPtr.Zero Then
                Marshal.FreeHGlobal(pTokenInfo)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Follows three levels of child windows and returns the last one
    ''' if each has the expected class name.
    ''' </summary>
    ''' <param name="hWnd">The parent window handle.</param>
    ''' <returns>The found window handle or zero.</returns>
    Public Function FindWindowChain(ByVal hWnd As IntPtr) As IntPtr
        ' Each of the three steps calls GetWindow with flag 5 on the previous handle and compares
        ' the class name with a different expected name; a zero handle or any mismatch stops the
        ' search and returns zero.
        Dim child As IntPtr = GetWindow(hWnd, 5)
        If child = IntPtr.Zero Then
            Return IntPtr.Zero
        End If

        ' Buffers hold up to 255 characters, and GetClassName truncates longer class names to fit.
        Dim className As New StringBuilder(255)
        GetClassName(child, className, className.Capacity)
        If className.ToString() <> StringPool.ResolveString("", 58855) Then
            Return IntPtr.Zero
        End If

        child = GetWindow(child, 5)
        If child = IntPtr.Zero Then
            Return IntPtr.Zero
        End If

        className = New StringBuilder(255)
        GetClassName(child, className, className.Capacity)
        If className.ToString() <> StringPool.ResolveString("", 61881) Then
            Return IntPtr.Zero
        End If

        child = GetWindow(child, 5)
        If child = IntPtr.Zero Then
            Return IntPtr.Zero
        End If

        className = New StringBuilder(255)
        GetClassName(child, className, className.Capacity)
        If className.ToString() <> StringPool.ResolveString("", 58269) Then
            Return IntPtr.Zero
        End If

        ' Only the third-level window is returned, never the intermediate ones.
        Return child
    End Function

    ''' <summary>
    ''' Selects the whole content of a TextBox or NumericUpDown.
    ''' </summary>
    ''' <param name="sender">The control.</param>
    ''' <param name="e">Event args.</param>
    Public Sub SelectAllOnEnter(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The EventHandler signature lets one handler serve events of both control types;
            ' senders of any other type are ignored.
            If TypeOf sender Is TextBox Then
                CType(sender, TextBox).SelectAll()
            ElseIf TypeOf sender Is NumericUpDown Then
                Dim numeric As NumericUpDown = CType(sender, NumericUpDown)
                ' NumericUpDown has no SelectAll, so Select over the full text length is used
                ' instead.
                numeric.Select(0, numeric.Text.Length)
            End If
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 63520), "")
        End Try
    End Sub

    ''' <summary>
    ''' Gets the DPI of the monitor the window is shown on.
    ''' </summary>
    ''' <param name="context">Window bounds and state</param>
    ''' <returns>The DPI value</returns>
    Public Function GetDpi(ByVal context As DpiContext) As Single
        ' Starts from 96, which is also returned if anything throws; otherwise the desktop DC's
        ' horizontal DPI is the result when no monitor value is obtained.
        Dim dpi As Single = 96.0F
        Try
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                dpi = g.DpiX
            End Using

            ' Per-monitor DPI is queried only on Windows 8.1 or later, where GetDpiForMonitor
            ' exists; the monitor is looked up at the top-left of the screen FindScreenIndex picks
            ' for the window.
            If OperatingSystemInfo.Edition >= OperatingSystemInfo.OsEdition.Windows81 Then
                Dim screenIndex As Integer = FindScreenIndex(context)
                If screenIndex >= 0 Then
                    Dim location As Point = Screen.AllScreens(screenIndex).Bounds.Location
                    Dim pt As NativePoint
                    pt.X = location.X
                    pt.Y = location.Y
                    Dim monitor As IntPtr = MonitorFromPoint(pt, 2)
                    If CInt(monitor) <> 0 Then
                        Dim dpiX As UInteger = 0
                        Dim dpiY As UInteger = 0
                        ' A return of 0 means success; then _monitorDpiRatio becomes monitor DPI
                        ' over desktop DPI and the monitor's value is returned, so 144 over 96
                        ' gives 1.5 and returns 144. On failure the ratio keeps its previous
                        ' value.
                        If GetDpiForMonitor(monitor, DpiType.Effective, dpiX, dpiY) = 0 Then
                            _monitorDpiRatio = CSng(dpiX) / dpi
                            dpi = CSng(dpiX)
                        End If
                        monitor = IntPtr.Zero
                    End If
                End If
            End If
        Catch ex As Exception
            dpi = 96.0F
            LogException(ex, StringPool.ResolveString("", 59316), "")
        End Try

        Return dpi
    End Function

    ''' <summary>
    ''' Runs the setup helper when the installed version differs from the stored one.
    ''' </summary>
    ''' <param name="isUpdate">True to run in update mode.</param>
    ''' <param name="silent">True to run hidden without messages.</param>
    ''' <param name="checkVersion">True to skip when the version is unchanged.</param>
    ''' <param name="owner">Form that shows error messages.</param>
    Public Sub LaunchSetupProcess(ByVal isUpdate As Boolean, ByVal silent As Boolean, ByVal checkVersion As Boolean, Optional owner As Form = Nothing)
        Try
            ' The running assembly's version is compared with the one stored in the registry; with
            ' checkVersion an unchanged version skips the launch entirely.
            Dim actVersion As String = My.Application.Info.Version.ToString
            Dim origVersion As String = CStr(ReadMachineOrUserRegistryValue(StringPool.ResolveString("", 62231), String.Empty, True))

            If checkVersion Then
                If actVersion = origVersion Then
                    Return
                End If
            End If

            ' Concatenating with String.Empty turns a missing environment variable into an empty
            ' string; a missing variable, folder or setup file each end the method quietly with no
            ' log or message.
            Dim setupPath As String = String.Empty & Environment.GetEnvironmentVariable(StringPool.ResolveString("", 59625))
            If setupPath = String.Empty Then
                Return
            End If

            setupPath = Path.Combine(setupPath, StringPool.ResolveString("", 61287))
            If Not My.Computer.FileSystem.DirectoryExists(setupPath) Then
                Return
            End If

            setupPath = Path.Combine(setupPath, StringPool.ResolveString("", 57659))
            If Not My.Computer.FileSystem.FileExists(setupPath) Then
                Return
            End If

            Dim appExecutablePath As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName & StringPool.ResolveString("", 58295))
            Dim parameter As String = String.Empty
            ' Update mode picks its argument by whether a version was ever stored; otherwise a
            ' third argument is used and actVersion is cleared, so an empty version is written
            ' back and the next checked call runs the helper again.
            If isUpdate Then
                If origVersion = String.Empty Then
                    parameter = StringPool.ResolveString("", 62379)
                Else
                    parameter = StringPool.ResolveString("", 61677)
                End If
            Else
                parameter = StringPool.ResolveString("", 59207)
                actVersion = String.Empty
            End If

            ' This application's executable path is placed between two copies of the same
            ' separator string.
            parameter = parameter & StringPool.ResolveString("", 57621) & appExecutablePath & StringPool.ResolveString("", 57621)

            If silent Then
                parameter &= StringPool.ResolveString("", 62955)
            End If

            Dim psSettings As New ProcessStartInfo(setupPath, parameter)
            ' Silent mode both adds an argument and hides the helper's window.
            If silent Then
                psSettings.WindowStyle = ProcessWindowStyle.Hidden
                psSettings.CreateNoWindow = True
            End If

            ' Waits at most 60 seconds; the stored version is written afterwards whether the
            ' helper finished or not, and its exit code is not checked.
            Using setup As Process = Process.Start(psSettings)
                setup.WaitForExit(60000)
            End Using
            WriteRegistryValueElevated(StringPool.ResolveString("", 62231), actVersion, True)
        Catch ex As Exception
            ' Errors are always logged; a message box for owner appears only when not silent.
            LogException(ex, StringPool.ResolveString("", 60554), "")
            If Not silent Then
                ShowMessage(owner, ex.Message, DialogButtons.Critical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the security protocol used for web requests.
    ''' </summary>
    Public WriteOnly Property SecurityProtocol() As SecurityProtocolType
        Set(ByVal value As SecurityProtocolType)
            ' ServicePointManager.SecurityProtocol is process-wide, so setting it affects every
            ' later connection made through ServicePointManager, not one request.
            ServicePointManager.SecurityProtocol = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the location of the installed executable
    ''' </summary>
    ''' <returns>Path to the executable, or an empty string</returns>
    Public ReadOnly Property InstalledExecutablePath() As String
        Get
            Dim sReaderPath As String = String.Empty
            Try
                ' Opens the local-machine key read-only; a missing key, empty value, missing
                ' folder or missing file all yield an empty string, as do exceptions, which are
                ' logged.
                Dim rkAppHKLM As RegistryKey = Registry.LocalMachine.OpenSubKey(StringPool.ResolveString("", 57413))
                If rkAppHKLM Is Nothing Then
                    Return sReaderPath
                End If

                Dim sTemp As String = CStr(rkAppHKLM.GetValue(StringPool.ResolveString("", 59503), String.Empty))
                ' The key is closed as soon as the value is read, before the folder and file
                ' checks.
                rkAppHKLM.Close()
                If sTemp = String.Empty Then
                    Return sReaderPath
                End If

                If Directory.Exists(sTemp) Then
                    sTemp = Path.Combine(sTemp, StringPool.ResolveString("", 60947))
                    If File.Exists(sTemp) = True Then
                        sReaderPath = sTemp
                    End If
                End If
            Catch ex As Exception
                LogException(ex, StringPool.ResolveString("", 60819), "")
            End Try

            Return sReaderPath
        End Get
    End Property

#End Region

#Region "Properties - Public"

    ''' <summary>
    ''' Gets or sets the enabled flag.
    ''' </summary>
    Public Property Enabled As Boolean
        Get
            Return _enabledFlag
        End Get
        Set(ByVal value As Boolean)
            _enabledFlag = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the proxy from an xml file
    ''' </summary>
    ''' <value>Proxy</value>
    Public ReadOnly Property ConfiguredProxy() As IWebProxy
        Get
            Dim result As IWebProxy = Nothing
            Try
                ' Proxy settings live in an XML file under CommonDataFolder, read on every get.
                Dim proxyFile As String = Path.Combine(CommonDataFolder, StringPool.ResolveString("", 62792))
                Dim dsProxy As DataSet = New DataSet(StringPool.ResolveString("", 58299))
                ' First use creates the file with schema: one table with two string columns and a
                ' Boolean flag, holding one row of empty strings with the flag False, so that call
                ' returns Nothing.
                If Not File.Exists(proxyFile) Then
                    dsProxy.Tables.Add()
                    dsProxy.Tables(0).Columns.Add(StringPool.ResolveString("", 61453), GetType(String))
                    dsProxy.Tables(0).Columns.Add(StringPool.ResolveString("", 60643), GetType(String))
                    dsProxy.Tables(0).Columns.Add(StringPool.ResolveString("", 63225), GetType(Boolean))
                    dsProxy.Tables(0).Rows.Add(New Object() {String.Empty, String.Empty, False})
                    dsProxy.WriteXml(proxyFile, XmlWriteMode.WriteSchema)
                Else
                    dsProxy.ReadXml(proxyFile)
                End If

                ' Only the first row of the first table is read; the flag must be True to build a
                ' proxy, and credentials are attached only when user or password is non-empty.
                If CBool(dsProxy.Tables(0).Rows(0)(StringPool.ResolveString("", 63225))) Then
                    result = New WebProxy(dsProxy.Tables(0).Rows(0)(StringPool.ResolveString("", 61331)).ToString())
                    Dim sUser As String = CStr(dsProxy.Tables(0).Rows(0)(StringPool.ResolveString("", 61453)))
                    Dim sPass As String = CStr(dsProxy.Tables(0).Rows(0)(StringPool.ResolveString("", 60643)))
                    If sUser <> String.Empty OrElse sPass <> String.Empty Then
                        result.Credentials = New NetworkCredential(sUser, sPass)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Any failure reading, writing or converting the file is swallowed, leaving result
            ' Nothing or holding a proxy built before the failure.
            Return result
        End Get
    End Property

#End Region

End Module
