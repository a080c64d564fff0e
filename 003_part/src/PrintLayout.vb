' Opens a data file that starts with a fixed ASCII mark and a length-prefixed header decoded by
' RecordHelpers.ApplyXorKey, indexes the images stored after it as length-prefixed chunks, and
' serves those images for preview, saving and printing. The constructor validates and parses the
' file in one pass over a single FileStream. For each chunk it creates a PageEntry holding only
' the chunk's offset and length, then starts a background worker that decodes each image once to
' build 600- and 200-pixel PNG caches. All entries read from the same stream under a lock on it,
' so the worker, drawing and printing can overlap. TryPrint expands the page range and copy count
' into an ordered slot array that the PrintDocument handlers walk one sheet at a time, raising
' PagePrinting so a listener can cancel. Zoom, current page and printer are restored from a
' per-file XML settings file during construction and written back on Dispose.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' bimc数据块文件读取。
''' </summary>
''' <remarks>
''' <para>1、打开指定文件，读取并解析文件各项内容；</para>
''' <para>2、可将图片内容打印到指定打印机；</para>
''' </remarks>
Friend Class PrintLayout
    Implements IDisposable

#Region "公共事件"
    ''' <summary>
    ''' 缩放比例改变时发生。
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ZoomChanged As ZoomChangedHandler
#End Region

#Region "显示相关"
    ''' <summary>
    ''' 获取或设置缩放因子，1表示不缩放。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Zoom() As Single
        Get
            Return Me.m_sngZoom
        End Get
        Set(ByVal value As Single)
            ' Values outside 0.25 to 16 are ignored without notice, so a caller only sees the
            ' rejection by reading Zoom back; setting 0.1 leaves the old zoom in place.
            If value < 0.25 OrElse value > 16 Then
                Return
            End If
            ' Assigning the current value again raises no ZoomChanged, so listeners only redraw on
            ' a real change.
            If value = Me.m_sngZoom Then
                Return
            End If
            Me.m_sngZoom = value
            RaiseEvent ZoomChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Private m_sngZoom As Single = 1

    ''' <summary>
    ''' 获取或设置等待生效的缩放因子，0表示没有。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PendingZoom As Single = 0

    ''' <summary>
    ''' 使等待生效的缩放因子生效。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ApplyPendingZoom()
        Try
            ' The default PendingZoom of 0 is below 0.25, so a call with nothing pending returns
            ' without touching Zoom. The value is not compared with the current zoom, so applying
            ' a pending value equal to Zoom still raises ZoomChanged.
            If Me.PendingZoom < 0.25 OrElse Me.PendingZoom > 16 Then
                Return
            End If
            ' The field is written directly, bypassing the Zoom setter. PendingZoom is reset to 0
            ' only after a valid value was applied; an out-of-range pending value stays pending.
            Me.m_sngZoom = Me.PendingZoom
            Me.PendingZoom = 0
            RaiseEvent ZoomChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 当前页码，从1开始。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CurrentPage As Integer = 1

    Public Property FirstVisiblePage As Integer = 0

    Public Property LastVisiblePage As Integer = 0

    ''' <summary>
    ''' 获取文件图片总数量。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property PageCount() As Integer
        Get
            ' After construction this equals Info.SegmentCount, because the constructor adds one
            ' entry per chunk or throws.
            Return Me.m_olstPages.Count
        End Get
    End Property
    ''' <summary>
    ''' Entries are kept in file order; the list index is the 0-based image index used by DrawPage,
    ''' SavePage and the print slots.
    ''' </summary>
    Private m_olstPages As New List(Of PageEntry)

    ''' <summary>
    ''' 获取或设置最后一个查询过的句柄。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CompanionWindowHandle As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' 获取文件头，文件结构和Key定义。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Info() As RecordHelpers.ScanRecord
        Get
            ' Filled in the constructor through the ByRef argument of RecordHelpers.TryReadHeader;
            ' a failed parse throws before the object exists.
            Return Me.m_mapHeader
        End Get
    End Property
#End Region

#Region "私有变量"
    ''' <summary>
    ''' 文件头，文件结构和Key定义。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mapHeader As RecordHelpers.ScanRecord

    ''' <summary>
    ''' 文件数据流。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_oStream As FileStream

    ''' <summary>
    ''' 打开文件名，带完整路径和扩展名。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_strFilePath As String = String.Empty
    ''' <summary>
    ''' 文件名，不含扩展名和路径。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_strFileName As String = String.Empty
    ''' <summary>
    ''' 文件所在目录，不含路径结尾的目录分隔符。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_strDirName As String = String.Empty
    ''' <summary>
    ''' 文件上次修改时间。
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tmLastWrite As DateTime = DateTime.MinValue

    ''' <summary>
    ''' 文件末尾的附加数据。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly _extraData As Byte()

    ' 最后一次使用的设置文件。
    Private m_blnHasSettingFile As Boolean = False

    ' 加载信息。
    Private WithEvents m_oBgwPreload As New BackgroundWorker() With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
#End Region

#Region "公共属性"
    ''' <summary>
    ''' 获取用于加载文件的文件名，带完整路径和扩展名。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FilePath() As String
        Get
            Return Me.m_strFilePath
        End Get
    End Property

    ''' <summary>
    ''' 获取文件名，不含扩展名和路径。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FileName() As String
        Get
            Return Me.m_strFileName
        End Get
    End Property

    ''' <summary>
    ''' 获取文件所在目录，不含路径结尾的目录分隔符。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property DirectoryPath() As String
        Get
            Return Me.m_strDirName
        End Get
    End Property

    ''' <summary>
    ''' 获取文件上次修改时间。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property LastWriteTime() As DateTime
        Get
            Return Me.m_tmLastWrite
        End Get
    End Property
#End Region

#Region "公共代码"
    ''' <summary>
    ''' 打开指定的文件。
    ''' </summary>
    ''' <param name="strFile">文件路径和文件名。</param>
    ''' <remarks>
    ''' <para>打开文件失败或者图片数量不一致时，引发异常；</para>
    ''' </remarks>
    Public Sub New(strFile As String)
        MyBase.New()

        ' Spaces are trimmed before the checks, so a path made only of spaces is rejected as
        ' empty.
        strFile = strFile.Trim

        If strFile = String.Empty Then
            Throw New Exception(StringCodec.Format("文件名不能为空！", New String() {}))
        End If

        If Not File.Exists(strFile) Then
            Throw New Exception(StringCodec.Format("文件不存在！", New String() {}))
        End If

        Dim oFileInfo As New FileInfo(strFile)
        ' 22 bytes is the smallest length accepted here; chunk sizes are checked against the real
        ' file length further down.
        If oFileInfo.Length < (2 + 2 + 4 + 2 + 4 + 8) Then
            Throw New Exception(StringCodec.Format("文件大小不符！", New String() {}))
        End If

        ' The stream stays open for the object's lifetime, because every PageEntry keeps it and
        ' reads its chunk lazily; FileShare.Read lets other readers open the file meanwhile.
        Me.m_oStream = New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)

        ' 读取并校验标识。
        Dim strMark As String
        Dim binBuffer(13) As Byte
        Me.m_oStream.Read(binBuffer, 0, 14)
        ' The first 14 bytes hold the mark as ASCII padded with zero bytes; TrimEnd strips the
        ' padding so only the text is compared.
        strMark = Encoding.ASCII.GetString(binBuffer).TrimEnd(ChrW(0))
        If strMark <> "Lanneza.bimc" Then
            Throw New Exception(StringCodec.Format("文件标识不符！", New String() {}))
        End If

        ' 读取并校验文件头长度。
        binBuffer = New Byte(3) {}
        Me.m_oStream.Read(binBuffer, 0, 4)
        ' BitConverter reads the 4 bytes in the machine's byte order. A value with the top bit set
        ' is negative as Int32, and CUInt then throws OverflowException before the range checks
        ' below.
        Dim intHeaderLength As UInteger = CUInt(BitConverter.ToInt32(binBuffer, 0))
        ' Accepted header lengths are 100 to 20000 bytes inclusive; lengths below or above that
        ' range both raise the same message.
        If intHeaderLength < 100 Then
            Throw New Exception(StringCodec.Format("签名类型信息不符！", New String() {}))
        End If
        If intHeaderLength > 20000 Then
            Throw New Exception(StringCodec.Format("签名类型信息不符！", New String() {}))
        End If

        ' 读取文件头。
        Dim binHeaderBytes(CInt(intHeaderLength - 1)) As Byte
        Me.m_oStream.Read(binHeaderBytes, 0, CInt(intHeaderLength))

        ' 解密。
        RecordHelpers.ApplyXorKey(binHeaderBytes)
        ' The header is decoded in place first, then parsed; Info is usable from here on.
        Dim blnIsValid As Boolean = RecordHelpers.TryReadHeader(binHeaderBytes, Me.m_mapHeader)
        If Not blnIsValid Then
            Throw New Exception(StringCodec.Format("文件结构不符！", New String() {}))
        End If

        ' The third argument is where chunk data begins: 14 mark bytes plus 4 length bytes plus
        ' the header, so a 512-byte header gives 530.
        If Not RecordHelpers.ValidateHeader(Me.Info, CUInt(oFileInfo.Length), CUInt(intHeaderLength + 14 + 4)) Then
            Throw New Exception(StringCodec.Format("图片数量和大小不符！", New String() {}))
        End If

        ' 至此成功读取文件结构信息

        ' 开始读取内容信息
        For intPageIndex As Integer = 0 To CInt(Me.Info.SegmentCount - 1)
            binBuffer = New Byte(7) {}
            Me.m_oStream.Read(binBuffer, 0, 8)
            ' Each chunk is preceded by an 8-byte Double holding its length. The remaining count
            ' is taken after those 8 bytes are consumed, so the length must fit in what actually
            ' follows.
            Dim lngChunkLength As Long = ToChunkLength(BitConverter.ToDouble(binBuffer, 0), oFileInfo.Length - Me.m_oStream.Position)
            ' Only position and length are recorded; the bytes are read later by the entry, and
            ' the stream is then advanced past the chunk.
            Me.m_olstPages.Add(New PageEntry(Me.m_oStream.Position, lngChunkLength, Me.m_oStream))
            ' 偏移。
            Me.m_oStream.Position += lngChunkLength
        Next

        ' Trailing data is read only when the header marks the file as printed and bytes remain
        ' after the last chunk; otherwise _extraData stays Nothing. The ReadOnly field can be
        ' assigned because this is the constructor.
        If Me.Info.IsPrinted AndAlso Me.m_oStream.Position < oFileInfo.Length Then
            binBuffer = New Byte(7) {}
            Me.m_oStream.Read(binBuffer, 0, 8)
            Dim lngChunkLength As Long = ToChunkLength(BitConverter.ToDouble(binBuffer, 0), oFileInfo.Length - Me.m_oStream.Position)

            ' ToChunkLength already limited the length to the remaining bytes; a length of 0 gives
            ' New Byte(-1), an empty array.
            Me._extraData = New Byte(CInt(lngChunkLength - 1)) {}
            Me.m_oStream.Read(Me._extraData, 0, CInt(lngChunkLength))
        End If

        Me.m_strFilePath = strFile
        ' Strips the extension from the name: for scan.bimc the name has 9 characters and the
        ' extension 5, so Substring(0, 4) gives scan.
        Me.m_strFileName = oFileInfo.Name.Substring(0, oFileInfo.Name.Length - oFileInfo.Extension.Length)
        Me.m_strDirName = oFileInfo.DirectoryName
        Me.m_tmLastWrite = oFileInfo.LastWriteTime

        ' A new PrinterSettings refers to the system default printer; LoadSettings may replace it
        ' with the stored printer.
        Me.m_oPrintSetting = New PrinterSettings
        ' Both end markers start at the last 0-based image, so by default the whole file prints.
        ' With zero segments they become -1, and TryPrint then finds an empty range and fails.
        Me.LastPrintPage = Me.PageCount - 1
        Me.LastPage = Me.PageCount - 1

        ' 尝试加载设置文件。
        Me.m_blnHasSettingFile = Me.LoadSettings

        ' 确保 PrintSetting.PrinterName 可用后执行。
        Me.m_oPrintSetting.DefaultPageSettings.PrinterSettings = Me.m_oPrintSetting

        ' The preload starts last, after the page list and settings are complete; construction
        ' returns without waiting for it.
        Me.m_oBgwPreload.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' 将文件中记录的数据块长度转换为字节数，长度须在剩余文件范围内。
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function ToChunkLength(ByVal dblLen As Double, ByVal lngRemaining As Long) As Long
        ' Rejects NaN, negative values, values beyond the bytes left in the file and values above
        ' Integer.MaxValue, because callers allocate a Byte array of this size; 4096.0 with 3000
        ' bytes left throws.
        If Double.IsNaN(dblLen) OrElse dblLen < 0 OrElse dblLen > lngRemaining OrElse dblLen > Integer.MaxValue Then
            Throw New Exception(StringCodec.Format("文件结构不符！", New String() {}))
        End If
        ' CLng rounds a fractional length to the nearest whole number with halves to even, so 10.5
        ' becomes 10 and 11.5 becomes 12.
        Return CLng(dblLen)
    End Function

    ''' <summary>
    ''' 是否已从设置文件中加载配置信息。
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsLoaded() As Boolean
        Get
            ' True after a settings file was read, and also after UserZoom changed the zoom.
            ' SaveSettings does not consult this flag; it writes on every dispose with a non-empty
            ' Summary.
            Return Me.m_blnHasSettingFile
        End Get
    End Property

    ''' <summary>
    ''' 由用户设置缩放因子。
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property UserZoom() As Single
        Set(ByVal value As Single)
            If value < 0.25 OrElse value > 16 Then
                Return
            End If
            ' Unlike Zoom, this setter raises no ZoomChanged, and a changed value marks the object
            ' as loaded; out-of-range values are ignored.
            If value <> Me.m_sngZoom Then
                Me.m_sngZoom = value
                Me.m_blnHasSettingFile = True
            End If
        End Set
    End Property
