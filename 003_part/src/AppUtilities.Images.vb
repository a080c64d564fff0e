' Loads, recolours, rescales and encodes images for the application. Raster and SVG sources become
' Image objects: SVG drawing is done by the Svg library, and raster images are resized for the
' current DPI. LoadImage is the main entry. It sends Image objects and raster bytes to
' ScaleAndRotateImage, and byte arrays that IsSvgData accepts to RenderSvgDocument, which sizes,
' recolours and restrokes the SVG element tree through recursive helpers before drawing it.
' Data-URI helpers convert between images and "data:image/...;base64," text, CaptureWindowImage
' copies a window's pixels through GDI, and a set of opaque colours plus a luminance function
' serve UI code.
Imports System.IO
Imports System.Text
Imports System.Drawing.Drawing2D
Imports Svg

Partial Friend Module AppUtilities

    ''' <summary>
    ''' Compared in IsSvgData with the UTF-8 text of an input's first five bytes, so only a value
    ''' that such a prefix can decode to will ever match.
    ''' </summary>
    Private ReadOnly _svgSignature As String
    ''' <summary>
    ''' When the colour id passed to ApplyColourToMatching equals this, ignoring case, every element
    ''' in the tree counts as a match.
    ''' </summary>
    Private Const SvgPathId As String = "path"

    '===SVG image

    ''' <summary>
    ''' Check if image is a svg image
    ''' </summary>
    Public Function IsSvgData(imgBytes As Byte()) As Boolean
        Dim result As Boolean = False
        Try
            ' Null or inputs shorter than the five-byte prefix are rejected before the copy, so
            ' Array.Copy never reads past the end.
            If imgBytes Is Nothing Then Return False
            If imgBytes.Length < 5 Then Return False

            'Don't have to read the whole svg identifier
            '20180404
            Dim bytes(4) As Byte
            System.Array.Copy(imgBytes, bytes, 5)
            Dim signature As String = Encoding.UTF8.GetString(bytes)
            bytes = Nothing

            ' Any exception on the way, including decoding problems, is logged and leaves result
            ' at False, so callers treat the data as raster.
            result = (signature = _svgSignature)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62131), "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Get svg image
    ''' </summary>
    ''' <param name="targetSize">Target image size</param>
    ''' <param name="fillColor">Image fill color</param>
    ''' <param name="strokeWidth">Stroke width in image</param>
    ''' <param name="needScaleImage">Check if need to scale image</param>
    Public Function LoadImage(imageSource As Object, Optional flipType As RotateFlipType = RotateFlipType.RotateNoneFlipNone, Optional targetSize As Size = Nothing, _
    Optional fillColor As Color = Nothing, Optional needScaleImage As Boolean = True, Optional strokeWidth As Single = 0.0F) As Image

        '20210903
        If TypeOf imageSource Is Image Then
            ' An Image passed in is rotated in place and, when DPI scaling happens, replaced, so
            ' the caller should use the returned object rather than the one it passed.
            Return ScaleAndRotateImage(CType(imageSource, Image), flipType, needScaleImage)
        End If

        ' Anything that is neither an Image nor a Byte array, including Nothing, falls through to
        ' the Nothing result.
        Dim imageBytes As Byte() = TryCast(imageSource, Byte())
        If (imageBytes IsNot Nothing) Then
            If (IsSvgData(imageBytes)) Then
                Return RenderSvgDocument(imageBytes, flipType, targetSize, fillColor, strokeWidth, needScaleImage, String.Empty)
            Else
                ' Non-SVG bytes are decoded by ImageHelpers.ImageFromBytes and then get the same
                ' flip and DPI scaling as an Image argument.
                Return ScaleAndRotateImage(ImageHelpers.ImageFromBytes(imageBytes), flipType, needScaleImage)
            End If
        Else
            Return Nothing
        End If

    End Function

    Public Function RenderSvgBytes(imageData As Byte(), targetSize As Size, fillColor As Color, strColorId As String) As Image
        ' Fixed choices: no rotation, no stroke change and no DPI scaling, so an empty targetSize
        ' draws at the SVG's own declared size.
        Return RenderSvgDocument(imageData, RotateFlipType.RotateNoneFlipNone, targetSize, fillColor, 0, False, strColorId)
    End Function

    Private Function RenderSvgDocument(imageData As Byte(), flipType As RotateFlipType, targetSize As Size, fillColor As Color, strokeWidth As Single, needScaleImage As Boolean, strColorId As String) As Image
        Dim ImageSVG As Svg.SvgDocument
        Dim ImageBitmap As Drawing.Image = Nothing

        ' Null or empty data returns Nothing before any stream or document is created.
        If (imageData Is Nothing) OrElse (imageData.Length = 0) Then Return Nothing

        Using sourceStream As New MemoryStream(imageData)
            ImageSVG = Svg.SvgDocument.Open(Of SvgDocument)(sourceStream)

            Dim w As Integer = 0
            Dim h As Integer = 0
            ' The optional targetSize defaults to Nothing, which is Size.Empty (0,0), so a caller
            ' that gives no size gets the document's own width and height, DPI-scaled by
            ' ScaleToCurrentDpi when needScaleImage is set.
            If targetSize.IsEmpty() Then
                If (needScaleImage) Then
                    '20180207 new scaler
                    w = CInt(ScaleToCurrentDpi(CSng(ImageSVG.Width)))
                    h = CInt(ScaleToCurrentDpi(CSng(ImageSVG.Height)))
                Else
                    w = CInt(CSng(ImageSVG.Width))
                    h = CInt(CSng(ImageSVG.Height))
                End If
            Else
                w = targetSize.Width
                h = targetSize.Height
            End If

            ' Color defaults to Color.Empty when omitted, so recolouring only happens when a real
            ' colour is supplied; strColorId then limits which elements are changed.
            If Not fillColor.IsEmpty Then
                Dim svgFillColor As SvgColourServer = New SvgColourServer(fillColor)
                For Each element As SvgElement In ImageSVG.Children
                    ApplyColourToMatching(element, svgFillColor, strColorId)
                Next
            End If

            ' Stroke width is applied after recolouring and to every element in the subtree; zero
            ' or negative keeps the document's own widths.
            If (strokeWidth > 0) Then
                For Each element As SvgElement In ImageSVG.Children
                    AdjustSvgStrokeWidth(element, strokeWidth)
                Next
            End If

            ' Drawing happens inside the Using block while the document is loaded; the flip below
            ' works on the finished bitmap.
            ImageBitmap = ImageSVG.Draw(w, h)
        End Using
        imageData = Nothing
        ' Flipping the rendered bitmap rather than the SVG means the target size is in
        ' pre-rotation terms, e.g. a 32x16 target rotated 90 degrees gives a 16x32 image.
        If flipType <> RotateFlipType.RotateNoneFlipNone Then
            ImageBitmap.RotateFlip(flipType)
        End If

        Return ImageBitmap
    End Function

    ''' <summary>
    ''' Get svg image
    ''' </summary>
    Public Function RenderSvg(imageBytes As Byte()) As Image
        Dim ImageSVG As Svg.SvgDocument
        Dim ImageBitmap As Drawing.Image = Nothing

        If (imageBytes Is Nothing) OrElse (imageBytes.Length = 0) Then Return Nothing

        Using sourceStream As New MemoryStream(imageBytes)
            ImageSVG = Svg.SvgDocument.Open(Of SvgDocument)(sourceStream)

            ' Draw with no size renders at the document's declared dimensions, with no recolouring
            ' or DPI scaling.
            ImageBitmap = ImageSVG.Draw()
        End Using
        imageBytes = Nothing

        Return ImageBitmap
    End Function

    Public Function RenderSvgScaled(svgText As String, targetSize As Integer, fillColor As Color) As Image
        Dim ImageSVG As Svg.SvgDocument
        Dim srcSize As Size
        Dim ImageBitmap As Drawing.Image = Nothing

        ' Null or empty text returns Nothing; otherwise the text is encoded as UTF-8 bytes so the
        ' document can be opened from a stream.
        If (svgText Is Nothing) OrElse (svgText.Length = 0) Then Return Nothing

        Dim imageBytes = Encoding.UTF8.GetBytes(svgText)
        Using sourceStream As New MemoryStream(imageBytes)
            ImageSVG = Svg.SvgDocument.Open(Of SvgDocument)(sourceStream)

            'Scale svg image size
            Dim svgSize = ImageSVG.GetDimensions()
            ' The document's measured dimensions are written back to Width and Height before
            ' drawing, so its declared size matches what GetDimensions reports.
            srcSize = Size.Empty
            ImageSVG.Width = svgSize.Width
            ImageSVG.Height = svgSize.Height

            ' The longer side becomes targetSize and the other keeps the aspect ratio, e.g. a
            ' 200x100 SVG with targetSize 50 gives 50 by CInt(100*50/200) = 25; a square SVG takes
            ' the Else branch and gives 50x50.
            If svgSize.Width > svgSize.Height Then
                srcSize.Width = targetSize
                srcSize.Height = CInt(svgSize.Height * targetSize / svgSize.Width)
            Else
                srcSize.Height = targetSize
                srcSize.Width = CInt(svgSize.Width * targetSize / svgSize.Height)
            End If

            If Not fillColor.IsEmpty() Then
                Dim svgFillColor As SvgColourServer = New SvgColourServer(fillColor)
                For Each element As SvgElement In ImageSVG.Children
                    ' Uses ApplyDefaultColour, so every fill and stroke the library reports is
                    ' replaced, not only those written as attributes.
                    ApplyDefaultColour(element, svgFillColor)
                Next
            End If

            ImageBitmap = ImageSVG.Draw(srcSize.Width, srcSize.Height)
        End Using
        imageBytes = Nothing

        Return ImageBitmap
    End Function

    ''' <summary>
    ''' Draws at exactly targetSize with no aspect-ratio correction; an empty colour leaves the
    ''' SVG's own colours untouched.
    ''' </summary>
    Public Function RenderSvgWithColour(svgBytes As Byte(), newColor As Color, targetSize As Size) As Image
        Dim ImageSVG As Svg.SvgDocument
        Dim ImageBitMap As Drawing.Image = Nothing

        If (svgBytes Is Nothing) OrElse (svgBytes.Length = 0) Then Return Nothing

        Using sourceStream As New MemoryStream(svgBytes)
            ImageSVG = Svg.SvgDocument.Open(Of SvgDocument)(sourceStream)

            If Not newColor.IsEmpty() Then
                Dim svgNewColor As SvgColourServer = New SvgColourServer(newColor)
                For Each element As SvgElement In ImageSVG.Children
                    ApplyDefaultColour(element, svgNewColor)
                Next
            End If

            ImageBitMap = ImageSVG.Draw(targetSize.Width, targetSize.Height)
        End Using
        svgBytes = Nothing

        Return ImageBitMap
    End Function

    ''' <summary>
    ''' Mark sure to process every child, since the change only to external svg.
    ''' And avoid conflict fill svg attribute
    ''' </summary>
    Public Sub ApplyColourToMatching(element As SvgElement, newFill As SvgColourServer, strId As String)
        Try
            Dim isMatch As Boolean = True

            ' In VB a Nothing string compares equal to String.Empty, so both Nothing and "" mean
            ' "recolour every element".
            If strId <> String.Empty Then
                ' Matching is by exact element ID; failing that, the "path" keyword matches every
                ' element, whatever its own ID.
                isMatch = (element.ID = strId)
                If Not isMatch Then
                    isMatch = (strId.ToLower() = SvgPathId)
                End If
            End If

            If isMatch Then
                Dim fill As String = String.Empty
                ' Only fills written as attributes are replaced, and "none" is kept, so
                ' transparent shapes stay transparent instead of being painted over.
                If element.TryGetAttribute("fill", fill) Then
                    If fill <> String.Empty AndAlso StringCodec.ToLowerCulture(fill) <> "none" Then
                        element.Fill = newFill
                    End If
                End If

                Dim stroke As String = String.Empty
                ' Strokes get the same colour under the same rule, so an element with
                ' stroke="none" keeps no outline.
                If element.TryGetAttribute("stroke", stroke) Then
                    If stroke <> String.Empty AndAlso StringCodec.ToLowerCulture(stroke) <> "none" Then
                        element.Stroke = newFill
                    End If
                End If
            End If

            ' Children are visited whether or not this element matched, so an element with the
            ' wanted ID is found at any depth, even inside a non-matching group.
            If element.Children.Count > 0 Then
                For Each child As SvgElement In element.Children
                    ApplyColourToMatching(child, newFill, strId)
                Next
            End If

        Catch ex As Exception
            ' Each recursive call has its own handler, so a failure in one child is logged and its
            ' siblings are still processed.
            LogException(ex, StringPool.ResolveString("", 57548), "")
        End Try
    End Sub

    Public Sub AdjustSvgStrokeWidth(element As SvgElement, strokeWidth As Single)
        Try
            ' Set on every element, groups included, so elements that had no stroke width of their
            ' own also get this one.
            element.StrokeWidth = New SvgUnit(strokeWidth)

            If element.Children.Count > 0 Then
                For Each child As SvgElement In element.Children
                    AdjustSvgStrokeWidth(child, strokeWidth)
                Next
            End If

        Catch ex As Exception
            LogException(ex, "AdjustSvgStrokeWidth", "")
        End Try
    End Sub

    Public Sub ApplyDefaultColour(element As SvgElement, newFill As SvgColourServer)
        Try

            ' Replaces any fill or stroke the library reports for the element, unlike
            ' ApplyColourToMatching, which looks at raw attributes and keeps "none".
            Dim fill = element.Fill
            If fill IsNot Nothing Then
                element.Fill = newFill
            End If

            If element.Stroke IsNot Nothing Then
                element.Stroke = newFill
            End If

            If element.Children.Count > 0 Then
                For Each child In element.Children
                    ApplyDefaultColour(child, newFill)
                Next
            End If

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62958), "")
        End Try
    End Sub

    Private Function ScaleAndRotateImage(source As Image, flipType As RotateFlipType, needScaleImage As Boolean) As Image
        If source Is Nothing Then Return Nothing
        ' Rotation happens before scaling and changes the source in place, so the scaled copy
        ' keeps the new orientation.
        If flipType <> RotateFlipType.RotateNoneFlipNone Then
            'RotateFlip image
            source.RotateFlip(flipType)
        End If
        ' At 96 DPI, the Windows baseline, or when scaling is not wanted, the original object is
        ' returned unchanged apart from the flip.
        If (CurrentDpi = 96) OrElse Not needScaleImage Then
            Return source
        Else
            ' ScaleToCurrentDpi maps each side to the current DPI and the results are truncated by
            ' CInt to pixel sizes.
            Dim targetSize = New Size(CInt(ScaleToCurrentDpi(source.Width)), CInt(ScaleToCurrentDpi(source.Height)))
            Dim resizeBitmap = New Bitmap(targetSize.Width, targetSize.Height)
            Using g = Graphics.FromImage(resizeBitmap)
                g.CompositingQuality = CompositingQuality.HighQuality
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                ' Clearing to transparent keeps alpha in images such as PNG icons, and
                ' high-quality bicubic sampling smooths the resize.
                g.Clear(Color.Transparent)
                g.DrawImage(source, New Rectangle(0, 0, targetSize.Width, targetSize.Height), _
                            New Rectangle(0, 0, source.Width, source.Height), GraphicsUnit.Pixel)
            End Using
            ' The source is handed to DisposeAndNull once it has been drawn onto the new bitmap,
            ' so only resizeBitmap remains for the caller.
            DisposeAndNull(source)
            source = resizeBitmap
            Return resizeBitmap
        End If
    End Function

#Region "--Get image format"

    Public Function GetImageFormat(imageType As String) As Imaging.ImageFormat
        ' Only "png" and "gif" are recognised; any other string, Nothing included, gives JPEG.
        Select Case imageType
            Case ImageType_png
                Return Imaging.ImageFormat.Png
            Case ImageType_gif
                Return Imaging.ImageFormat.Gif
            Case Else
                Return Imaging.ImageFormat.Jpeg
        End Select
    End Function

#End Region

#Region "--Get small size bitmaps, eg:16 x 16"

    ''' <summary>
    ''' Create a small bitmap of solid fillcolor and outline with alpha channel
    ''' </summary>
    ''' <param name="fillColor">fill color of rectangle</param>
    ''' <param name="width">rectangle width</param>
    ''' <param name="height">rectangle height</param>
    ''' <param name="penColor">pen color to outline rectangle border</param>
    ''' <param name="penWidth">pen width, default 0(no outline rectangle border)</param>
    Public Function CreateBorderedBitmap(fillColor As Color, width As Integer, height As Integer, _
            penColor As Color, penWidth As Integer) As Bitmap
        Dim thumb As Bitmap = Nothing

        Try
            ' If construction fails, for example for a zero size, the exception is logged and
            ' Nothing is returned; a later failure returns the partly drawn bitmap.
            thumb = New Bitmap(width, height)

            Using g = Graphics.FromImage(thumb)
                g.Clear(Color.Transparent)
                Dim rect As New Rectangle(0, 0, width, height)

                'fill solid rectangle
                Using sb As New SolidBrush(fillColor)
                    g.FillRectangle(sb, rect)
                End Using

                ' A border is drawn only when the pen colour differs from Color.Transparent by
                ' ARGB value and the width is positive, so penWidth 0 gives a plain filled square.
                If penColor.ToArgb() <> Color.Transparent.ToArgb() AndAlso penWidth > 0 Then
                    Using pn As New Pen(penColor, penWidth)
                        ' Inset keeps wider borders inside the bitmap instead of centring them on
                        ' the edge, where half would be clipped.
                        pn.Alignment = PenAlignment.Inset
                        ' A one-pixel DrawRectangle covers width+1 pixels, so a 16x16 bitmap uses
                        ' a 15x15 rectangle to reach pixels 0 to 15 and keep the right and bottom
                        ' edges visible.
                        If penWidth = 1 Then
                            rect.Width -= 1
                            rect.Height -= 1
                        End If
                        'draw rectangle outline
                        g.DrawRectangle(pn, rect)
                    End Using
                End If
            End Using
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 60867), "")
        End Try

        Return thumb
    End Function

#End Region

#Region "--Get base64 string of image"

    ''' <summary>
    ''' Get base64 string of image
    ''' </summary>
    ''' <param name="img">bitmap</param>
    ''' <param name="format">format is png/gif/jpg etc</param>
    ''' <param name="needAlpha">png format image has alpha channel(rgba color)</param>
    ''' <returns>base64 string</returns>
    Public Function ImageToDataUri(img As Image, format As String, _
                                  Optional needAlpha As Boolean = False) As String
        Dim result As String = String.Empty

        Try
            Using ms As New MemoryStream()
                Select Case True
                    ' Case-insensitive format check; needAlpha forces PNG whatever format says,
                    ' since only PNG here keeps the alpha channel.
                    Case StringCodec.ToLowerCulture(format) = ImageType_png OrElse needAlpha
                        img.Save(ms, Imaging.ImageFormat.Png)
                    Case StringCodec.ToLowerCulture(format) = ImageType_gif
                        img.Save(ms, Imaging.ImageFormat.Gif)
                    Case Else
                        '20180412
                        Dim encoder = ImageHelpers.FindEncoder(Imaging.ImageFormat.Jpeg)
                        'Create an Encoder object based on the GUID 
                        'for the Quality parameter category.
                        Dim myEncoder = Imaging.Encoder.Quality
                        'Create an EncoderParameters object. 
                        'An EncoderParameters object has an array of EncoderParameter 
                        'objects. In this case, there is only one 
                        'EncoderParameter object in the array.
                        Dim myEncoderParameters As New Imaging.EncoderParameters(1)
                        'Save the bitmap as a JPG file with quality level 90.
                        Dim myEncoderParameter = New Imaging.EncoderParameter(myEncoder, 90&)
                        myEncoderParameters.Param(0) = myEncoderParameter
                        img.Save(ms, encoder, myEncoderParameters)
                End Select

                Dim buffer = ms.ToArray()
                ' The MIME subtype is the format text as given, or "png" when needAlpha is set,
                ' e.g. format "jpeg" gives "data:image/jpeg;base64,..."; on any failure the empty
                ' string is returned.
                result = "data:image/" & If(needAlpha, ImageType_png, format) & ";base64," & Convert.ToBase64String(buffer)
                buffer = Nothing
            End Using
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62639), "")
        End Try

        Return result
    End Function

