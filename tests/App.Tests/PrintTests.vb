Imports System.Drawing.Printing

' Printing through PrintLayout's own code (TryPrint, its PrintPage handler, the progress form) on bitmaps instead of a
' device, so no printer is needed; the test pages show their number as the size of a black square.
Public Class PrintTests

    ' Mono's PrintDocument.Print takes the paper size from the printer and refuses to start where there is none, so
    ' when the document's print job begins this prints its pages the way Print does (page settings, PrintPage until
    ' no more pages, EndPrint), each on a bitmap, and notes the document page it shows; as the job's print controller
    ' it then ends the job before any device output.
    Private Class BitmapPrinter
        Inherits StandardPrintController
        Public ReadOnly Pages As New List(Of Integer)
        Private started As Boolean = False

        Public Sub New(document As PrintLayout)
            AddHandler document.PrintStarted, Sub(sender, e) PrintPages(document)
        End Sub

        Private Sub PrintPages(document As PrintLayout)
            ' one job each
            If started Then Return
            started = True
            Dim job As PrintDocument = CType(GetType(PrintLayout).GetField("_m_oPrinterDoc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(document), PrintDocument)
            job.PrintController = Me
            Dim more As Boolean = True
            While more
                Dim settings As New PageSettings(job.PrinterSettings)
                Raise(job, "OnQueryPageSettings", New QueryPageSettingsEventArgs(settings))
                Using image As New Bitmap(600, 400)
                    Using g As Graphics = Graphics.FromImage(image)
                        g.Clear(Color.White)
                        Dim page As New PrintPageEventArgs(g, New Rectangle(0, 0, 600, 400), New Rectangle(0, 0, 600, 400), settings)
                        Raise(job, "OnPrintPage", page)
                        more = page.HasMorePages
                    End Using
                    Pages.Add(PageOn(image))
                End Using
            End While
            Raise(job, "OnEndPrint", New PrintEventArgs())
        End Sub

        Private Shared Sub Raise(job As PrintDocument, method As String, e As EventArgs)
            GetType(PrintDocument).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(job, {e})
        End Sub

        Public Overrides Sub OnStartPrint(document As PrintDocument, e As PrintEventArgs)
            e.Cancel = True
        End Sub

        ' The document page drawn on a printed page (0 = nothing drawn): the black square's width in the
        ' page's 100 mm (393.7 hundredths of an inch) is 20 pixels per page number of the 400 pixels wide image.
        Private Shared Function PageOn(image As Bitmap) As Integer
            Dim black As Integer = 0
            For x As Integer = 0 To image.Width - 1
                If image.GetPixel(x, 12).GetBrightness() < 0.5 Then black += 1
            Next
            Return CInt(Math.Round(black / (20 * 393.7 / 400)))
        End Function
    End Class

    <Fact>
    Public Sub TryPrintPrintsThePageRangeInCopiesCollatedOrPageByPage()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "three.bimc", New TestDocuments.Header With {.Pages = 3})
        Using document As New PrintLayout(path)
            document.FirstPrintPage = 1
            document.LastPrintPage = 2
            document.CopyCount = 2

            document.Collate = True
            Dim collated As New BitmapPrinter(document)
            Dim problem As String = String.Empty
            Assert.True(document.TryPrint(problem), problem)
            Assert.Equal(New Integer() {2, 3, 2, 3}, collated.Pages)

            document.Collate = False
            Dim grouped As New BitmapPrinter(document)
            Assert.True(document.TryPrint(problem), problem)
            Assert.Equal(New Integer() {2, 2, 3, 3}, grouped.Pages)
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheProgressFormStopsBeforeTheRemainingPagesAndReportsIt()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "three.bimc", New TestDocuments.Header With {.Pages = 3})
        Using document As New PrintLayout(path)
            Dim controller As New BitmapPrinter(document)
            Using form As New PrintProgressForm(Nothing, document)
                ' the user presses Cancel while the first page prints
                AddHandler document.PagePrinting, Sub(sender, e)
                                                      If e.PageNumber = 1 Then form.BtnCancel.PerformClick()
                                                  End Sub
                form.Show()
                Application.DoEvents()
                Assert.False(form.Visible)
                Assert.Equal("打印中止", form.ErrorMessage)
            End Using
            ' page 1 printed, and no page (not even a blank one) started after the cancel
            Assert.Equal(New Integer() {1}, controller.Pages)
        End Using
    End Sub

    ' Printer setup (32202) and printer properties (32203) are Windows dialogs; where the runtime can't read the printer's
    ' DEVMODE they fail: the user gets the message, the printer is left at one copy and the document keeps its copies.
    <Fact>
    Public Sub PrinterSetupThatTheRuntimeCannotShowReachesTheUserAndLeavesOneCopyOnThePrinter()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "two.bimc")
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            form.OpenDocuments(New String() {path})
            Dim document As PrintLayout = CType(GetType(MainForm).GetProperty("ActiveDocument", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form), PrintLayout)
            document.CopyCount = 3
            document.Collate = True

            For Each id As Integer In {32202, 32203}
                Dim message As MessageDialog = StartTests.CloseDialogDuring(Of MessageDialog)(Sub() StartTests.ClickRibbonControl(form, id))
                Assert.NotNull(message)
                Assert.Equal(New NotImplementedException().Message, message.MessageLabel.Text)
                Assert.Equal(1, CInt(document.Printer.Copies))
                Assert.False(document.Printer.Collate)
                Assert.Equal(3, document.CopyCount)
            Next
            form.Close()
        End Using
    End Sub

End Class