#End Region

#Region "辅助加载"
    ''' <summary>
    ''' Runs on the worker thread and decodes every page in file order once, so its medium and
    ''' thumbnail caches exist before previews ask for them. Passing no Graphics makes DrawFull only
    ''' fill the caches.
    ''' </summary>
    Private Sub BgwPreload_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_oBgwPreload.DoWork
        Try
            For Each c As PageEntry In Me.m_olstPages
                ' Dispose sets this flag only after disposing the entries. A page already decoding
                ' finishes first, and DrawFull returns at once for an entry already disposed.
                If Me.m_blnIsDisposed Then
                    Return
                End If
                ' 要求加载
                c.DrawFull(Nothing, Rectangle.Empty)
            Next
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Public Property CloseIconBounds As Rectangle = Rectangle.Empty

    Public ReadOnly _pageBounds As New List(Of Rectangle)

    Public ReadOnly _pageAreas As New List(Of PageArea)

    ''' <summary>
    ''' 获取或设置是否以原始分辨率绘制所有图片。
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FullResolution() As Boolean
        Get
            Return Me.m_blnFullResolution
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns early without touching the entries. Both this field and
            ' each entry default to True, so the entries created in the constructor already match.
            If value = Me.m_blnFullResolution Then
                Return
            End If

            For Each v As PageEntry In Me.m_olstPages
                v.IsFullResolution = value
            Next

            Me.m_blnFullResolution = value
        End Set
    End Property
    Private m_blnFullResolution As Boolean = True

    ''' <summary>
    ''' Used by printing: always renders the original image from the file, never the cached
    ''' previews. An out-of-range index draws nothing and reports nothing.
    ''' </summary>
    Private Sub DrawPageImage(ByVal iGraph As Graphics, ByVal rect As Rectangle, ByVal page As Integer)
        Try
            If page < 0 OrElse page > Me.m_olstPages.Count - 1 Then
                Return
            End If

            Me.m_olstPages(page).DrawImage(iGraph, rect)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Preview path: the entry picks the original or a cached PNG by its IsFullResolution flag and
    ''' the target size. Out-of-range pages are ignored.
    ''' </summary>
    Public Sub DrawPage(ByVal iGraph As Graphics, ByVal rect As Rectangle, ByVal page As Integer)
        Try
            If page < 0 OrElse page > Me.m_olstPages.Count - 1 Then
                Return
            End If

            Me.m_olstPages(page).DrawPreview(iGraph, rect)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Public Property HorizontalOffset As Integer = 0

    Public Property LastPage As Integer = 0

    ''' <summary>
    ''' 将指定页的图片保存为文件。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SavePage(ByVal strFile As String, ByVal fileFormat As RecordHelpers.ImageFileFormat, ByVal page As Integer, ByVal dpi As Single) As Boolean
        Dim isOk As Boolean = False
        Try
            If page < 0 OrElse page > Me.m_olstPages.Count - 1 Then
                Return isOk
            End If

            ' Info.Width and Info.Height are passed as the page size in millimetres. The result is
            ' False for an out-of-range page, an unsupported format or any logged failure.
            isOk = Me.m_olstPages(page).SaveAs(strFile, fileFormat, dpi, New SizeF(Me.Info.Width, Me.Info.Height))
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
        Return isOk
    End Function
#End Region

#Region "打印相关"
    ' 打印的第一页，0基。
    Public Property FirstPrintPage As Integer = 0

    ' 打印的最后一页，0基。
    Public Property LastPrintPage As Integer = 0

    ' 打印份数。
    Public Property CopyCount As Integer = 1

    ' 是否逐份打印。
    Public Property Collate As Boolean = True

    ' 从几个线程访问打印机可能比较危险
    ' 这里不做同步，只用来存储用户选择设置。
    Private m_oPrintSetting As PrinterSettings = Nothing

    ''' <summary>
    ''' 打印设置。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Property Printer() As PrinterSettings
        Get
            Return Me.m_oPrintSetting
        End Get
        Set(ByVal value As PrinterSettings)
            If value IsNot Nothing Then
                Me.m_oPrintSetting = value
            End If
        End Set
    End Property

    ' 默认打印文件。
    Private WithEvents m_oPrinterDoc As PrintDocument = Nothing

    ''' <summary>
    ''' 打印开始时发生。
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PrintStarted As PrintStartedHandler

    ''' <summary>
    ''' 打印结束。
    ''' </summary>
    ''' <remarks>
    ''' <para>处理完成时发生一次，用户可以在这里恢复对编辑的禁止。</para>
    ''' </remarks>
    Public Event PrintEnded As PrintEndedHandler

    ''' <summary>
    ''' 打印当前页面图片之前发生，允许用户取消该页的打印。
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PagePrinting As PagePrintingHandler

    ' 本次任务需要打印的页面总数量。
    Private m_intPrintPageTotal As Integer = 0
    ' 已打印的页面数量，0基。
    Private m_intPrintPageIndex As Integer = 0
    ' 打印范围内的页数。
    Private m_intPrintRangePageCount As Integer = 0

    ''' <summary>
    ''' One slot per sheet, in print order; TryPrint builds it and m_intPrintPageIndex walks it
    ''' while printing.
    ''' </summary>
    Private m_arrPrintSlots As PageSlot()

    Private Sub PrinterDoc_BeginPrint(sender As Object, e As PrintEventArgs) Handles m_oPrinterDoc.BeginPrint
        Try
            ' An exception from a PrintStarted listener is logged here so it does not abort the
            ' job.
            RaiseEvent PrintStarted(Me, EventArgs.Empty)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Private Sub PrinterDoc_EndPrint(sender As Object, e As PrintEventArgs) Handles m_oPrinterDoc.EndPrint
        Try
            ' Raised once when the job ends, whether it completed, was cancelled or stopped after
            ' an exception.
            RaiseEvent PrintEnded(Me, EventArgs.Empty)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Called once per sheet; m_intPrintPageIndex points at this sheet's slot and advances only
    ''' after it is drawn.
    ''' </summary>
    Private Sub PrinterDoc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles m_oPrinterDoc.PrintPage
        Try
            ' Mono ends and sends every page that it starts, a cancelled one too: so the first page is asked for here and
            ' each further one before the page before it ends (below), and a cancel starts no further page
            If Me.m_intPrintPageIndex = 0 AndAlso Me.IsPageCancelled() Then
                ' Cancelling the first sheet ends the job with nothing drawn, so TryPrint sees
                ' index 0 and returns the stop message.
                e.Cancel = True
                Return
            End If
            Dim slot As PageSlot = Me.m_arrPrintSlots(Me.m_intPrintPageIndex)

            If Me.Info.ProcessStage = RecordHelpers.Stage.Custom Then
                '*****************************************
                ' 自定义情况下，可能有边距，设置为0后，默认坐标系将从页面左上角开始，重新设置到可打印区域
                ' 即将原xy的坐标系向上向左移动。
                '*****************************************
                Dim intOffsetX As Integer = CInt(e.PageSettings.HardMarginX)
                Dim intOffsetY As Integer = CInt(e.PageSettings.HardMarginY)
                e.Graphics.TranslateTransform(0 - intOffsetX, 0 - intOffsetY)
            End If

            ' 计算真正打印范围。
            Dim sizImageSize As New Size(CInt(Me.Info.Width / 0.254), CInt(Me.Info.Height / 0.254))
            ' Printer Graphics measures in hundredths of an inch by default, so dividing
            ' millimetres by 0.254 converts them; a 210 by 297 mm page becomes 827 by 1169 units.
            ' The image is drawn from the origin at the file's page size, not the paper size.
            DrawPageImage(e.Graphics, New Rectangle(Point.Empty, sizImageSize), slot.ImageIndex)

            Me.m_intPrintPageIndex += 1
            ' False once every slot is done or when the next sheet is cancelled. An exception
            ' before this line leaves HasMorePages at its default False, which ends the job early,
            ' and TryPrint then returns the stop message.
            e.HasMorePages = Me.m_intPrintPageIndex < Me.m_intPrintPageTotal AndAlso Not Me.IsPageCancelled()
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ' Raises PagePrinting for the page to print next; True where it is cancelled.
    Private Function IsPageCancelled() As Boolean
        Dim slot As PageSlot = Me.m_arrPrintSlots(Me.m_intPrintPageIndex)
        ' Progress counts this sheet as done: slot index 2 of 6 gives 3/6 = 0.5. PageNumber and
        ' Copy come from the slot, so with collation page numbers restart at 1 for each copy.
        Dim args As New PagePrintEventArgs(Me.m_intPrintRangePageCount, slot.PageNumber, Me.CopyCount, slot.Copy, CSng((Me.m_intPrintPageIndex + 1) / Me.m_intPrintPageTotal))
        RaiseEvent PagePrinting(Me, args)
        ' A fresh args object is made per sheet, so a Cancel set by a listener applies to this
        ' request only, and it ends the job.
        Return args.Cancel
    End Function

    Private Sub PrinterDoc_QueryPageSettings(sender As Object, e As QueryPageSettingsEventArgs) Handles m_oPrinterDoc.QueryPageSettings
        Try
            ' Runs before each sheet. Only the Custom stage gets zero margins, which PrintPage
            ' pairs with the shift by the hard margins.
            If Me.Info.ProcessStage <> RecordHelpers.Stage.Custom Then
                Return
            End If
            e.PageSettings.Margins = New Margins(0, 0, 0, 0)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 使用当前设置开始打印。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function TryPrint(ByRef strError As String) As Boolean
        ' 默认失败。
        Dim blnPrinted As Boolean = False

        ' Every failure, including the two checks below, is caught at the end, logged and copied
        ' into strError, and the function then returns False.
        Try
            ' 必须提供打印设置。
            If Me.m_oPrintSetting Is Nothing Then
                Throw New Exception(StringCodec.Format("没有指定打印机！", New String() {}))
            End If

            ' 创建打印任务。
            Me.m_oPrinterDoc = New PrintDocument() With {.DocumentName = Me.FileName, .PrinterSettings = Me.m_oPrintSetting, .PrintController = New StandardPrintController()}

            ' Pages 2 to 4 with 3 copies give 3 pages in range and 9 sheets. A LastPrintPage below
            ' FirstPrintPage, or a CopyCount of 0, gives a total of 0 or less and throws.
            Me.m_intPrintRangePageCount = Me.LastPrintPage - Me.FirstPrintPage + 1
            Me.m_intPrintPageTotal = Me.m_intPrintRangePageCount * Me.CopyCount
            If Me.m_intPrintPageTotal <= 0 Then
                Throw New Exception(StringCodec.Format("没有选择打印页面范围！", New String() {}))
            End If
            ' State from any earlier job is reset. Assigning a new PrintDocument to the WithEvents
            ' field also moves the handlers to it.
            Me.m_intPrintPageIndex = 0
            Me.m_arrPrintSlots = Nothing
            Me.m_arrPrintSlots = New PageSlot(Me.m_intPrintPageTotal - 1) {}
            Dim intSlot As Integer = 0
            Dim intPageNumber As Integer = 1
            ' Collated, copy by copy: pages 0 to 2 with 2 copies give images 0,1,2,0,1,2 with page
            ' numbers 1,2,3,1,2,3 and copies 1,1,1,2,2,2.
            If Me.Collate Then
                For intCopy As Integer = 1 To Me.CopyCount
                    For intPage As Integer = Me.FirstPrintPage To Me.LastPrintPage
                        With Me.m_arrPrintSlots(intSlot)
                            .Copy = intCopy
                            .ImageIndex = intPage
                            .PageNumber = intPageNumber
                        End With
                        intSlot += 1
                        intPageNumber += 1
                    Next
                    intPageNumber = 1
                Next
            Else
                ' Uncollated, each page repeated: the same range gives images 0,0,1,1,2,2 with
                ' page numbers 1,1,2,2,3,3 and copies 1,2,1,2,1,2.
                For intPage As Integer = Me.FirstPrintPage To Me.LastPrintPage
                    For intCopy As Integer = 1 To Me.CopyCount
                        With Me.m_arrPrintSlots(intSlot)
                            .Copy = intCopy
                            .ImageIndex = intPage
                            .PageNumber = intPageNumber
                        End With
                        intSlot += 1
                    Next
                    intPageNumber += 1
                Next
            End If

            ' With StandardPrintController no progress dialog is shown, and Print returns only
            ' after the whole job has run, so the index holds the final count when it returns.
            Me.m_oPrinterDoc.Print()

            ' 打印成功。
            If Me.m_intPrintPageIndex = Me.m_intPrintPageTotal Then
                ' Success means every slot was drawn; a cancel or a PrintPage exception leaves the
                ' index short and yields the stop message.
                blnPrinted = True
            Else
                strError = StringCodec.Format("打印中止", New String() {})
            End If
            ' The log line is written for both outcomes, with the number of sheets actually drawn.
            AppUtilities.LogCode(AppUtilities.LogCategory.Printing, "打印完成，共完成 " & Me.m_intPrintPageIndex & " 页，打印机 " & Me.m_oPrintSetting.PrinterName)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
            strError = ex.Message
        End Try

        Return blnPrinted
    End Function

#End Region

#Region "保存和加载最后一次使用的设置。"
    ''' <summary>
    ''' 设置文件的扩展名（旧的设置文件由主窗体按此扩展名清理）。
    ''' </summary>
    Private NotInheritable Class ConPathGlobal
        ''' <summary>
        ''' The settings file is Info.Summary plus this extension in AppUtilities.AppDataFolder, so
        ''' documents with the same Summary share one settings file.
        ''' </summary>
        Public Const ConSettingsFileExtension As String = ".lbrcf"
    End Class

    ''' <summary>
    ''' 设置文件中的字段名。
    ''' </summary>
    Private NotInheritable Class ConFieldNameGlobal
        ''' <summary>
        ''' These names are the column names written by SaveSettings and read back by LoadSettings;
        ''' renaming one stops existing files from loading that value.
        ''' </summary>
        Public Const ConPicZoom As String = "PicZoom"
        Public Const ConCurrentPage As String = "Ch2PageNum"
        Public Const ConPrinterName As String = "PrinterName"
        Public Const ConPrinterSettings As String = "PrinterSettings"
    End Class

    ''' <summary>
    ''' 加载文件中上次修改的信息。
    ''' </summary>
    Private Function LoadSettings() As Boolean
        Dim blnLoaded As Boolean = False

        Try
            ' 如果用户希望始终使用原始状态打开
            If My.Computer.Keyboard.CtrlKeyDown Then
                ' Holding Ctrl skips the stored settings, so the document opens with the default
                ' zoom, page and printer. SaveSettings still overwrites the file on dispose.
                Return False
            End If

            Dim strSettingFile As String = Path.Combine(AppUtilities.AppDataFolder, Me.Info.Summary & ConPathGlobal.ConSettingsFileExtension)
            ' 没有设置文件。
            If Not File.Exists(strSettingFile) Then
                Return False
            End If

            Using oSet As New DataSet
                ' DTDs are refused and no external resources are resolved while reading the
                ' settings file.
                Dim oXmlSettings As New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
                Using oReader As XmlReader = XmlReader.Create(strSettingFile, oXmlSettings)
                    ' The file was written with its schema, so ReadXml restores typed columns,
                    ' including the Byte() printer data.
                    oSet.ReadXml(oReader)
                End Using

                Dim oRowInfo As DataRow
                ' Only the first row of the first table is used; a file without rows throws here,
                ' is logged, and nothing is applied.
                oRowInfo = oSet.Tables(0).Rows(0)

                ' Zoom is written to the field, so no ZoomChanged is raised. If the CurrentPage
                ' cast then fails, the zoom stays applied but the function returns False.
                Me.m_sngZoom = CSng(oRowInfo(ConFieldNameGlobal.ConPicZoom))
                Me.CurrentPage = CInt(oRowInfo(ConFieldNameGlobal.ConCurrentPage))

                ' Printer data is optional; any failure in this block is swallowed, so the zoom
                ' and page still count as loaded.
                If oRowInfo.Table.Columns.Contains(ConFieldNameGlobal.ConPrinterName) Then
                    Try
                        Dim tmpPrinterSetting As New PrinterSettings
                        tmpPrinterSetting.PrinterName = CStr(oRowInfo(ConFieldNameGlobal.ConPrinterName))
                        ' 打印机还在。
                        If tmpPrinterSetting.IsValid Then
                            ' The stored printer's current DEVMODE is read only to compare
                            ' lengths; when they differ, the printer is still selected but keeps
                            ' its driver's current settings.
                            Dim binCurrentDevMode As Byte() = AppUtilities.ReadDevModeBytes(tmpPrinterSetting)

                            Dim binSavedDevMode() As Byte = CType(oRowInfo(ConFieldNameGlobal.ConPrinterSettings), Byte())

                            ' 新旧设置具有相同大小才重复设置。
                            If binCurrentDevMode.Length = binSavedDevMode.Length Then
                                AppUtilities.ApplyDevModeBytes(tmpPrinterSetting, binSavedDevMode)
                            End If

                            binSavedDevMode = Nothing
                            ' Replaces the constructor's default settings only when the stored
                            ' printer is valid.
                            Me.m_oPrintSetting = tmpPrinterSetting
                        End If
                    Catch
                        ' 读取或设置打印设置时存在问题，忽略继续。
                    End Try
                End If
            End Using

            ' Reached only when the zoom and page were read without exception.
            blnLoaded = True
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try

        Return blnLoaded
    End Function

    ''' <summary>
    ''' 保存当前信息。
    ''' </summary>
    Private Sub SaveSettings()
        ' Called only from Dispose, so the file is written once per opened document with the final
        ' zoom, page and printer.
        Try
            ' 只有在释放时再执行，以免每次反复累积。
            ' 根据参数生成输出文件名
            Dim strSettingFile As String = Path.Combine(AppUtilities.AppDataFolder, Me.Info.Summary & ConPathGlobal.ConSettingsFileExtension)

            ' With an empty Summary no file is written, and the path built above is not used.
            If Me.Info.Summary = String.Empty Then
                Return
            End If

            ' 创建新内存文本并写入文件
            Using oSet As New DataSet(Me.Info.Summary)
                Using oTable As New DataTable(Me.Info.Summary)
                    ' Typed columns put the types into the written schema, which lets LoadSettings
                    ' cast the values back.
                    oTable.Columns.Add(ConFieldNameGlobal.ConPicZoom, GetType(Single))
                    oTable.Columns.Add(ConFieldNameGlobal.ConCurrentPage, GetType(Integer))
                    oTable.Columns.Add(ConFieldNameGlobal.ConPrinterName, GetType(String))
                    oTable.Columns.Add(ConFieldNameGlobal.ConPrinterSettings, GetType(Byte()))

                    Dim oRowInfo As DataRow = oTable.NewRow
                    oRowInfo(ConFieldNameGlobal.ConPicZoom) = Me.Zoom
                    oRowInfo(ConFieldNameGlobal.ConCurrentPage) = Me.CurrentPage

                    ' Without printer settings the two printer columns stay DBNull. On the next
                    ' load, CStr of that value fails and the inner Catch keeps the default
                    ' printer.
                    If Me.m_oPrintSetting IsNot Nothing Then
                        oRowInfo(ConFieldNameGlobal.ConPrinterName) = Me.m_oPrintSetting.PrinterName
                        Try
                            oRowInfo(ConFieldNameGlobal.ConPrinterSettings) = AppUtilities.ReadDevModeBytes(Me.m_oPrintSetting)
                        Catch
                            ' 读取打印设置时存在问题（平台不提供 DEVMODE），其余设置照常保存。
                        End Try
                    End If

                    oTable.Rows.Add(oRowInfo)
                    ' WriteXml then replaces any existing file of that name with the schema and
                    ' this single row.
                    oSet.Tables.Add(oTable)

                    ' 写入一个带架构的完整Xml文件。
                    oSet.WriteXml(strSettingFile, XmlWriteMode.WriteSchema)
                End Using
            End Using
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

#End Region

#Region "IDisposable"
    ' 检测冗余的调用
    Private m_blnIsDisposed As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Calls after the first do nothing.
        If Not Me.m_blnIsDisposed Then
            If disposing Then
                ' Settings are saved first, while Info and the printer settings are still
                ' available.
                Me.SaveSettings()

                ' Each entry's Dispose clears its caches and closes the shared stream. The preload
                ' worker, if still running, then finds each entry disposed and skips it.
                For Each v As PageEntry In Me.m_olstPages
                    AppUtilities.DisposeAndNull(v)
                Next
                AppUtilities.DisposeAndNull(Me.m_oStream)
                ' Forces a collection after the image caches were released.
                GC.Collect()
            End If

            Me.m_blnIsDisposed = True
        End If
    End Sub

    ' Visual Basic 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 请勿更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean)中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' 表示文件中包含的一张图片。
    ''' </summary>
    ''' <remarks></remarks>
    Private Class PageEntry
        Implements IDisposable

#Region "私有变量"
        ' 在原数据流中的位置。
        Private ReadOnly m_lngChunkPosition As Long
        ' 所占数据长度。
        Private ReadOnly m_lngChunkLength As Long
        ''' <summary>
        ''' The owner's FileStream, shared by every entry; reads lock on the stream itself, so
        ''' setting Position and reading stay together.
        ''' </summary>
        Private m_oStream As FileStream
        ''' <summary>
        ''' Caches: the decoded chunk, a PNG whose longer side is at most 600 pixels, and one at
        ''' most 200. Each is Nothing until first built.
        ''' </summary>
        Private m_binMetafileBuffer As Byte() = Nothing
        Private m_binNormalBuffer As Byte() = Nothing
        Private m_binMiniatureBuffer As Byte() = Nothing
#End Region

        ''' <summary>
        ''' 获取或设置是否以原始分辨率绘制。
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IsFullResolution As Boolean = True

        ''' <summary>
        ''' Serializes DrawFull on this entry, so the preload worker and a caller drawing the same
        ''' page build the caches once.
        ''' </summary>
        Private m_oLock As Object = New Object

        Private m_blnHasDisposed As Boolean

        ''' <summary>
        ''' One callback delegate per entry, created once and reused by each PlayMetafile call.
        ''' </summary>
        Private m_oMetafileCallback As Object = New Graphics.EnumerateMetafileProc(AddressOf MetafileRecordCallback)

