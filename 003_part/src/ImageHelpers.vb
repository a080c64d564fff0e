' Wraps GDI+ image, path and text operations in plain helper calls. These cover EXIF orientation,
' down-scaling, saving with JPEG quality, PNG byte conversion, content-bound detection, badges,
' rounded corners, path outlining, font style fallback, DPI scaling and GDI text drawing. The
' module has no fields, so calls share no state and can come in any order. Some helpers build on
' others: CloneImage round-trips through ToPngBytes and ImageFromBytes, FitImageIntoBox falls back
' to CloneImage, SaveImage looks up its JPEG encoder with FindEncoder, and ResolveFontStyle starts
' from GetAvailableStyle. Most helpers catch exceptions, log them through
' AppUtilities.LogException and return a default value instead of throwing.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Module ImageHelpers

#Region "枚举"

    ''' <summary>
    ''' Holds the EXIF property id of the orientation tag, which is compared against
    ''' PropertyItem.Id.
    ''' </summary>
    Private Enum ExifTag
        Orientation = &H112
    End Enum

    ''' <summary>
    ''' The eight EXIF orientation values, 1 to 8, that say how the stored pixels must be turned to
    ''' display upright.
    ''' </summary>
    Private Enum OrientationValue
        Normal = &H1
        MirrorHorizontal = &H2
        Rotate180 = &H3
        MirrorVertical = &H4
        Transpose = &H5
        Rotate90 = &H6
        Transverse = &H7
        Rotate270 = &H8
    End Enum