#End Region

#Region "--Get bitmap from a string with start text base64"
    'the start text include:
    'data:image/jpeg;base64, or data:image/png;base64,
    Public Function LoadDataUriImage(s As String) As Image
        ' The whole data URI is decoded by DecodeDataUriStream and the resulting stream is passed
        ' straight to Image.FromStream.
        Return Image.FromStream(DecodeDataUriStream(s))
    End Function

#End Region

#Region "--get image type from string base64 text---"
    ''' <summary>
    ''' "data:image/" is 11 characters, so index 11 starts the subtype; "data:image/png;base64,..."
    ''' gives "png;base64", whose ';' is at 3, returning "png". The input needs at least 21
    ''' characters or Substring throws, and a subtype of ten or more characters returns empty.
    ''' </summary>
    Public Function GetDataUriImageType(s As String) As String
        Dim sub_text As String = String.Empty
        Dim sub_end_index As Integer
        Dim img_type As String

        'take substring from index 11 to 20
        sub_text = s.Substring(11, 10)
        'find the first index of character: ;
        sub_end_index = sub_text.IndexOf(";")
        ' A ';' at index 0 means an empty subtype, so it is also treated as not found.
        If sub_end_index > 0 Then
            img_type = sub_text.Substring(0, sub_end_index)
        Else
            Return String.Empty
        End If

        Return img_type
    End Function
#End Region

#Region "--Get memory stream from a string with tmp text base64---"

    ''' <summary>
    ''' Searched for without regard to case, so "BASE64," is accepted too.
    ''' </summary>
    Private Const Base64Marker = "base64,"

    Public Function DecodeDataUriStream(s As String) As Stream
        'find start index of tmp text
        Dim start_index = s.IndexOf(Base64Marker, StringComparison.InvariantCultureIgnoreCase)
        ' Without the marker the whole string is taken as raw base64; invalid base64 makes
        ' Convert.FromBase64String throw a FormatException.
        If start_index >= 0 Then
            'has tmp text, remove string tmptext, substring from start_index + tmptext.Length
            s = s.Substring(start_index + Base64Marker.Length)
        End If
        Return New MemoryStream(Convert.FromBase64String(s))
    End Function