#Region "公共代码"
        ''' <summary>
        ''' 创建PageEntry对象。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(position As Long, length As Long, stream As FileStream)
            MyBase.New()
            Me.m_lngChunkPosition = position
            Me.m_lngChunkLength = length
            Me.m_oStream = stream
        End Sub
#End Region

#Region "公共属性"
        ''' <summary>
        ''' 获取原始图片对象。
        ''' </summary>
        ''' <remarks>
        ''' <para>这是一个耗时过程，数据将被缓存，为了优化加载顺序，不要轻易访问。</para>
        ''' </remarks>
        Private ReadOnly Property UMetafile() As Image
            Get
                ' Each read returns a new Image that the caller must dispose. Only the decoded
                ' bytes are cached, so the chunk is read and decoded once.
                Dim oPic As Image = Nothing

                Try
                    If (Me.m_binMetafileBuffer Is Nothing) OrElse (Me.m_binMetafileBuffer.Length = 0) Then
                        ' After Dispose the stream is Nothing, and the property returns Nothing
                        ' instead of reading.
                        If Me.m_oStream Is Nothing Then
                            Return oPic
                        End If
                        SyncLock Me.m_oStream
                            ' All entries share one stream position, so the seek and read must
                            ' happen under the same lock.
                            Me.m_oStream.Position = Me.m_lngChunkPosition
                            Dim binBuffer As Byte() = New Byte(CInt(Me.m_lngChunkLength - 1)) {}
                            Me.m_oStream.Read(binBuffer, 0, CInt(Me.m_lngChunkLength))
                            ' Decoded in place before caching, so the cache holds decoded bytes
                            ' and the key is not applied a second time.
                            RecordHelpers.ApplyXorKey(binBuffer)
                            Me.m_binMetafileBuffer = binBuffer
                        End SyncLock
                    End If

                    If (Me.m_binMetafileBuffer Is Nothing) OrElse (Me.m_binMetafileBuffer.Length = 0) Then
                        Return oPic
                    End If

                    ' the image reads its stream as long as it lives (GDI+): the stream stays open with it
                    oPic = Image.FromStream(New MemoryStream(Me.m_binMetafileBuffer))
                Catch ex As Exception
                    ' Failures are logged and give Nothing.
                    AppUtilities.LogException(ex, "", "")
                End Try

                Return oPic
            End Get
        End Property

        ''' <summary>
        ''' 绘制原始图片，并生成中等大小和缩略图的缓存。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub DrawFull(ByVal iGraph As Graphics, ByVal rect As Rectangle)
            Try
                ' The lock covers the disposed check, decoding, drawing and cache building
                ' together.
                SyncLock Me.m_oLock
                    ' 已经无效。
                    If Me.m_blnHasDisposed Then
                        Return
                    End If

                    Using oPic As Image = Me.UMetafile
                        If oPic IsNot Nothing Then
                            ' With no Graphics, as in the preload, nothing is drawn but the caches
                            ' are still built.
                            If iGraph IsNot Nothing Then
                                iGraph.DrawImage(oPic, rect, New Rectangle(Point.Empty, oPic.Size), GraphicsUnit.Pixel)
                            End If
                            ' Both caches are made from the same decoded image and only when
                            ' missing; 600 and 200 are the sizes DrawPreview chooses between.
                            If (Me.m_binNormalBuffer Is Nothing) OrElse (Me.m_binNormalBuffer.Length = 0) Then
                                Me.m_binNormalBuffer = ScaleToPngBytes(oPic, 600)
                            End If
                            If (Me.m_binMiniatureBuffer Is Nothing) OrElse (Me.m_binMiniatureBuffer.Length = 0) Then
                                Me.m_binMiniatureBuffer = ScaleToPngBytes(oPic, 200)
                            End If
                        End If
                    End Using
                End SyncLock
            Catch ex As Exception
                AppUtilities.LogException(ex, "", "")
            End Try
        End Sub

        ''' <summary>
        ''' 保存图片，保存分辨率和指定分辨率一致，不考虑原数据。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function SaveAs(ByVal filename As String, ByVal fileFormat As RecordHelpers.ImageFileFormat, ByVal dpi As Single, ByVal sizMm As SizeF) As Boolean
            Dim isOk As Boolean = False

            Try
                Dim fmt As ImageFormat = Nothing
                ' Maps the format value to a GDI+ format; any other value leaves fmt Nothing, and
                ' the function returns False without writing.
                Select Case fileFormat
                    Case RecordHelpers.ImageFileFormat.Bmp
                        fmt = ImageFormat.Bmp
                    Case RecordHelpers.ImageFileFormat.Jpeg
                        fmt = ImageFormat.Jpeg
                    Case RecordHelpers.ImageFileFormat.Gif
                        fmt = ImageFormat.Gif
                    Case RecordHelpers.ImageFileFormat.Tiff
                        fmt = ImageFormat.Tiff
                    Case RecordHelpers.ImageFileFormat.Png
                        fmt = ImageFormat.Png
                End Select

                If fmt Is Nothing Then
                    Return isOk
                End If

                Using oPic As Image = Me.UMetafile
                    ' The millimetre size is converted at the image's own resolution, then
                    ' rescaled by dpi over that resolution, so the pixel count follows the
                    ' requested dpi rather than the source pixel size.
                    Dim sizPixels As New Size(CInt(AppUtilities.ConvertMillimetersToPixels(oPic.HorizontalResolution, sizMm.Width) / oPic.HorizontalResolution * dpi), CInt(AppUtilities.ConvertMillimetersToPixels(oPic.VerticalResolution, sizMm.Height) / oPic.VerticalResolution * dpi))

                    Using oBmp As New Bitmap(sizPixels.Width, sizPixels.Height)
                        ' SetResolution stores the requested dpi in the saved image.
                        oBmp.SetResolution(dpi, dpi)

                        Using oGraphic As Graphics = Graphics.FromImage(oBmp)
                            oGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            ' Only PNG keeps a transparent background; every other format is
                            ' filled with white before drawing.
                            If fileFormat <> RecordHelpers.ImageFileFormat.Png Then
                                oGraphic.Clear(Color.White)
                            End If
                            ' The whole source is stretched to the bitmap, so the aspect ratio
                            ' follows the page size in millimetres.
                            oGraphic.DrawImage(oPic, New Rectangle(Point.Empty, oBmp.Size), New Rectangle(Point.Empty, oPic.Size), GraphicsUnit.Pixel)
                        End Using

                        oBmp.Save(filename, fmt)
                    End Using
                End Using

                isOk = True
            Catch ex As Exception
                AppUtilities.LogException(ex, "", "")
            End Try
            Return isOk
        End Function

        ''' <summary>
        ''' 渲染原始图片到指定的rect区域。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub DrawImage(ByVal iGraph As Graphics, ByVal rect As Rectangle)
            Try
                If iGraph Is Nothing Then
                    Return
                End If

                Using oPic As Image = Me.UMetafile
                    ' the whole image into rect: Mono's drawing enlarges a pixel source rectangle by 100/72 on a printer's graphics
                    iGraph.DrawImage(oPic, rect)
                End Using
            Catch ex As Exception
                AppUtilities.LogException(ex, "", "")
            End Try
        End Sub

        ''' <summary>
        ''' 渲染预览图片，按区域大小选择中等大小图片或缩略图。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub DrawPreview(ByVal iGraph As Graphics, ByVal rect As Rectangle)
            Try
                ' In full resolution every preview decodes the original through DrawFull, which
                ' also fills the caches the first time.
                If Me.IsFullResolution Then
                    Me.DrawFull(iGraph, rect)
                Else
                    If iGraph Is Nothing Then
                        Return
                    End If

                    ' The longer side of the target decides: 800 by 450 uses the 600-pixel cache,
                    ' 500 by 300 the 200-pixel one. The chosen image is stretched to rect either
                    ' way.
                    Dim intMaxSide As Integer = Math.Max(rect.Width, rect.Height)
                    If intMaxSide >= 600 Then
                        ' Nothing is drawn while the chosen cache is not built yet, for example
                        ' before the preload reaches this page; this path does not build it.
                        If Me.m_binNormalBuffer IsNot Nothing AndAlso Me.m_binNormalBuffer.Length > 0 Then
                            Using oPic As Image = ImageHelpers.ImageFromBytes(Me.m_binNormalBuffer)
                                If oPic IsNot Nothing Then
                                    iGraph.DrawImage(oPic, rect, New Rectangle(Point.Empty, oPic.Size), GraphicsUnit.Pixel)
                                End If
                            End Using
                        End If
                    Else
                        If Me.m_binMiniatureBuffer IsNot Nothing AndAlso Me.m_binMiniatureBuffer.Length > 0 Then
                            Using oPic As Image = ImageHelpers.ImageFromBytes(Me.m_binMiniatureBuffer)
                                If oPic IsNot Nothing Then
                                    iGraph.DrawImage(oPic, rect, New Rectangle(Point.Empty, oPic.Size), GraphicsUnit.Pixel)
                                End If
                            End Using
                        End If
                    End If
                End If
            Catch ex As Exception
                AppUtilities.LogException(ex, "", "")
            End Try
        End Sub