#End Region

    ''' <summary>
    ''' GDI+ flat API that replaces a path with its outer outline; it takes the native path handle,
    ''' an optional matrix (IntPtr.Zero for none) and a flatness tolerance, and returns a GDI+
    ''' status code.
    ''' </summary>
    Private Declare Function GdipWindingModeOutline Lib "gdiplus.dll" (nativePath As HandleRef, matrix As IntPtr, flatness As Single) As Integer

    ''' <summary>
    ''' 根据图片的EXIF方向信息旋转图片，并清除EXIF方向信息，
    ''' 这样只保存旋转后的图片，可以避免其他系统读取时再次旋转。
    ''' </summary>
    ''' <param name="e">要处理的图片</param>
    Public Sub FixImageOrientation(picture As Image)

        ' The loop body runs at most once; the While test only skips all work when picture is
        ' Nothing.
        Do While (picture IsNot Nothing)

            Dim pis As PropertyItem() = picture.PropertyItems

            If (pis Is Nothing) Then
                Exit Do
            End If

            ' An image with no metadata has nothing to correct and is left untouched.
            If (picture.PropertyItems.Length = 0) Then
                Exit Do
            End If

            Dim items As PropertyItem() = picture.PropertyItems

            Dim pi As PropertyItem

            Dim c As Integer = 0

            Do While c < items.Length

                pi = items(c)

                ' Only the first orientation item is acted on, because the method returns right
                ' after handling it; if none is found the image is not changed.
                If (pi.Id = CInt(ExifTag.Orientation)) Then

                    ' OrientationとPropertyTagOrientationの内容を確認
                    Dim bOrientation() As Byte = pi.Value

                    ' The orientation tag is an EXIF SHORT, so its value must be exactly two
                    ' bytes; any other length leaves the image and its tag untouched.
                    If (bOrientation.Length <> 2) Then
                        Exit Sub
                    End If

                    ' Only the first byte is read, which for valid values 1 to 8 is the low byte
                    ' of a little-endian SHORT.
                    Dim orientation As OrientationValue = CType(bOrientation(0), OrientationValue)

                    ' For example, a value of 6 gives a clockwise quarter turn through
                    ' Rotate90FlipNone. Normal and unknown values match no case, so no rotation is
                    ' applied, although the tag is still removed below.
                    Select Case orientation
                        Case OrientationValue.MirrorHorizontal
                            picture.RotateFlip(RotateFlipType.RotateNoneFlipX)
                        Case OrientationValue.Rotate180
                            picture.RotateFlip(RotateFlipType.Rotate180FlipNone)
                        Case OrientationValue.MirrorVertical
                            ' Rotating by 180 degrees and then flipping horizontally has the same
                            ' effect as a vertical flip.
                            picture.RotateFlip(RotateFlipType.Rotate180FlipX)
                        Case OrientationValue.Transpose
                            picture.RotateFlip(RotateFlipType.Rotate90FlipX)
                        Case OrientationValue.Rotate90
                            picture.RotateFlip(RotateFlipType.Rotate90FlipNone)
                        Case OrientationValue.Transverse
                            picture.RotateFlip(RotateFlipType.Rotate270FlipX)
                        Case OrientationValue.Rotate270
                            picture.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    End Select

                    ' Removing the tag once the pixels are upright keeps viewers that honour EXIF
                    ' from rotating the saved image a second time.
                    picture.RemovePropertyItem(ExifTag.Orientation)

                    Exit Sub

                End If

                c += 1

            Loop

            Exit Do

        Loop

    End Sub

    ''' <summary>
    ''' 图片等比缩放到指定大小
    ''' </summary>
    ''' <param name="image">转换的图片</param>
    ''' <param name="bg">背景色</param>
    ''' <param name="size">最大边长</param>
    ''' <returns>缩放后的图片</returns>
    Public Function FitImageIntoBox(image As Image, bg As Color, Optional ByVal size As Integer = 800) As Image

        ' The whole source image is the source rectangle, so it is always drawn in full and never
        ' cropped.
        Dim sourceBounds As RectangleF = New Rectangle(Point.Empty, image.Size)

        Dim nw As Integer = size
        Dim nh As Integer = size

        Dim bgSize As Size = New Size(nw, nh)

        Dim rw As Integer = CInt(sourceBounds.Width)
        Dim rh As Integer = CInt(sourceBounds.Height)
        Dim outImg As Image = Nothing

        Dim oSize As Size = New Size(rw, rh)

        ' Scaling happens only when a side exceeds size; the loop runs once at most because of the
        ' Exit Do at its end. The result keeps the aspect ratio and is not padded out to a
        ' size-by-size square.
        Do While (oSize.Width > bgSize.Width OrElse oSize.Height > bgSize.Height)

            ' 按比例缩放
            If (oSize.Width > oSize.Height) Then
                ' For example, 1600x1200 with size 800 gives height 1200*800/1600 = 600 and width
                ' 800. A square image takes the Else branch and gets both sides set to size.
                oSize.Height = CInt((oSize.Height * bgSize.Width) / oSize.Width)
                oSize.Width = bgSize.Width
            Else
                oSize.Width = CInt((oSize.Width * bgSize.Height) / oSize.Height)
                oSize.Height = bgSize.Height
            End If

            ' A new Bitmap starts fully transparent, so the background is painted only when bg is
            ' not the transparent colour.
            outImg = New Bitmap(oSize.Width, oSize.Height)
            Using g As Graphics = Graphics.FromImage(outImg)

                ' Only colours whose ARGB value differs from Color.Transparent trigger the clear;
                ' a bg equal to Color.Transparent leaves the transparent background in place.
                If (bg.ToArgb <> Color.Transparent.ToArgb) Then
                    g.Clear(bg)
                End If

                g.DrawImage(image, (New Rectangle(0, 0, oSize.Width, oSize.Height)), sourceBounds.Left, sourceBounds.Top, sourceBounds.Width, sourceBounds.Height, GraphicsUnit.Pixel)
            End Using

            Exit Do

        Loop

        ' An image already within the box is still returned as a fresh copy, so the caller always
        ' owns the result separately from the input.
        If ((outImg) Is Nothing) Then
            outImg = CloneImage(image)
        End If

        Return outImg

    End Function

    ''' <summary>
    '''  保存图片文件，JPEG格式时按指定质量压缩
    ''' </summary>
    ''' <param name="img">图片对象</param>
    ''' <param name="fn">文件名</param>
    ''' <param name="ft">图片格式</param>
    ''' <param name="pid">压缩质量 0~100</param>
    Public Sub SaveImage(img As Image, fn As String, ft As String, Optional pid As Long = 75)

        ' The loop acts as a guard that runs once; a Nothing image saves nothing.
        Do While (img IsNot Nothing)

            ' jpeg图片压缩
            Dim imf As ImageFormat = AppUtilities.GetImageFormat(ft)

            Dim ici As ImageCodecInfo

            ' Only JPEG gets an explicit quality setting; every other format uses its encoder
            ' defaults through the two-argument Save.
            If (imf.Equals(ImageFormat.Jpeg)) Then

                ici = FindEncoder(ImageFormat.Jpeg)

                Dim ep As Encoder = Encoder.Quality

                Dim eps As EncoderParameters = New EncoderParameters(1)

                ' The Quality parameter is built from a Long, which is the value type the JPEG
                ' encoder reads for quality; pid is expected to be between 0 and 100.
                Dim ept As EncoderParameter = New EncoderParameter(ep, pid)

                eps.Param(0) = ept

                img.Save(fn, ici, eps)

            Else
                img.Save(fn, imf)

            End If
            Exit Do
        Loop
    End Sub

    Public Function FindEncoder(format As ImageFormat) As ImageCodecInfo

        ' Linear search over the installed GDI+ encoders, matching each codec's FormatID against
        ' the format's Guid. It returns Nothing if no encoder handles the format.
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()

        Dim codec As ImageCodecInfo

        Dim v As Integer = 0
        Do While (v < codecs.Length)

            codec = codecs(v)

            If (codec.FormatID = format.Guid) Then

                Return codec

            End If

            v += 1

        Loop

        Return Nothing

    End Function

    Public Sub SaveDefaultPlaceholder(e As Image, Optional m As String = "temp.png")

    End Sub

    ''' <summary>
    ''' 将Image转换成Byte[]
    ''' </summary>
    ''' <param name="ph">图片对象</param>
    ''' <returns>PNG格式的字节数组</returns>
    Public Function ToPngBytes(picture As Image) As Byte()
        ' Returns Nothing when picture is Nothing or encoding fails; failures are logged, not
        ' thrown.
        Dim bytes As Byte() = Nothing
        Do
            Try
                If picture IsNot Nothing Then
                    Using stream As System.IO.MemoryStream = New System.IO.MemoryStream()
                        ' PNG is lossless, so the bytes keep every pixel, alpha included, which is
                        ' why CloneImage can round-trip through them.
                        picture.Save(stream, ImageFormat.Png)
                        bytes = stream.ToArray()
                    End Using
                End If
                Exit Do
            Catch objEx As Exception
                AppUtilities.LogException(objEx, StringPool.ResolveString("", 61206), "")
            End Try
            Exit Do
        Loop
        Return bytes
    End Function

    ''' <summary>
    ''' 将Byte[]转换成Image
    ''' </summary>
    ''' <returns>System.Drawing.Image.</returns>
    Public Function ImageFromBytes(bytes As Byte()) As Image
        ' Returns Nothing for empty or Nothing input and for data that cannot be decoded; decode
        ' errors are logged.
        Dim bmp As Bitmap = Nothing
        Try
            If bytes IsNot Nothing AndAlso bytes.Length > 0 Then
                Using ms As New System.IO.MemoryStream(bytes)
                    ' Image.FromStream with validation on; an image from a stream needs that
                    ' stream for its lifetime, so the pixels are copied out before both are
                    ' disposed.
                    Using source As Image = Image.FromStream(ms, True)
                        If source IsNot Nothing Then
                            ' The copy is a new 32-bit ARGB bitmap; metadata such as EXIF items
                            ' are not carried over, only pixels and resolution.
                            bmp = New Bitmap(source.Width, source.Height)
                            ' Matching the resolution makes DrawImageUnscaled draw at one source
                            ' pixel per destination pixel instead of rescaling by DPI.
                            bmp.SetResolution(source.HorizontalResolution, source.VerticalResolution)
                            Using graphic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                                graphic.DrawImageUnscaled(source, System.Drawing.Point.Empty)
                            End Using
                        End If
                    End Using
                End Using
            End If
        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 62100), "")
        End Try
        Return bmp
    End Function

    ''' <summary>
    ''' 查找图片上下左右空白的边界
    ''' </summary>
    ''' <param name="bmp">位图信息对象</param>
    ''' <param name="bg">空白的颜色值</param>
    ''' <returns>保留图像区域信息</returns>
    Function GetContentBounds(bmp As Bitmap, Optional bg As Integer = 0) As Rectangle
        ' Stays Rectangle.Empty when bmp is Nothing or an exception is logged. Pixels are compared
        ' by ARGB value, and the default bg of 0 is fully transparent black.
        Dim Result As Rectangle = Rectangle.Empty
        Do
            Try
                If bmp Is Nothing Then
                    Exit Do
                End If
                Dim Left As Int32 = 0
                Dim Top As Int32 = 0
                Dim right As Int32
                Dim bottom As Int32
                '计算最左边的位置
                If bmp.GetPixel(0, 0).ToArgb = bg Then
                    For x As Int32 = 0 To bmp.Width - 1
                        Dim isBreak As Boolean = False
                        ' A column whose top pixel is background is checked top to bottom. The
                        ' first column holding any non-background pixel, or whose top pixel is
                        ' already content, becomes Left.
                        If bmp.GetPixel(x, 0).ToArgb = bg Then
                            For y As Int32 = 0 To bmp.Height - 1
                                If bmp.GetPixel(x, y).ToArgb <> bg Then
                                    Left = x
                                    isBreak = True
                                    Exit For
                                End If
                            Next y
                        Else
                            Left = x
                            Exit For
                        End If
                        If isBreak Then
                            Exit For
                        End If
                    Next x
                End If
                '计算最上边的位置
                If bmp.GetPixel(0, 0).ToArgb = bg Then
                    For y As Int32 = 0 To bmp.Height - 1
                        Dim isBreak As Boolean = False
                        If bmp.GetPixel(0, y).ToArgb = bg Then
                            For x As Int32 = 0 To bmp.Width - 1
                                If bmp.GetPixel(x, y).ToArgb <> bg Then
                                    Top = y
                                    isBreak = True
                                    Exit For
                                End If
                            Next x
                        Else
                            Top = y
                            Exit For
                        End If
                        If isBreak Then
                            Exit For
                        End If
                    Next y
                End If

                '计算最右边的位置
                right = bmp.Width - 1
                ' The right scan mirrors the left one from the last column inwards. right starts
                ' at Width-1 so a column full of background never moves it.
                If bmp.GetPixel(bmp.Width - 1, 0).ToArgb = bg Then
                    For x As Int32 = bmp.Width - 1 To 0 Step -1
                        Dim isBreak As Boolean = False
                        If bmp.GetPixel(x, 0).ToArgb = bg Then
                            For y As Int32 = 0 To bmp.Height - 1
                                If bmp.GetPixel(x, y).ToArgb <> bg Then
                                    right = x
                                    isBreak = True
                                    Exit For
                                End If
                            Next y
                        Else
                            right = x
                            Exit For
                        End If
                        If isBreak Then
                            Exit For
                        End If
                    Next x
                End If

                ' right and bottom are turned into exclusive edges so the width and height below
                ' count pixels; the clamp keeps them inside the bitmap.
                right += 1
                If right > bmp.Width Then
                    right = bmp.Width
                End If

                '计算最下边的位置
                bottom = bmp.Height - 1
                ' The bottom scan is gated by the bottom-left pixel and walks rows upwards,
                ' checking each row from left to right.
                If bmp.GetPixel(0, bmp.Height - 1).ToArgb = bg Then
                    For y As Integer = bmp.Height - 1 To 0 Step -1
                        Dim isBreak As Boolean = False
                        If bmp.GetPixel(0, y).ToArgb = bg Then
                            For x As Integer = 0 To bmp.Width - 1
                                If bmp.GetPixel(x, y).ToArgb <> bg Then
                                    bottom = y
                                    isBreak = True
                                    Exit For
                                End If
                            Next
                        Else
                            bottom = y
                            Exit For
                        End If
                        If isBreak Then
                            Exit For
                        End If
                    Next
                End If
                bottom += 1
                If bottom > bmp.Height Then
                    bottom = bmp.Height
                End If

                ' For example, a 10x10 bitmap with content only in x 3..5 and y 2..7 gives Left 3,
                ' Top 2, right 6 and bottom 8, which is Rectangle(3, 2, 3, 6). An image that is
                ' all background yields the full rectangle.
                Result = New Rectangle(Left, Top, right - Left, bottom - Top)

                Exit Do
            Catch objEx As Exception
                AppUtilities.LogException(objEx, StringPool.ResolveString("", 58239), "")
            End Try
            Exit Do
        Loop
        Return Result
    End Function

    ''' <summary>
    ''' 复制图片
    ''' </summary>
    ''' <param name="img">原图片</param>
    ''' <returns>图片副本</returns>
    Public Function CloneImage(img As Image) As Image
        ' Deep-copies by encoding to PNG and decoding again, so the copy shares no stream or
        ' handle with the source. Returns Nothing on Nothing input or failure.
        Dim copy As Image = Nothing

        Do
            Try
                If img Is Nothing Then
                    Exit Do
                End If
                ' ToPngBytes and ImageFromBytes log their own errors and return Nothing, so a
                ' failed step leaves copy as Nothing.
                Dim pngBytes As Byte() = ToPngBytes(img)
                If pngBytes IsNot Nothing AndAlso pngBytes.Length > 0 Then
                    copy = ImageFromBytes(pngBytes)
                    pngBytes = Nothing
                End If
                Exit Do
            Catch objEx As Exception
                AppUtilities.LogException(objEx, StringPool.ResolveString("", 62702), "")
            End Try
            Exit Do
        Loop
        Return copy
    End Function

    '''<summary>
    ''' 是否是多帧动画图片
    ''' </summary>
    ''' <param name="img">图片对象</param>
    ''' <returns>多帧时为True</returns>
    Public Function IsAnimated(img As Image) As Boolean
        Dim result As Boolean = False
        Try
            If img Is Nothing Then
                Exit Try
            End If
            ' An image with fewer than two time frames counts as still. Any exception, for example
            ' from a format without a time dimension, is swallowed and gives False.
            If img.GetFrameCount(Drawing.Imaging.FrameDimension.Time) < 2 Then
                Exit Try
            End If
            result = True
        Catch objEx As Exception

        End Try
        Return result
    End Function

    Public Sub DrawBadge(canvas As Graphics, area As Size, diameter As Integer, fontSize As Integer)

        Try
            If canvas Is Nothing Then
                Exit Try
            End If

            canvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' The circle is centred in area; for example area 100x60 with diameter 40 gives bounds
            ' (30, 10, 40, 40). CInt rounds odd halves to the nearest even number.
            Dim bounds As Rectangle = New Rectangle(CInt((area.Width - diameter) / 2), CInt((area.Height - diameter) / 2), diameter, diameter)
            Using sb As SolidBrush = New SolidBrush(Color.FromArgb(64, Color.FromArgb(64, 64, 64)))
                canvas.FillEllipse(sb, bounds)
            End Using
            ' Shrinks the circle by a DPI-scaled 3 pixels on every side so the dashed ring sits
            ' inside the filled disc.
            bounds.Inflate(-ScaleAndRound(3), -ScaleAndRound(3))

            ' Semi-transparent white pen whose width is scaled with ScaleAndRound so the ring
            ' keeps its look at higher DPI.
            Using outlinePen As Pen = New Pen(Color.FromArgb(196, Color.FromArgb(255, 255, 255)), ScaleAndRound(2))
                outlinePen.DashStyle = Drawing2D.DashStyle.Dash
                canvas.DrawEllipse(outlinePen, bounds)
            End Using

            Using ft As Font = New Font(StringPool.ResolveString("", 61069), fontSize, FontStyle.Bold)
                Using sb As SolidBrush = New SolidBrush(Color.White)
                    Using textFormat As StringFormat = New StringFormat()
                        textFormat.Alignment = StringAlignment.Center
                        textFormat.LineAlignment = StringAlignment.Center
                        ' The text is centred both ways inside the shrunken circle, using the same
                        ' bounds as the ring.
                        canvas.DrawString(StringPool.ResolveString("", 59706), ft, sb, bounds, textFormat)
                    End Using
                End Using
            End Using

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59670), "")
        End Try

    End Sub

    ''' <summary>
    ''' 将图片处理为圆角
    ''' </summary>
    ''' <param name="p">原图片</param>
    ''' <param name="d">圆角半径</param>
    ''' <returns>圆角图片</returns>
    Function RoundCorners(picture As Image, radius As Single) As Image
        Do While (picture IsNot Nothing)
            ' AddArc takes a bounding box whose width is the arc's diameter, so the radius is
            ' doubled. For example, radius 10 gives 20x20 corner boxes, and on a 200x100 image the
            ' top-right arc box starts at x 180.
            radius *= 2
            Dim rounded As Bitmap = New Bitmap(picture.Width, picture.Height)
            Using canvas As Graphics = Graphics.FromImage(rounded)
                canvas.Clear(Color.Transparent)
                canvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                canvas.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                ' A TextureBrush tiles the picture from the origin, so filling the path on a
                ' same-sized bitmap shows the picture aligned with itself, while the cut corners
                ' stay transparent from the Clear.
                Using fillBrush As Brush = New TextureBrush(picture), outline As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
                    ' The four quarter arcs run clockwise from the top-left; GraphicsPath joins
                    ' consecutive arcs with straight edges, forming the rounded rectangle.
                    outline.AddArc(0, 0, radius, radius, 180, 90)
                    outline.AddArc(rounded.Width - radius, 0, radius, radius, 270, 90)
                    outline.AddArc(rounded.Width - radius, rounded.Height - radius, radius, radius, 0, 90)
                    outline.AddArc(0, rounded.Height - radius, radius, radius, 90, 90)
                    canvas.FillPath(fillBrush, outline)
                End Using
            End Using
            ' Returns on the first pass, so the loop only turns a Nothing picture into a Nothing
            ' result.
            Return rounded
        Loop
        Return Nothing
    End Function

    ' 将轮廓放宽指定画笔的大小。
    Public Sub WidenPath(ByVal outline As System.Drawing.Drawing2D.GraphicsPath, ByVal outlinePen As Pen)
        ' Widen replaces the path in place with the outline of what the pen would stroke, with a
        ' flatness of 0.25. The guards skip a Nothing path or pen, a path with no points and one
        ' with empty bounds, leaving the path unchanged.
        Try
            ' 检查是否有路径。
            If outline Is Nothing Then
                Exit Sub

                ' 检查画笔是否为空。
            ElseIf outlinePen Is Nothing Then
                Exit Sub

            Else
                ' 检查基础路径中是否存在一个或多个点。
                If outline.PathPoints.Length = 0 Then
                    Exit Sub

                    ' 检查路径的边界是否为空。
                ElseIf outline.GetBounds.IsEmpty = True Then
                    Exit Sub

                End If
            End If

            ' 用画笔的轮廓替换路径。
            outline.Widen(outlinePen, Nothing, 0.25F)

        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 57800), "")
        End Try
    End Sub

    ' 将路径转换为其外轮廓。
    Public Sub ApplyWindingModeOutline(ByVal outline As System.Drawing.Drawing2D.GraphicsPath)
        ' Reads the path's private nativePath field by reflection to get the GDI+ handle.
        ' HandleRef keeps the path alive during the native call. If the field cannot be read, the
        ' exception is logged and the path is not changed.
        Try
            ' 使用反射取得路径的本机句柄。
            GdipWindingModeOutline(New HandleRef(outline, CType(outline.[GetType]().GetField("nativePath", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).GetValue(outline), IntPtr)), IntPtr.Zero, 0.25F)
        Catch ex As Exception
            AppUtilities.LogException(ex, "Your .NET Framework's version might be different from 2.0.50727.", "")
        End Try
    End Sub

    Public Function GetAvailableStyle(f As FontFamily) As FontStyle
        ' Regular is the result when no style reports an em height and when an exception, such as
        ' a Nothing family, is logged.
        Dim nf As FontStyle = FontStyle.Regular
        Try
            ' A style whose em height is non-zero is taken as present. Styles are tried in the
            ' order Regular, Bold, Italic, then Bold Italic, and the first match wins.
            If f.GetEmHeight(FontStyle.Regular) <> 0 Then
                nf = FontStyle.Regular
                Exit Try
            ElseIf f.GetEmHeight(FontStyle.Bold) <> 0 Then
                nf = FontStyle.Bold
                Exit Try
            ElseIf f.GetEmHeight(FontStyle.Italic) <> 0 Then
                nf = FontStyle.Italic
                Exit Try
            ElseIf f.GetEmHeight(FontStyle.Bold Or FontStyle.Italic) <> 0 Then
                nf = FontStyle.Bold Or FontStyle.Italic
                Exit Try
            End If
        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 62646), "")
        End Try
        Return nf
    End Function

    ''' <summary>
    ''' Returns a style that the font family supports, keeping the requested styles where possible.
    ''' </summary>
    Public Function ResolveFontStyle(f As FontFamily, s As FontStyle) As FontStyle
        Dim out As FontStyle = s
        Try
            ' If the specified style is not supported by the font's Family, change the style to the default style.
            If Not f.IsStyleAvailable(out) Then
                ' Only an unavailable request is changed; an available style is returned as given.
                out = GetAvailableStyle(f)

                ' Requested flags are added back one at a time, in the order Bold, Italic,
                ' Underline, Strikeout, and each only if the growing combination is available. For
                ' example, Bold Italic on a family with only Regular and Bold gives Bold, because
                ' Bold Italic is not available.
                If (s And FontStyle.Bold) = FontStyle.Bold AndAlso (out And FontStyle.Bold) = 0 AndAlso f.IsStyleAvailable(out Or FontStyle.Bold) Then
                    out = out Or FontStyle.Bold
                End If
                If (s And FontStyle.Italic) = FontStyle.Italic AndAlso (out And FontStyle.Italic) = 0 AndAlso f.IsStyleAvailable(out Or FontStyle.Italic) Then
                    out = out Or FontStyle.Italic
                End If
                If (s And FontStyle.Underline) = FontStyle.Underline AndAlso (out And FontStyle.Underline) = 0 AndAlso f.IsStyleAvailable(out Or FontStyle.Underline) Then
                    out = out Or FontStyle.Underline
                End If
                If (s And FontStyle.Strikeout) = FontStyle.Strikeout AndAlso (out And FontStyle.Strikeout) = 0 AndAlso f.IsStyleAvailable(out Or FontStyle.Strikeout) Then
                    out = out Or FontStyle.Strikeout
                End If
            End If
        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 62123), "")
        End Try
        Return out
    End Function

    Public Function FormatIntWithUnit(pixels As Integer) As String
        Dim text As String = String.Empty
        Do
            Try

                ' The en-US culture gives plain ASCII digits with a leading minus and no grouping,
                ' so 1234 becomes "1234 px".
                text = pixels.ToString(New Globalization.CultureInfo("en-US")) + " px"
                Exit Do
            Catch objEx As Exception
                AppUtilities.LogException(objEx, StringPool.ResolveString("", 63523), "")
            End Try
            Exit Do
        Loop
        Return text
    End Function

    ''' <summary>
    ''' Gets the zoom value.
    ''' </summary>
    Public Function ScaleAndRound(v As Integer) As Integer
        ' CInt rounds a fractional scaled value to the nearest integer, with halves going to the
        ' even one.
        Return CInt(AppUtilities.ScaleToCurrentDpi(v))
    End Function

    Public Function ScaleForVersion(v As Integer, b As Boolean) As Integer
        ' When b is True, systems older than Windows 8.1 get v unscaled; all other cases are
        ' scaled to the current DPI.
        If b AndAlso (OperatingSystemInfo.Edition < OperatingSystemInfo.OsEdition.Windows81) Then
            Return v
        Else
            Return CInt(AppUtilities.ScaleToCurrentDpi(v))
        End If
    End Function

    ''' <summary>
    ''' 比例大小
    ''' </summary>
    ''' <param name="obj">比例文本，可带百分号</param>
    ''' <returns>比例数值</returns>
    Public Function ParseSingle(text As String) As Single
        Dim size As Single = 0F
        Try
            ' Empty or whitespace text returns 0 without logging. Nothing makes Trim throw, which
            ' is logged and also returns 0.
            If text.Trim.Length = 0 Then
                Exit Try
            End If
            ' Every percent sign is removed and en-US is used so "." is the decimal point; "12.5%"
            ' gives 12.5. Unparsable text is logged and gives 0.
            size = Single.Parse(text.Replace("%", String.Empty), New Globalization.CultureInfo("en-US"))
        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 61487), "")
        End Try
        Return size
    End Function

    Public Function RoundClamped(val As Single, Optional min As Int32 = 0, Optional max As Int32 = 0) As Int32
        ' result starts at min, so a value that CInt cannot convert, such as one beyond Int32
        ' range, is logged and yields min.
        Dim result As Int32 = min
        Try
            ' CInt rounds halves to even: 2.5 gives 2 and 3.5 gives 4.
            result = CInt(val)
            If result < min Then
                result = min
            End If
            ' max is checked after min, so it wins when min is larger. With both limits left at
            ' their default of 0, every result is 0.
            If result > max Then
                result = max
            End If
        Catch objEx As Exception
            AppUtilities.LogException(objEx, StringPool.ResolveString("", 57877), "")
        End Try
        Return result
    End Function

    Public Sub DrawFormattedText(target As Graphics,
     text As String,
     font As Font,
     color As Color,
     bounds As Rectangle,
     textFormat As StringFormat,
     Optional hint As System.Drawing.Text.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault,
     Optional backColor As Color = Nothing)
        ' 使用 TextRenderer.DrawText() 代替 DrawString()，
        ' 并按需设置图形的 [TextRenderingHint]。

        ' Begin Format Flags.
        Dim flags As TextFormatFlags

        ' Translates the StringFormat into TextFormatFlags for GDI drawing through TextRenderer,
        ' starting with reading direction.
        If (textFormat.FormatFlags And StringFormatFlags.DirectionRightToLeft) = StringFormatFlags.DirectionRightToLeft Then
            flags = flags Or TextFormatFlags.RightToLeft
        End If

        ' GDI+ 默认允许单词字符的分隔剪裁。
        ' GDI 默认情况下，使字母-数字单词换行，但在实体单词上删除短单词。
        ' DrawString 只删除完整的单词，但不删除字母-数字单词的一部分。
        ' 请参阅 GDI+ 中的 StringFormatFlags.NoWrap 属性。
        If (textFormat.FormatFlags And StringFormatFlags.NoWrap) <> StringFormatFlags.NoWrap Then
            ' At this point flags cannot already hold WordBreak, so Xor adds it; wrapping is on
            ' unless NoWrap is set.
            flags = flags Xor TextFormatFlags.WordBreak
        End If
        ' Each ellipsis trimming maps to its GDI counterpart; Character and None add nothing.
        Select Case textFormat.Trimming
            Case StringTrimming.EllipsisCharacter
                flags = flags Or TextFormatFlags.EndEllipsis
                Exit Select
            Case StringTrimming.EllipsisPath
                flags = flags Or TextFormatFlags.PathEllipsis
                Exit Select
            Case StringTrimming.EllipsisWord
                flags = flags Or TextFormatFlags.WordEllipsis
                Exit Select
            Case StringTrimming.Word
                flags = flags Or TextFormatFlags.WordBreak
                Exit Select
            Case StringTrimming.Character, StringTrimming.None
            Case Else
                Exit Select
        End Select
        ' Near alignment maps to Default, which is zero and therefore means left and top in GDI.
        Select Case textFormat.Alignment
            Case StringAlignment.Center
                flags = flags Or TextFormatFlags.HorizontalCenter
                Exit Select
            Case StringAlignment.Far
                flags = flags Or TextFormatFlags.Right
                Exit Select
            Case Else
                flags = flags Or TextFormatFlags.[Default]
                Exit Select
        End Select
        Select Case textFormat.LineAlignment
            Case StringAlignment.Center
                flags = flags Or TextFormatFlags.VerticalCenter
                Exit Select
            Case StringAlignment.Far
                flags = flags Or TextFormatFlags.Bottom
                Exit Select
            Case Else
                flags = flags Or TextFormatFlags.[Default]
                Exit Select
        End Select

        Dim previousHint As System.Drawing.Text.TextRenderingHint = target.TextRenderingHint
        ' An enum compared with Nothing compares with 0, which is SystemDefault; passing
        ' SystemDefault therefore leaves the target's hint untouched.
        If hint <> Nothing Then
            target.TextRenderingHint = hint
        End If

        ' NoPrefix makes an ampersand draw as itself instead of underlining the next character.
        flags = flags Or TextFormatFlags.NoPrefix
        ' End GDI+/GDI Translation.

        If backColor = Nothing Then
            ' A Color of Nothing is Color.Empty, so the background is only painted when a
            ' backColor is actually given.
            TextRenderer.DrawText(target, text, font, bounds, color, flags)
        Else
            TextRenderer.DrawText(target, text, font, bounds, color, backColor, flags)

        End If

        ' Restores the caller's rendering hint so the temporary change does not leak into later
        ' drawing on the same Graphics.
        If hint <> Nothing Then
            target.TextRenderingHint = previousHint
        End If
    End Sub

End Module