#End Region

#Region "--Capture Window to Bitmap--"

    Public Function CaptureWindowImage(hWnd As IntPtr) As Image
        ' GetWindowDC covers the whole window including title bar and borders, matching the size
        ' taken from GetWindowRect.
        Dim hdc As IntPtr = GetWindowDC(hWnd)
        Dim windowRect As NativeRect = New NativeRect()
        GetWindowRect(hWnd, windowRect)
        Dim width As Integer = windowRect.Right - windowRect.Left
        Dim height As Integer = windowRect.Bottom - windowRect.Top
        Dim dc As IntPtr = CreateCompatibleDC(hdc)
        Dim bmp As IntPtr = CreateCompatibleBitmap(hdc, width, height)
        ' The previous object is saved so it can be selected back into the memory DC before
        ' DeleteDC, the order GDI requires before a DC is deleted.
        Dim old As IntPtr = SelectObject(dc, bmp)
        BitBlt(dc, 0, 0, width, height, hdc, 0, 0, CopyPixelOperation.SourceCopy)
        SelectObject(dc, old)
        DeleteDC(dc)
        ReleaseDC(hWnd, hdc)
        ' FromHbitmap builds a GDI+ bitmap that does not depend on the handle, which is why the
        ' GDI bitmap can be deleted right after.
        Dim windowBitmap As Bitmap = Image.FromHbitmap(bmp)
        DeleteObject(bmp)
        Return windowBitmap
    End Function

