' Runs a PrintLayout print job behind a progress window and keeps the user informed until it
' finishes. Once the form is shown it starts printing. Each PagePrinting event updates the label
' and the bar, and PrintEnded closes the form. Cancel only sets a flag, which the next page event
' passes back through e.Cancel. Callers read ErrorMessage after closing to learn whether printing
' failed.
Partial Friend Class PrintProgressForm
    ''' <summary>
    ''' WithEvents wires the PagePrinting and PrintEnded handlers, and setting this field to Nothing
    ''' on closing detaches them.
    ''' </summary>
    Private WithEvents m_oFile As PrintLayout = Nothing

    Dim m_oReader As MainForm = Nothing
    ''' <summary>
    ''' Latest e.Progress from PagePrinting, scaled by the inner bar width when painting; 0 draws
    ''' only the border.
    ''' </summary>
    Dim m_fProgress As Single = 0
    ''' <summary>
    ''' Set by Cancel and read at the next page event, so cancelling takes effect between pages.
    ''' </summary>
    Dim m_fCancelRequested As Boolean = False
    ''' <summary>
    ''' Stays empty unless Shown caught a failure.
    ''' </summary>
    Dim m_strPrintError As String = String.Empty

    Public Sub New(ByVal oReader As MainForm, ByVal oFile As PrintLayout)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_oFile = oFile
        m_oReader = oReader

    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppUtilities.ScaleForm(Me, 96.0F)
        CenterToParent()

        PicIcon.Image = AppUtilities.LoadImage(My.Resources.BinaryResource26, RotateFlipType.RotateNoneFlipNone, PicIcon.ClientSize, Color.Empty, True, 0)

        Me.Text = StringCodec.Format("", New String() {})
        BtnCancel.Text = StringCodec.Format("", New String() {})
        LblInfo.Text = StringCodec.Format("", New String() {}) & vbCr & m_oFile.Printer.PrinterName

    End Sub

    Private Sub m_oFile_PrintEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_oFile.PrintEnded
        Try
            Me.Close()

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Private Sub m_oFile_PagePrinting(ByVal sender As Object, ByVal e As PrintLayout.PagePrintEventArgs) Handles m_oFile.PagePrinting
        Try
            Dim strInfo As String = StringCodec.Format("", New String() {}) & vbCr & m_oFile.Printer.PrinterName & vbCr
            If m_fCancelRequested Then
                ' Passes the request back to PrintLayout, and the disabled button keeps it from
                ' being withdrawn.
                e.Cancel = True
                strInfo += StringCodec.Format("", New String() {})
            Else
                strInfo += StringCodec.Format("", New String() {CStr(e.PageNumber), CStr(e.RangePageCount)})
                If e.CopyCount > 1 Then
                    strInfo = strInfo & vbCr & StringCodec.Format("", New String() {CStr(e.CopyNumber), CStr(e.CopyCount)})
                End If
            End If
            ' text
            LblInfo.Text = strInfo

            ' Progress
            m_fProgress = e.Progress
            ' Refresh repaints synchronously, so the bar shows the new value before printing
            ' continues.
            PicProgress.Refresh()

            ' DoEvents
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")

        End Try
    End Sub

    ' print progress
    Private Sub PicProgress_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicProgress.Paint
        Try
            ' background
            With e.Graphics
                .Clear(SystemColors.Window)
            End With

            ' border
            Dim rcBorder As Rectangle = PicProgress.ClientRectangle
            ' Shrinking by one keeps the right and bottom border lines inside the client area.
            rcBorder.Width -= 1
            rcBorder.Height -= 1
            e.Graphics.DrawRectangle(RecordHelpers.BrushPalette.PaintTools.ShadowPen, rcBorder)
            If m_fProgress = 0 Then Exit Try

            ' progress bar
            Dim nMargin As Integer = ImageHelpers.ScaleAndRound(2)
            ' With a 200-pixel width, a margin of 2 and progress 0.5, this gives (200 - 4) * 0.5 =
            ' 98 pixels.
            Dim nProgress As Integer = CInt((PicProgress.ClientRectangle.Width - nMargin * 2) * m_fProgress)
            ' A very small progress value can round to zero width.
            If nProgress <= 0 Then Exit Try

            e.Graphics.FillRectangle(RecordHelpers.BrushPalette.PaintTools.FillBrush, New Rectangle(nMargin, nMargin, nProgress, PicProgress.ClientRectangle.Height - nMargin * 2))

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            m_fCancelRequested = True
            BtnCancel.Enabled = False
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try

    End Sub

    Private Sub PrintProgressForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Resets the flag and drops the layout, so no further page events reach this closed form.
        m_fCancelRequested = False
        m_oFile = Nothing
    End Sub

    Private Sub PrintProgressForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try
            ' Lets the window finish painting before the print call takes over the thread.
            System.Windows.Forms.Application.DoEvents()

            Dim strError As String = String.Empty
            m_oFile.TryPrint(strError)
            ' Reported errors are turned into exceptions, so they share the catch path with thrown
            ' ones.
            If strError.Length Then Throw New Exception(strError)

        Catch ex As Exception

            AppUtilities.LogException(ex, "", "")
            ' Kept for ErrorMessage, which callers read once the form has closed.
            m_strPrintError = ex.Message
            ' a print that fails before its first page never ends (no PrintEnded): close here so that the error reaches the user
            Me.Close()

        End Try
    End Sub

    Public ReadOnly Property ErrorMessage As String
        Get
            Return m_strPrintError
        End Get
    End Property

End Class