#End Region

#Region "重新生成中等大小和缩略图"
        ''' <summary>
        ''' Fits the image inside a maxSide square, keeping its aspect ratio: 1200 by 900 with 600
        ''' becomes 600 by 450. An image already within the limit keeps its size. Returns PNG bytes,
        ''' or Nothing when pic is Nothing or on a logged failure.
        ''' </summary>
        Private Function ScaleToPngBytes(ByVal pic As Image, ByVal maxSide As Integer) As Byte()
            Dim pngBytes As Byte() = Nothing
            Try
                If pic Is Nothing Then
                    Return pngBytes
                End If
                Dim scaledSize As Size = pic.Size
                If pic.Width > maxSide OrElse pic.Height > maxSide Then
                    ' A square image takes the Else branch. Either way the longer side becomes
                    ' maxSide and CInt rounds the shorter one.
                    If scaledSize.Width > scaledSize.Height Then
                        scaledSize.Height = CInt(scaledSize.Height * maxSide / scaledSize.Width)
                        scaledSize.Width = maxSide
                    Else
                        scaledSize.Width = CInt(scaledSize.Width * maxSide / scaledSize.Height)
                        scaledSize.Height = maxSide
                    End If
                End If
                Using bmp As New Bitmap(scaledSize.Width, scaledSize.Height)
                    Using iGraph As Graphics = Graphics.FromImage(bmp)
                        iGraph.DrawImage(pic, New Rectangle(Point.Empty, scaledSize), New Rectangle(Point.Empty, pic.Size), GraphicsUnit.Pixel)
                    End Using
                    pngBytes = ImageHelpers.ToPngBytes(bmp)
                End Using
            Catch ex As Exception
                AppUtilities.LogException(ex, "", "")
            End Try
            Return pngBytes
        End Function
#End Region

#Region "IDisposable"
        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Calls after the first do nothing.
            If Me.m_blnHasDisposed Then
                Return
            End If

            If disposing Then
                If Me.m_binMetafileBuffer IsNot Nothing Then
                    Me.m_binMetafileBuffer = Nothing
                End If
                If Me.m_binNormalBuffer IsNot Nothing Then
                    Me.m_binNormalBuffer = Nothing
                End If
                If Me.m_binMiniatureBuffer IsNot Nothing Then
                    Me.m_binMiniatureBuffer = Nothing
                End If
                ' Closes the stream the owner and all other entries share; this entry's UMetafile
                ' then returns Nothing.
                Me.m_oStream.Close()
                Me.m_oStream = Nothing
            End If

            Me.m_blnHasDisposed = True
        End Sub

        ' Visual Basic 添加此代码是为了正确实现可处置模式。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' 请勿更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean)中。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#Region "播放EMF,WMF"
        Public Sub PlayMetafile(ByVal iGraph As Graphics)
            ' CType throws unless the decoded image is a Metafile; EnumerateMetafile then plays
            ' each record through the callback.
            Using oMetafile As Metafile = CType(Me.UMetafile, Metafile)
                iGraph.EnumerateMetafile(oMetafile, Point.Empty, Me.m_oMetafileCallback)
            End Using
        End Sub

        ' 记录播放的路径绘制记录。
        Private Function MetafileRecordCallback(ByVal recordType As EmfPlusRecordType, ByVal flags As Integer, ByVal dataSize As Integer, ByVal data As IntPtr, ByVal callbackData As PlayRecordCallback) As Boolean
            ' Only DrawPath records are written out, as type, flags, size and data pointer.
            ' Returning True continues with the next record.
            Select Case recordType
                Case EmfPlusRecordType.DrawPath
                    AppUtilities.WriteLines(New String() {recordType.ToString, CStr(flags), CStr(dataSize), CStr(CInt(data))})
            End Select

            Return True
        End Function
#End Region

    End Class

    ''' <summary>
    ''' 页面所在区域和排序。
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure PageArea
        Public Area As Rectangle
        Public PageNumber As Integer

        ''' <summary>
        ''' The index argument is stored as PageNumber exactly as given.
        ''' </summary>
        Public Sub New(ByVal rect As Rectangle, ByVal index As Integer)
            Me.Area = rect
            Me.PageNumber = index
        End Sub
    End Structure

    ''' <summary>
    ''' IsPageCancelled creates a fresh instance for each sheet. Every value except Cancel is fixed
    ''' at construction, and Cancel is the only value read back.
    ''' </summary>
    Public Class PagePrintEventArgs
        Inherits EventArgs