#End Region

    ''' <summary>
    ''' Kept lowercase because ImageToDataUri lowercases the format before comparing with these.
    ''' </summary>
    Private Const ImageType_png As String = "png"
    Private Const ImageType_gif As String = "gif"

#Region "--Colours--"

    ''' <summary>
    ''' Every colour in this region is opaque: the four-argument calls pass alpha 255, and the
    ''' three-argument FromArgb(r, g, b) calls also give full alpha.
    ''' </summary>
    Public ReadOnly Property MediumGrey As Color
        Get
            Return Color.FromArgb(255, 153, 153, 153)
        End Get
    End Property

    Public ReadOnly Property LightGrey As Color
        Get
            Return Color.FromArgb(255, 204, 204, 204)
        End Get
    End Property

    Public ReadOnly Property SilverGrey As Color
        Get
            Return Color.FromArgb(255, 192, 192, 192)
        End Get
    End Property

    Public ReadOnly Property PaleGrey As Color
        Get
            Return Color.FromArgb(255, 230, 230, 230)
        End Get
    End Property

    Public ReadOnly Property DarkGrey As Color
        Get
            Return Color.FromArgb(255, 102, 102, 102)
        End Get
    End Property

    Public ReadOnly Property SuccessGreen As Color
        Get
            Return Color.FromArgb(255, 0, 153, 0)
        End Get
    End Property

    Public ReadOnly Property BackgroundWhite As Color
        Get
            ' BackgroundWhite and TextWhite both return Color.White; they are separate names for
            ' different uses of the same colour.
            Return Color.White
        End Get
    End Property

    Public ReadOnly Property TextBlack As Color
        Get
            Return Color.Black
        End Get
    End Property

    Public ReadOnly Property TextWhite As Color
        Get
            Return Color.White
        End Get
    End Property

    Public ReadOnly Property VeryDarkGrey As Color
        Get
            Return Color.FromArgb(255, 51, 51, 51)
        End Get
    End Property

    Public ReadOnly Property MidGrey As Color
        Get
            Return Color.FromArgb(255, 131, 131, 131)
        End Get
    End Property

    Public ReadOnly Property SlateGrey As Color
        Get
            Return Color.FromArgb(255, 116, 116, 116)
        End Get
    End Property

    Public ReadOnly Property CharcoalGrey As Color
        Get
            Return Color.FromArgb(255, 83, 83, 83)
        End Get
    End Property

    Public ReadOnly Property ErrorRed As Color
        Get
            Return Color.FromArgb(255, 204, 51, 0)
        End Get
    End Property

    Public Function GetLuminance(c As Color) As Integer
        ' Squares each channel, weights it (0.241, 0.691, 0.068, summing to 1), rounds each term
        ' and takes the square root. White gives 15671 + 44932 + 4422 = 65025 and sqrt 255, black
        ' gives 0, so results run from 0 to 255.
        Return CInt(Math.Sqrt(CInt(c.R ^ 2 * 0.241) + CInt(c.G ^ 2 * 0.691) + CInt(c.B ^ 2 * 0.068)))
    End Function

    Public ReadOnly Property DarkBorderGrey As Color
        Get
            Return Color.FromArgb(255, 80, 80, 80)
        End Get
    End Property

    Public ReadOnly Property OrangeAccent As Color
        Get
            ' Three-argument FromArgb takes red, green and blue, so this is opaque; the same holds
            ' for the other three-value colours below.
            Return Color.FromArgb(247, 178, 30)
        End Get
    End Property

    Public ReadOnly Property SteelBlue As Color
        Get
            Return Color.FromArgb(84, 139, 196)
        End Get
    End Property

    Public ReadOnly Property CoralRed As Color
        Get
            Return Color.FromArgb(222, 81, 69)
        End Get
    End Property

    Public ReadOnly Property SkyBlue As Color
        Get
            Return Color.FromArgb(32, 148, 210)
        End Get
    End Property

    Public ReadOnly Property DeepBlue As Color
        Get
            Return Color.FromArgb(0, 109, 196)
        End Get
    End Property

    Public ReadOnly Property GraphiteGrey As Color
        Get
            Return Color.FromArgb(255, 84, 84, 84)
        End Get
    End Property

    Public ReadOnly Property IronGrey As Color
        Get
            Return Color.FromArgb(255, 63, 63, 63)
        End Get
    End Property

    Public ReadOnly Property LeafGreen As Color
        Get
            Return Color.FromArgb(255, 107, 169, 80)
        End Get
    End Property

    Public ReadOnly Property StoneGrey As Color
        Get
            Return Color.FromArgb(178, 178, 178)
        End Get
    End Property

    Public ReadOnly Property AshGrey As Color
        Get
            Return Color.FromArgb(160, 160, 160)
        End Get
    End Property

    Public ReadOnly Property PeachAccent As Color
        Get
            Return Color.FromArgb(250, 200, 120)
        End Get
    End Property

#End Region

End Module
