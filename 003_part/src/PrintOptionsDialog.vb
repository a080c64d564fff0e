Imports System.Drawing.Printing

''' <summary>
''' 打印选项：打印机、打印范围、份数和逐份打印。
''' </summary>
''' <remarks></remarks>
Partial Friend Class PrintOptionsDialog
    Private m_oFile As PrintLayout = Nothing

    Dim m_oReader As MainForm = Nothing

    Public Sub New(ByVal oReader As MainForm, ByVal oFile As PrintLayout)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_oFile = oFile
        m_oReader = oReader

        For Each strPrinter As String In PrinterSettings.InstalledPrinters
            PrinterBox.Items.Add(strPrinter)
        Next
        If PrinterBox.Items.Contains(m_oFile.Printer.PrinterName) Then
            PrinterBox.SelectedItem = m_oFile.Printer.PrinterName
        ElseIf PrinterBox.Items.Count > 0 Then
            PrinterBox.SelectedIndex = 0
        End If

        ' FirstPrintPage 和 LastPrintPage 从0开始，界面显示从1开始。
        FromBox.Value = m_oFile.FirstPrintPage + 1
        ToBox.Value = m_oFile.LastPrintPage + 1
        CopiesBox.Value = m_oFile.CopyCount
        CollateBox.Checked = m_oFile.Collate
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppUtilities.ScaleForm(Me, 96.0F)
        CenterToParent()

        Me.Text = StringCodec.Format("Print", New String() {})
        LblPrinter.Text = StringCodec.Format("Printer", New String() {})
        LblFrom.Text = StringCodec.Format("Pages from", New String() {})
        LblTo.Text = StringCodec.Format("to", New String() {})
        LblCopies.Text = StringCodec.Format("Copies", New String() {})
        CollateBox.Text = StringCodec.Format("Collate", New String() {})
        BtnOk.Text = StringCodec.Format("OK", New String() {})
        BtnCancel.Text = StringCodec.Format("Cancel", New String() {})
    End Sub

    ''' <summary>
    ''' 检查页面范围和份数，返回错误信息，正确时返回空字符串。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ValidateInput() As String
        If FromBox.Value < 1 OrElse ToBox.Value > m_oFile.PageCount OrElse FromBox.Value > ToBox.Value Then
            Return StringCodec.Format("The page range is outside the pages of the document.", New String() {})
        End If
        If CopiesBox.Value < 1 Then
            Return StringCodec.Format("The number of copies must be at least 1.", New String() {})
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' 将选择的设置写回文档。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ApplySettings()
        If PrinterBox.SelectedItem IsNot Nothing AndAlso CStr(PrinterBox.SelectedItem) <> m_oFile.Printer.PrinterName Then
            m_oFile.Printer.PrinterName = CStr(PrinterBox.SelectedItem)
        End If
        m_oFile.FirstPrintPage = CInt(FromBox.Value) - 1
        m_oFile.LastPrintPage = CInt(ToBox.Value) - 1
        m_oFile.CopyCount = CInt(CopiesBox.Value)
        m_oFile.Collate = CollateBox.Checked
    End Sub

    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Try
            Dim strError As String = ValidateInput()
            If strError.Length > 0 Then
                AppUtilities.ShowMessage(Me, strError, AppUtilities.DialogButtons.Error)
                Exit Sub
            End If

            ApplySettings()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Error)
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

End Class