#Region "公共属性"
        ' 是否取消该页的打印。
        Public Property Cancel As Boolean = False

        ' 打印范围内的页数。
        Public ReadOnly Property RangePageCount As Integer
            Get
                Return Me.m_intRangePageCount
            End Get
        End Property
        Private m_intRangePageCount As Integer = 0

        ' 当前页的序号，从1开始。
        Public ReadOnly Property PageNumber As Integer
            Get
                Return Me.m_intPageNumber
            End Get
        End Property
        Private m_intPageNumber As Integer = 0

        ' 打印份数。
        Public ReadOnly Property CopyCount As Integer
            Get
                Return Me.m_intCopyCount
            End Get
        End Property
        Private m_intCopyCount As Integer = 0

        ' 当前页所在的份数序号，从1开始。
        Public ReadOnly Property CopyNumber As Integer
            Get
                Return Me.m_intCopyNumber
            End Get
        End Property
        Private m_intCopyNumber As Integer = 0

        ' 打印进度。
        Public ReadOnly Property Progress As Single
            Get
                Return Me.m_sngProgress
            End Get
        End Property
        Private m_sngProgress As Single = 0
#End Region

#Region "公共代码"
        Public Sub New(ByVal intRangePages As Integer, ByVal intPage As Integer, ByVal intCopies As Integer, ByVal intCopy As Integer, ByVal sngPercent As Single)
            MyBase.New()
            Me.m_intRangePageCount = intRangePages
            Me.m_intPageNumber = intPage
            Me.m_intCopyCount = intCopies
            Me.m_intCopyNumber = intCopy
            Me.m_sngProgress = sngPercent
        End Sub
#End Region

    End Class

    Public Delegate Sub ZoomChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub PrintStartedHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub PrintEndedHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' PagePrinting handlers receive a PagePrintEventArgs; setting its Cancel ends the print job.
    ''' </summary>
    Public Delegate Sub PagePrintingHandler(ByVal sender As Object, ByVal e As PagePrintEventArgs)

    ''' <summary>
    ''' ImageIndex is the 0-based entry to draw, Copy the 1-based copy number, and PageNumber the
    ''' 1-based position within the print range.
    ''' </summary>
    Private Structure PageSlot
        Public ImageIndex As Integer
        Public Copy As Integer
        Public PageNumber As Integer
    End Structure

End Class
