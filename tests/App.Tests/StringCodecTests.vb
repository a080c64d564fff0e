Public Class StringCodecTests

    <Fact>
    Public Sub CompressedTextDecompressesToTheSameText()
        Dim text As String = "Zeile 1" & vbCrLf & "Ünïcödé ∑ " & New String("x"c, 500)
        Dim packed As Byte() = StringCodec.CompressString(text)

        Assert.True(packed.Length < text.Length * 2)
        Assert.Equal(text, System.Text.Encoding.Unicode.GetString(StringCodec.DecompressBytes(packed)))
    End Sub

    <Fact>
    Public Sub CompressedBytesDecompressToTheSameBytes()
        Dim data As Byte() = New Byte(999) {}
        Call New Random(7).NextBytes(data)

        Assert.Equal(data, StringCodec.DecompressBytes(StringCodec.CompressBytes(data)))
    End Sub

End Class
