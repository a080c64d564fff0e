Imports System.Drawing.Imaging

' Exporting page images: the export dialog and PrintLayout.SavePage.
Public Class ExportTests

    <Fact>
    Public Sub ExportDialogSavesOneFilePerPageNamedAfterTheDocumentInTheChosenFormatAndResolution()
        Dim folder As String = TestDocuments.NewFolder()
        Dim target As String = TestDocuments.NewFolder()
        Using document As New PrintLayout(TestDocuments.Make(folder, "two.bimc"))
            Using dialog As New ExportDialog(document)
                dialog.Show()
                dialog.AllPagesRadio.Checked = True
                dialog.FormatBox.SelectedIndex = 4
                dialog.DpiBox.Value = 150
                dialog.FolderBox.Text = target
                dialog.BtnOk.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
        End Using
        Assert.Equal(New String() {"two_1.png", "two_2.png"}, Directory.GetFiles(target).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Using image As Image = Image.FromFile(IO.Path.Combine(target, "two_2.png"))
            Assert.Equal(ImageFormat.Png.Guid, image.RawFormat.Guid)
            Assert.Equal(New Size(591, 295), image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SavePageWritesTheFormatInThePagesMillimetreSizeAtTheDpi()
        Dim folder As String = TestDocuments.NewFolder()
        Using document As New PrintLayout(TestDocuments.Make(folder, "page.bimc", New TestDocuments.Header With {.WidthMm = 120, .HeightMm = 60}))
            Dim file As String = IO.Path.Combine(folder, "page.jpg")
            Assert.True(document.SavePage(file, RecordHelpers.ImageFileFormat.Jpeg, 0, 254))
            Using image As Image = Image.FromFile(file)
                Assert.Equal(ImageFormat.Jpeg.Guid, image.RawFormat.Guid)
                Assert.Equal(New Size(1200, 600), image.Size)
            End Using
            Assert.False(document.SavePage(IO.Path.Combine(folder, "none.jpg"), RecordHelpers.ImageFileFormat.Jpeg, 2, 254))
        End Using
    End Sub

    <Fact>
    Public Sub ExportDialogRefusesAMissingFolderOrARangeOutsideTheDocumentAndSavesNothing()
        Dim folder As String = TestDocuments.NewFolder()
        Using document As New PrintLayout(TestDocuments.Make(folder, "two.bimc"))
            Using dialog As New ExportDialog(document)
                dialog.Show()
                For Each wrong As Action In New Action() {
                        Sub() dialog.FolderBox.Text = IO.Path.Combine(folder, "missing"),
                        Sub() dialog.FolderBox.Text = "  ",
                        Sub()
                            dialog.FolderBox.Text = folder
                            dialog.RangeRadio.Checked = True
                            dialog.FromBox.Value = 2
                            dialog.ToBox.Value = 3
                        End Sub}
                    wrong()
                    Dim message As MessageDialog = StartTests.CloseDialogDuring(Of MessageDialog)(Sub() dialog.BtnOk.PerformClick())
                    Assert.NotNull(message)
                    Assert.Equal(dialog.ValidateInput(), message.MessageLabel.Text)
                    Assert.NotEqual(DialogResult.OK, dialog.DialogResult)
                Next
            End Using
        End Using
        Assert.Equal(New String() {"two.bimc"}, Directory.GetFiles(folder).Select(Function(f) IO.Path.GetFileName(f)).ToArray())
    End Sub

End Class
