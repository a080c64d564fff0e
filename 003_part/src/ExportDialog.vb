Imports System.IO

''' <summary>
''' 将文档页面导出为图片文件。
''' </summary>
''' <remarks></remarks>
Partial Friend Class ExportDialog
    Private m_oFile As PrintLayout = Nothing

    Public Sub New(ByVal oFile As PrintLayout)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_oFile = oFile

        FormatBox.SelectedIndex = 1
        FromBox.Value = 1
        ToBox.Value = m_oFile.PageCount
        FolderBox.Text = m_oFile.DirectoryPath
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppUtilities.ScaleForm(Me, 96.0F)
        CenterToParent()

        Me.Text = StringCodec.Format("Export", New String() {})
        AllPagesRadio.Text = StringCodec.Format("All pages", New String() {})
        RangeRadio.Text = StringCodec.Format("Pages from", New String() {})
        LblTo.Text = StringCodec.Format("to", New String() {})
        LblFormat.Text = StringCodec.Format("Format", New String() {})
        LblDpi.Text = StringCodec.Format("Resolution (dpi)", New String() {})
        LblFolder.Text = StringCodec.Format("Folder", New String() {})
        BtnBrowse.Text = StringCodec.Format("Browse...", New String() {})
        BtnOk.Text = StringCodec.Format("OK", New String() {})
        BtnCancel.Text = StringCodec.Format("Cancel", New String() {})
    End Sub

    ''' <summary>
    ''' 检查页面范围和目标文件夹，返回错误信息，正确时返回空字符串。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ValidateInput() As String
        If FolderBox.Text.Trim = String.Empty OrElse Not Directory.Exists(FolderBox.Text.Trim) Then
            Return StringCodec.Format("The folder does not exist.", New String() {})
        End If
        If RangeRadio.Checked Then
            If FromBox.Value < 1 OrElse ToBox.Value > m_oFile.PageCount OrElse FromBox.Value > ToBox.Value Then
                Return StringCodec.Format("The page range is outside the pages of the document.", New String() {})
            End If
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' 按选择的格式和分辨率，每页保存一个文件。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SavePages() As Boolean
        Dim formats As RecordHelpers.ImageFileFormat() = New RecordHelpers.ImageFileFormat() {RecordHelpers.ImageFileFormat.Bmp, RecordHelpers.ImageFileFormat.Jpeg, RecordHelpers.ImageFileFormat.Gif, RecordHelpers.ImageFileFormat.Tiff, RecordHelpers.ImageFileFormat.Png}
        Dim extensions As String() = New String() {".bmp", ".jpg", ".gif", ".tif", ".png"}

        Dim intFirst As Integer = 0
        Dim intLast As Integer = m_oFile.PageCount - 1
        If RangeRadio.Checked Then
            intFirst = CInt(FromBox.Value) - 1
            intLast = CInt(ToBox.Value) - 1
        End If

        For page As Integer = intFirst To intLast
            Dim strFile As String = Path.Combine(FolderBox.Text.Trim, m_oFile.FileName & "_" & CStr(page + 1) & extensions(FormatBox.SelectedIndex))
            If Not m_oFile.SavePage(strFile, formats(FormatBox.SelectedIndex), page, CSng(DpiBox.Value)) Then
                AppUtilities.ShowMessage(Me, StringCodec.Format("The image could not be saved:", New String() {}) & vbCr & strFile, AppUtilities.DialogButtons.Error)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub RangeRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RangeRadio.CheckedChanged
        FromBox.Enabled = RangeRadio.Checked
        ToBox.Enabled = RangeRadio.Checked
    End Sub

    Private Sub BtnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        Try
            Using dlg As New FolderBrowserDialog
                dlg.SelectedPath = FolderBox.Text.Trim
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    FolderBox.Text = dlg.SelectedPath
                End If
            End Using
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Try
            Dim strError As String = ValidateInput()
            If strError.Length > 0 Then
                AppUtilities.ShowMessage(Me, strError, AppUtilities.DialogButtons.Error)
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor
            If SavePages() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Error)
            AppUtilities.LogException(ex, "", "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
