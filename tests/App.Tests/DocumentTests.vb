Imports System.Runtime.InteropServices

Public Class DocumentTests

    <Fact>
    Public Sub HeaderFieldsLieAtTheirOffsetsInARecordOf6300Bytes()
        Dim type As Type = GetType(RecordHelpers.ScanRecord)
        Assert.Equal(6300, Marshal.SizeOf(type))
        For Each field As KeyValuePair(Of String, Integer) In New Dictionary(Of String, Integer) From {
                {"guidBytes", 4}, {"recordDateValue", 76}, {"Group", 104}, {"IsSealed", 124}, {"primaryBytes", 212},
                {"ProcessStage", 3284}, {"IsPrinted", 3360}, {"Section", 5988}, {"detailBytes", 6032}, {"Scale", 6296}}
            Assert.Equal(field.Value, CInt(Marshal.OffsetOf(type, field.Key)))
        Next
    End Sub

    <Fact>
    Public Sub DocumentOpensWithItsPagesSizeAndTitle()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "two.bimc", New TestDocuments.Header With {.Pages = 2, .WidthMm = 120, .HeightMm = 60})
        Using document As New PrintLayout(path)
            Assert.Equal(2, document.PageCount)
            Assert.Equal(120.0F, document.Info.Width)
            Assert.Equal(60.0F, document.Info.Height)
            Assert.Equal("Front label", document.Info.PrimaryText)
            Assert.Equal("two", document.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub BadFilesAreRefusedWithTheirMessage()
        Dim folder As String = TestDocuments.NewFolder()
        Dim tooShort As String = IO.Path.Combine(folder, "short.bimc")
        File.WriteAllBytes(tooShort, New Byte(9) {})
        Dim unmarked As String = TestDocuments.Make(folder, "unmarked.bimc")
        Dim bytes As Byte() = File.ReadAllBytes(unmarked)
        bytes(0) = AscW("X"c)
        File.WriteAllBytes(unmarked, bytes)
        Dim newer As String = TestDocuments.Make(folder, "newer.bimc", New TestDocuments.Header With {.Revision = 3})

        Assert.Equal("文件不存在！", Assert.ThrowsAny(Of Exception)(Function() New PrintLayout(IO.Path.Combine(folder, "missing.bimc"))).Message)
        Assert.Equal("文件大小不符！", Assert.ThrowsAny(Of Exception)(Function() New PrintLayout(tooShort)).Message)
        Assert.Equal("文件标识不符！", Assert.ThrowsAny(Of Exception)(Function() New PrintLayout(unmarked)).Message)
        Assert.Equal(StringPool.ResolveString("", 60726), Assert.ThrowsAny(Of Exception)(Function() New PrintLayout(newer)).Message)
    End Sub

    <Fact>
    Public Sub ViewSettingsAreSavedOnCloseAndReadAtTheNextOpen()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "kept.bimc", New TestDocuments.Header With {.Pages = 3})
        Using document As New PrintLayout(path)
            Assert.False(document.IsLoaded)
            document.UserZoom = 2.5F
            document.CurrentPage = 3
        End Using
        Using document As New PrintLayout(path)
            Assert.True(document.IsLoaded)
            Assert.Equal(2.5F, document.Zoom)
            Assert.Equal(3, document.CurrentPage)
        End Using
    End Sub

End Class
