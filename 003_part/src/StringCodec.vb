' Gathers text helpers for localized text lookup by key, HTML entity escaping, Base64 and URL-safe
' Base64, replacing a file reference with the file's contents, culture-aware lowercasing, and
' re-serializing XML through a DataSet. The compression methods share one byte layout: a 4-byte
' length of the uncompressed data, then the bytes of CompressionMarker, then a GZip stream.
' CompressString and CompressBytes write that layout, and DecompressBytes reads it, using
' BytesEqual to test for the marker. DecompressFromBase64 reads a Base64 form in which the GZip
' data follows the length prefix directly. CompressionMarker and Culture are module-level values
' read by these methods, and several helpers log failures through AppUtilities instead of
' throwing.
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text

'=
'= Modul: StringCodec
'=    String-Funktionen, Konvertierungs- und Komprimierungsmethoden
'=
Friend Module StringCodec

	''' <summary>
	''' Written between the length prefix and the GZip data by both compress methods and looked for
	''' at offset 4 by DecompressBytes, so its length decides where the compressed data starts.
	''' </summary>
	Private ReadOnly CompressionMarker As Byte() = New Byte() {}
	''' <summary>
	''' Read only by ToLowerCulture, which falls back to the current culture's lowercasing when this
	''' is Nothing.
	''' </summary>
	Private ReadOnly Culture As CultureInfo = New CultureInfo(StringPool.ResolveString("", 58455))

	' Format: Text in der aktuellen Sprache
	Public Function Format(ByVal key As String, ByVal ParamArray args As String()) As String
		' The language is read from LocalizationStore.CurrentLanguage at call time, so the result
		' follows any later language switch.
		Return LocalizationStore.FindText(key, LocalizationStore.CurrentLanguage, args)
	End Function

	' FormatInLanguage: Text in der uebergebenen Sprache
	Public Function FormatInLanguage(ByVal key As String, ByVal language As LocalizationStore.LanguageId, ByVal ParamArray args As String()) As String
		Return LocalizationStore.FindText(key, language, args)
	End Function

	' FormatAll: Text ueber den Sprachspeicher
	Public Function FormatAll(ByVal key As String, ByVal ParamArray args As String()) As String
		Return LocalizationStore.GetText(key, args)
	End Function

	' UnescapeNewlines: unescape newlines, an empty string stays empty

	Public Function UnescapeNewlines(ByVal text As String) As String
		' Len returns 0 for Nothing as well as for an empty string, and a nonzero Integer converts
		' to True, so a Nothing argument yields String.Empty instead of throwing.
		If Len(text) Then
			' Only the literal four-character sequence backslash-r-backslash-n is replaced; any
			' other escape stays as typed.
			Return text.Replace("\r\n", vbCrLf)
		Else
			Return String.Empty
		End If
	End Function

	' DecodeHtmlEntities: Replaces the HTML-Code with text
	' DecodeHtmlEntities: Ersetzt den HTML-Code mit Text
	Public Function DecodeHtmlEntities(ByVal text As String) As String
		text = text.Replace("&quot;", """")
		text = text.Replace("&apos;", "'")
		text = text.Replace("&lt;", "<")
		text = text.Replace("&gt;", ">")
		text = text.Replace("&nbsp;", " ")
		Return text
	End Function

	' LoadDataSetBytes: Conversions will result in an exception if the content is not parsable
	Public Function LoadDataSetBytes(ByVal parString As String) As Byte()
		Dim result() As Byte = Nothing
		' parString must not be Nothing; an empty string returns Nothing without building a
		' DataSet.
		If parString.Length = 0 Then
			Return Nothing
		End If
		Dim ds As DataSet = New DataSet
		Try
			' The returned bytes are the DataSet's own XML output with its schema, not the input
			' text; on any parse or write failure result stays Nothing and the exception is only
			' logged.
			ds = DataSetXml.FromXmlText(ds, parString)
			result = DataSetXml.ToXmlBytes(ds)
		Catch ex As Exception
			' On failure, return Nothing
			Call AppUtilities.LogException(ex, "ConvertStringToByteArray", "")
		Finally
			' Runs on both success and failure, after result has been taken from the DataSet.
			Call AppUtilities.ClearDataSet(ds)
			GC.Collect()
		End Try
		Return result

	End Function


	' EncodeHtmlEntities: Replaces special characters with their HTML-Code equivalents
	' EncodeHtmlEntities: Ersetzt besondere Zeichen mit ihren HTML-Code-Aequivalenten
	Public Function EncodeHtmlEntities(ByVal text As String) As String
		' The ampersand must be replaced first; done later, it would also hit the & of each entity
		' made below, turning < into &amp;lt;.
		text = text.Replace("&", "&amp;")
		text = text.Replace("""", "&quot;")
		text = text.Replace("'", "&apos;")
		text = text.Replace("<", "&lt;")
		text = text.Replace(">", "&gt;")
		' Each space becomes &nbsp;, so "a b" becomes "a&nbsp;b".
		text = text.Replace(" ", "&nbsp;")
		Return text
	End Function

	' CompressString: Konvertiert einen String in einen komprimierten Bytearray
	' CompressString: 4 Byte Laenge der unkomprimierten Daten am Anfang
	Public Function CompressString(ByVal parString As String) As Byte()
		' UTF-16 uses two bytes per char, so "abc" gives 6 bytes, and 6 is the length stored in
		' the prefix.
		Dim bytes() As Byte = Encoding.Unicode.GetBytes(parString)
		Dim result() As Byte = Nothing
		Using ms As New MemoryStream()
			' leaveOpen True keeps ms usable after gz is disposed, and that disposal flushes the
			' last GZip block and footer, so ms is complete only after End Using.
			Using gz As New GZipStream(ms, CompressionMode.Compress, True)
				gz.Write(bytes, 0, bytes.Length)
			End Using
			ms.Position = 0
			Dim compressed(CInt(ms.Length - 1)) As Byte
			ms.Read(compressed, 0, compressed.Length)
			' New Byte(n) allocates n + 1 bytes, so + 3 yields exactly compressed data + marker +
			' 4 prefix bytes; 20 compressed bytes give 24 plus the marker length.
			result = New Byte(compressed.Length + CompressionMarker.Length + 3) {}
			Buffer.BlockCopy(compressed, 0, result, CompressionMarker.Length + 4, compressed.Length)
			Buffer.BlockCopy(CompressionMarker, 0, result, 4, CompressionMarker.Length)
			' BitConverter uses the machine's byte order, and DecompressBytes reads the prefix
			' back the same way.
			Buffer.BlockCopy(BitConverter.GetBytes(bytes.Length), 0, result, 0, 4)
		End Using
		GC.Collect()
		Return result
	End Function

	' CompressBytes: Komprimiert einen Bytearray, 4 Byte Laenge der unkomprimierten Daten am Anfang
	Public Function CompressBytes(ByVal parBytes As Byte()) As Byte()
		Dim result() As Byte = Nothing
		Using ms As New MemoryStream()
			Using gz As New GZipStream(ms, CompressionMode.Compress, True)
				' Same layout as CompressString, but the prefix is parBytes.Length directly;
				' parBytes must not be Nothing.
				gz.Write(parBytes, 0, parBytes.Length)
			End Using
			ms.Position = 0
			Dim compressed(CInt(ms.Length - 1)) As Byte
			ms.Read(compressed, 0, compressed.Length)
			result = New Byte(compressed.Length + CompressionMarker.Length + 3) {}
			Buffer.BlockCopy(compressed, 0, result, CompressionMarker.Length + 4, compressed.Length)
			Buffer.BlockCopy(CompressionMarker, 0, result, 4, CompressionMarker.Length)
			Buffer.BlockCopy(BitConverter.GetBytes(parBytes.Length), 0, result, 0, 4)
		End Using
		GC.Collect()
		Return result
	End Function

	' DecompressBytes: Dekomprimiert einen mit CompressBytes erstellten Bytearray
	Public Function DecompressBytes(ByVal parBytes As Byte()) As Byte()
		Using ms As New MemoryStream()
			Dim header(CompressionMarker.Length - 1) As Byte
			' parBytes must hold at least 4 bytes plus the marker length, or BlockCopy throws.
			Buffer.BlockCopy(parBytes, 4, header, 0, CompressionMarker.Length)
			If BytesEqual(header, CompressionMarker, 0, CompressionMarker.Length) Then
				Dim headerLength As Integer = CompressionMarker.Length
				Dim stripped(parBytes.Length - headerLength) As Byte
				Buffer.BlockCopy(parBytes, 0, stripped, 0, 4)
				Buffer.BlockCopy(parBytes, 4 + headerLength, stripped, 4, parBytes.Length - headerLength - 4)
				parBytes = stripped
				stripped = Nothing
			End If
			' The output buffer is sized from the prefix alone, not from the compressed data.
			Dim dataLength As Integer = BitConverter.ToInt32(parBytes, 0)
			ms.Write(parBytes, 4, parBytes.Length - 4)
			Dim decompressed(dataLength - 1) As Byte
			ms.Position = 0
			Using gz As New GZipStream(ms, CompressionMode.Decompress)
				' A MemoryStream over an existing array cannot grow, so output longer than the
				' prefix states makes CopyTo throw, while shorter output leaves the trailing bytes
				' zero.
				gz.CopyTo(New MemoryStream(decompressed))
			End Using
			Return decompressed
		End Using
	End Function

	' BytesEqual: Vergleicht den Inhalt zweier Byte-Arrays im Bereich from bis howmany - 1
	Private Function BytesEqual(ByVal a As Byte(), ByVal b As Byte(), ByVal from As Integer, ByVal howmany As Integer) As Boolean
		' howmany is an exclusive end index, not a count: from 2 and howmany 5 compares indices 2,
		' 3 and 4. Any failed guard, any mismatch or any exception leaves Result False.
		Dim Result As Boolean = False
		Try
			' An empty range counts as not equal.
			If howmany = 0 Then
				Exit Try
			End If
			If from < 0 Then
				Exit Try
			End If
			If from + 1 > a.Length Then
				Exit Try
			End If
			If from + 1 > b.Length Then
				Exit Try
			End If
			If howmany > a.Length Then
				Exit Try
			End If
			If howmany > b.Length Then
				Exit Try
			End If
			For i As Integer = from To howmany - 1
				If a(i) <> b(i) Then
					Exit Try
				End If
			Next i
			Result = True
		Catch ex As Exception
			Call AppUtilities.LogException(ex, "Byte Equals", "")
		End Try
		Return Result

	End Function

	' DecompressFromBase64: Dekomprimiert einen Base64-String zu Text
	Public Function DecompressFromBase64(ByVal parString As String) As String
		Dim result As String
		' Throws FormatException on invalid Base64. No marker check is made here, so the GZip data
		' must start right after the four prefix bytes, and the text must be UTF-16 as
		' CompressString writes it.
		Dim data() As Byte = Convert.FromBase64String(parString)
		Using ms As New MemoryStream()
			Dim dataLength As Integer = BitConverter.ToInt32(data, 0)
			ms.Write(data, 4, data.Length - 4)
			Dim decompressed(dataLength - 1) As Byte
			ms.Position = 0
			Using gz As New GZipStream(ms, CompressionMode.Decompress)
				gz.CopyTo(New MemoryStream(decompressed))
			End Using
			result = Encoding.Unicode.GetString(decompressed, 0, decompressed.Length)
		End Using
		Return result
	End Function

	' ToBase64: UTF8-Text als Base64
	Public Function ToBase64(ByVal parString As String) As String
		Return Convert.ToBase64String(Encoding.UTF8.GetBytes(parString))
	End Function

	' ToBase64Url: UTF8-Text als URL-sicheres Base64
	Public Function ToBase64Url(ByVal parString As String) As String
		Dim result As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(parString))
		' Padding is cut, then + and / are swapped for URL-safe characters, then padding is
		' re-added to a multiple of 4: "a" encodes as "YQ==", becomes "YQ" (length 2), and (4 - 2)
		' Mod 4 = 2 pads it back to "YQ==".
		result = result.Split("="c)(0)
		result = result.Replace("+"c, "-"c)
		result = result.Replace("/"c, "_"c)
		result = result.PadRight(result.Length + (4 - result.Length Mod 4) Mod 4, "="c)
		Return result
	End Function

	' ToBase64Url: Bytearray als URL-sicheres Base64
	Public Function ToBase64Url(ByVal parBytes As Byte()) As String
		Dim result As String = Convert.ToBase64String(parBytes)
		result = result.Split("="c)(0)
		result = result.Replace("+"c, "-"c)
		result = result.Replace("/"c, "_"c)
		result = result.PadRight(result.Length + (4 - result.Length Mod 4) Mod 4, "="c)
		Return result
	End Function

	' FromBase64: Base64 als UTF8-Text
	Public Function FromBase64(ByVal parString As String) As String
		' Accepts only standard Base64, so a ToBase64Url result containing - or _ throws here.
		Dim data() As Byte = Convert.FromBase64String(parString)
		Return Encoding.UTF8.GetString(data)
	End Function

	' ReadFileReference: Ersetzt einen Dateiverweis durch den Inhalt der Datei
	Public Function ReadFileReference(ByRef parString As String) As String
		Try
			' parString is ByRef, so the caller's variable is also replaced by the file text or
			' String.Empty.
			If parString.StartsWith(StringPool.ResolveString("", 61776)) Then
				' The first six characters are dropped as the reference prefix, and the rest is
				' taken as the path.
				Dim fileName As String = parString.Substring(6)
				If fileName.EndsWith(StringPool.ResolveString("", 59580)) Then
					fileName = fileName.Substring(0, fileName.Length - 1)
				End If
				' A missing file yields String.Empty instead of an exception; a read error is
				' logged and returns parString unchanged.
				If File.Exists(fileName) Then
					parString = File.ReadAllText(fileName)
				Else
					parString = String.Empty
				End If
			End If
		Catch ex As Exception
			Call AppUtilities.LogException(ex, StringPool.ResolveString("", 58594), "")
		End Try
		Return parString
	End Function

	' ToLowerCulture: Text in Kleinbuchstaben
	Public Function ToLowerCulture(ByVal parOrg As String) As String
		Dim strResult As String = String.Empty
		Try
			If parOrg Is Nothing Then
				' Return empty string
			Else
				' The text is lowercased with the current culture first and then redone with
				' Culture when it is set, so Culture wins whenever it exists.
				strResult = parOrg.ToLower
				If Culture IsNot Nothing Then
					strResult = parOrg.ToLower(Culture)
				End If
			End If
		Catch ex As Exception
			' Return empty string
			Call AppUtilities.LogException(ex, "TextToLower", "")
		End Try
		Return strResult
	End Function


	' ClearBuilder: Clear and empty StringBuilder content
	' ClearBuilder: Leeren und Loeschen  der StringBuilder-Inhalte
	Public Sub ClearBuilder(ByVal parStringBuilder As StringBuilder)
		' Length must reach 0 before Capacity is lowered, because Capacity cannot be set below the
		' current Length.
		With parStringBuilder
			.Length = 0
		End With
		parStringBuilder.Capacity = 0
		GC.Collect()
	End Sub

	' DataSetXml: DataSet aus Xml-Text lesen und als Xml-Bytearray schreiben
	Private NotInheritable Class DataSetXml
		Public Shared Function FromXmlText(ByVal ds As DataSet, ByVal xmlText As String) As DataSet
			' Reads into the DataSet passed in and returns that same instance.
			Using reader As New StringReader(xmlText)
				ds.ReadXml(reader)
			End Using
			Return ds
		End Function

		Public Shared Function ToXmlBytes(ByVal ds As DataSet) As Byte()
			Using ms As New MemoryStream()
				' WriteSchema writes the schema inline, so column types survive a later ReadXml of
				' these bytes.
				ds.WriteXml(ms, XmlWriteMode.WriteSchema)
				Return ms.ToArray()
			End Using
		End Function
	End Class

End Module
