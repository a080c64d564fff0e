' Gathers drawing, image-loading and folder helpers for a Windows Forms program. LoadPreparedImage
' converts WMF and HEIC/HEIF files to PNG or JPEG copies next to the source and passes the new
' path back through its ByRef argument. It can also redraw indexed-colour images as 32-bit ARGB
' bitmaps. GetImageSize reads only image headers and feeds the size checks, and FitRectangle
' computes aspect-preserving layout boxes. The remaining members build pens, paths and text
' measurements, track file paths in two shared lists, and resolve or create per-user and
' machine-wide data folders.
Imports System.Drawing.Imaging

Partial Module AppUtilities

    ''' <summary>
    ''' Paths recorded by AddTempFile and queried by IsTempFile; shared by every caller of the
    ''' module.
    ''' </summary>
    Private ReadOnly _tempFiles As List(Of String)
    ''' <summary>
    ''' Paths recorded by AddPendingPath, with the same empty-path and duplicate filtering as the
    ''' temp-file list.
    ''' </summary>
    Private ReadOnly _pendingPaths As List(Of String)

    ''' <summary>
    ''' Draws a closed rectangle outline whose opposite corners are the centres taken from the four
    ''' controls. X comes from the X controls and Y from the Y controls, so the four controls can be
    ''' different ones. Any failure is logged instead of thrown.
    ''' </summary>
    Public Sub DrawConnector(ByVal g As Graphics, ByVal startXControl As Control, ByVal startYControl As Control, ByVal endXControl As Control, ByVal endYControl As Control)
        Try
            Dim x1 As Integer = CInt(startXControl.Left + startXControl.Width / 2)
            Dim y1 As Integer = CInt(startYControl.Top + startYControl.Height / 2)
            Dim x2 As Integer = CInt(endXControl.Left + endXControl.Width / 2)
            Dim y2 As Integer = CInt(endYControl.Top + endYControl.Height / 2)
            Using linePen = CreateInsetPen(MediumGrey)
                ' The fifth point repeats the first so DrawLines closes the loop back to the
                ' starting corner.
                g.DrawLines(linePen, New Point() {New Point(x1, y1), New Point(x2, y1), New Point(x2, y2), New Point(x1, y2), New Point(x1, y1)})
            End Using
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 59817), "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for a blank or missing name, or when the user declines a conversion. After a
    ''' conversion, fileName holds the new PNG or JPEG path, so the caller sees which file was
    ''' actually opened. converted becomes True only when an indexed image was redrawn; otherwise it
    ''' is left as passed in.
    ''' </summary>
    Public Function LoadPreparedImage(ByVal owner As Form, ByRef fileName As String, ByVal convertIndexed As Boolean, ByRef converted As Boolean, ByVal skipConfirmation As Boolean) As Image
        If fileName.Trim = String.Empty Then Return Nothing
        ' Passing the Hidden attribute makes Dir match hidden files as well as normal ones.
        If Dir(fileName, FileAttribute.Hidden) = String.Empty Then Return Nothing
        Dim result As Image = Nothing
        Dim fileInfo As System.IO.FileInfo = New System.IO.FileInfo(fileName)
        Select Case StringCodec.ToLowerCulture(fileInfo.Extension)
            Case ".wmf"
                If (skipConfirmation OrElse ConfirmWmfConversion(owner)) = False Then Return Nothing
                Dim pngPath = String.Empty
                Using sourceImage As Image = System.Drawing.Image.FromFile(fileName)
                    ImageHelpers.FixImageOrientation(sourceImage)
                    pngPath = fileInfo.DirectoryName
                    ' The extension is cut from the name, so photo.wmf first targets photo.png in
                    ' the same folder.
                    pngPath = System.IO.Path.Combine(pngPath, fileInfo.Name.Substring(0, fileInfo.Name.Length - fileInfo.Extension.Length) + ".png")
                    Dim counter As Integer = 1
                    ' If photo.png exists, the loop tries photo_1.png, then photo_2.png and so on,
                    ' so an existing file is never overwritten.
                    While Dir(pngPath, FileAttribute.Hidden) <> String.Empty
                        pngPath = fileInfo.DirectoryName
                        pngPath = System.IO.Path.Combine(pngPath, fileInfo.Name.Substring(0, fileInfo.Name.Length - fileInfo.Extension.Length) + "_" + CStr(counter) + ".png")
                        counter += 1
                    End While
                    ImageHelpers.SaveImage(sourceImage, pngPath, StringPool.ResolveString("", 61047), 100)
                End Using
                ' Forces a collection right after the source image is disposed and before the
                ' newly written file is opened below.
                GC.Collect()
                fileName = pngPath
            Case ".heic", ".heif"
                If (skipConfirmation OrElse ConfirmHeicConversion(owner)) = False Then Return Nothing
                Dim jpegPath = String.Empty
                Using sourceImage As Image = System.Drawing.Image.FromFile(fileName)
                    ImageHelpers.FixImageOrientation(sourceImage)
                    jpegPath = fileInfo.DirectoryName
                    jpegPath = System.IO.Path.Combine(jpegPath, fileInfo.Name.Substring(0, fileInfo.Name.Length - fileInfo.Extension.Length) + ".jpg")
                    Dim counter As Integer = 1
                    While Dir(jpegPath, FileAttribute.Hidden) <> String.Empty
                        jpegPath = fileInfo.DirectoryName
                        jpegPath = System.IO.Path.Combine(jpegPath, fileInfo.Name.Substring(0, fileInfo.Name.Length - fileInfo.Extension.Length) + "_" + CStr(counter) + ".jpg")
                        counter += 1
                    End While
                    ' JPEG output is saved at quality 75, while the PNG branch passes 100.
                    ImageHelpers.SaveImage(sourceImage, jpegPath, StringPool.ResolveString("", 62430), 75)
                End Using
                GC.Collect()
                fileName = jpegPath
        End Select
        ' The image is opened from whichever path is now in fileName: the original file, or the
        ' PNG or JPEG copy just written.
        Dim loadedImage = System.Drawing.Image.FromFile(fileName)
        ImageHelpers.FixImageOrientation(loadedImage)
        If convertIndexed AndAlso loadedImage IsNot Nothing AndAlso
            (loadedImage.PixelFormat = PixelFormat.Indexed OrElse
             loadedImage.PixelFormat = PixelFormat.Format1bppIndexed OrElse
             loadedImage.PixelFormat = PixelFormat.Format4bppIndexed OrElse
             loadedImage.PixelFormat = PixelFormat.Format8bppIndexed) Then
            ' Drawing the indexed image onto a transparent 32bpp ARGB bitmap gives a non-indexed
            ' copy of the same size that Graphics can draw on.
            Dim bitmap As New Bitmap(loadedImage.Width, loadedImage.Height, PixelFormat.Format32bppArgb)
            Using g = Graphics.FromImage(bitmap)
                g.Clear(Color.Transparent)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(loadedImage, 0, 0, loadedImage.Width, loadedImage.Height)
            End Using
            ' The indexed original is released, and the caller receives only the new bitmap.
            DisposeAndNull(loadedImage)
            loadedImage = bitmap
            converted = True
        End If
        result = loadedImage
        Return result
    End Function

    Private Function ConfirmWmfConversion(owner As Form) As Boolean
        ' Once the registry flag is True, the dialog is skipped and conversion is always allowed.
        If (ReadRegistryValue("ImportWMFasPNG", False)) = False Then
            Dim message = StringCodec.Format("ImportWMFasPNG0") + vbNewLine + StringCodec.Format("ImportWMFasPNG2") + vbNewLine + StringCodec.Format(StringPool.ResolveString("", 63636))
            Dim dontAskAgain As Boolean = False
            Select Case ShowMessageWithCheck(owner, message, DialogButtons.OkCancel Or DialogButtons.Question, StringCodec.Format("ImportDocAs"), dontAskAgain)
                ' Only Cancel refuses; any other result counts as consent.
                Case MsgBoxResult.Cancel
                    Return False
            End Select
            ' The don't-ask-again choice is stored only after the user accepted, so a cancelled
            ' dialog asks again next time.
            If dontAskAgain Then WriteRegistryValue("ImportWMFasPNG", True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same flow as ConfirmWmfConversion, using the HEIC registry flag and message keys.
    ''' </summary>
    Private Function ConfirmHeicConversion(owner As Form) As Boolean
        If (ReadRegistryValue("ImportHEICasJPEG", False)) = False Then
            Dim message = StringCodec.Format("ImportHEICasJPEG0") + vbNewLine + StringCodec.Format("ImportHEICasJPEG2") + vbNewLine + StringCodec.Format(StringPool.ResolveString("", 63636))
            Dim dontAskAgain As Boolean = False
            Select Case ShowMessageWithCheck(owner, message, DialogButtons.OkCancel Or DialogButtons.Question, StringCodec.Format("ImportDocAs"), dontAskAgain)
                Case MsgBoxResult.Cancel
                    Return False
            End Select
            If dontAskAgain Then WriteRegistryValue("ImportHEICasJPEG", True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True when either dimension exceeds 1024 pixels. An unreadable file gives Size.Empty,
    ''' so the result is False.
    ''' </summary>
    Private Function IsLargerThan1024(fileName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim path = fileName
            Dim animated As Boolean = False
            Dim size = GetImageSize(path, animated)
            result = (size.Width > 1024 OrElse size.Height > 1024)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 60206), "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Also returns True for missing or unreadable files, because GetImageSize returns Size.Empty
    ''' (0 x 0) in those cases.
    ''' </summary>
    Private Function HasEmptySize(fileName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim path = fileName
            Dim animated As Boolean = False
            Dim size = GetImageSize(path, animated)
            result = (size.Width = 0 OrElse size.Height = 0)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 63634), "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns Size.Empty when the name is Nothing, blank or not an existing file, or when decoding
    ''' fails. isAnimated is written only when the frame count can be read.
    ''' </summary>
    Public Function GetImageSize(fileName As String, ByRef isAnimated As Boolean) As Size
        Dim result As Size = Size.Empty
        Try
            If fileName Is Nothing Then Exit Try
            fileName = fileName.Trim
            If fileName = String.Empty Then Exit Try
            If System.IO.File.Exists(fileName) = False Then Exit Try
            Using stream As System.IO.FileStream = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' Passing False for image-data validation lets the size be read without decoding
                ' every pixel.
                Using picture As Image = Image.FromStream(stream, False, False)
                    result = picture.Size
                    Try
                        ' Formats without a time dimension throw here; the empty Catch keeps the
                        ' size already read and leaves isAnimated unchanged.
                        isAnimated = (picture.GetFrameCount(FrameDimension.Time) > 1)
                    Catch
                    End Try
                End Using
            End Using
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 58963), "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Scales an image into a box while keeping its aspect ratio and centring it. Smaller images
    ''' keep their own size unless stretch is set. Square images take the portrait branch. CInt
    ''' rounds halves to even.
    ''' </summary>
    Public Function FitRectangle(ByVal imageWidth As Integer, ByVal imageHeight As Integer, ByVal boxWidth As Integer, ByVal boxHeight As Integer, ByVal boxLeft As Integer, ByVal boxTop As Integer, Optional ByVal stretch As Boolean = False) As Rectangle
        Dim fitWidth, fitLeft, fitHeight, fitTop As Integer
        ' Example: a 2000x1000 image in an 800x600 box at (10,20) gives width 800, height 400,
        ' left 10, top (600-400)/2+20 = 120.
        If imageWidth > imageHeight Then
            If imageWidth > boxWidth OrElse stretch Then
                fitWidth = boxWidth
                fitLeft = boxLeft
                fitHeight = CInt(((fitWidth * imageHeight) / imageWidth))
                fitTop = CInt((((boxHeight - fitHeight) / 2) + boxTop))
            Else
                fitWidth = imageWidth
                fitLeft = CInt((((boxWidth - fitWidth) / 2) + boxLeft))
                fitHeight = imageHeight
                fitTop = CInt((((boxHeight - fitHeight) / 2) + boxTop))
            End If
            ' The wide side fits, but the other side may still overflow. For a 1000x900 image in
            ' an 800x400 box, the height of 720 becomes 400, the width becomes 1000*400/900 ≈ 444,
            ' and left becomes (800-444)/2 = 178.
            If fitHeight > boxHeight Then
                fitHeight = boxHeight
                fitTop = boxTop
                fitWidth = CInt(((fitHeight * imageWidth) / imageHeight))
                fitLeft = CInt((((boxWidth - fitWidth) / 2) + boxLeft))
            End If
        Else
            If imageHeight > boxHeight OrElse stretch Then
                fitHeight = boxHeight
                fitTop = boxTop
                fitWidth = CInt(((fitHeight * imageWidth) / imageHeight))
                fitLeft = CInt((((boxWidth - fitWidth) / 2) + boxLeft))
            Else
                fitWidth = imageWidth
                fitLeft = CInt((((boxWidth - fitWidth) / 2) + boxLeft))
                fitHeight = imageHeight
                fitTop = CInt((((boxHeight - fitHeight) / 2) + boxTop))
            End If
            ' Mirror of the overflow check above for tall images whose scaled width exceeds the
            ' box.
            If fitWidth > boxWidth Then
                fitWidth = boxWidth
                fitLeft = boxLeft
                fitHeight = CInt(((fitWidth * imageHeight) / imageWidth))
                fitTop = CInt((((boxHeight - fitHeight) / 2) + boxTop))
            End If
        End If
        Return New Rectangle(fitLeft, fitTop, fitWidth, fitHeight)
    End Function

    ''' <summary>
    ''' The pen width is one logical pixel scaled to the current DPI. Inset alignment keeps the
    ''' stroke inside the outline of closed shapes, so borders do not spill past control edges.
    ''' </summary>
    Public Function CreateInsetPen(lineColor As Color) As Pen
        Dim result As New Pen(lineColor, ScaleToCurrentDpi(1)) With {
            .Alignment = Drawing2D.PenAlignment.Inset
        }
        Return result
    End Function

    ''' <summary>
    ''' Builds a path from (0,0) to width x height. With a positive radius, four corner arcs run
    ''' clockwise from the top-right, and CloseFigure joins them with straight edges. A radius of
    ''' zero or less gives a plain rectangle.
    ''' </summary>
    Public Function CreateRoundedRectPath(width As Integer, height As Integer, radius As Single) As System.Drawing.Drawing2D.GraphicsPath
        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()
        path.StartFigure()
        If radius > 0.0F Then
            ' AddArc takes the bounding-box size of a full ellipse, so the radius is doubled into
            ' a diameter. A radius of 4 uses 8x8 boxes at each corner.
            radius = radius + radius
            path.AddArc(width - radius, 0.0F, radius, radius, 270.0F, 90.0F)
            path.AddArc(width - radius, height - radius, radius, radius, 0.0F, 90.0F)
            path.AddArc(0.0F, height - radius, radius, radius, 90.0F, 90.0F)
            path.AddArc(0.0F, 0.0F, radius, radius, 180.0F, 90.0F)
        Else
            path.AddRectangle(New Rectangle(0, 0, width, height))
        End If
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Creates a Graphics for the window handle only for the measurement and disposes it in
    ''' Finally, even if measuring throws.
    ''' </summary>
    Public Function MeasureTextForHandle(handle As IntPtr, text As String, textFont As Font) As SizeF
        Dim result As SizeF = SizeF.Empty, g = System.Drawing.Graphics.FromHwnd(handle)
        Try
            result = MeasureTextSize(g, text, textFont)
        Finally
            If g IsNot Nothing Then g.Dispose()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Measures the whole string as one character range, so the size reflects the glyph box
    ''' actually drawn.
    ''' </summary>
    Public Function MeasureTextSize(g As Graphics, text As String, textFont As Font) As SizeF
        Dim result As SizeF = SizeF.Empty
        Using measureFormat As System.Drawing.StringFormat = New StringFormat()
            With measureFormat
                ' NoWrap and the 1000x1000 layout box keep the text on one line.
                ' MeasureTrailingSpaces makes trailing blanks count toward the width.
                .FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip Or
                           StringFormatFlags.FitBlackBox Or StringFormatFlags.MeasureTrailingSpaces
                Dim ranges(0) As CharacterRange
                ranges(0).First = 0
                ranges(0).Length = text.Length
                .SetMeasurableCharacterRanges(ranges)
            End With
            Dim regions() As Region = g.MeasureCharacterRanges(text, textFont, New RectangleF(0, 0, 1000, 1000), measureFormat)
            result = regions(0).GetBounds(g).Size
            ' The Region returned by MeasureCharacterRanges is a GDI+ object and is released once
            ' its bounds are read.
            DisposeAndNull(regions(0))
        End Using
        Return result
    End Function

    Public Function ConvertMillimetersToPixels(dpi As Single, millimeters As Single) As Single
        ' There are 25.4 mm per inch, so 10 mm at 96 dpi gives 10*96/25.4 ≈ 37.8 pixels.
        Return CSng(millimeters * (dpi / 25.4))
    End Function

    Public Function IsTempFile(path As String) As Boolean
        Dim result As Boolean = False
        Try
            ' An absent or empty list returns False without searching. Matching uses the list's
            ' default exact, case-sensitive string comparison.
            If _tempFiles Is Nothing Then Exit Try
            If _tempFiles.Count = 0 Then Exit Try
            result = _tempFiles.Contains(path)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62292), "")
        End Try
        Return result
    End Function

    Public Sub AddTempFile(path As String)
        Try
            ' Empty paths and duplicates are ignored. A Nothing path throws on Length and is
            ' logged by the Catch instead of reaching the caller.
            If path.Length = 0 Then Exit Try
            If _tempFiles.Contains(path) Then Exit Try
            _tempFiles.Add(path)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 61777), "")
        End Try
    End Sub

    Public Sub AddPendingPath(path As String)
        Try
            ' Same filtering as AddTempFile: empty paths and duplicates are skipped, and errors
            ' are logged.
            If path.Length = 0 Then Exit Try
            If _pendingPaths.Contains(path) Then Exit Try
            _pendingPaths.Add(path)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 58277), "")
        End Try
    End Sub

    Public ReadOnly Property WorkFolder As String
        Get
            ' The current directory is the fallback base if the My Documents lookup fails.
            Dim folder As String = CurDir()
            With My.Computer.FileSystem
                Try
                    folder = .SpecialDirectories.MyDocuments
                Catch
                End Try
                ' If the My lookup produced an empty string, the framework's MyDocuments folder is
                ' tried instead.
                If folder = String.Empty Then folder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                folder = .CombinePath(folder, My.Application.Info.Title)
                Try
                    ' Creation errors are swallowed, so the returned path may not exist. Each read
                    ' of the property checks the disk again.
                    If .DirectoryExists(folder) = False Then .CreateDirectory(folder)
                Catch
                End Try
            End With
            Return folder
        End Get
    End Property

    Public ReadOnly Property CommonDataFolder As String
        Get
            Dim folder As String = String.Empty
            With My.Computer.FileSystem
                folder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                ' Dots are removed from the company name before it is used as a folder name. Each
                ' level is created if absent, and unlike WorkFolder, creation errors reach the
                ' caller.
                folder = .CombinePath(folder, My.Application.Info.CompanyName.Replace(".", String.Empty))
                If .DirectoryExists(folder) = False Then
                    .CreateDirectory(folder)
                End If
                folder = .CombinePath(folder, My.Application.Info.ProductName)
                If .DirectoryExists(folder) = False Then
                    .CreateDirectory(folder)
                End If
            End With
            Return folder
        End Get
    End Property

    Public ReadOnly Property UserDataFolder As String
        Get
            Dim folder As String = String.Empty
            With My.Computer.FileSystem
                ' Same two-level company and product layout as CommonDataFolder, but under the
                ' per-user roaming ApplicationData folder instead of the machine-wide one.
                folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                folder = .CombinePath(folder, My.Application.Info.CompanyName.Replace(".", String.Empty))
                If .DirectoryExists(folder) = False Then
                    .CreateDirectory(folder)
                End If
                folder = .CombinePath(folder, My.Application.Info.ProductName)
                If .DirectoryExists(folder) = False Then
                    .CreateDirectory(folder)
                End If
            End With
            Return folder
        End Get
    End Property

End Module
