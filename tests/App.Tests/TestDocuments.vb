Imports System.Runtime.InteropServices

' Makes documents in the program's format for the tests: the mark, a ScanRecord header with values that pass
' every rule of RecordHelpers.ValidateHeader, and the pages as PNG images, all encoded with the program's own key.
Friend Module TestDocuments

    Private Const Mark As String = "Lanneza.bimc"

    Friend Class Header
        Public Pages As Integer = 2
        Public WidthMm As Single = 100
        Public HeightMm As Single = 50
        Public Revision As UInteger = 1
        Public Stage As RecordHelpers.Stage = RecordHelpers.Stage.Custom
        Public Primary As String = "Front label"
        Public Summary As String = Guid.NewGuid().ToString("N")
        Public Extra As Byte() = Nothing
        Public Comment As String = Nothing
    End Class

    Friend Function Make(folder As String, name As String, Optional header As Header = Nothing) As String
        If header Is Nothing Then header = New Header()
        Dim chunks As New List(Of Byte())
        For page As Integer = 1 To header.Pages
            chunks.Add(PagePng(page))
        Next
        If header.Extra IsNot Nothing Then chunks.Add(CType(header.Extra.Clone(), Byte()))

        Dim size As Integer = Marshal.SizeOf(GetType(RecordHelpers.ScanRecord))
        Dim record As Byte() = New Byte(size - 1) {}
        Dim total As Long = 0
        For Each chunk As Byte() In chunks
            total += 8 + chunk.Length
        Next
        Text(record, "guidBytes", Guid.NewGuid().ToString())
        Put(record, "recordDateValue", BitConverter.GetBytes(New Date(2024, 5, 17).ToOADate()))
        Put(record, "totalValue", BitConverter.GetBytes(CDbl(total)))
        Int(record, "Revision", CInt(header.Revision))
        Int(record, "SegmentCount", header.Pages)
        Int(record, "Polarity", RecordHelpers.LengthUnit.Forward)
        Int(record, "Group", 6)
        Int(record, "Grade", RecordHelpers.Level.Value0)
        Int(record, "IsSealed", 1)
        Int(record, "ReferenceNumber", 123456)
        Int(record, "ColumnCount", 1)
        Int(record, "RowCount", 1)
        Put(record, "Width", BitConverter.GetBytes(header.WidthMm))
        Put(record, "Height", BitConverter.GetBytes(header.HeightMm))
        Int(record, "ItemClass", RecordHelpers.Classification.Value1)
        Int(record, "ScanMode", RecordHelpers.Mode.Value1)
        Int(record, "Iterations", 3)
        Put(record, "Opacity", BitConverter.GetBytes(1.0F))
        Int(record, "ProcessStage", header.Stage)
        Int(record, "IsPrinted", If(header.Extra Is Nothing, 0, 1))
        Text(record, "primaryBytes", header.Primary & StringPool.ResolveString("", 63234))
        Text(record, "summaryBytes", header.Summary & StringPool.ResolveString("", 63234))
        If header.Comment IsNot Nothing Then Text(record, "commentBytes", header.Comment & StringPool.ResolveString("", 63234))
        RecordHelpers.ApplyXorKey(record)

        Dim path As String = IO.Path.Combine(folder, name)
        Using stream As New FileStream(path, FileMode.Create)
            Dim markBytes As Byte() = New Byte(13) {}
            System.Text.Encoding.ASCII.GetBytes(Mark).CopyTo(markBytes, 0)
            stream.Write(markBytes, 0, markBytes.Length)
            stream.Write(BitConverter.GetBytes(size), 0, 4)
            stream.Write(record, 0, record.Length)
            For Each chunk As Byte() In chunks
                RecordHelpers.ApplyXorKey(chunk)
                stream.Write(BitConverter.GetBytes(CDbl(chunk.Length)), 0, 8)
                stream.Write(chunk, 0, chunk.Length)
            Next
        End Using
        Return path
    End Function

    ' A page: 400 x 200 pixels, its number in the size of a black square.
    Friend Function PagePng(page As Integer) As Byte()
        Using image As New Bitmap(400, 200)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 10, 10, 20 * page, 20 * page)
            End Using
            Using stream As New MemoryStream()
                image.Save(stream, Imaging.ImageFormat.Png)
                Return stream.ToArray()
            End Using
        End Using
    End Function

    Private Sub Put(record As Byte(), field As String, value As Byte())
        value.CopyTo(record, CInt(Marshal.OffsetOf(GetType(RecordHelpers.ScanRecord), field)))
    End Sub

    Private Sub Int(record As Byte(), field As String, value As Integer)
        Put(record, field, BitConverter.GetBytes(value))
    End Sub

    Private Sub Text(record As Byte(), field As String, value As String)
        Put(record, field, System.Text.Encoding.Unicode.GetBytes(value))
    End Sub

    Friend Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module
